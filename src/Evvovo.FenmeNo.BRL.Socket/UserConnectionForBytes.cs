/*
 * Wraps one TcpClient connection like UserConnection, but passes received data as raw byte chunks
 * of up to 90083 bytes instead of decoded text. The constructor for a connected client starts the
 * asynchronous read chain at once. StreamReceiver ends each read, gives LineReceived handlers a
 * copy of the bytes and issues the next read, until the peer closes or an exception occurs. Sends
 * and read completion use the client stream as their shared lock.
 */
using System;
using System.Net;
using System.Text;
using System.Net.Sockets;
using System.IO;

namespace Evvovo.FenmeNo.BRL.Socket
{
    public class UserConnectionForBytes
    {
        public delegate void LineReceivedEventHandler(UserConnectionForBytes sender, byte[] bytesData);
        //声明类型为LineReceivedEventHandler的事件
        public event LineReceivedEventHandler LineReceived;

        /// <summary>
        /// Each read requests at most 90083 bytes, and TCP keeps no message boundaries, so one sent
        /// message may arrive split over several events, or several messages may arrive in one.
        /// </summary>
        private const int READ_BUFFER_SIZE = 90083;
        //文件读取字节缓冲区
        private byte[] readBuffer = new byte[READ_BUFFER_SIZE + 1];
        //声明tcp连接对象
        private TcpClient client;
        //连接对象用户名
        private string strName;

        public UserConnectionForBytes(TcpClient client)
        {
            this.client = client;
            this.RemoteIP = ((IPEndPoint)client.Client.RemoteEndPoint).Address.ToString();
            this.RemotePort = ((IPEndPoint)client.Client.RemoteEndPoint).Port;
            //开始TCP异步连接，使用流STREAM异步接收数据
            this.client.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, new AsyncCallback(this.StreamReceiver), null);
        }

        public UserConnectionForBytes()
        {
            // The parameterless form creates an unconnected client and starts no read, and nothing
            // in this class starts one later.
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
            // Locking the stream keeps this write from interleaving with other sends and with the
            // read calls in StreamReceiver.
            lock (client.GetStream())
            {
                //对数据进行规格声明
                System.IO.StreamWriter writeStream = new System.IO.StreamWriter(client.GetStream(), System.Text.Encoding.GetEncoding("gb2312"));//对数据的编码

                writeStream.Write(Data);
                // Flushed without disposing, so the writer leaves the shared stream open.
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
                // Raw bytes with no length prefix, so the receiver must find message boundaries
                // itself.
                writeStream.Write(data);
                writeStream.Flush();
            }
        }
        //TCP异步接收
        //ar为实现异步调用结束的方法状态
        private void StreamReceiver(IAsyncResult ar)
        {
            int BytesRead;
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
                //隐含事件LineRecieved判断
                LineReceivedEventHandler handler = LineReceived;
                if ((handler != null))
                {
                    // The handler gets a copy holding exactly the BytesRead bytes of this chunk.
                    byte[] chunk = new byte[BytesRead];
                    // The copy matters because readBuffer is refilled by the next read once this
                    // callback goes on.
                    Array.Copy(readBuffer, chunk, BytesRead);
                    handler(this, chunk);
                }

                lock (client.GetStream())
                {
                    client.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, new AsyncCallback(StreamReceiver), null);
                }
            }
            catch (Exception obj)
            {
                // Any exception, handler exceptions included, ends reading for good, since nothing
                // restarts the chain.
                return;
            }
        }
    }
}
