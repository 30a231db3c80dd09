/*
 * Declares management of variable groups, variables and variable values: create, update, delete,
 * copy and lookup, plus private variables stored against an iteration. Groups and variables are
 * addressed by Oid plus integer iteration. Values are created or updated under a variable's Oid
 * and iteration together with a char variable type.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IVariable2
	{
		DEVarGroup CreateVarGroup(DEVarGroup group, Guid userOid, Guid masterOid);
		DEVarGroup UpdateVarGroup(DEVarGroup group, Guid userOid);
		DEVar CreateVar(DEVar var, Guid grpOid, int grpIter, Guid userOid);
		DEVar UpdateVar(DEVar var, Guid grpOid, int grpIter, Guid userOid);
		/// <summary>
		/// These overloads of CreateVar and UpdateVar also take an ArrayList of values and a
		/// Hashtable of tabvalues alongside the variable.
		/// </summary>
		DEVar CreateVar(DEVar var, Guid grpOid, int grpIter, Guid userOid, ArrayList values, Hashtable tabvalues);
		DEVar UpdateVar(DEVar var, Guid grpOid, int grpIter, Guid userOid, ArrayList values, Hashtable tabvalues);
		DEVarValue CreateVarValue(DEVarValue varValue, Guid varOid, int varIter, char varType, Guid userOid);
		DEVarValue UpdateVarValue(DEVarValue varValue, Guid varOid, int varIter, char varType, Guid userOid);
		void DeleteVarGroup(Guid groupOid, Guid userOid);
		void DeleteVar(Guid varOid, Guid userOid);
		void DeleteVarValue(Guid varValueOid, Guid userOid);
		/// <summary>
		/// CanDeleteVarValue returns void, unlike the bool-returning members of this interface, so
		/// it yields no result value.
		/// </summary>
		void CanDeleteVarValue(Guid varValueOid, Guid userOid);
		DEVarGroup GetVarGroupByOidAndIter(Guid GroupOid, int groupIter, Guid UserOid);
		ArrayList GetVarValuesByOidAndIter(Guid VarOid, int varIter, Guid UserOid);
		ArrayList GetVarsByGroupAndIter(Guid GroupOid, int groupIter, Guid UserOid);
		ArrayList GetUserGroups(Guid userOid);
		ArrayList GetAllGroups(Guid userOid);
		ArrayList GetAllVars(Guid userOid);
		/// <summary>
		/// SavePrivVars and GetPrivVars key private variables by an iteration Oid. GetPrivVars also
		/// takes an ArrayList of items and returns a Hashtable.
		/// </summary>
		bool SavePrivVars(ArrayList vars, Guid iterOid, Guid userOid);
		Hashtable GetPrivVars(Guid iterOid, Guid userOid, ArrayList items);
		ArrayList GetAllValues(Guid groupOid);
		DEVar GetVarByValue(Guid varValueOid, int varVlueIter);
		bool PrivHasConditionValue(ArrayList items, Guid varValueOid);
		DEVar GetVarByOidAndIter(Guid varOid, int varIter);
		/// <summary>
		/// CopyVarGroup and CopyVar take a source Oid and iteration plus a new name and
		/// description. CopyVar also names the target group by Oid and iteration.
		/// </summary>
		DEVarGroup CopyVarGroup(Guid srcGrpOid, int srcGrpIter, string tagGrpName, string tagGrpDesp, Guid userOid);
		DEVar CopyVar(Guid srcVarOid, int srcVarIter, string tagVarName, string tagVarDesp, Guid tagGrpOid, int tagGrpIter, Guid userOid);
	}
}
