namespace Selleno.DraveLio.Common.Interface.ProcProxy
{
	//对系统处理器的技术规范（接口）
	public interface ISysProcessor
	{
		// 执行，用于系统方案的实施――
		// 其原理类似系统备份，却是系统方案的实施机制，可用于某个系统的权宜（应急）实施办法
		bool Execute();

		//对该系统方案的说明
		string GetDescription();
	}
}
