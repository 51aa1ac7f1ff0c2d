using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using DalleLix;
using Xunit;

namespace DalleLix.Tests
{
    // The panel links against the stand-in panel the setup started (its ports in DALLELIX_PANEL_*),
    // driven as the host drives Network: Transport, Open, Send, OnReceive, Receive.
    public class LinkTests
    {
        private readonly List<string> _status = new List<string>();

        private static string Port(string link)
        {
            return Environment.GetEnvironmentVariable("DALLELIX_PANEL_" + link);
        }

        private static byte[] Marked(string marker, byte[] request)
        {
            return Encoding.ASCII.GetBytes(marker).Concat(request).ToArray();
        }

        private Network Open(Network.Protocol transport, bool useSSL = true, string webSocketUrl = null)
        {
            var network = new Network();
            network.StatusCallback += message => { lock (_status) _status.Add(message); };
            network.Transport = transport;
            network.UseSSL = useSSL;
            network.SetWebSocketCredentials(webSocketUrl, "user", "password", null, 0, null, null, false, false);
            string localPort = "";
            int timeOut = 3000;
            network.Open(ref localPort, ref timeOut);
            return network;
        }

        // Sends the bytes and returns what Receive hands over after OnReceive, or null without one.
        private static byte[] Exchange(Network network, string ip, string port, byte[] bytes, out int sent)
        {
            using (var replied = new ManualResetEventSlim())
            {
                Network.DataEvent handler = replied.Set;
                network.OnReceive += handler;
                object data = bytes;
                sent = network.Send(ref data, ref ip, ref port);
                bool got = replied.Wait(3000);
                network.OnReceive -= handler;
                object reply = null;
                string from = null;
                return got && network.Receive(ref reply, ref from) > 0 ? (byte[])reply : null;
            }
        }

        [Fact]
        public void UdpLinkGetsThePanelsReplyOnceWithItsSenderAndReportsEachStep()
        {
            Network network = Open(Network.Protocol.UDP);
            var request = new byte[] { 1, 2, 3 };
            int sent;
            Assert.Equal(Marked("UDP:", request), Exchange(network, "127.0.0.1", Port("UDP"), request, out sent));
            Assert.Equal(3, sent);
            Assert.Equal(int.Parse(Port("UDP")), network.RemotePort);
            object again = null;
            string from = null;
            Assert.Equal(0, network.Receive(ref again, ref from));
            Assert.Equal("127.0.0.1", from);
            network.Close();
            // The diagnostics (StatusCallback) tell each step.
            Assert.Contains("Going to send (UDPV4) to 127.0.0.1:" + Port("UDP"), _status);
            Assert.Contains("UDP Received 7 bytes from IP 127.0.0.1", _status);
        }

        [Fact]
        public void UdpLinkReportsAFailedReceiveHandlerAndGoesOnReceiving()
        {
            Network network = Open(Network.Protocol.UDP);
            int sent;
            Network.DataEvent failing = () => { throw new InvalidOperationException("handler failed"); };
            network.OnReceive += failing;
            Exchange(network, "127.0.0.1", Port("UDP"), new byte[] { 1 }, out sent);
            network.OnReceive -= failing;
            Assert.Equal(Marked("UDP:", new byte[] { 2 }), Exchange(network, "127.0.0.1", Port("UDP"), new byte[] { 2 }, out sent));
            network.Close();
            Assert.Contains("UDP Receive error: handler failed", _status);
        }

        [Fact]
        public void TlsLinkReachesThePanelAndItsCertificatePinRefusesTheCertificate()
        {
            Network network = Open(Network.Protocol.TCP);
            int sent;
            Assert.Null(Exchange(network, "127.0.0.1", Port("TLS"), new byte[] { 9 }, out sent));
            Assert.Equal(0, sent);
            Assert.DoesNotContain(_status, s => s.StartsWith("Send exception:"));
        }

        [Fact]
        public void TcpLinkGetsAReplyToEachRequestOnOneConnection()
        {
            Network network = Open(Network.Protocol.TCP, useSSL: false);
            int sent;
            Assert.Equal(Marked("TCP:", new byte[] { 4, 5 }), Exchange(network, "127.0.0.1", Port("TCP"), new byte[] { 4, 5 }, out sent));
            Assert.Equal(2, sent);
            Assert.Equal(Marked("TCP:", new byte[] { 6 }), Exchange(network, "127.0.0.1", Port("TCP"), new byte[] { 6 }, out sent));
            network.Close();
        }

        [Fact]
        public void SendToAPortThatNeverAnswersEndsInTheReceiveTimeOut()
        {
            var silent = new TcpListener(IPAddress.Loopback, 0);
            silent.Start();
            Network network = Open(Network.Protocol.TCP, useSSL: false);
            int sent;
            // The link is still up to the panel, whose reply must not stand for the silent port's.
            Assert.NotNull(Exchange(network, "127.0.0.1", Port("TCP"), new byte[] { 6 }, out sent));
            Assert.Null(Exchange(network, "127.0.0.1", ((IPEndPoint)silent.LocalEndpoint).Port.ToString(), new byte[] { 7 }, out sent));
            Assert.Equal(1, sent);
            network.Close();
            silent.Stop();
        }

        [Fact]
        public void WebSocketLinkGetsThePanelsReplyThroughTheGateway()
        {
            Network network = Open(Network.Protocol.CBS, webSocketUrl: "ws://127.0.0.1:" + Port("WS") + "/");
            int sent;
            Assert.Equal(Marked("WS:", new byte[] { 8, 9 }), Exchange(network, "", "", new byte[] { 8, 9 }, out sent));
            network.Close();
        }

        [Fact]
        public void WebSocketCredentialsGivenBeforeTheTransportIsCbsAreNotKept()
        {
            var network = new Network();
            network.StatusCallback += message => { lock (_status) _status.Add(message); };
            network.SetWebSocketCredentials("ws://127.0.0.1:" + Port("WS") + "/", null, null, null, 0, null, null, false, false);
            network.Transport = Network.Protocol.CBS;
            string localPort = "";
            int timeOut = 3000;
            network.Open(ref localPort, ref timeOut);
            Assert.Contains("failed to connect to: ", _status);
        }

        [Fact]
        public void SwitchProtocolReopensTcpAsUdp()
        {
            Network network = Open(Network.Protocol.TCP, useSSL: false);
            network.SwitchProtocol();
            Assert.Equal(Network.Protocol.UDP, network.Transport);
            int sent;
            Assert.Equal(Marked("UDP:", new byte[] { 10 }), Exchange(network, "127.0.0.1", Port("UDP"), new byte[] { 10 }, out sent));
            network.Close();
        }
    }
}
