// Stand-in for an HTTP proxy (008 RPSCloud's WebProxyTest and the cloud client's proxy settings),
// listening on 127.0.0.1. It asks for Basic proxy credentials (407 until they fit) and, as nothing
// may leave this machine, answers every request itself with a page that names the address asked.
// Usage: HttpProxy <port> <user> <password>
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace HttpProxy
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            string expected = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(args[1] + ":" + args[2]));
            TcpListener listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
            listener.Start();
            while (true)
            {
                using (TcpClient client = listener.AcceptTcpClient())
                using (StreamReader reader = new StreamReader(client.GetStream(), Encoding.ASCII))
                using (StreamWriter writer = new StreamWriter(client.GetStream(), Encoding.ASCII))
                {
                    string target = reader.ReadLine(), line, credentials = null;
                    while (!string.IsNullOrEmpty(line = reader.ReadLine()))
                    {
                        if (line.StartsWith("Proxy-Authorization:", StringComparison.OrdinalIgnoreCase))
                        {
                            credentials = line.Substring(20).Trim();
                        }
                    }
                    string body = "<html><body>proxy stand-in: " + target + "</body></html>";
                    writer.Write(credentials == expected
                        ? "HTTP/1.1 200 OK\r\nContent-Type: text/html\r\n"
                        : "HTTP/1.1 407 Proxy Authentication Required\r\nProxy-Authenticate: Basic realm=\"proxy\"\r\n");
                    writer.Write("Content-Length: {0}\r\nConnection: close\r\nProxy-Connection: close\r\n\r\n{1}", body.Length, body);
                }
            }
        }
    }
}
