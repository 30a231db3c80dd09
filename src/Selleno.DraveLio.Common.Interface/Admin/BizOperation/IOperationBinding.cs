/*
 * Operation binding upkeep keyed by a Guid: add, update and delete one binding, list them all, or
 * delete by operation Oid.
 */
using System;
using System.Collections.Generic;

using Selleno.DraveLio.DEL.Admin.NewResponsibility;
using Selleno.DraveLio.DEL.Admin.BizOperation;

namespace Selleno.DraveLio.Common.Interface.Admin.BizOperation
{
	public interface IOperationBinding
	{
		bool AddOperationBinding(Guid oper, DEOperationBinding binding );
		bool UpdateOperationBinding(Guid oper, DEOperationBinding binding );
		bool DeleteOperationBinding(Guid oper, DEOperationBinding binding );
		List<DEOperationBinding> GetAllBinding(Guid oper );
        bool DeleteByOperationOid(Guid oper, Guid operationOid);
   	}
}
