/*
 * Declares the contract for administrator roles: creating, copying, changing and deleting them,
 * walking their tree, and linking them to members, users and admin objects. Every void method
 * takes the operator's name as its first string, while the lookups take only ids or names.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Admin.NewResponsibility
{
	/// <summary>
	/// IAdminRole 的摘要说明。
	/// </summary>
	public interface IAdminRole
	{
		void Create(string oper,object admRole,object admObject);
		/// <summary>
		/// Takes an existing DEAdminRole as the model for the new role, beside the untyped new role
		/// object.
		/// </summary>
		void SimilarCreate(string oper,object admRole,DEAdminRole similarDeAdminRole);
		void Modify(string oper,object admRole);
		void Delete(string oper,System.Guid roleId);

		DEAdminRole GetAdminRoleByOid(Guid admRoleId);
		DEAdminRole GetAdminRoleByName(string adminRoleName);
		DEAdminRoleTree GetAdminRoleTree();
		/// <summary>
		/// Overload that builds the tree from the given role instead of from the root.
		/// </summary>
		DEAdminRoleTree GetAdminRoleTree(DEAdminRole rootAdminRole);
		DEAdminRole GetAdminRole(Guid roleId);
		ArrayList GetAllAdminRoles();
		DEAdminRole GetRootAdminRole();
		DEAdminRole GetParentAdminRole(Guid adminRoleId);
		ArrayList GetSubAdminRoles(Guid adminRoleId);

		ArrayList GetMembers(Guid adminObjectId);

		ArrayList GetMembers(Guid adminObjectId, string objType);

		void AddMember(string oper,Guid objId,string objType,Guid adminRoleId);

		void RemoveMember(string oper,Guid adminObjectId,Guid objId);

		void RemoveMembers(string oper,Guid adminObjectId);

		ArrayList GetAdminRoleMembers(Guid adminRoleId);

		void AddAdminRoleMember(string opera,Guid adminRoleId,Guid usrId);

		void RemoveAdminRoleMember(string opera,Guid adminRoleId,Guid usrId);

		void RemoveAdminRoleMembers(string opera,Guid adminRoleId);

		DEAdminRoleGrantUser GetAdminRoleByUserId(Guid usrId);

		bool IsExistAdminRoleMember(Guid usrId);

		Guid GetAdminObjectId(Guid adminRoleId);

		Guid GetAdminRoleId(Guid adminObjectId);

		/// <summary>
		/// Two overloads: one names the admin object and the role by id, the other passes a single
		/// untyped grant object.
		/// </summary>
		void AddAdminObject2AdminRole(string opera,Guid adminObjectId,Guid adminRoleId);
		void AddAdminObject2AdminRole(string opera,object grantObj);

		void RemoveAdminRoleFromAdminObject(string opera,Guid adminObjectId,Guid adminRoleId);

		bool IsExistAdminRoleRelation(Guid adminObjectId, Guid adminRoleId);

		ArrayList GetAllSubTrees(Guid orgId);
	}
}
