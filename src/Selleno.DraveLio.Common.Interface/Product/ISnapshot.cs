/*
 * Declares snapshot operations on parts: lookup by snapshot Oid, listing by part iteration or by
 * part master, create, modify, delete, publish and a check before collection. Most members take
 * the acting user's Oid first.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface ISnapshot	//快照的有关操作。
	{        
        string GetSnapshotName(Guid soid);	//获取一个快照名称
		/// <summary>
		/// The isSimple flag appears on both GetSnapshot and PublishSnapshot.
		/// </summary>
		DESnapshot GetSnapshot(Guid userOid, Guid soid,bool isSimple);	//获取快照信息
		ArrayList GetSnapshotsByIter(Guid userOid, Guid ioid);	//获取某一Part的所有快照
		ArrayList GetSnapshotsByMaster(Guid userOid, Guid moid);	//获取某一Part的所有快照
		DESnapshot ModifySnapshot(Guid userOid, DESnapshot snapShot);	//修改快照定义
		DESnapshot CreateSnapshot(Guid userOid, DESnapshot snapShot);	//创建快照
		void DeleteSnapshot(Guid userOid, Guid soid);	//删除快照
		/// <summary>
		/// 发布快照，把快照信息转换为其他系统可以读取的文件数据
		/// </summary>
		/// <param name="userOid">当前用户</param>
		/// <param name="soid">收集快照OID</param>
		/// <returns>转换后的快照信息，其中的Data字段存放着发布后的文本数据</returns>
		DESnapshot PublishSnapshot(Guid userOid, Guid soid,bool isSimple); 

        /// <summary>
        /// CheckSnapshot returns a bool and reports problems through the out Hashtable errLlist.
        /// The part is identified at three levels: master, revision and iteration Oids.
        /// </summary>
        bool CheckSnapshot(Guid userOid, Guid masterOid, Guid revOid, Guid iterOid, DEPSOption option,
            out Hashtable errLlist);//收集前的数据检查
	}
}
