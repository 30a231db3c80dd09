/*
 * Declares the contract for reading, saving, copying and removing configuration variables,
 * variable groups and variable values tied to a part master. Most members take a startTime and
 * endTime pair, and the reads also take a viewOid. Groups, variables and values are addressed by
 * an Oid together with an integer iteration.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IPartVarsCfg
	{
		DECfgConstraints GetPartCfgVarsByPartMasterOid(Guid MasterOid, DateTime startTime, DateTime endTime, Guid viewOid);
		/// <summary>
		/// SavePartCfgVars gives two outputs from one call: it returns a DECfgConstraints and also
		/// fills the result Hashtable through an out parameter.
		/// </summary>
		DECfgConstraints SavePartCfgVars(DECfgConstraints cfg, out Hashtable result, Guid userOid, DateTime startTime, DateTime endTime);
		ArrayList GetCanCfgVars(Guid MasterOid, DateTime startTime, DateTime endTime, Guid viewOid);
		void CreatePartToGrps(DEPartToVGrp prt);
		/// <summary>
		/// RemoveVarValue, RemoveVar and RemoveVarGrp share one shape: the item, an endTime, an
		/// ArrayList vps, an isDelete flag and the acting user.
		/// </summary>
		void RemoveVarValue(DEVarValue vV, DateTime endTime, ArrayList vps, bool isDelete, Guid userOid);
		void RemoveVar(DEVar var, DateTime endTime, ArrayList vps, bool isDelete, Guid userOid);
		void RemoveVarGrp(DEVarGroup grp, DateTime endTime, ArrayList vps, bool isDelete, Guid userOid);
		DEVarGroup ModifyVarGrp(DEVarGroup group, DateTime createTime, DateTime endTime, Guid userOid, Guid masterOid);
		DEVar ModifyVar(DEVar var, Guid grpOid, int grpIter, DateTime endTime, Guid userOid);
		DEVarValue ModifyVarValue(DEVarValue varValue, Guid varOid, int varIter, DateTime endTime, Guid userOid);
		/// <summary>
		/// CopyVar places the copy in a target group given by Oid and iteration and passes a
		/// recursive flag. CopyVarsByGrp instead takes an ArrayList for a master and returns an
		/// ArrayList.
		/// </summary>
		DEVar CopyVar(Guid tagGrpOid, int tagiter, DEVar var, Guid viewOid, DateTime startTime, DateTime endTime, Guid userOid, bool recursive);
		ArrayList CopyVarsByGrp(Guid MasterOid, ArrayList lst, Guid viewOid, DateTime startTime, DateTime endTime, Guid userOid, bool recursive);
		ArrayList GetVarsByGroupAndIter(Guid groupOid, int groupIter, DateTime startTime, DateTime endTime, Guid userOid);
		ArrayList GetVarValuesByOidAndIter(Guid varOid, int varIter, DateTime startTime, DateTime endTime, Guid userOid);
	}
}
