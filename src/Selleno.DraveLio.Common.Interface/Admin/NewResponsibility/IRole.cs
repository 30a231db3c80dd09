/*
 * Declares the role contract: create, copy, change and delete roles, find their users,
 * organizations and security level, and arrange roles into groups.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Admin.NewResponsibility
{
	/// <summary>
	/// IRole 的摘要说明。
	/// </summary>
	public interface IRole
	{
		void Create(string oper, object rle);
		/// <summary>
		/// Copies from an existing DERole given as the model.
		/// </summary>
		void SimilarCreate(string oper,object rle, DERole similarDeRole);
		void Modify(string oper,object rle);
		void Delete(string oper,System.Guid roleId);
		DERole   GetRoleByOid(Guid rleId);
		ArrayList   GetAllRoles();
		ArrayList   GetUsersByRole(System.Guid roleId);
		ArrayList GetOrgsByRole(Guid roleId);
		int       GetRoleSecurityByOid(Guid roleId);

		//获取所有角色的组ID
		ArrayList GetAllRoleGroups();
		//根据角色组ID，获取所有组内角色
		ArrayList GetAllRolesInOneGroup(Guid groupOid);

		ArrayList GetAllRoleOidsInGroup();
		//添加，修改，删除角色组
		bool CreateRoleGroup(DERoleGroup deRoleGroup);
		bool DeleteRoleGroup(Guid groupOid);
		bool ReNameRoleGroup(DERoleGroup deRoleGroup);
		//移动角色（修改角色的roleGroupOid属性），会将角色从原来的组删除，然后添加到新的组中
		bool MoveRoleBetweenGroup(Guid roleOid,Guid oldGroupOid,Guid newGroupOid);
		//向角色组添加角色
		bool AddOneRoleInGroup(DERoleGroup deRoleGroup,Guid roleOid);
		//从角色组删除角色
		bool DeleteOneRoleFromGroup(DERoleGroup deRoleGroup,Guid roleOid);

	}
}
