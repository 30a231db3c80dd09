using System;
using System.Collections;

namespace Selleno.DraveLio.Common.Interface.Message
{
	/// <summary>
	/// IEmailAddin 的摘要说明。
	/// </summary>
	public interface IEmailAddin
	{
		/// <summary>
		/// 激活ECMS的Email客户端
		/// </summary>
		void ActivateEmailClient();

		/// <summary>
		/// 向指定用户发送Email提醒
		/// </summary>
		/// <param name="rcvOid">被提醒用户的oid</param>
		/// <param name="topic">Email标题</param>
		/// <param name="content">Email文本内容</param>
		/// <param name="attachments">Email附件列表</param>
		void SendEmail(Guid rcvOid, string topic, string content, ArrayList attachments);

		/// <summary>
		/// 向一组用户发送Email提醒
		/// </summary>
		/// <param name="rcvOids">被提醒用户的oid列表</param>
		/// <param name="topic">Email标题</param>
		/// <param name="content">Email文本内容</param>
		/// <param name="attachments">Email附件列表</param>
		void SendEmail(Guid[] rcvOids, string topic, string content, ArrayList attachments);
	}
}
