/*
 * Chooses whether local options are built per revision or per iteration.
 */
namespace Selleno.DraveLio.PLL.Product2
{
    /// <summary>
    /// 本地配置的生成模式
    /// </summary>
    public enum LocalOptionBuildMode
    {
        ForRev,
        ForIter
    }
}
