using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.DEL.Admin.DataModel;

namespace Selleno.DraveLio.Common.Interface.Resource
{
    /// <summary>
    /// 选择列表对象
    /// </summary>
    public interface ISPL
    {
        /// <summary>
        /// 获得选择列表数据集
        /// </summary>
        /// <param name="clsName"></param>
        /// <param name="attrList"></param>
        /// <param name="userOid"></param>
        /// <param name="str_filterstr"></param>
        /// <param name="str_filterval"></param>
        /// <returns></returns>
        DataSet GetSPLDataSet(string clsName, ArrayList attrList, Guid userOid, string str_filterstr, string str_filterval);

        /// <summary>
        /// 获得选择列表数量
        /// </summary>
        /// <param name="clsName"></param>
        /// <param name="attrList"></param>
        /// <param name="userOid"></param>
        /// <param name="int_start"></param>
        /// <param name="int_end"></param>
        /// <param name="str_filterstr"></param>
        /// <param name="str_filterval"></param>
        /// <param name="str_sort"></param>
        /// <returns></returns>
        DataSet GetSPLNumDataSet(string clsName, ArrayList attrList, Guid userOid, int int_start, int int_end, string str_filterstr, string str_filterval, string str_sort);

        /// <summary>
        /// Counts the same records as GetSPLDataSet for the same class, attributes, user and
        /// filter, so a caller can size pages before asking GetSPLNumDataSet for a start and end
        /// range. The filter arguments must match those used for the paged query, or the count and
        /// the pages disagree. GetSPLCountForAvailable plays the same role for
        /// GetSPLNumDataSetForAvailable, so each count belongs with its own paged method and the
        /// two are not interchangeable between the full list and the available list.
        /// </summary>
        int GetSPLCount(string clsName, ArrayList attrList, Guid userOid, string str_filterstr, string str_filterval);

        
        /// <summary>
        /// 获得可选记录
        /// </summary>
        /// <param name="clsName"></param>
        /// <param name="attrList"></param>
        /// <param name="userOid"></param>
        /// <param name="int_start"></param>
        /// <param name="int_end"></param>
        /// <param name="str_filterstr"></param>
        /// <param name="str_filterval"></param>
        /// <param name="str_sort"></param>
        /// <returns></returns>
        DataSet GetSPLNumDataSetForAvailable(string clsName, ArrayList attrList, Guid userOid, int int_start, int int_end, string str_filterstr, string str_filterval, string str_sort);
        
        /// <summary>
        /// 获得可选记录数
        /// </summary>
        /// <param name="clsName"></param>
        /// <param name="attrList"></param>
        /// <param name="userOid"></param>
        /// <param name="str_filterstr"></param>
        /// <param name="str_filterval"></param>
        /// <returns></returns>
        int GetSPLCountForAvailable(string clsName, ArrayList attrList, Guid userOid, string str_filterstr, string str_filterval);

        /// <summary>
        /// 是否在选择列表里
        /// </summary>
        /// <param name="deattr"></param>
        /// <param name="str_value"></param>
        /// <param name="clsName"></param>
        /// <param name="attrList"></param>
        /// <param name="userOid"></param>
        /// <param name="str_filterstr"></param>
        /// <param name="str_filterval"></param>
        /// <returns></returns>
        bool IsInDataSet(DEMetaAttribute deattr, string str_value, string clsName, ArrayList attrList, Guid userOid, string str_filterstr, string str_filterval);
    }
}
