/*
 * Declares operations on variable condition expressions attached to a relation, which is
 * identified by its Oid, its name and a view Oid. Conditions can be read as an ArrayList or as a
 * Hashtable, saved in bulk, created one at a time, deleted and repositioned.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.COM.Product;
using Selleno.DraveLio.PLT.Product;
using Selleno.DraveLio.UIL.Common;
namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IVarConditons
	{
		/// <summary>
		/// 根据关系的OID获取一组变量表达式
		/// </summary>
        ArrayList GetConditonsByRel(Guid RelOid, string RelName, Guid ViewOid, Guid userOid);

		/// <summary>
		/// 根据关系的OID获取一组变量表达式
		/// </summary>
		Hashtable GetConditonValuesByRel(Guid RelOid, string RelName, Guid ViewOid, Guid userOid);

		/// <summary>
		/// 删除变量表达式
		/// </summary>
		void DeletCondition(DEVCondition condition, Guid userOid);

		/// <summary>
		/// SaveConditions takes its conditions as a Hashtable, the same collection type that
		/// GetConditonValuesByRel returns.
		/// </summary>
		void SaveConditions(Hashtable setConditons, Guid userOid, Guid RelOid, string RelName, Guid ViewOid);
		/// <summary>
		/// UpDatePos is the only member here that takes no user Oid.
		/// </summary>
		void UpDatePos(DEVCondition con, int pos);
        void CreateCondition(DEVCondition condtion, Guid userOid, Guid relOid, string relName, Guid ViewOid);

	}
}
