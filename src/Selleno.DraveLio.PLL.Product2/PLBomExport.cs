/*
 * Exposes the remote IBomExport service; every read of Agent asks RemoteProxy again, and this
 * class keeps no result.
 */
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLBomExport 的摘要说明。
	/// </summary>
	public class PLBomExport
	{
		public static IBomExport Agent
		{
			get	
			{
				return RemoteProxy.GetObject(typeof(IBomExport)) as IBomExport;
			}
		}

		public PLBomExport()
		{

		}
	}
}
