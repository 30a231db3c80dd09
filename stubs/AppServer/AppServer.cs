// Stands in for the application server, which is not in the tree. It takes what the client code sends:
//  - port 11001 (LoginPort): the strings of StringCryptography.EncryptString, sent as ASCII hex:
//      "$$$$!@#$<tool>"                  login (UIL.PDMLogin FrmLogin.TxtServerLeave), answered with the server/FTP list;
//      "****<user>$<host>|<db>!@#$<tool>" heartbeat (UIL.Common UilCommFunc.SendOnlineMessage), no answer;
//      "@@##<user>$<host>!@#$<tool>"      logout (UIL.Common UilCommFunc.UnLogin), no answer;
//    and in plain GB2312 "&$$&<u1>&&&&&<u2>..." role reset (UIL.UserRight FrmSetRight), answered "ok", pushes "ResetRight"
//    to each listed online user's tool listener (APP.FenmeNoIntegration FenmeNoIface listens on its LoginType's number);
//  - port 11002 (MessagePort): GB2312 "<sender>@@<receiver>@@<topic>@@<time>" (UIL.Message, BRL.Common SaveAndSendMessageToServer),
//    answered "ok" or "offline", pushed as "#####<sender>#####<topic>#####<time>" to the receiver's TiMessage
//    listener (UIL.Message FrmMain.DoListen, port 11011 = ClientPort) on the address the receiver is online from.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Evvovo.FenmeNo.Common.Declare;
using Evvovo.FenmeNo.Common.Encrypt;

namespace Evvovo.FenmeNo.Stubs.AppServer
{
    public sealed class Server : IDisposable
    {
        // SocketCommFunc and UserConnection (BRL.Socket) encode and decode with GB2312.
        static readonly Encoding Gb = Encoding.GetEncoding("gb2312");

        sealed class Online
        {
            public string User, Host, Db, Tool;
            public IPAddress Address;
            public DateTime LastSeen;
        }

        readonly Settings settings;
        readonly Dictionary<string, Online> online = new Dictionary<string, Online>(StringComparer.OrdinalIgnoreCase);
        readonly List<TcpListener> listeners = new List<TcpListener>();

        public Server(Settings settings) { this.settings = settings; }

        public void Start()
        {
            Listen(settings.LoginPort, OnLoginPort);
            Listen(settings.MessagePort, OnMessagePort);
        }

        public void Dispose()
        {
            foreach (var l in listeners) l.Stop();
            listeners.Clear();
        }

        /// <summary>Whether a heartbeat of the user has been seen and no logout since.</summary>
        public bool IsOnline(string user)
        {
            lock (online) return online.Values.Any(o => string.Equals(o.User, user, StringComparison.OrdinalIgnoreCase));
        }

        void Listen(int port, Func<string, IPAddress, string> handle)
        {
            var listener = new TcpListener(IPAddress.Parse(settings.ListenAddress), port);
            listener.Start();
            listeners.Add(listener);
            new Thread(() =>
            {
                try
                {
                    while (true)
                    {
                        var client = listener.AcceptTcpClient();
                        ThreadPool.QueueUserWorkItem(_ => Serve(client, handle));
                    }
                }
                catch (SocketException) { }          // Stop() ends the accept loop
                catch (ObjectDisposedException) { }
            }) { IsBackground = true, Name = "AppServer:" + port }.Start();
        }

        static void Serve(TcpClient client, Func<string, IPAddress, string> handle)
        {
            using (client)
            {
                try
                {
                    var peer = ((IPEndPoint)client.Client.RemoteEndPoint).Address;
                    string text = Gb.GetString(ReadMessage(client.Client));
                    if (text.Length == 0) return;
                    string reply = handle(text, peer);
                    if (reply != null) client.Client.Send(Gb.GetBytes(reply));
                    client.Client.Shutdown(SocketShutdown.Both);
                }
                catch (Exception ex) { Console.Error.WriteLine("AppServer: " + ex.Message); }
            }
        }

        // One message per connection and no terminator: the sender either closes (SendMessageNoWait) or waits for
        // the answer (SendMessage, the login), so read until the peer closes or nothing more comes for a moment.
        static byte[] ReadMessage(Socket s)
        {
            var data = new List<byte>();
            var buf = new byte[4096];
            s.ReceiveTimeout = 5000;
            int n = s.Receive(buf);
            while (n > 0)
            {
                data.AddRange(buf.Take(n));
                if (!s.Poll(200 * 1000, SelectMode.SelectRead)) break;
                n = s.Receive(buf);
            }
            return data.ToArray();
        }

        // ---- port 11001 ----

