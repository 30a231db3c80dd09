/*
 * Declares DEDataCheck operations: fetch by oid, list all or by class name, list available ones,
 * then create, modify, publish and delete, each with a user oid.
 */
using System;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IDataCheck
	{		
		DEDataCheck GetDataCheck(Guid dcOid, Guid userOid);

		DEDataCheck[] GetAllDataChecks(Guid userOid);

		DEDataCheck[] GetDataChecks(string className, Guid userOid, bool recursive);

		/// <summary>
		/// Takes no recursive flag, unlike GetDataChecks.
		/// </summary>
		DEDataCheck[] GetAvailableDataChecks(string className, Guid userOid);

		DEDataCheck CreateDataCheck(DEDataCheck dc, Guid userOid);
		
		DEDataCheck ModifyDataCheck(DEDataCheck dc, Guid userOid);

		DEDataCheck PublishDataChecks(Guid dcOid, Guid userOid);

		void DeleteDataCheck(Guid dcOid, Guid userOid);
	}
}
