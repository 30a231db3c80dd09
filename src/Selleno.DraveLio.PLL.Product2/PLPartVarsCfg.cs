/*
 * Exposes the remote IPartVarsCfg service through RemotingAgent; the private constructor leaves
 * only the static member.
 */
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLPartVarsCfg 的摘要说明。
	/// </summary>
	public class PLPartVarsCfg
	{
		#region 远程代理
		public static IPartVarsCfg RemotingAgent
		{
			get
			{
				return RemoteProxy.GetObject(typeof(IPartVarsCfg)) as IPartVarsCfg;
			}
		}
		#endregion

		private PLPartVarsCfg()
		{}

	}
}
