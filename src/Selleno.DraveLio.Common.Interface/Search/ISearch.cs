using System;
using System.Collections;
using Selleno.DraveLio.DEL.Search;

namespace Selleno.DraveLio.Common.Interface.Search
{
    /// <summary>
    /// 搜索接口
    /// </summary>
	public interface ISearch
	{
        /// <summary>
        /// 保存搜索条件
        /// </summary>
        /// <param name="schCondi"></param>
        /// <param name="UserName"></param>
        /// <returns></returns>
        string SaveCondition(DESchCondition schCondi,string UserName);

        /// <summary>
        /// 通过ID获得搜索条件
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        DESchCondition GetConditionById( System.Guid id );

        /// <summary>
        /// 搜索
        /// </summary>
        /// <param name="schCondi"></param>
        /// <param name="tableName"></param>
        /// <returns></returns>
        DESearchResult Search( DESchCondition schCondi,string tableName );

        /// <summary>
        /// 搜索
        /// </summary>
        /// <param name="ID"></param>
        /// <param name="ClassName"></param>
        /// <param name="uOid"></param>
        /// <returns></returns>
	    DESearchResult Search( string ID,string ClassName, System.Guid uOid );

        /// <summary>
        /// 获得全部搜索条件
        /// </summary>
        /// <param name="userID"></param>
        /// <returns></returns>
		DESchCondition[] GetAllCondition( System.Guid userID );

        /// <summary>
        /// 获得搜索条件
        /// </summary>
        /// <param name="schName"></param>
        /// <param name="userOid"></param>
        /// <param name="OnlyPublicSch"></param>
        /// <returns></returns>
        DESchCondition[] GetSchCondition( string schName,System.Guid userOid,bool OnlyPublicSch );

        /// <summary>
        /// 删除搜索条件
        /// </summary>
        /// <param name="id"></param>
        /// <param name="UserName"></param>
        void DelCondition(System.Guid id, string UserName);

        /// <summary>
        /// 获得DEMaster
        /// </summary>
        /// <param name="lstAttrs"></param>
        /// <param name="AttrName"></param>
        /// <returns></returns>
        Hashtable GetDEMasters(System.Collections.ArrayList lstAttrs, string AttrName);
        /// <summary>
        /// 简单搜索
        /// </summary>
        /// <param name="strSql"></param>
        /// <returns></returns>
        DESearchResult Search(string strSql);

        /// <summary>
        /// 获得Count
        /// </summary>
        /// <param name="sch"></param>
        /// <returns></returns>
        DESearchResult GetSearchCount(DESchCondition sch);
	}

    /// <summary>
    /// 搜索结果接口
    /// </summary>
    public interface ISearchResult
	{
        /// <summary>
        /// 获得类名
        /// </summary>
        /// <returns></returns>
		string GetClassName();
        /// <summary>
        /// 获得指定的下面记录数
        /// </summary>
        /// <param name="rowCount"></param>
        /// <returns></returns>
		DESearchResult GetNext(int rowCount);
        /// <summary>
        /// 获得每页显示的记录数
        /// </summary>
        /// <returns></returns>
        int GetPageSize();
        /// <summary>
        /// 获得期望数
        /// </summary>
        /// <returns></returns>
        int GetWanted();
        /// <summary>
        /// 获得记录数
        /// </summary>
        /// <returns></returns>
        int GetCount();
	}
}
