using System;
using System.Collections;

using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
    #region 视图模式
    /// <summary>
    /// 视图模式接口
    /// </summary>
    public interface IItemViewSchema
    {
        #region 正常操作
        /// <summary>
        /// 获得当前系统中所有预定义的视图模式
        /// </summary>
        /// <param name="Oid"></param>
        /// <returns></returns>
        ArrayList GetAllItemViewSchemas(Guid userOid);

        /// <summary>
        /// 获得当前角色可用的视图模式
        /// </summary>
        /// <param name="uesrOid"></param>
        /// <returns></returns>
        ArrayList GetAvailableItemViewSchemas(Guid uesrOid);

        /// <summary>
        /// 获得指定Oid的视图模式
        /// </summary>
        /// <param name="schemaOid"></param>
        /// <param name="uesrOid"></param>
        /// <returns></returns>
        DEItemsViewSchema GetViewSchema(Guid schemaOid, Guid uesrOid);

        /// <summary>
        /// 判断视图模式是否可用
        /// </summary>
        /// <param name="schemaOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        bool ViewSchemaUsable(Guid schemaOid, Guid userOid);

        /// <summary>
        /// 获取可用的视图模式
        /// </summary>
        /// <param name="userOid"></param>
        /// <returns></returns>
        Guid GetUsableViewSchema(Guid userOid);

        /// <summary>
        /// 保存视图模式
        /// </summary>
        /// <param name="schema"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEItemsViewSchema SaveItemViewSchema(DEItemsViewSchema schema, Guid userOid);

        /// <summary>
        /// 删除视图模式
        /// </summary>
        /// <param name="schemaOid"></param>
        /// <param name="userOid"></param>
        void DeleteItemViewSchema(Guid schemaOid, Guid userOid);
        #endregion

        #region 关系结构的视图模式
        /// <summary>
        /// 获得指定视图模式Oid的关系结构视图样式
        /// </summary>
        /// <param name="schemaOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        ArrayList GetAllRSViewStyles(Guid schemaOid, Guid userOid);

        /// <summary>
        /// 获得指定的关系结构视图样式
        /// </summary>
        /// <param name="schemaOid"></param>
        /// <param name="leftClassName"></param>
        /// <param name="relName"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DERelationStructureView GetRSViewStyle(Guid schemaOid, string leftClassName, string relName, Guid userOid);

        /// <summary>
        /// 获得指定Oid的关系结构视图样式
        /// </summary>
        /// <param name="rsViewOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DERelationStructureView GetRSViewStyle(Guid rsViewOid, Guid userOid);

        /// <summary>
        /// 保存关系结构视图样式
        /// </summary>
        /// <param name="rsView"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DERelationStructureView SaveRSViewStyle(DERelationStructureView rsView, Guid userOid);

        /// <summary>
        /// 删除指定视图模式Oid的关系结构视图样式
        /// </summary>
        /// <param name="schemaOid"></param>
        /// <param name="userOid"></param>
        void DeleteRSViewStyles(Guid schemaOid, Guid userOid);
        #endregion

        #region 聚合层次的视图方式
        /// <summary>
        /// 获得指定关系结构视图样式Oid的聚合层次视图样式
        /// </summary>
        /// <param name="rsViewOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        ArrayList GetAllRSViewAggregation(Guid rsViewOid, Guid userOid);

        /// <summary>
        /// 获得指定的聚合层次视图样式
        /// </summary>
        /// <param name="aggrOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEAggregation GetAggregation(Guid aggrOid, Guid userOid);
        #endregion
    }
    #endregion

    #region 逻辑计算参数接口
    /// <summary>
    /// Contract for the options that drive product structure computation: a global option for each
    /// user, and local options stored by oid.
    /// </summary>
    public interface IPSOption2
    {
		/// <summary>
		/// Reads the global option of the given user.
		/// </summary>
		DEPSOption GetUserGlobalOption(Guid userOid);
        /// <summary>
        /// No user oid is passed in, so whatever ties the saved option to its user has to travel
        /// inside the DEPSOption itself.
        /// </summary>
        void SaveUserGlobalOption(DEPSOption option);

        /// <summary>
        /// Saves a local option. As with the global save, only the option object is passed, so its
        /// identity comes from the object.
        /// </summary>
        void SaveLocalOption(DEPSOption option);
        /// <summary>
        /// Reads a local option by its oid. This is the oid a local option was saved under, not a
        /// user oid.
        /// </summary>
        DEPSOption GetLocalOption(Guid oid);
    }
    #endregion
}
