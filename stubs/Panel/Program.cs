// Stand-in for an RPS panel that 009 DalleLix links to: on 127.0.0.1 it answers each UDP datagram
// to its sender, each TCP request on a kept connection, the same over TLS (a self-signed
// certificate for Ixdalin.com, made at start) and each binary web-socket frame. Every reply is the
// link's marker ("UDP:", "TCP:", "TLS:", "WS:") followed by the request's bytes.
// Usage: Panel <udp port> <tcp port> <tls port> <web-socket port>; prints "ready" once listening.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Net.WebSockets;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;
using System.Threading.Tasks;

internal static class Program
{
    private static byte[] Reply(string marker, byte[] request, int count)
    {
        return Encoding.ASCII.GetBytes(marker).Concat(request.Take(count)).ToArray();
    }

    private static void Main(string[] args)
    {
        int[] ports = args.Select(int.Parse).ToArray();
        var udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, ports[0]));
        var tcp = new TcpListener(IPAddress.Loopback, ports[1]);
        var tls = new TcpListener(IPAddress.Loopback, ports[2]);
        var web = new HttpListener();
        web.Prefixes.Add("http://127.0.0.1:" + ports[3] + "/");
        tcp.Start();
        tls.Start();
        web.Start();
        using (RSA key = RSA.Create(2048))
        {
            var request = new CertificateRequest("CN=Ixdalin.com", key, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
            X509Certificate2 certificate = request.CreateSelfSigned(DateTimeOffset.Now.AddDays(-1), DateTimeOffset.Now.AddYears(1));
            Task.Run(() => ServeUdp(udp));
            Task.Run(() => Accept(tcp, stream => stream));
            Task.Run(() => Accept(tls, stream =>
            {
                var ssl = new SslStream(stream);
                ssl.AuthenticateAsServer(certificate);
                return ssl;
            }, "TLS:"));
            Task.Run(() => ServeWebSockets(web));
            Console.WriteLine("ready");
            Thread.Sleep(Timeout.Infinite);
        }
    }

    private static async Task ServeUdp(UdpClient udp)
    {
        while (true)
        {
            UdpReceiveResult got = await udp.ReceiveAsync();
            Console.WriteLine("UDP {0} bytes from {1}", got.Buffer.Length, got.RemoteEndPoint);
            await udp.SendAsync(Reply("UDP:", got.Buffer, got.Buffer.Length), got.RemoteEndPoint);
        }
    }

    // Each connection keeps being read: one reply for each read request, until the client closes.
    private static async Task Accept(TcpListener listener, Func<Stream, Stream> open, string marker = "TCP:")
    {
        while (true)
        {
            TcpClient client = await listener.AcceptTcpClientAsync();
            _ = Task.Run(() =>
            {
                try
                {
                    using (client)
                    using (Stream stream = open(client.GetStream()))
                    {
                        var buffer = new byte[1000];
                        int count;
                        while ((count = stream.Read(buffer, 0, buffer.Length)) > 0)
                        {
                            Console.WriteLine("{0} {1} bytes", marker, count);
                            byte[] reply = Reply(marker, buffer, count);
                            stream.Write(reply, 0, reply.Length);
                        }
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("{0} connection ended: {1}", marker, ex.Message);
                }
            });
        }
    }

    private static async Task ServeWebSockets(HttpListener web)
    {
        while (true)
        {
            HttpListenerContext context = await web.GetContextAsync();
            _ = Task.Run(async () =>
            {
                WebSocket socket = (await context.AcceptWebSocketAsync(null)).WebSocket;
                var buffer = new byte[4096];
                while (socket.State == WebSocketState.Open)
                {
                    WebSocketReceiveResult got = await socket.ReceiveAsync(buffer, CancellationToken.None);
                    if (got.MessageType == WebSocketMessageType.Close)
                    {
                        await socket.CloseAsync(WebSocketCloseStatus.NormalClosure, "", CancellationToken.None);
                        break;
                    }
                    Console.WriteLine("WS: {0} bytes", got.Count);
                    await socket.SendAsync(Reply("WS:", buffer, got.Count), WebSocketMessageType.Binary, true, CancellationToken.None);
                }
            });
        }
    }
}
