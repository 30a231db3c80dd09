using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
    /// <summary>
    /// IFileServer 的摘要说明。
    /// </summary>
    public interface IFileServer
    {
        /// <summary>
        /// Contract for file servers, their access rules, cabinet access order and conversion
        /// services.
        /// </summary>
        ArrayList GetAllFileServer();
        DEFileServer GetFileServerByHostName(string hostName, string ipAddress);
        void Modify(object hst);
        void Delete(object hst);

        /// <summary>
        /// The no-argument form returns the rules across all servers; the overload below narrows
        /// them to one server.
        /// </summary>
        ArrayList GetAccessRules();//保存时更新
        ArrayList GetAccessRules(Guid fileSvrOid);//检索时更新
        void SaveAccessRules(ArrayList fsRules);
        /// <summary>
        /// Resolves the file server that applies to a client IP address through the access rules.
        /// </summary>
        DEFileServer GetFileServerByRule(string ipAddress);

        //保存文件柜访问优先级排序
        void SaveCabAccessOrder(Guid fileSvrOid, ArrayList cabs);
        /// <summary>
        /// Returns the order stored by SaveCabAccessOrder, so the two must agree on list layout.
        /// </summary>
        ArrayList GetCabAccessOrders(Guid fileSvrOid);

        /// <summary>
        /// 获取该文件服务器中可用的文件操作规则和对应的文件转换服务.
        /// </summary>
        /// <param name="fileServerOid">The selected file server oid.</param>
        /// <param name="rules">The file operation rules.</param>
        /// <param name="convertServers">The available file convert servers.</param>
        void GetFileConvertServerRules(Guid fileServerOid,
            out DEFileOperRule[] rules, out DEFileConvertServer[] convertServers);

        /// <summary>
        /// 保存选中的文件操作规则和文件转换服务器。
        /// </summary>
        /// <param name="fileServerOid">The selected file server oid.</param>
        /// <param name="ruleOids">The selected rule oids.</param>
        /// <param name="convertServerOids">The selected convert server oids.</param>
        void SavetFileConvertServerRules(Guid fileServerOid, ArrayList ruleOids, ArrayList convertServerOids);
    }
}
