using System;
using System.Collections;

using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Admin.NewResponsibility
{
	/// <summary>
	/// Manages admin objects and the role grants on relations and attributes. Mutating calls take
	/// the operator's name as a string, not an Oid.
	/// </summary>
	public interface IAdminObject
	{
		/// <summary>
		/// 创建AdminObject
		/// </summary>
		/// <param name="oper">操作者的名称</param>
		/// <param name="obj">AdminObject</param>
		void Create(string oper, object obj);

		/// <summary>
		/// 修改AdminObject
		/// NewResponsibility/OrgStructure
		/// NewResponsibility/Role
		/// NewResponsibility/User
		/// </summary>
		/// <param name="obj">最新的AdminObject</param>
		void Modify(object obj);

		/// <summary>
		/// 根据adminObjectId删除AdminObject同时
		/// 删除到adminObject的节点
		/// </summary>
		/// <param name="oper">操作者的名称</param>
		/// <param name="adminObjectId">adminObject的oid</param> 
		void Delete(string oper, Guid adminObjectId);

		/// <summary>
		/// 根据adminObject的名称获取statement或URL
		/// </summary>
		/// <param name="adminObjectName">adminObject的名称</param>
		ArrayList GetAdminObjectByName(string adminObjectName);

		/// <summary>
		/// 根据adminObjectId获取 statement和URL（包括这个节点）
		/// </summary>
		/// <param name="adminObjectId">adminObject的oid,usrFolderOid或URLOid</param>
		/// <returns>DEAdminObject的OperationID，OperationName以及OperationType</returns>
		ArrayList GetAdminObject(Guid adminObjectId);

		/// <summary>
		/// 获取所有的adminObjects
		/// 不包括adminobject中的管理机构里面的数据
		/// 所以要查看管理机构下面的adminobject要遍历或者查看body层
		/// </summary>
		/// <returns>AdminObject arraylist</returns>
		/// <remarks>DEAdminObject的　OperationID，OperationName以及OperationType</remarks>
		ArrayList GetAllAdminObjects();
		
		/// <summary>
		/// 获取statement或APL的资源类型
		/// </summary>
		/// <param name="adminObjectOid">URLOid即adminObject的Oid</param>
		/// <param name="ctrlObjectType">SF(SubFolder),ST(Statement),UL(URL),IT(Item)</param>
		/// <returns>OperationID也就是adminObject的Oid</returns>
		Guid GetSpecTypeAdminObjects(Guid adminObjectOid, string ctrlObjectType);

		/// <summary>
		/// 根据Oid查看是否存在此Oid的节点
		/// </summary>
		/// <param name="adminObjectOid">操作或资源Oid</param>
		/// <returns>存在返回true，否则返回false</returns>
		bool IsValidAdminObject(Guid adminObjectOid);

		/// <summary>
		/// 创建AdminRoleGrantClaRel
		/// </summary>
		/// <param name="oper">操作者的名称</param>
		/// <param name="deAdminRoleGrantClaRel">deAdminRoleGrantClaRel</param>
		void AddAdminRoleGrantClaRel(string oper, DEAdminRoleGrantClaRel deAdminRoleGrantClaRel);

		/// <summary>
		/// 根据AdminRoleGrantClaRel的oid和角色删除指定AdminRoleGrantClaRel
		/// </summary>
		/// <param name="oper">操作者的名称</param>
		/// <param name="oid">AdminRoleGrantClaRel的oid</param>
		/// <param name="adminRoleOid">角色的oid</param> 
		void DeleteAdminRoleGrantClaRel(string oper, Guid oid, Guid adminRoleOid);

		/// <summary>
		/// 根据角色的oid和关系的名称来查看此角色对于此关系元的权利集合AdminRoleGrantClaRel
		/// </summary>
		/// <param name="adminRoleOid">角色的oid</param> 
		/// <param name="claRelOid">关系类型的Oid</param>
		ArrayList GetAdminRoleGrantClaRelByName(Guid claRelOid, Guid adminRoleOid);

		/// <summary>
		/// 根据AdminRoleGrantClaRel的关系的名称和角色删除指定AdminRoleGrantClaRel
		/// </summary>
		/// <param name="oper">操作者的名称</param>
		/// <param name="claRelOid">AdminRoleGrantClaRel的name</param>
		/// <param name="adminRoleOid">角色的oid</param> 
		void DeleteAdminRoleGrantClaRelByName(string oper, Guid claRelOid, Guid adminRoleOid);

		/// <summary>
		/// 创建AttributePerm
		/// </summary>
		/// <param name="oper">操作者的名称</param>
		/// <param name="deAttributePerm">deAttributePerm</param>
		void AddAttributePerm(string oper, DEAttributePerm deAttributePerm);

		/// <summary>
		/// 根据AttributePerm的oid和角色删除指定AttributePerm
		/// </summary>
		/// <param name="oper">操作者的名称</param>
		/// <param name="oid">AttributePerm的oid</param>
		/// <param name="adminRoleOid">角色的oid</param> 
		void DeleteAttributePerm(string oper, Guid oid, Guid adminRoleOid);

		/// <summary>
		/// 根据角色的oid和对象名称来查看此角色对于所有相关对象属性集合AttributePerm
		/// </summary>
		/// <param name="adminRoleOid">单个角色的oid</param>
		/// <param name="claRelOid">关系的oid</param>
		ArrayList GetAttributePermByName(Guid claRelOid, Guid adminRoleOid);

		/// <summary>
		/// 根据AttributePerm的关系的名称和角色删除指定AttributePerm
		/// </summary>
		/// <param name="oper">操作者的名称</param>
		/// <param name="claRelOid">AttributePerm的oid</param>
		/// <param name="adminRoleOid">角色的oid</param> 
		void DeleteAttributePermByName(string oper, Guid claRelOid, Guid adminRoleOid);


	}// end IAdminObject
}//end namespace
