/*
 * Holds only the WhereUsedWay enumeration, whose members carry the explicit values 1, 2 and 3.
 */
namespace Selleno.DraveLio.Common.Interface.Product
{
#region 数据源发布的数据接口
	public enum WhereUsedWay
	{
		Lastest = 1,
		RevBased =	2,
		IterBased = 3
	}

#endregion
}
