/*
 * Static helpers that each open a new TCP connection to the given host and port, send one message
 * and then close the socket. All of them except SendMessageNoWait also wait for one reply read.
 * String messages are encoded and replies decoded as GB2312. Every method catches any exception
 * and reports failure as an empty string, 0 or false instead of throwing. GetStringsForSendMessage
 * relies on the string overload of GetBytesForSendMessage, while SendMessage repeats the same
 * steps inline with a shorter receive timeout. No connection or state is kept between calls.
 */
using System;
using System.Text;
using System.Net.Sockets;

namespace Evvovo.FenmeNo.BRL.Socket
{
	public class SocketCommFunc
	{
		/// <summary>
		/// 发送TCP协议数据报并返无连接tcp协议数据报的返回消息
		/// </summary>
		/// <param name="host">发送的目的地址</param>
		/// <param name="hostPort">密证服务器的端口号</param>
		/// <param name="msgContent">TCP数据报内容</param>
		public static string SendMessage(string host, int hostPort, string msgContent)
		{
			try
			{
				Encoding temp_Encoding = Encoding.GetEncoding("gb2312");

				//建立远程连接，参数分别是地址簇，socket类型，协议类型
				System.Net.Sockets.Socket temp_ClientSocket = new System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
				// Send and receive each give up after 2 seconds; a timeout throws a
				// SocketException, which the catch turns into an empty string.
				temp_ClientSocket.SendTimeout = 2000;
				temp_ClientSocket.ReceiveTimeout = 2000;
				temp_ClientSocket.Connect(host, hostPort);

				byte[] tempByte_Data = temp_Encoding.GetBytes(msgContent);
				int tempInt_s = temp_ClientSocket.Send(tempByte_Data);

				// The buffer holds 1025 bytes and Receive is called once, so the result is
				// whatever arrived in that first read; for example, a 3000-byte reply yields at
				// most its first 1025 bytes.
				byte[] tempByte_Buffer = new byte[1024 + 1];
				int iReceive = temp_ClientSocket.Receive(tempByte_Buffer);
				// Only the iReceive bytes actually read are decoded; a zero-byte reply (the peer
				// closed without answering) gives an empty string, the same value a failure
				// returns.
				string tempString_ReceivedData = temp_Encoding.GetString(tempByte_Buffer, 0, iReceive);
				//关闭连接
                SocketShutdown shutdown = SocketShutdown.Both;
				temp_ClientSocket.Shutdown(shutdown);
				temp_ClientSocket.Close();
				return tempString_ReceivedData;
			}
			catch(Exception obj)
			{
                // Any failure, from the encoding lookup through connect, send, receive or close,
                // ends here, so callers see the same empty string as for an empty reply.
                return "";
            }
		}


