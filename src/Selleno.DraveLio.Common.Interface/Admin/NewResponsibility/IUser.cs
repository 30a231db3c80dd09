/*
 * Declares the user contract: passwords, account lifecycle and freezing, role assignment, logon
 * and logoff, online sessions, lookups, per-user options, signature files and fingerprints. Writes
 * mostly take the operator name first, and the logon methods return the DEUser.
 */
using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Admin.NewResponsibility
{
	/// <summary>
	/// IUser 的摘要说明。
	/// </summary>
	public interface IUser
	{
		/// <summary>
		/// This overload passes the old password beside the new one; the next one takes only the
		/// new password.
		/// </summary>
		void SetPassword(string oper,Guid userId,string password,string newPwd);
		void SetPassword(string oper,Guid userId,string newPwd);

		void         Create(string oper, object usr);
		void SimilarCreate(string oper,object user, DEUser similarDeUser);
		void         Modify(string oper, object usr);
		void         Delete(string oper, System.Guid userId);

		/// <summary>
		/// Freezing and unfreezing take the whole DEUser rather than an id.
		/// </summary>
		void         UserUnfrozen(string oper, DEUser deUser);
		void         UserFrozen(string oper, DEUser deUser);

		void AssignRole(string oper,Guid userId,Guid roleId);
		void DeassignRole(string oper,Guid userId,Guid roleId);
		ArrayList GetAllAssignedRoles(Guid userId);
		//获取当前不在任何组之中的人员列表
		ArrayList GetAllUnassignOrgUsers();


		#region //获取当前在线人员列表
		/// <summary>
		/// The session is typed as object; Logoff takes the same host, product and session values
		/// together with the user id.
		/// </summary>
		DEUser       Logon(string logId, string password, string hostName, string product, object session);
		/// <summary>
		/// Same signature as Logon.
		/// </summary>
		DEUser       LogonWithEncryptedKey(String logId, String password, String hostName, String product, Object session);
				
		System.Collections.IDictionary GetCustomizedSwitches();
		string GetEnterprise();

		void         Logoff(Guid userOid,string hostName, string product, object session);
		/// <summary>
		/// Returns a bool, unlike the other session calls.
		/// </summary>
		bool         UpdateSession(DEOnlineUser2 user);
		void         UpdateClientPort(Guid userOid, string hostName, string product, int port);
		ArrayList GetAllOnlineUsers();
		ArrayList GetOnlineUsers(string productName);
		ArrayList GetOnlineUsers(Guid userOid,string productName);
		#endregion
        


		DEUser       GetByLogId(string logId);
		DEUser       GetByUname(string uname);
		ArrayList    GetAllUsers();
		ArrayList    GetParentOrgs(Guid userId);
		ArrayList    GetParentOrgs(string logId);

		/// <summary>
		/// Validity can be checked by user id or by log id, each together with the password.
		/// </summary>
		bool         IsValidUser(System.Guid userId,string password);
		bool         IsValidUser(String logId,String password);
		/// <summary>
		/// 根据用户ID获取该用户具体信息,重载包含一个bool参数的同名方法
		/// </summary>
		/// <param name="userId"></param>
		/// <returns></returns>
		DEUser       GetUserByOid(Guid userId);
		bool         IsAdministrator(Guid userOid);
		/// <summary>
		/// The sysAdmin flag is the only difference from the one-argument overload.
		/// </summary>
		bool         IsAdministrator(Guid userOid,bool sysAdmin);
		int          GetUserSecurityByOid(Guid userOid);
		int          GetUserSecurityByLogId(String userLogId); //解决未授权限用户不能登录的问题
		ArrayList    GetBelongingProjGroupByUserOid(Guid userOid);//项目通讯簿
		Hashtable GetUserOption(System.Guid userId);
		void DeleteUserOption(string oper,System.Guid userId,string[] oname);
		/// <summary>
		/// Options are name-value pairs, set one at a time or as a Hashtable, and removed by an
		/// array of names.
		/// </summary>
		void SetUserOption(string oper,System.Guid userId,string oname,object ovalue);
		void SetUserOption(string oper,System.Guid userId,Hashtable option);

		string GetSysAdmin();
        
		bool AdminGrantObjectAllowed();      //检查server端是否允许指派对象权限
		bool AdminGrantFolderAllowed();      //检查server端是否允许指派文件夹权限
		bool IsTheUserBeing(string LogId);   //判断有无授权登录
		DataSet CreatSign(Guid fileOid,string fileName,string userLogID,string creatorname, bool IsReplace); //创建签名
		DataSet DeleteSign(string userLogID,string filename);   //删除签名
		Guid FindSameFileOfSign(string fileName,string logID);  //通过文件名和登录名查找文件
		DataSet GetSignByLogID(string userLogID);   //通过登录名查找签名
		DataSet GetSignByUserOid(Guid userOID);     //通过ID获取签名
		DataSet GetSignAll();
		void CreateFinger(DEFinger finger);
		void ModifyFinger(DEFinger finger);
		void DeleteFinger(Guid userid);
		/// <summary>
		/// The overload with num also names which fingerprint; GetFingerByOid has the same pair of
		/// forms.
		/// </summary>
		void DeleteFinger(Guid userid, int num);
		DEFinger GetFingerByOid(Guid userid, int num);
		ArrayList GetFingerByOid(Guid userid);
		ArrayList GetFingers();
		DEUser LogonByFinger(Guid oid, string hostName, string product, object session);
		/// <summary>
		/// Returns a bool and fills the out list errors.
		/// </summary>
		bool IsVaildPassWord(string passWord, out ArrayList errors);

        
	}
}
