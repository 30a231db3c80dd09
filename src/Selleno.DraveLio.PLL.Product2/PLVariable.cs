/*
 * Exposes the remote IVariable2 service through RemotingAgent; the private constructor means the
 * class is only used through its static member.
 */
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLVariable 的摘要说明。
	/// </summary>
	public class PLVariable
	{
		#region 远程代理
		public static IVariable2 RemotingAgent
		{
			get
			{
				return RemoteProxy.GetObject(typeof(IVariable2)) as IVariable2;
			}
		}
		#endregion

		private PLVariable()
		{
		}
	}
}
