/*
 * Declares database server administration: listing hosts, looking one up by name or getting the
 * system server, modifying, deleting, testing, reading status and listing tablespaces.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
    /// <summary>
    /// IDBServer 的摘要说明。
    /// </summary>
    public interface IDBServer
    {
        ArrayList GetAllHosts();
        void Modify(object hst);
        void Delete(object hst);
        DEDBServer GetSysDBServer();

        DEDBServer GetDBServerByName(string name);       

        /// <summary>
        /// Takes an untyped host, like Modify and Delete.
        /// </summary>
        bool TestDBServer(object hst);

        //获取当前数据库服务器状态
        //返回值说明:-1表示数据库服务器不可用；0表示数据库服务器可用但已被锁住；1表示数据库服务器正常
        int DetectDBServerStatus();

        ArrayList GetTablespaceNames(DEDBServer dbSvr);
    }
}
