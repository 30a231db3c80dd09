/*
 * Declares the contract for permission metadata: the permission definitions, their binding to
 * classes and relations, the function permission tree, constraint pairs between permissions, admin
 * permissions and operations, permission policies, and owner permissions. Lookups go by code or by
 * name, and most writes take the operator name first.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Admin.NewResponsibility
{
	/// <summary>
	/// IMetaPerm 的摘要说明。
	/// </summary>
	public interface IMetaPerm
	{
		void CreateMetaPerm(string oper,DEMetaPerm metaPerm);
		void ModifyMetaPerm(string oper, DEMetaPerm metaPerm);
		/// <summary>
		/// Deletion is by permission code, not by DEMetaPerm.
		/// </summary>
		void DeleteMetaPerm(string oper,string metaPermCode);

		/// <summary>
		/// Class and relation bindings are passed as a DEMetaDataPermCollection; the three-argument
		/// delete names one code on one metadata item.
		/// </summary>
		void CreateClsRel(string oper, DEMetaDataPermCollection metaDataPermCollection);
		void ModifyClsRel(string oper, DEMetaDataPermCollection metaDataPermCollection);
		void DeleteClsRel(string oper, string metaPermCode,string metaData);
		//删除元数据的全部普通权限
		void DeleteClsRel(string oper, string metaData);

		DEMetaPerm    GetMetaPermByCode(string metaPermCode);
		DEMetaPerm    GetMetaPermByName(string metaPermName);

		ArrayList     GetAllFuncPerms();
		DEFuncMetaPerm GetFuncPermByCode(string permCode);
		DEFuncMetaPerm GetFuncPermByName(string permName);
		/// <summary>
		/// GetFuncTree takes no root, while GetFunTree starts from the given function permission.
		/// </summary>
		DEFuncMetaPermTree    GetFuncTree();
		DEFuncMetaPermTree    GetFunTree(DEFuncMetaPerm rootFunc);
		DEFuncMetaPerm GetParentFunc(string permCode);
		ArrayList GetSubFuncs(string permCode);
		ArrayList     GetAllByClassName(string className);
		ArrayList GetAllByClassCode(string classCode);

		/// <summary>
		/// The overloads with an int type filter the class lookups by a type value; the
		/// one-argument forms take no such filter.
		/// </summary>
		ArrayList     GetAllByClassName(string className,int type);
		ArrayList     GetAllByClassCode(string classCode,int type);

		ArrayList     GetAllClassPerms();
		ArrayList     GetAllClassName();
		/// <summary>
		/// Maps a class name and an order number to a permission code; the relation form below does
		/// the same for relations.
		/// </summary>
		string GetClaPermCodeByOrder(string claName,int order);

		ArrayList	  GetAllByRelName(string relName);
		ArrayList	  GetAllByRelCode(string relCode);
		ArrayList     GetAllRelPerms();
		ArrayList     GetAllRelName();
		string GetRelPermCodeByOrder(string relName,int order);

		/// <summary>
		/// Constraint pairs are stored as left and right permission codes and can be read from
		/// either side; unlike most writes, these take no operator name.
		/// </summary>
		void AddConsPerm(string leftPermCode,string rightPermCode);
		void DeleteConsPerm(string leftPermCode,string rightPermCode);
		ArrayList GetAllRightConsPerm(string leftPermCode);
		ArrayList GetAllLeftConsPerm(string rightPermCode);

		string GetCodeByName(string metaPermName);
		int GetMPCountByCode(string metaPermCode_parent);
		ArrayList GetMPNameByCode(string metaPermCode_parent);
		/// <summary>
		/// Takes the function tree whole as a DEFuncMetaPermTree.
		/// </summary>
		void DelFuncTree(string oper,DEFuncMetaPermTree  funcTree);
		DEFuncMetaPermTree GetMPFuncTree(Selleno.DraveLio.DEL.Admin.NewResponsibility.DEFuncMetaPerm funcMetaPerm);

		#region 管理权限对象
		#region 基本权限
		#region 元数据管理
		DEAdminMetaPerm    GetAdminPermByName(string permName);
		DEAdminMetaPerm    GetAdminPermByCode(string permCode);
		ArrayList	  GetAllAdminPerms();
		#endregion

		#region 权限分配提示
		ArrayList GetAllBasicPerms();
		ArrayList GetAllBasicPerms(string relation);
		#endregion
		#endregion

		#region 权限分配策略
		#region 元数据管理
		/// <summary>
		/// Takes no operator name; GetPermPolicyByName returns an int, not a DEPermPolicy.
		/// </summary>
		void ModifyPermPolicy(DEPermPolicy permPolicy);
		int GetPermPolicyByName(string permPolicyCode);
		ArrayList GetAllPermPolicy();
		#endregion
		#endregion
		#region 管理操作
		#region 元数据管理

		ArrayList GetAllAdminOperation();
		DEAdminOperation GetAdminOperByCode(string adminOperCode);
		/// <summary>
		/// Admin operations can be found by code or by label, or listed by a type string.
		/// </summary>
		DEAdminOperation GetAdminOperByLable(string adminOperLable);
		void CreateAdminOperation(string oper,DEAdminOperation adminOperation);
		void ModifyAdminOperation(string oper,DEAdminOperation adminOperation);
		void DeleteAdminOperation(string oper,string adminOperCode);
		ArrayList GetAdminOperByType(string Type);

		#endregion
		#endregion
		#endregion

		#region 增加所拥有的权限 自己：对象在该状态拥有的权限
		/// <summary>
		/// 创建关联OWNER的普通权限
		/// </summary>
		/// <param name="oper"></param>
		/// <param name="metaDataPermCollection"></param>
		void CreateOwn(string oper,DEMetaDataPermCollection metaDataPermCollection);
		/// <summary>
		/// 修改关联OWNER的普通权限
		/// </summary>
		/// <param name="oper"></param>
		/// <param name="metaDataPermCollection"></param>
		void ModifyOwn(string oper, DEMetaDataPermCollection metaDataPermCollection);
		/// <summary>
		/// 删除OWNER和类的关系
		/// </summary>
		/// <param name="oper"></param>
		/// <param name="metaPermCode"></param>
		/// <param name="metaData"></param>
		void DeleteOwn(string oper, string metaPermCode,string metaData);
		/// <summary>
		/// 删除与OWNER相关的全部拥有权限
		/// </summary>
		/// <param name="oper"></param>
		/// <param name="metaData"></param>
		void DeleteOwn(string oper, string metaData);
		/// <summary>
		/// 根据类的CODE列出属于拥有权限的
		/// </summary>
		/// <param name="classCode"></param>
		/// <returns></returns>
		ArrayList GetAllOwnByClassCode(string classCode);
		#endregion
    }
}
