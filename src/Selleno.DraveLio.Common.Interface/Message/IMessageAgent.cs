using System;

namespace Selleno.DraveLio.Common.Interface.Message
{
	/// <summary>
	/// IMessageAgent 的摘要说明。
	/// </summary>
	public interface IMessageAgent
	{
		/// <summary>
		/// ECMS服务器使用，用于异步消息的接收、排队和转发
		/// </summary>
		/// <param name="sender">异步消息的发送者</param>
		/// <param name="topic">异步消息的标题</param>
		/// <param name="content">异步消息的描述</param>
		/// <param name="itemAttached">是否需要附加相关的产品数据项</param>
		[System.Runtime.Remoting.Messaging.OneWay()]
		void ServerAlert(Guid sender, string topic, string content, bool itemAttached);

		/// <summary>
		/// 处理消息中心的消息命令
		/// </summary>
		/// <param name="i">命令列表</param>
		[System.Runtime.Remoting.Messaging.OneWay()]
		void ReceiveCommand(CommandInfo i);
		/// <summary>
		/// 用于测试目的
		/// </summary>
		/// <param name="sender">异步消息的发送者</param>
		/// <param name="topic">异步消息的标题</param>
		/// <param name="content">异步消息的描述</param>
		/// <param name="itemAttached">是否需要附加相关的产品数据项</param>
		/// <returns>调用是否成功</returns>
		bool ClientAlert(Guid sender, string topic, string content, bool itemAttached);
	}
}
