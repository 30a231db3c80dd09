/*
 * Declares management of external data sources: connection definitions, external tables and their
 * attribute mappings, each with create, update, delete and get. It lists the tables and columns
 * behind a connection string, with Oracle and SQL Server variants and general ones that take a
 * dsType. It reads external data as DataSets by table and filter, by SQL text, or by class Oid.
 */
using System;
using System.Data;
using System.Collections;
using Selleno.DraveLio.DEL.Common;
using Selleno.DraveLio.DEL.Common.Property;
using Selleno.DraveLio.DEL.Resource;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.DEL.Admin.Foundation;


namespace Selleno.DraveLio.Common.Interface.Resource
{
    public interface IOuterResource
    {
        /**
        *建立外部数据连接
        **/
        void NewOuterClassConnection(DEOuterResource DEOuterRes);
        /**
        更新
        **/
        void UpdateOuterClassConnection(DEOuterResource DEOuterRes);
        /**
        删除
        **/
        void DeleteOuterClassConnection(Guid conOid);
        /**
        查找
        **/
        DEOuterResource GetOuterClassConnection(Guid conOid);
        /**
        *建立外部数据表
        **/
        void NewOuterTable(DEOuterTable outTable);
        /**
        更新
        **/
        void UpdateOuterTable(DEOuterTable outTable);
        /**
        删除
        **/
        void DeleteOuterTable(Guid tableOid);
        /**
        查找
        **/
        DEOuterTable GetOuterTable(Guid tableOid);
        /**
        *建立资源属性管理
        **/
        void NewOuterResAttribute(DEOuterAttribute DEOutAttr);
        /**
        更新
        **/
        void UpdateOuterResAttribute(DEOuterAttribute DEOutAttr);
        /**
        删除
        **/
        void DeleteOuterResAttributebyFieldOid(Guid fieldOid);
        /// <summary>
        /// Attributes are deleted either one field at a time by field Oid or all at once for a
        /// table by table Oid.
        /// </summary>
        void DeleteOuterResAttributebyTableOid(Guid tableOid);
        /**
        查找
        **/
        ArrayList GetOuterResAttributebyTableOid(Guid tableOid);

        /// <summary>
        /// ConnectionOleDbOpen takes a raw connection string rather than a stored connection Oid,
        /// as do the table and column listing members below.
        /// </summary>
        void ConnectionOleDbOpen(string connection);
        void AddOuterTables(ArrayList tbList);

        ArrayList GetAllOutTables(string con);
        DataSet GetTableColumns(string con, string tableName);
        DataSet GetAllColumnsofOracle(string con, string tableName);
        DataSet GetAllColumnsofSqlServer(string con, string tableName);
        ArrayList GetAllOutTablesofSqlServer(string con);
        /// <summary>
        /// GetAllOutTableNames and GetAllColumnsInfo take an extra dsType string, unlike the Oracle
        /// and SQL Server members.
        /// </summary>
        ArrayList GetAllOutTableNames(string con, string dsType);
        DataSet GetAllColumnsInfo(string con, string tableName, string dsType);

        void AddOuterResAttributes(ArrayList AttrList);
        /// <summary>
        /// CreateTable takes a DEMeta and an ArrayList of attributes.
        /// </summary>
        void CreateTable(DEMeta meta, ArrayList attrs);
        DataSet GetOuterResData(string con, string tableName, string filter, ArrayList attrList);
        DataSet GetOuterDataSet(string con, string tableName, string filter, ArrayList attrList, string dsType);

        void DeleteOuterResInfo(DEMetaClass de);
        /// <summary>
        /// GetOuterResData has four overloads. They read by connection, table, filter and
        /// attributes; by class Oid with needReplaceAttrName; by SQL text and dsType; and by SQL
        /// text with an sqlValue and dsType.
        /// </summary>
        DataSet GetOuterResData(System.Guid clsOid, bool needReplaceAttrName);
        DataSet GetOuterResData(string con, string sqlText, string dsType);
        DataSet GetOuterResData( string con,string sqlText, string sqlValue, string dsType);
        ArrayList GetOuterResAttrs(System.Guid clsOid);
        /// <summary>
        /// IsInDataSet takes the class, the attribute, the value, a filter string and filter value,
        /// two attribute lists and an emResourceType, and returns a bool.
        /// </summary>
        bool IsInDataSet(DEMetaClass theCls, DEMetaAttribute deattr, string str_value,
            string FilterString, string FilterValue, ArrayList attrList, ArrayList al_outattrs,emResourceType emrestype);
    }

}
