/*
 * Marks whether a captured object is a plain item or a BOM item.
 */
namespace Selleno.DraveLio.PLL.Product2
{
    /// <summary>
    /// 捕获的对象的类型
    /// </summary>
    public enum CatchItemType
    {
        Item = 0,
        BomItem = 1,
    }
}
