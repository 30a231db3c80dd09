/*
 * Per-user meta permission upkeep: list all basic permissions, create or modify one from a
 * DEMetaPerm, and delete one by its string code.
 */
using System;
using System.Collections;

using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Admin.BizOperation
{
	public interface IBizOperation
	{
		ArrayList GetAllBasicPerms( Guid userOid );
		void ModifyMetaPerm( Guid userOid, DEMetaPerm operation );
		void DeleteMetaPerm( Guid userOid, string permCode );
		void CreateMetaPerm( Guid userOid, DEMetaPerm operation );
	}// end IBizOperation
}// end namespace
