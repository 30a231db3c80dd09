using System;

namespace Selleno.DraveLio.Common.Interface.Message
{
	/// <summary>
	/// IMessageAddin 的摘要说明。
	/// </summary>
	public interface IMessageAddin
	{
		/// <summary>
		/// 激活ECMS的Message客户端
		/// </summary>
		void ActivateMessageClient();

		/// <summary>
		/// 向指定用户发送Message提醒
		/// </summary>
		/// <param name="rcvOid">被提醒用户的oid</param>
		void SendMessage(Guid rcvOid);
		/// <summary>
		/// 向一组用户发送Message提醒
		/// </summary>
		/// <param name="rcvOids">被提醒用户的oid列表</param>
		void SendMessage(Guid[] rcvOids);
	}
}
