/*
 * Declares BOM export events: list, fetch one or the latest excluding a given Guid, export with
 * chosen attributes, delete and publish, each call carrying the user's Guid.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;
namespace Selleno.DraveLio.Common.Interface.Product
{
	/// <summary>
	/// IBomExport 的摘要说明。
	/// </summary>
	public interface IBomExport
	{
		ArrayList GetAllExportEvents(Guid userOid);
		DEExportEvent GetExportEvent(Guid oid,Guid userOid);
		DEExportEvent GetLastestExportEvent(Guid excludeOid,Guid userOid);
		ArrayList GetAllExportEvents(Guid excludeOid,Guid userOid);
		void ExportBom(DEExportEvent expEvent,ArrayList attrs,Guid userOid);
		void DeleteExportEvent(Guid oid,Guid userOid);
		void PublishExportEvent(Guid oid,Guid userOid);
	}
}
