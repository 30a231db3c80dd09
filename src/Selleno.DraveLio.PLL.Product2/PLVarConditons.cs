/*
 * Exposes the remote IVarConditons service through RemotingAgent, resolved by RemoteProxy on every
 * read; the private constructor leaves only the static member.
 */
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLVarConditons 的摘要说明。
	/// </summary>
	public class PLVarConditons
	{
		#region 远程代理
		public static IVarConditons RemotingAgent
		{
			get
			{
				return RemoteProxy.GetObject(typeof(IVarConditons)) as IVarConditons;
			}
		}
		#endregion

		private PLVarConditons()
		{}
	}
}
