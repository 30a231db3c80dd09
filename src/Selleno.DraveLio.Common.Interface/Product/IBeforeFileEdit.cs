using System;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
    /// <summary>
    /// IBeforeFileEdit 的摘要说明。
    /// 每一个通过系统提供的业务组件（如：查看、编辑业务对像等）处理对像的文件前，
    /// 都可以调用该方法以判断用户是否可以进行相应的额外操作
    /// </summary>
    public interface IBeforeFileEdit
    {
        ///对像的文件前的额外判断
        void ProcessFiles(DERelatedItemFiles itemFiles, string dirPath, Guid userOid);
    }
}
