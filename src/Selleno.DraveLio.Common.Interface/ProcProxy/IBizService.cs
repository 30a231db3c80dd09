using System.Collections;

namespace Selleno.DraveLio.Common.Interface.ProcProxy
{
	//对业务插件的技术规范（接口）

	public interface IBizService
	{
		//定义处理方法
		PPResponse Process(ref PPRequest req);
			
		//对业务插件进行描述，说明该插件支持的单据种类
		Hashtable GetBizType();
	}

}
