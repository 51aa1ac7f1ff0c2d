// 009 DalleLix: the link to a panel, driven as the main application drives DalleLix.Network.
using System;
using System.Linq;
using System.Threading;
using DalleLix;

namespace ramvmain
{
    internal static class PanelLink
    {
        // connect <udp|tcp|tls|cbs> <host> <port> <hex bytes>: opens the link, sends the bytes,
        // waits for OnReceive and prints the reply; the diagnostics (StatusCallback) as they come.
        public static int Connect(string[] args)
        {
            if (args.Length < 4)
            {
                Console.WriteLine("connect <udp|tcp|tls|cbs> <host> <port> <hex bytes>");
                return 2;
            }
            string link = args[0].ToLowerInvariant(), host = args[1], port = args[2];
            string hex = string.Concat(args.Skip(3)).Replace("-", "").Replace(" ", "");
            object data = Enumerable.Range(0, hex.Length / 2).Select(i => Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray();
            using (var replied = new ManualResetEventSlim())
            {
                Network network = new Network();
                network.StatusCallback += message => Console.WriteLine("status: " + message);
                network.OnReceive += replied.Set;
                network.Transport = link == "udp" ? Network.Protocol.UDP : link == "cbs" ? Network.Protocol.CBS : Network.Protocol.TCP;
                network.UseSSL = link == "tls";
                network.SetWebSocketCredentials("ws://" + host + ":" + port + "/", null, null, null, 0, null, null, false, false);
                string localPort = "";
                int timeOut = 3000;
                network.Open(ref localPort, ref timeOut);
                Console.WriteLine("sent: {0}", network.Send(ref data, ref host, ref port));
                int result = 1;
                if (replied.Wait(timeOut))
                {
                    object reply = null;
                    string ip = null;
                    int length = network.Receive(ref reply, ref ip);
                    Console.WriteLine("reply: {0} bytes from {1} port {2}: {3}", length, ip, network.RemotePort, BitConverter.ToString((byte[])reply));
                    result = 0;
                }
                else
                {
                    Console.WriteLine("no reply");
                }
                network.Close();
                return result;
            }
        }

        // ping <host>: name to IP, then an ICMP echo (TTL 64, 5 s).
        public static int Ping(string[] args)
        {
            string host = args.Length > 0 ? args[0] : "", status = null;
            int roundTrip = 0;
            bool ok = new Network().PingPanel(host, 64, 5, ref roundTrip, ref status);
            Console.WriteLine("ping {0}: {1} {2} ms", host, status, roundTrip);
            return ok ? 0 : 1;
        }

        // usbport: the COM port of a US1B panel, from the USB device entries of the registry.
        public static int UsbPort(string[] args)
        {
            int port = new Network().GetUS1BPortNumber();
            Console.WriteLine("US1B port: {0}", port);
            return port < 0 ? 1 : 0;
        }
    }
}
