/*
 * Declares create, modify and delete for file convert servers, plus lookups by Guid, by a set of
 * IP addresses, and by rule, each rule lookup scoped to one file server.
 */
using System;
using Selleno.DraveLio.DEL.Environment;
namespace Selleno.DraveLio.Common.Interface.Environment
{
    /// <summary>
    /// IFileConvertServer 的摘要说明。
    /// </summary>
    public interface IFileConvertServer
    {
        //获取所有文件转换服务
        DEFileConvertServer[] GetAllFileConvertServer();
        //根据主键获取文件转换服务
        DEFileConvertServer GetFileConvertServerByOid(Guid serverOid);
        //根据文件转换服务器IP获取对应的FileConvertServer
        DEFileConvertServer GetFileConvertServerByIP(string[] ips);
        //增加文件转换服务
        void Create(DEFileConvertServer deServer);
        //更新文件转换服务
        void Modify(DEFileConvertServer deServer);
        //删除文件转换服务
        void Delete(Guid serverOid);
        //根据规则获取文件转换服务
        DEFileConvertServer GetFileConvertServerByRule(Guid ruleOid, Guid fileServerOid);
        /// <summary>
        /// Picks a convert server from a source file type and an operation kind instead of a stored
        /// rule Guid, still within one file server.
        /// </summary>
        DEFileConvertServer GetFileConvertServerByRule(Guid srcFileTypeOid, FileConvertOperTye operType, Guid fileServerOid);
    }
}
