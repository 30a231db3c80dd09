using System;
using System.Collections;
using Selleno.DraveLio.DEL.Admin.DataModel;
namespace Selleno.DraveLio.Common.Interface.Resource
{
	/// <summary>
	/// 资源对象
	/// </summary>
	public interface IResource
	{
        /// <summary>
        /// 创建写锁
        /// </summary>
        /// <param name="paraName"></param>
        /// <param name="logId"></param>
        void CreateWriteLock(string paraName, string logId);

        /// <summary>
        /// 释放写锁
        /// </summary>
        /// <param name="paraName"></param>
        void ReleaseWriteLock(string paraName);

        /// <summary>
        /// 删除写锁
        /// </summary>
        /// <param name="paraName"></param>
        void DeleteWriteLock(string paraName);

        /// <summary>
        /// 获得写锁
        /// </summary>
        /// <param name="paraName"></param>
        /// <param name="logId"></param>
        /// <returns> </returns>
        string GetWriteLock(string paraName, string logId);

        /// <summary>
        /// 修改写锁
        /// </summary>
        /// <param name="paraName"></param>
        /// <param name="logId"></param>
        void ModifyWriteLock(string paraName, string logId);

        /// <summary>
        /// 获得资源数量
        /// </summary>
        /// <param name="classOid"></param>
        /// <param name="metaAttr"></param>
        /// <param name="ht_param"></param>
        /// <param name="UserOid"></param>
        /// <returns></returns>
        int[] GetResCount(Guid classOid, DEMetaAttribute metaAttr, Hashtable ht_param, Guid UserOid);

        /// <summary>
        /// 获得资源数据
        /// </summary>
        /// <param name="classOid"></param>
        /// <param name="metaAttr"></param>
        /// <param name="ht_param"></param>
        /// <param name="UserOid"></param>
        /// <param name="i_start"></param>
        /// <param name="i_end"></param>
        /// <returns></returns>
        ArrayList[] GetResData(Guid classOid, DEMetaAttribute metaAttr, Hashtable ht_param, Guid UserOid, int i_start, int i_end);
	}
}
