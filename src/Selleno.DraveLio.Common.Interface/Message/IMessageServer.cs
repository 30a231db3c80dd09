namespace Selleno.DraveLio.Common.Interface.Message
{
	/// <summary>
	/// IMessageServer 的摘要说明。
	/// </summary>
	public interface IMessageServer
	{
		/// <summary>
		/// ECMS服务器使用，负责消息的发送
		/// </summary>
		/// <param name="clientURL">目标客户端相对父级频道的URL</param>
		[System.Runtime.Remoting.Messaging.OneWay()]
		void PostAlert(string clientURL);
	}
}
