/*
 * Declares operations on variable statuses of a part revision: listing, creating, updating,
 * deleting, setting a type and reading variable values. A standard status can also be read, set
 * and deleted per part master and view. Statuses are addressed by Oid and integer iteration.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IVarStatus
	{
		ArrayList GetStatus(Guid partVerOid, int PartIter, Guid userOid, Guid viewOid);
		/// <summary>
		/// UpdateStatus and CreateStatus both take the variable settings as a Hashtable setVars.
		/// GetStatuValues returns a Hashtable for a status Oid and iteration.
		/// </summary>
		DEVStatus UpdateStatus(DEVStatus statu, Guid userOid, Hashtable setVars);
		DEVStatus CreateStatus(DEVStatus statu, Guid userOid, Hashtable setVars);
		void DeleteStatus(DEVStatus statu, Guid userOid);
		void SetStatuType(DEVStatus statu, string statuType, Guid userOid);
		Hashtable GetStatuValues(Guid statuOid, int statuIter, Guid userOid);
		string GetStatusType(DEVStatus statu);
		/// <summary>
		/// Finds a status by its own Oid and iteration together with a revision Oid and iteration.
		/// </summary>
		DEVStatus GetStatusByOidAndIter(Guid statusOid, int statusIter, Guid RevOid, int RevIter);
		DEVStatus GetStandStatus(Guid MasterOid, Guid userOid, Guid viewOid);
		void SetStandStatus(Guid MasterOid, DEVStatus status, Guid userOid, Guid viewOid);
		void DeleteStandStatus(Guid MasterOid, DEVStatus status, Guid userOid, Guid viewOid);
	}
}
