/*
 * Declares the view contract: saving and reading the view model as a DataSet, creating, changing,
 * locking and deleting views, linking them to principals and attributes, and granting them to
 * users.
 */
using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Admin.View
{
	/// <summary>
	/// IView 的摘要说明。
	/// </summary>
	public interface IView
	{

		#region //视图模型接口
		void	  SaveViewModel(DataSet vm, string viewStamp, string oper);
		DataSet   GetViewModel();
		ArrayList GetUserViews(Guid userId);
		/// <summary>
		/// Takes the view id as a string, while hasUsedInViewModel takes a Guid.
		/// </summary>
		bool	  HasUsed(string viewOid);
		ArrayList GetAllViews();
		#endregion
    
		#region //视图接口
		void CreateNewView(DEView deView);
		void CreateRelatView2Prin(Guid viewOid,ArrayList deV2PList);
		ArrayList GetViewPrins(Guid viewOid);
		void CreateRelatView2Attr(Guid viewOid,ArrayList deV2AList);
		ArrayList GetViewAttrInList(Guid viewOid);
		void ModifyView(DEView deView, Guid userOid);
		/// <summary>
		/// The lock is set by view id and user id and checked with hasLocked.
		/// </summary>
		void ModifyViewLocker(Guid viewOid, Guid userOid);
		bool hasUsedInViewModel(Guid viewOid);
		bool hasLocked(Guid viewOid,Guid oper);
		void DeleteView(Guid viewOid);
		#endregion

		#region 用户组过滤用户允许属性
		ArrayList GetUserAllowedAttribute(Guid viewId,Guid classId,Guid userId);
		#endregion

		//获取指定用户具有的所有视图和对应的视图模型
		DataSet GetViewAndVMByUserOid(Guid userOid);

		/// <summary>
		/// Principal ids and types come in as two ArrayLists.
		/// </summary>
		void SaveGrantUsers(Guid viewOid, ArrayList prinOids, ArrayList prinTypes, Guid userOid);

		ArrayList GetUserGrantedViews(Guid userOid);

		ArrayList GetGrantedUsersByView(Guid viewOid);			
	}
}
