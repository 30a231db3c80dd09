/*
 * Declares the permission-granting contract for functions, classes, relations, contexts,
 * attributes, attribute rules, objects, folders and tree objects, plus per-user IP constraints and
 * the CanDo checks. Each grant family has add and remove methods that take the operator name and
 * an ArrayList of grant entries. Its getters are keyed either by a DEUser or DERole with an admin
 * role id, or by a user or role with a name. The DEUser-with-admin-role getters return an array of
 * ArrayLists, while their DERole counterparts return a single ArrayList. The checks return int
 * flags rather than bool.
 */
using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Admin.NewResponsibility
{
	/// <summary>
	/// 权限分配接口
	/// </summary>
	public interface IGrantPerm
	{
		void AddFunctionPerms(string oper, ArrayList lstPerms);
		void RemoveFunctionPerms(string oper, ArrayList lstPerms);
		/// <summary>
		/// Returns an array of ArrayLists rather than one list; the DERole overload below returns a
		/// single list.
		/// </summary>
		ArrayList [] GetFunctionPerms(DEUser deUser, Guid adminRoleOid);
		ArrayList GetFunctionPerms(DERole deRole, Guid adminRoleOid);
		/// <summary>
		/// Unlike the other by-name getters, the two function overloads return one DEFunctionGrant
		/// instead of a list.
		/// </summary>
		DEFunctionGrant GetFunctionPerms(DEUser deUser,string functionName);
		DEFunctionGrant GetFunctionPerms(DERole deRole,string functionName);

		/// <summary>
		/// The isDef flag recurs on SaveClassPerms, RemoveClassPerms and the two entity-id
		/// GetClassPerms overloads.
		/// </summary>
		void AddClassPerms(string oper, ArrayList lstPerms,bool isDef);
		/// <summary>
		/// 新建格式之前，清楚已存在的类的权限
		/// </summary>
		void SaveClassPerms(string oper, ArrayList lstPerms,bool isDef);
		void RemoveClassPerms(string oper, ArrayList lstPerms,bool isDef);
		ArrayList [] GetClassPerms(DEUser deUser, Guid adminRoleOid);
		ArrayList GetClassPerms(System.Guid entityID,string entityType,bool isDef);
		/// <summary>
		/// Batch form of the overload above: it takes a list of entity ids and no entity type.
		/// </summary>
		ArrayList GetClassPerms(ArrayList entityIDs,bool isDef);
		ArrayList GetClassPerms(DERole deRole, Guid adminRoleOid);
		ArrayList GetClassPerms(DEUser deUser,string className);
		ArrayList GetClassPerms(DERole deRole,string className);

		void AddRelationPerms(string oper, ArrayList lstPerms);
		void RemoveRelationPerms(string oper, ArrayList lstPerms);
		ArrayList [] GetRelationPerms(DEUser deUser, Guid adminRoleOid);
		ArrayList GetRelationPerms(DERole deRole, Guid adminRoleOid);
		ArrayList GetRelationPerms(DEUser deUser,string relationName);
		ArrayList GetRelationPerms(DERole deRole,string relationName);

		ArrayList [] GetContextPerms(DEUser deUser, Guid adminRoleOid);
		ArrayList GetContextPerms(DERole deRole, Guid adminRoleOid);

		void AddClassAttriPerms(string oper, ArrayList lstAttriPerms);
		void RemoveClassAttriPerms(string oper, ArrayList lstAttriPerms); 
		ArrayList [] GetClassAttriPerms(DEUser deUser, Guid adminRoleOid);
		ArrayList GetClassAttriPerms(DERole deRole, Guid adminRoleOid);
		ArrayList GetClassAttriPerms(DEUser deUser,string className);
		ArrayList GetClassAttriPerms(DERole deRole,string className);

		void AddClassAttriRulePerms(string oper, ArrayList lstAttriPerms);
		void RemoveClassAttriRulePerms(string oper, ArrayList lstAttriPerms);
		ArrayList [] GetClassAttriRulePerms(DEUser deUser, Guid adminRoleOid);
		ArrayList GetClassAttriRulePerms(DERole deRole, Guid adminRoleOid);
		ArrayList GetClassAttriRulePerms(DEUser deUser,string className);
		ArrayList GetClassAttriRulePerms(DERole deRole,string className);

		/// <summary>
		/// Attribute rules themselves are defined here per class name, apart from the rule grants
		/// above; this is the only group with an Update method.
		/// </summary>
		void AddClassAttributeRules(string oper,ArrayList lstRules);
		void RemoveClassAttributeRules(string oper,ArrayList lstPerms);
		void UpdateClassAttributeRules(string oper,ArrayList lstPerms);
		ArrayList GetClassAttributeRules(string className);

		void AddRelationAttriPerms(string oper, ArrayList lstAttriPerms);
		void RemoveRelationAttriPerms(string oper, ArrayList lstAttriPerms);
		ArrayList [] GetRelationAttriPerms(DEUser deUser, Guid adminRoleOid);
		ArrayList GetRelationAttriPerms(DERole deRole, Guid adminRoleOid);
		ArrayList GetRelationAttriPerms(DEUser deUser,string relationName);
		ArrayList GetRelationAttriPerms(DERole deRole,string relationName);

		/// <summary>
		/// GetUserIPConstraint returns a single DEIPGrant for a user id, and removal takes only the
		/// user id.
		/// </summary>
		DEIPGrant GetUserIPConstraint(Guid userId);
		void AddUserIPConstraint(string oper,DEIPGrant grantData);
		void RemoveUserIPConstraint(string oper,Guid userId);

		void AddObjectPerms(string oper,ArrayList lstPerms);
		void RemoveObjectPerms(string oper,ArrayList lstPerms);
		/// <summary>
		/// Object grants are looked up by admin role, object id and class name; this overload adds
		/// the object's security level and the next one omits it.
		/// </summary>
		ArrayList [] GetObjectPerms(Guid adminRoleOid, Guid ObjectOid, string className, int securityLevel);
		ArrayList [] GetObjectPerms(Guid adminRoleOid, Guid ObjectOid, string className);

		void AddFolderPerms(string oper,ArrayList lstPerms);
		void RemoveFolderPerms(string oper,ArrayList lstPerms);
		ArrayList [] GetFolderPerms(DEUser deUser, Guid adminRoleOid);
		ArrayList GetFolderPerms(DERole deRole, Guid adminRoleOid);
		/// <summary>
		/// Narrows the folder lookup to the given folder ids and returns one list instead of an
		/// array.
		/// </summary>
		ArrayList GetFolderPerms(DEUser deUser, Guid adminRoleOid, Guid [] selectFolderOid);
		ArrayList [] GetUserFolderPerms(Guid adminRoleOid, Guid folderOid);
		ArrayList [] GetRoleFolderPerms(Guid adminRoleOid, Guid folderOid);

		/// <summary>
		/// The tree-object methods mirror the folder ones, with an objectType string on every call.
		/// </summary>
		void AddTreeObjectPerms(string oper,ArrayList lstPerms,string objectType);
		void RemoveTreeObjectPerms(string oper,ArrayList lstPerms,string objectType);
		ArrayList [] GetTreeObjectPerms(DEUser deUser, Guid adminRoleOid,string objectType);
		ArrayList GetTreeObjectPerms(DERole deRole, Guid adminRoleOid,string objectType);
		ArrayList GetTreeObjectPerms(DEUser deUser, Guid adminRoleOid, Guid [] selectTreeObjectOid,string objectType);
		ArrayList [] GetUserTreeObjectPerms(Guid adminRoleOid, Guid TreeObjectOid,string objectType);
		ArrayList [] GetRoleTreeObjectPerms(Guid adminRoleOid, Guid TreeObjectOid,string objectType);

		/// <summary>
		/// Returns an int, as do all the CanDo checks below.
		/// </summary>
		int CanAssignObjectPerms(Guid userOid, string className);
		/// <summary>
		/// 判定用户Xxx操作权限
		/// </summary>
		/// <param name="userOid">用户</param>
		/// <param name="objectOid">目标对象</param>
		/// <param name="className">目标对象的类名</param>
		/// <param name="permName">权限名</param>
		/// <param name="securityLevel">目标对象的密级</param>
		/// <param name="phaseOid">目标对象的生命周期</param>
		/// <returns>允许标记</returns>
		int CanDoObjectOperation(Guid userOid, Guid objectOid, string className, string permName, int securityLevel, Guid phaseOid);
        
		/// <summary>
		/// 判定用户Xxx操作权限
		/// </summary>
		/// <param name="userOid">用户</param>
		/// <param name="objectOid">目标对象</param>
		/// <param name="className">目标对象的类名</param>
		/// <param name="permName">权限名</param>
		/// <param name="securityLevel">目标对象的密级</param>
		/// <param name="phaseOid">目标对象的生命周期</param>
		/// <returns>允许标记</returns>
		int CanDoObjectOperation(Guid userOid, Guid objectOid, string className, string permName, int securityLevel, Guid phaseOid, int versionNumber);
        
		/// <summary>
		/// Takes phaseOid before permName, while the object check takes permName before
		/// securityLevel and phaseOid; the arguments are positional, so their order matters.
		/// </summary>
		int CanDoClassOperation(Guid userOid, string className, Guid phaseOid, string permName);
			
		/// <summary>
		/// Overload without a left object; the next one adds the left object's revision id.
		/// </summary>
		int CanDoRelationOperation(Guid userOid, string relationName, string permName);

		/// <summary>
		/// 判断是否有关系权限
		/// </summary>
		/// <param name="userOid"></param>
		/// <param name="relationName"></param>
		/// <param name="permName"></param>
		/// <param name="leftObjRevOid">目标对象的ID以及版本号（指左方对象）</param>
		/// <returns></returns>
		int CanDoRelationOperation(Guid userOid,string relationName,string permName,Guid leftObjRevOid);


		int CanDoContextOperation(Guid userOid, string contextName, string permName);

		int CanDoFunctionOperation(Guid userOid, string functionName);

		int CanDoClassAttribute(Guid userOid, string className, string attriName);

		int CanDoRelationAttribute(Guid userOid, string relationName, string attriName);

		/// <summary>
		/// The folder checks are split into assigning perms, accessing with a named permission, and
		/// showing; only the access check takes a permName.
		/// </summary>
		int CanDoAssignFolderPerms(Guid userOid, Guid folderOid);

		int CanDoDoAccessFolder(Guid userOid, Guid folderOid, string permName);

		int CanDoDoShowFolder(Guid userOid, Guid folderOid);

                /// <summary>
                /// Named like a yes/no test, yet it returns an int like the CanDo checks.
                /// </summary>
                int IsSystemAdminRole(Guid userOid);

		/// <summary>
		/// Takes objectType last, matching the tree-object grant methods.
		/// </summary>
		int CanDoTreeObjectOperation(Guid userOid, Guid objectOid, string permName,string objectType);

		/// <summary>
		/// 检查当前用户对指定类列表是否有创建权限
		/// </summary>
		/// <param name="userOid">当前用户oid</param>
		/// <param name="classNames">类名列表</param>
		/// <returns></returns>
		Hashtable GetCreatableClassName(Guid userOid,ArrayList classNames);
		/// <summary>
		/// 检查当前用户对指定类列表是否有浏览权限
		/// </summary>
		/// <param name="userOid">当前用户oid</param>
		/// <param name="classNames">类名列表</param>
		/// <returns></returns>
		Hashtable GetCanBrowClassName(Guid userOid,ArrayList classNames);
		/// <summary>
		/// 检查当前用户对指定类和生命周期状态是否有特定权限
		/// </summary>
		/// <param name="userOid">当前用户oid</param>
		/// <param name="clsNames">类名列表</param>
		/// <param name="phaseOid">生命周期状态</param>
		/// <param name="permName">权限名称</param>
		/// <returns></returns>
		Hashtable GetCanDoClasses(Guid userOid,ArrayList clsNames,Guid phaseOid,string permName);
		/// <summary>
		/// 检查当前用户对指定关系是否有特定权限
		/// </summary>
		/// <param name="userOid">当前用户oid</param>
		/// <param name="relNames">关系名列表</param>
		/// <param name="permName">权限名称</param>
		/// <returns></returns>
		Hashtable GetCanDoRelations(Guid userOid,ArrayList relNames,string permName);
		/// <summary>
		/// 检查当前用户拥有某种类型权限的关系	
		/// </summary>
		/// <param name="userOid">当前用户oid</param>
		/// <param name="className">关系名</param>
		/// <returns></returns>
		ArrayList GetUserClaOnlyBetweenRoles(Guid userOid,string className);
		/// <summary>
		/// 检查当前用户拥有某种类型权限的类属性
		/// </summary>
		/// <param name="userOid">当前用户oid</param>
		/// <param name="className">类名</param>
		/// <returns></returns>
		ArrayList GetUserClaAttOnlyBetweenRoles(Guid userOid,string className);
		/// <summary>
		/// 检查当前用户拥有某种类型权限的关系属性
		/// </summary>
		/// <param name="userOid">当前用户oid</param>
		/// <param name="relName">关系名</param>
		/// <returns></returns>
		ArrayList GetUserRelAttOnlyBetweenRoles(Guid userOid,string relName);
		/// <summary>
		/// 检查当前用户拥有某种类型权限的对象
		/// </summary>
		/// <param name="userOid">当前用户oid</param>
		/// <param name="ObjectOid">对象ID</param>
		/// <param name="className">类名</param>
		/// <param name="securityLevel">密级</param>
		/// <returns></returns>
		ArrayList GetUserObjOnlyBetweenRoles(Guid userOid,Guid ObjectOid,string className,int securityLevel);
		/// <summary>
		/// Both arguments are typed as object and the result is a DataSet.
		/// </summary>
		DataSet PermSearch(object obj,object args);
		/// <summary>
		/// Checks a permission for a role id rather than a user id, with an extra int type
		/// argument.
		/// </summary>
		int CanDoRoleOperation(Guid v_RoleOid,int v_type,string v_class,string v_permName);
		/// <summary>
		/// Like the role check, with a rule id added for class attribute rules.
		/// </summary>
		int CanDoClsAttrRule(Guid v_Oid,int v_type,string v_clsname,string v_permName,Guid v_ruleoid);
	}
}
