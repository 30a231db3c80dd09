/*
 * Declares a store of online users: add one or many, look them up by session id or by a sample
 * DEOnlineUser2, update, remove one, or clear all of them.
 */
using System;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.Common.Interface.Admin.NewResponsibility
{	
	/// <summary>
	/// IOnlineUserManager 的摘要说明。
	/// </summary>
	public interface IOnlineUserManager
	{
		DEOnlineUser2[] GetOnlineUsers();

		DEOnlineUser2 GetOnlineUser(Guid session);

		DEOnlineUser2 GetOnlineUser(DEOnlineUser2 user);

		void AddOnlineUsers(DEOnlineUser2[] users);

		void AddOnlineUser(DEOnlineUser2 user);

		void UpdateOnlineUser(DEOnlineUser2 user);

		void RemoveOnlineUser(DEOnlineUser2 user);

		void RemoveAll();
	}
}
