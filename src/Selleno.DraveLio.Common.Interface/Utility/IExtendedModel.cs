using System;
using System.Collections;
using Selleno.DraveLio.DEL.Utility;

namespace Selleno.DraveLio.Common.Interface.Utility
{
    /// <summary>
    /// 扩展模板接口
    /// </summary>
    public interface IExtendedModel
    {
        /// <summary>
        /// 取得所有的扩展属性模板
        /// </summary>
        /// <returns></returns>
        ArrayList GetAllExtendedModel();
        
        /// <summary>
        /// 获取扩展属性模板
        /// </summary>
        /// <param name="oid"></param>
        /// <param name="oper"></param>
        /// <returns></returns>
        DEExtendedModel GetExtendedModelByOid(Guid oid, Guid oper);

        /// <summary>
        /// 创建扩展属性模板
        /// </summary>
        /// <param name="model"></param>
        /// <param name="oper"></param>
        void InsertExtendedModel(DEExtendedModel model, Guid oper);
        
        /// <summary>
        /// 修改扩展属性模板数据(只修改名称,类型，大小,有效位)
        /// </summary>
        /// <param name="model"></param>
        /// <param name="oper"></param>
        void ModifyExtendedModel(DEExtendedModel model, Guid oper);
        
        /// <summary>
        /// 删除扩展属性模板
        /// </summary>
        /// <param name="oid"></param>
        /// <param name="oper"></param>
        void DeleteExtendedModelByOid(Guid oid, Guid oper);
    }
}