		/// <summary>
		/// 发送TCP协议数据报并返无连接tcp协议数据报的返回消息内容
		/// </summary>
		/// <param name="host">发送的目的地址</param>
		/// <param name="hostPort">密证服务器的端口号</param>
		/// <param name="msgContent">TCP数据报内容</param>
		public static string GetStringsForSendMessage(string host, int hostPort, string msgContent)
		{
			try
			{
				Encoding temp_Encoding = Encoding.GetEncoding("gb2312");

                
				// The 1025-byte buffer caps the reply; the callee fills it and returns the byte
				// count, or 0 on any failure, which decodes to an empty string.
				byte[] tempByte_Buffer = new byte[1024 + 1];
				int iReceive = GetBytesForSendMessage(host,hostPort , msgContent, tempByte_Buffer);
				return temp_Encoding.GetString(tempByte_Buffer, 0, iReceive);
			}
			catch(Exception obj)
			{
                return "";
            }
		}
        /// <summary>
		/// 发送TCP协议数据报并返无连接tcp协议数据报的返回消息字节长度
		/// </summary>
		/// <param name="host">发送的目的地址</param>
		/// <param name="hostPort">密证服务器的端口号</param>
		/// <param name="msgContent">TCP数据报内容</param>
        /// <param name="buffer">返回缓冲的字节缓冲数组</param>
		public static Int32 GetBytesForSendMessage(string host, int hostPort, string msgContent,  byte[] buffer)
		{
            try
            {
                Encoding temp_Encoding = Encoding.GetEncoding("gb2312");

                //建立远程连接，参数分别是地址簇，socket类型，协议类型
                System.Net.Sockets.Socket temp_ClientSocket = new System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
                temp_ClientSocket.SendTimeout = 2000;
                // Waits up to 5 seconds for the reply, longer than the 2 seconds SendMessage
                // allows.
                temp_ClientSocket.ReceiveTimeout = 5000;
                temp_ClientSocket.Connect(host, hostPort);
                byte[] tempByte_Data = temp_Encoding.GetBytes(msgContent);
                int tempInt_s = temp_ClientSocket.Send(tempByte_Data);
                // Receives straight into the caller's buffer, so its length caps the reply; the
                // return value counts the valid bytes at its start, and bytes after them keep
                // their old content.
                int iReceive = temp_ClientSocket.Receive(buffer);
                //关闭连接
                SocketShutdown shutdown = SocketShutdown.Both;
                temp_ClientSocket.Shutdown(shutdown);
                temp_ClientSocket.Close();
                return iReceive;
            }
            catch (Exception obj)
            {
                // Failure returns 0, the same value as a peer that closed without replying.
                return 0;
            }
		}
        /// <summary>
        /// 发送TCP协议数据报并返无连接tcp协议数据报的返回消息字节长度
        /// </summary>
        /// <param name="host">发送的目的地址</param>
        /// <param name="hostPort">服务器的端口号</param>
        /// <param name="msgContentBytes">TCP数据报字节数组</param>
        /// <param name="buffer">返回缓冲的字节缓冲数组</param>
        public static Int32 GetBytesForSendMessage(string host, int hostPort, byte[] msgContentBytes, byte[] buffer)
        {
            // Unlike the string overload, no send or receive timeouts are set, so the blocking
            // calls use the socket defaults and can wait without limit.
            try
            {
                //建立远程连接，参数分别是地址簇，socket类型，协议类型
                System.Net.Sockets.Socket temp_ClientSocket = new System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
                temp_ClientSocket.Connect(host, hostPort);
                // The bytes go out exactly as given, with no encoding step.
                int tempInt_s = temp_ClientSocket.Send(msgContentBytes);
                int iReceive = temp_ClientSocket.Receive(buffer);
                //关闭连接
                SocketShutdown shutdown = SocketShutdown.Both;
                temp_ClientSocket.Shutdown(shutdown);
                temp_ClientSocket.Close();
                return iReceive;
            }
            catch (Exception obj)
            {
                return 0;
            }
        }
		/// <summary>
		/// 发送TCP协议数据报无连接tcp协议数据报不需要返回值数据
		/// </summary>
		/// <param name="host">发送的目的地址</param>
		/// <param name="hostPort">密证服务器的端口号</param>
		/// <param name="msgContent">TCP数据报内容</param>
		public static bool SendMessageNoWait(string host, int hostPort, string msgContent)
		{
            try
            {
			    Encoding temp_Encoding = Encoding.GetEncoding("gb2312");

                //建立远程连接，参数分别是地址簇，socket类型，协议类型
                System.Net.Sockets.Socket temp_ClientSocket = new System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
                temp_ClientSocket.SendTimeout = 2000;
                temp_ClientSocket.Connect(host, hostPort);

                byte[] tempByte_Data = temp_Encoding.GetBytes(msgContent);
                // Returns right after sending and reads no reply, so true only means send and
                // close raised no exception, not that the peer handled the message.
                int tempInt_s = temp_ClientSocket.Send(tempByte_Data);
                //关闭连接
                SocketShutdown shutdown = SocketShutdown.Both;
                temp_ClientSocket.Shutdown(shutdown);
                temp_ClientSocket.Close();
                return true;
           }
           catch(Exception obj)
           {
               return false;
           }
	}

    }
}
