/*
 * Declares tool registry operations: list all tools, fetch one by Guid, create, modify, and delete
 * with an operator string.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;
namespace Selleno.DraveLio.Common.Interface.Environment
{
    /// <summary>
    /// ITool 的摘要说明。
    /// </summary>
    public interface ITool
    {
        ArrayList GetAllTools();
        DETool GetToolByOid(Guid toolOid);
        void Create(DETool deTool);
        void Modify(DETool deTool);
        void Delete(string oper, Guid toolOid);
    }
}
