using System;
using System.Collections.Generic;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;
using Selleno.DraveLio.DEL.Admin.BizOperation;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Admin.BizOperation
{
	/// <summary>
	/// Resolves which operations a user may run on business items in a scope, and which server
	/// class carries each one out.
	/// </summary>
	public interface IOperationControl
	{
		/// <summary>
		/// 获取操作数列表
		/// </summary>
		/// <param name="userOid">用户Oid</param>
		/// <param name="items">比配的业务对象(BO列表)</param>
		/// <param name="scope">scope</param>
		List<DEOperation> GetOperations( Guid userOid, List<IBizItem> items, string scope );

		/// <summary>
		/// 判断是否可以执行操作
		/// </summary>
		/// <param name="userOid">用户Oid</param>
		/// <param name="item">比配的业务对象</param>
		/// <param name="scope">scope</param>
		/// <param name="operCode">操作代码</param>
		bool CanDoOperation(Guid userOid, IBizItem item, string scope, string operCode );

		/// <summary>
		/// 获取操作绑定的后台类类名
		/// </summary>
		/// <param name="operCode">操作代码</param>
		/// <param name="className">类名称</param>
		/// <param name="scope">应用范围</param>
		/// <returns>null：失败,否则成功</returns>
		string GetBindingClassName( string operCode, string className, string scope );
	}
}
