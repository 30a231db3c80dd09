/*
 * Declares effectivity set management: create, activate, update, publish, copy and delete
 * DEEffectivitySet records, list all or usable sets with an optional view oid, and add, delete and
 * query revision effectivity items within a set.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IEffectivity
	{
		DEEffectivitySet CreateESet(string name,string desc, EffectivitySetType effType, Guid userOid);

		DEEffectivitySet ActivateESet(Guid effSetOid, Guid userOid);

		DEEffectivitySet UpdateESet(Guid effSetOid,string name,string desc,Guid userOid);

		void DeleteESet(Guid effSetOid, Guid userOid);

		DEEffectivitySet PublishESet(Guid effSetOid, Guid userOid);

		/// <summary>
		/// Copies from srcEffSetOid under a new name and description.
		/// </summary>
		DEEffectivitySet CopyESet(string name, string description,
			Guid srcEffSetOid, Guid userOid);

		DEEffectivitySet GetEffectivitySet(Guid effSetOid);

		ArrayList GetAllEffectivitySets(Guid userOid);

		ArrayList GetAllUsableEffectivitySets(Guid userOid);

		ArrayList GetAllEffectivitySets(Guid userOid, Guid viewOid);

		ArrayList GetAllUsableEffectivitySets(Guid userOid, Guid viewOid);

		void CreateRevEItem(DERevEffectivityItem item, Guid userOid);

		/// <summary>
		/// Deletes by master oid and revision number; the overload below deletes by item oid.
		/// </summary>
		void DeleteRevEItem(Guid effSetOid, Guid masterOid, int revNum, Guid userOid);

		void DeleteRevEItem(Guid effSetOid, Guid eItemOid, Guid userOid);

		ArrayList GetAllRevEItems(Guid effSetOid, Guid userOid);

		ArrayList GetRevEItems(Guid effSetOid, Guid masterOid, int revNum, Guid userOid);

		/// <summary>
		/// Same lookup as the overload above, without a revision number.
		/// </summary>
		ArrayList GetRevEItems(Guid effSetOid, Guid masterOid, Guid userOid);
	}
}
