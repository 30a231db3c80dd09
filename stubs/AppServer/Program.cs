// Stands in for the application server, which is not in the tree: the console start and its settings.
// Settings come from AppServer.exe.config (appSettings) and may be overridden as key=value arguments, e.g.
//   mono AppServer.exe ListenAddress=127.0.0.1 LoginPort=11001 MessagePort=11002 ClientPort=11011
using System;
using System.Configuration;
using System.Threading;

namespace Evvovo.FenmeNo.Stubs.AppServer
{
    public sealed class Settings
    {
        public string ListenAddress = "127.0.0.1";
        public int LoginPort = 11001, MessagePort = 11002, ClientPort = 11011;
        /// <summary>Where notices go; empty: the address each receiver's heartbeat came from.</summary>
        public string ClientHost = "";
        public string Databases = "PDM@127.0.0.1@PDM.mdb@@";
        public string FtpServers = "";

        public static Settings Load(string[] args)
        {
            var s = new Settings();
            foreach (string key in ConfigurationManager.AppSettings.AllKeys) s.Set(key, ConfigurationManager.AppSettings[key]);
            foreach (string a in args)
            {
                int eq = a.IndexOf('=');
                if (eq > 0) s.Set(a.Substring(0, eq).TrimStart('-', '/'), a.Substring(eq + 1));
            }
            return s;
        }

        void Set(string key, string value)
        {
            switch (key.ToLowerInvariant())
            {
                case "listenaddress": ListenAddress = value; break;
                case "loginport": LoginPort = int.Parse(value); break;
                case "messageport": MessagePort = int.Parse(value); break;
                case "clientport": ClientPort = int.Parse(value); break;
                case "clienthost": ClientHost = value; break;
                case "databases": Databases = value; break;
                case "ftpservers": FtpServers = value; break;
                default: throw new ArgumentException("unknown setting " + key);
            }
        }
    }

    static class Program
    {
        static int Main(string[] args)
        {
            var settings = Settings.Load(args);
            var stop = new ManualResetEvent(false);
            Console.CancelKeyPress += (s, e) => { e.Cancel = true; stop.Set(); };
            using (var server = new Server(settings))
            {
                server.Start();
                Console.WriteLine("AppServer stand-in on {0}: login/online {1}, messages {2}; notices to port {3}",
                                  settings.ListenAddress, settings.LoginPort, settings.MessagePort, settings.ClientPort);
                stop.WaitOne();
            }
            return 0;
        }
    }
}
