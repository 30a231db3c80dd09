/*
 * Declares an add-in run for an export event with chosen attributes, returning success and an
 * output object.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	/// <summary>
	/// IBomExportAddIn 的摘要说明。
	/// </summary>
	public interface IBomExportAddIn
	{
		bool Execute(Guid eventOid,Guid userOid, ArrayList attrs,out object obj);
	}
}
