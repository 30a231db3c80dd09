/*
 * Declares access to customizable resource classes as DataSets: loading by class name or Oid,
 * writing a DataSet back, counting and paging filtered rows, and checking whether a value exists.
 * Each class has a ulong stamp that can be read with GetStamp, changed with AddStamp and passed
 * along with an update.
 */
using System;
using System.Data;
using System.Collections;
using Selleno.DraveLio.DEL.Common;
using Selleno.DraveLio.DEL.Common.Property;
using Selleno.DraveLio.DEL.Resource;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.DEL.Admin.Foundation;
using Selleno.DraveLio.DEL.Foundation.FileService;

namespace Selleno.DraveLio.Common.Interface.Resource
{
	public interface ICustomizeResource
	{
		void AutoUpdateDataSet(DataSet ds);
        /// <summary>
        /// These overloads write the DataSet back together with a class name and a newStamp value.
        /// One of them also takes a DEResObj.
        /// </summary>
        void AutoUpdateDataSetIncludeStamp(DataSet ds, string clsName, ulong newStamp);
        void AutoUpdateDataSetIncludeStamp(DataSet ds, string clsName, ulong newStamp, DEResObj res);
        void AutoUpdateMyDataSet(DataSet ds);
		DEResourceSet GetDataSetByClassID(Guid classID);
		DataSet GetDataSetByClsName(string ClsName);
        DataSet GetDataSetOfColumns(ArrayList attrList, string ClsName);
        DataSet GetDataSetIncludeStamp(string ClsName);
		ulong GetStamp(string clsName);
		void AddStamp(string clsName);
		string GetResIDbyOid(Guid oid,string clsName);
        int GetCusCount(string clsName, ArrayList attrList, string str_filterstr, string str_filterval);
        /// <summary>
        /// GetCusNumDS pages by an i_start and i_end pair and a sort string, with the same filter
        /// arguments GetCusCount takes. A count from GetCusCount can therefore bound the page
        /// range.
        /// </summary>
        DataSet GetCusNumDS(string clsName, ArrayList attrList, string str_filterstr, string str_filterval, int i_start, int i_end, string str_sort);
        bool IsInDataSet(DEMetaAttribute deattr, string str_value, string clsName, ArrayList attrList, string str_filterstr, string str_filterval);
	}
}
