/*
 * Declares reading and setting project server users for a PLM user. It also declares
 * CanDoProjectFunction, a bool permission check that takes a permission Guid.
 */
using System;
using System.Collections;
using Selleno.DraveLio.UIL.Common;
using Selleno.DraveLio.COM.Project;
using Selleno.DraveLio.DEL.Project;
using Selleno.DraveLio.PLT.Workflow;


namespace Selleno.DraveLio.Common.Interface.Project
{
	public interface IProjectServerUser
	{
        ArrayList GetUsers(Guid plmUserOid);
        void SetUsers(Selleno.DraveLio.DEL.Admin.NewResponsibility.DEUser[] users, Guid plmUserOid);
        bool CanDoProjectFunction(Guid perm, Guid plmUserOid);
	}
}
