/*
 * Single entry point running an operation by code against an iteration Oid and class name,
 * returning an untyped object.
 */
using System;

using Selleno.DraveLio.DEL.Admin.BizOperation;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Admin.BizOperation
{
	public interface IExecuteOperation
	{
		object ExecuteOperation(Guid iterOid, string className, DEPSOption option, Guid userOid, string scope, string operationCode, object obj );
	}
}
