using System.Collections;

namespace Selleno.DraveLio.Common.Interface.ProcProxy
{
	//对业务时间处理器的技术规范（接口）
	//包括业务单据处理器
	public interface IBizProcessor
	{
		//执行方法，参见Process方法，用于处理一个具体的业务事件
		bool Execute(ref PPRequest req,ref PPResponse res); 


		// 同 IBizService.GetBizType()
		Hashtable GetBizType();
	}
}
