using System;
using Selleno.DraveLio.DEL.TiMessage;

namespace Selleno.DraveLio.Common.Interface.Message
{
	/// <summary>
	/// IMessage 的摘要说明。
	/// </summary>
	public interface IMessage
	{
		///获取指定的方式获取系统消息
		DEMessage[] GetUserMessage(bool isSysMsg, Guid uid, GetMessageWay way);

		//设置消息的状态
		void SetMessageState(Guid[] msgOidList, int newState, Guid oper);

		//获取指定发送人的消息
		DEMessage[] GetUserMessagesBySender(Guid uid,GetMessageWay way,Guid sender, char senderType);

		//插入消息
		void InsertMessage(Guid sender, Guid[] rcverOids, string topic, string content, Guid oper);

		//插入消息，包含附件
		void InsertMessage(Guid sender, Guid[] rcverOids, string topic, string content, Guid oper, System.Collections.Hashtable attachments);

		//插入消息
		void InsertMessage(Guid sender, Guid rcverOid, string topic, string content, Guid oper);
		//插入消息，包含附件
		void InsertMessage(Guid sender, Guid rcverOid, string topic, string content, Guid oper, System.Collections.Hashtable attachments);

		//删除消息
		void DeleteMessage(Guid[] msgOidList, Guid oper);

		//删除消息
		void DeleteMessages(Guid receiver, GetMessageWay way, Guid oper);

		//删除消息
		void DeleteMessages(GetMessageWay way, Guid oper);

		// 阅读消息后，更新状态
		void UpdateMessage(Guid msgOid, Guid user);

		// 根据OID获取事件消息实体
		DEMessage GetMessage(Guid msgOid);

		// 根据OIDs获取事件消息实体
		DEMessage[] GetMessages(Guid[] msgOids);

		// 创建延期阅览消息
		void InsertMessageDelay(DEMessageDelay deMessageDelay, Guid oper);

		// 修改延期阅览消息
		void ModifyMessageDelay(DEMessageDelay deMessageDelay, Guid oper);

		// 删除延期阅览消息
		void DeleteMessageDelay(Guid[] msgOidList, Guid oper);

		// 获取用户延期阅览消息
		DEMessageDelay[] GetUserMessageDelay(Guid uid);
	}
}
