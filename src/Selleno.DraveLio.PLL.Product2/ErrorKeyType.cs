/*
 * Lists the kinds of key an error match can use: object OIDs, folder or context OIDs, ID with
 * class name, file name and flag name.
 */
namespace Selleno.DraveLio.PLL.Product2
{
    /// <summary>
    /// 错误键匹配类型
    /// </summary>
    public enum ErrorKeyType
    {
        MasterOid = 0,
        RevisionOid,
        IterationOid,
        ID_ClassName,
        FolderOid,
        FolderOid_MasterOid,
        FileName,
        FlagName,
        ContextOid,
    }
}
