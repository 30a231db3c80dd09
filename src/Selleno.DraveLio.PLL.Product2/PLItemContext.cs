/*
 * Hands out the same IItem agent that PLItem.Agent gives, with no remote lookup of its own.
 */
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLItemContext 的摘要说明。
	/// </summary>
	public class PLItemContext
	{
		#region 远程代理
		static public IItem Agent
		{
			get
			{
				return PLItem.Agent;
			}
		}
		#endregion

		public PLItemContext()
		{
		}
	}
}
