/*
 * Declares report template management and report data retrieval. Templates of type DERptTemplate
 * are saved, listed and deleted. Report tables and results come back as DataSets for a given
 * template and user name.
 */
using System.Collections;
using System;
using System.Data;
using Selleno.DraveLio.COM.Report;
using Selleno.DraveLio.DEL.Report;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Report
{
    public interface IReport
    {
        /// <summary>
        /// SaveTemplate returns a string. DelTemplate and the report data members identify the user
        /// by name, while GetAllTemplate and GetCanEditTemplates take a user Oid.
        /// </summary>
        string SaveTemplate(DERptTemplate tem);
        ArrayList GetAllTemplate(Guid userOid);
        ArrayList GetCanEditTemplates(Guid userOid);
        void DelTemplate(DERptTemplate tem, string userName);
        DataSet GetReportTable(DERptTemplate tem, string userName);
        DataSet GetReportResult(DERptTemplate tem, string userName);

        /// <summary>
        /// 相应报表页面的按钮响应事件
        /// </summary>
        DataSet GetReportResult(object obj);
        /// <summary>
        /// GetPicInfo takes a top class name, a flag for including parts, an ArrayList of
        /// relations, a DEUser and a host string, and returns a DataSet.
        /// </summary>
        DataSet GetPicInfo(string topClass, bool IsCantainPart, ArrayList lstRela, DEUser user, string host);

        /// <summary>
        /// 远程打开是使用，实现不分页的数据获取
        /// </summary>
        ArrayList GetSchResultByParts(ArrayList lst, string relName, string Condition);

        ArrayList GetprocNameInReportExt();
    }
}
