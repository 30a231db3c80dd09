/*
 * Wraps one TcpClient connection, sending strings as GB2312 text or raw bytes, and passes incoming
 * data to LineReceived as decoded text chunks as they were read, not split at line ends. Receiving
 * is a chain of asynchronous reads: attaching the first handler issues BeginRead, and each
 * completion in StreamReceiver decodes the chunk, raises the event and issues the next read. The
 * chain stops when the peer closes (zero bytes) or any exception occurs. The client's stream
 * object is the lock for writes and for ending and starting reads.
 */
using System;
using System.Net;
using System.Text;
using System.Net.Sockets;
using System.IO;

namespace Evvovo.FenmeNo.BRL.Socket
{
	public class UserConnection
	{
		public delegate void LineReceivedEventHandler(UserConnection sender, string Data);
		//声明类型为LineReceivedEventHandler的事件
        private LineReceivedEventHandler lineReceived;
        private bool reading;
        /// <summary>
        /// Reading starts when the first handler is attached, so no chunk arrives before it.
        /// </summary>
        public event LineReceivedEventHandler LineReceived
        {
            add
            {
                lineReceived += value;
                // Reading starts at most once per instance, because the flag is never cleared and
                // later handlers just join the running chain; a client that is missing or not
                // connected, as from the parameterless constructor, starts no read.
                if (reading || client == null || !client.Connected) return;
                reading = true;
                //开始TCP异步连接，使用流STREAM异步接收数据
                this.client.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, new AsyncCallback(this.StreamReceiver), null);
            }
            remove { lineReceived -= value; }
        }

		/// <summary>
		/// Reads ask for at most 255 bytes, so the extra slot in readBuffer stays unused.
		/// </summary>
		private const int READ_BUFFER_SIZE = 255;
		//文件读取字节缓冲区
		private byte[] readBuffer = new byte[READ_BUFFER_SIZE+1];
		//GB2312解码器，跨次读取保留未完成的字节
		private Decoder readDecoder = System.Text.Encoding.GetEncoding("gb2312").GetDecoder();
		//声明tcp连接对象
		private TcpClient client;
		//连接对象用户名
		private string strName;

		/// <summary>
		/// The client must already be connected, because RemoteEndPoint is read here. Reading
		/// starts when a LineReceived handler is attached.
		/// </summary>
		public UserConnection(TcpClient client)
		{
			this.client = client;
			this.RemoteIP = ((IPEndPoint)client.Client.RemoteEndPoint).Address.ToString();
			this.RemotePort = ((IPEndPoint)client.Client.RemoteEndPoint).Port;
		}

		public UserConnection()
		{
			// Creates an unconnected client with RemoteIP and RemotePort left unset; since it is
			// not connected, attaching a handler starts no read.
			client = new TcpClient();
		}
		/// <summary>
		/// 用户名
		/// </summary>
		public string Name
		{
			get
			{
				return strName;
			}
			set
			{
				strName = value;
			}
		}
		private string m_remoteIP;
		/// <summary>
		/// 远程IP地址
		/// </summary>
		public string RemoteIP
		{
			get
			{
				return m_remoteIP;
			}
			set
			{
				m_remoteIP = value;
			}
		}
		private int m_remotePort;
		/// <summary>
		/// 远程端口号
		/// </summary>
		public int RemotePort
		{
			get
			{
				return m_remotePort;
			}
			set
			{
				m_remotePort = value;
			}
		}

        /// <summary>
        /// 异步发送数据（字符串）
        /// </summary>
        /// <param name="Data"></param>
        public void SendData(string Data)
        {
            // GetStream returns the same NetworkStream each time, so locking it serialises sends
            // with each other and with EndRead and BeginRead in StreamReceiver.
            lock (client.GetStream())
            {
                //对数据进行规格声明
                System.IO.StreamWriter writeStream = new System.IO.StreamWriter(client.GetStream(), System.Text.Encoding.GetEncoding("gb2312"));//对数据的编码

                // The writer is flushed but not disposed, because disposing it would close the
                // shared network stream.
                writeStream.Write(Data);
                writeStream.Flush();
            }
        }

        /// <summary>
        /// 异步发送数据（字节数组）
        /// </summary>
        /// <param name="data"></param>
        public void SendData(byte[] data)
        {
            lock (client.GetStream())
            {
                //对数据进行规格声明
                System.IO.BinaryWriter writeStream = new System.IO.BinaryWriter(client.GetStream());//对数据的编码
                // BinaryWriter.Write(byte[]) writes the raw bytes with no length prefix.
                writeStream.Write(data);            
                writeStream.Flush();
            }
        }
		//TCP异步接收
		//ar为实现异步调用结束的方法状态
		private void StreamReceiver(IAsyncResult ar)
		{
			int BytesRead;
			string strMessage;
			try
			{
				//结束挂起的异步读取
                lock (client.GetStream())
                {
                    BytesRead = client.GetStream().EndRead(ar);
                }
				//接收0个字节，则退出
				if (BytesRead == 0)
					return;
				//通过事件返回数据
				char[] chars = new char[readDecoder.GetCharCount(readBuffer, 0, BytesRead)];
				// The decoder holds back a trailing GB2312 lead byte for the next chunk; for
				// example, 255 bytes ending in half of a two-byte character decode only the first
				// 254, and the last byte joins the next read.
				int charCount = readDecoder.GetChars(readBuffer, 0, BytesRead, chars, 0);
				strMessage = new string(chars, 0, charCount);
				//隐含事件LineRecieved判断
				LineReceivedEventHandler handler = lineReceived;
				if ((handler != null))
				{
					// Handlers run on the read-completion thread outside the lock, and the next
					// read is only issued after they return, so a slow handler delays receiving.
					handler(this, strMessage);
				}


                lock (client.GetStream())
                {
                    client.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, new AsyncCallback(StreamReceiver), null);
                }
			}
			catch(Exception obj)
			{
                // Any exception, including one thrown by a handler, ends the read chain without
                // notifying callers.
                return;
            }
		}
	}
}
