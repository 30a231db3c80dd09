/*
 * Declares the organization contract: create, change and delete units, manage their members and
 * assigned roles, and read the unit tree and principal names. Writes take the operator name first.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;
namespace Selleno.DraveLio.Common.Interface.Admin.NewResponsibility
{
	/// <summary>
	/// IOrganization 的摘要说明。
	/// </summary>
	public interface IOrganization
	{
		void	     Create(string oper, DEOrganization org);
		void         Modify(string oper, object org);
		void		 Delete(string oper, System.Guid orgId);

		void		 RemoveMember(string oper,Guid orgId,Guid memberId);
		void AssignRole(string oper,System.Guid orgId,System.Guid roleId);
		void AddMember(string oper,System.Guid orgId,System.Guid usrId);
		void DeassignRole(string oper,System.Guid orgId,System.Guid roleId);
		void RemoveMembers(string oper,Guid orgId);

		DEOrgTree  GetOrganizationTree();
		/// <summary>
		/// Tree overload rooted at the given unit; the one above starts at the root.
		/// </summary>
		DEOrgTree  GetOrganizationTree(DEOrganization rootOrg);
		DEOrganization  GetOrganization(Guid orgId);
		DEOrganization  GetOrgByOid(Guid orgId);
		ArrayList  GetAllOrganizations();
		DEOrganization  GetRootOrg();
		DEOrganization  GetParentOrg(Guid orgId);
		ArrayList GetSubOrgs(Guid orgId);
		ArrayList GetMembers(Guid orgId);
		/// <summary>
		/// Roles come in three reads: all, directly assigned, and indirectly assigned.
		/// </summary>
		ArrayList GetAllRoles(Guid orgId);
		ArrayList GetDirectAssignedRoles(Guid orgId);
		ArrayList GetIndirectAssignedRoles(Guid orgId);
		Hashtable GetAllPrincipalNames();
		Hashtable GetAllPrincipalDescriptions();
		/// <summary>
		/// Principal ids and type codes are passed as two separate arrays.
		/// </summary>
		ArrayList GetAllUsersOid(Guid [] prinOids, char [] prinTypes);//用户选择器
		int GetOrgSecurityByOid(Guid orgOid);

		bool HasUsedProjGroup(Guid orgOid);
		void IntiECMSOrgAndUser();
	}
}