        string OnLoginPort(string text, IPAddress peer)
        {
            if (text.StartsWith("&$$&"))
                return ResetRoles(text.Substring(4).Split(new[] { "&&&&&" }, StringSplitOptions.RemoveEmptyEntries));

            string plain = Decrypt(text);
            if (plain == null) return null;
            int sep = plain.LastIndexOf("!@#$", StringComparison.Ordinal);
            if (sep < 0) return null;
            string body = plain.Substring(0, sep), tool = plain.Substring(sep + 4);

            if (body == "$$$$")
                return settings.Databases + "||" + settings.FtpServers;   // FrmLogin splits at "||", "," and "<$@$>"
            if (body.StartsWith("****"))
            {
                string userHost = body.Substring(4), db = "";
                int bar = userHost.LastIndexOf('|');
                if (bar >= 0) { db = userHost.Substring(bar + 1); userHost = userHost.Substring(0, bar); }
                SplitUserHost(userHost, out string user, out string host);
                lock (online)
                    online[user + "$" + host + "!" + tool] = new Online { User = user, Host = host, Db = db, Tool = tool, Address = peer, LastSeen = DateTime.Now };
                Console.WriteLine("online  {0} at {1} ({2}) with {3}", user, host, peer, tool);
            }
            else if (body.StartsWith("@@##"))
            {
                SplitUserHost(body.Substring(4), out string user, out string host);
                lock (online) online.Remove(user + "$" + host + "!" + tool);
                Console.WriteLine("offline {0} at {1} with {2}", user, host, tool);
            }
            return null;
        }

        static void SplitUserHost(string s, out string user, out string host)
        {
            int d = s.IndexOf('$');
            user = d < 0 ? s : s.Substring(0, d);
            host = d < 0 ? "" : s.Substring(d + 1);
        }

        // EncryptString gives upper-case hex of whole 24-byte Rijndael blocks; anything else is not one of its strings
        // (DecryptString would show a message box on it).
        static string Decrypt(string text)
        {
            text = text.Trim();
            if (text.Length == 0 || text.Length % 48 != 0 || !text.All(Uri.IsHexDigit)) return null;
            string plain = "";
            return StringCryptography.DecryptString(text, ref plain) > 0 ? plain : null;
        }

        // The integration (APP.FenmeNoIntegration FenmeNoIface) listens on the port numbered by its LoginType and reads "ResetRight".
        string ResetRoles(string[] users)
        {
            List<Online> targets;
            lock (online) targets = online.Values.Where(o => users.Contains(o.User, StringComparer.OrdinalIgnoreCase)).ToList();
            foreach (var o in targets)
                if (Enum.TryParse(o.Tool, out PDMGlobal.LoginType lt) && Enum.IsDefined(typeof(PDMGlobal.LoginType), lt))
                {
                    var target = o;
                    ThreadPool.QueueUserWorkItem(_ => Push(ClientAddress(target), (int)lt, "ResetRight"));
                }
            Console.WriteLine("role reset for {0}: {1} online", string.Join(",", users), targets.Count);
            return "ok";
        }

        // ---- port 11002 ----

        string OnMessagePort(string text, IPAddress peer)
        {
            string[] f = text.Split(new[] { "@@" }, StringSplitOptions.None);
            if (f.Length < 4) return "error";
            string sender = f[0], receiver = f[1].Trim(), topic = f[2], time = f[3];
            List<IPAddress> to;
            lock (online)
                to = online.Values.Where(o => string.Equals(o.User, receiver, StringComparison.OrdinalIgnoreCase))
                                  .Select(ClientAddress).Distinct().ToList();
            Console.WriteLine("notice  {0} -> {1} \"{2}\" to {3} host(s)", sender, receiver, topic, to.Count);
            if (to.Count == 0) return "offline";   // the message stays in MsgServer; the inbox shows it
            string notice = "#####" + sender + "#####" + topic + "#####" + time;   // UIL.Message FrmMain.OnLineReceived
            foreach (var a in to) ThreadPool.QueueUserWorkItem(_ => Push(a, settings.ClientPort, notice));
            return "ok";
        }

        IPAddress ClientAddress(Online o)
        {
            if (string.IsNullOrEmpty(settings.ClientHost)) return o.Address;
            return Dns.GetHostAddresses(settings.ClientHost).First(a => a.AddressFamily == AddressFamily.InterNetwork);
        }

        // The listener answers "ok" once its handler has the text. UserConnection (BRL.Socket) starts reading before the
        // listener attaches its handler, so a text read in that gap is lost unanswered: send it once more then.
        static void Push(IPAddress address, int port, string text)
        {
            try
            {
                using (var c = new TcpClient())
                {
                    c.Connect(address, port);
                    c.Client.ReceiveTimeout = 2000;
                    var buf = new byte[256];
                    for (int attempt = 0; attempt < 2; attempt++)
                    {
                        c.Client.Send(Gb.GetBytes(text));
                        try { if (c.Client.Receive(buf) > 0) return; }
                        catch (SocketException) { }
                    }
                }
            }
            catch (Exception ex) { Console.Error.WriteLine("AppServer: push to {0}:{1} failed: {2}", address, port, ex.Message); }
        }
    }
}
