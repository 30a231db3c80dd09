/*
 * Exposes the remote IEffectivity service through RemotingAgent, which RemoteProxy resolves on
 * each read; the private constructor leaves the static member as the only way to use the class.
 */
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLEffectivity 的摘要说明。
	/// </summary>
	public class PLEffectivity
	{
		#region 远程代理
		/// <summary>
		/// RemotingAgent 的摘要说明。
		/// </summary>
		public static IEffectivity RemotingAgent
		{
			get
			{
				return RemoteProxy.GetObject(typeof(IEffectivity)) as IEffectivity;
			}
		}
		#endregion

		private PLEffectivity()
		{}
	}
}
