/*
 * Gives callers the remote IAutoLink service: each read of Agent asks RemoteProxy for an object of
 * that interface, and the as cast yields null on a mismatch.
 */
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Common;
using Selleno.DraveLio.PLL.Admin.DataModel;
using Selleno.DraveLio.DEL.Admin.DataModel;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLAutoLink 的摘要说明。
	/// </summary>
	public class PLAutoLink
	{
		#region 远程代理
		public static IAutoLink Agent
		{
			get
			{
				return RemoteProxy.GetObject(typeof(IAutoLink)) as IAutoLink;
			}
		}
		#endregion

		public PLAutoLink()
		{

		}
	}
}
