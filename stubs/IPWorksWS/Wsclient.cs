// Stand-in for nsoftware.IPWorksWS (/n software IP*Works! WS), the web-socket client component that
// 009 DalleLix's CBS link uses: only the members it calls. The work is handed on to
// System.Net.WebSockets.ClientWebSocket; frames that arrive are raised as OnDataIn from a receive loop.
using System;
using System.Net;
using System.Net.WebSockets;
using System.Threading;

namespace nsoftware.IPWorksWS
{
    public enum WsclientDataFormats { dfAutomatic, dfText, dfBinary, dfPing }
    public enum WsclientAuthSchemes { authBasic, authDigest, authProprietary, authNone, authNtlm, authNegotiate }
    public enum ProxyAuthSchemes { authBasic, authDigest, authProprietary, authNone, authNtlm }

    public class Proxy
    {
        public string Server { get; set; }
        public int Port { get; set; }
        public ProxyAuthSchemes AuthScheme { get; set; }
        public string User { get; set; }
        public string Password { get; set; }
    }

    public class IPWorksWSException : Exception
    {
        public IPWorksWSException(string message, Exception inner) : base(message, inner) { }
    }

    public class WsclientConnectedEventArgs : EventArgs { public string Description { get; internal set; } }
    public class WsclientConnectionStatusEventArgs : EventArgs { public string Description { get; internal set; } }
    public class WsclientErrorEventArgs : EventArgs { public string Description { get; internal set; } }
    public class WsclientDataInEventArgs : EventArgs { public byte[] TextB { get; internal set; } }
    public class WsclientSSLServerAuthenticationEventArgs : EventArgs
    {
        public string CertIssuer { get; internal set; }
        public string CertSubject { get; internal set; }
    }

    public class Wsclient
    {
        public event EventHandler<WsclientConnectedEventArgs> OnConnected;
        public event EventHandler<WsclientConnectionStatusEventArgs> OnConnectionStatus;
        public event EventHandler<WsclientErrorEventArgs> OnError;
        public event EventHandler<WsclientDataInEventArgs> OnDataIn;
        // Never raised: ClientWebSocket on .NET Framework offers no per-connection certificate check.
        public event EventHandler<WsclientSSLServerAuthenticationEventArgs> OnSSLServerAuthentication;

        private ClientWebSocket _socket;

        public string RuntimeLicense { get; set; }
        public WsclientDataFormats DataFormat { get; set; }
        /// <summary>Seconds allowed for Connect.</summary>
        public int Timeout { get; set; }
        public Proxy Proxy { get; set; }
        public WsclientAuthSchemes AuthScheme { get; set; }

        public bool Connected
        {
            get { return _socket != null && _socket.State == WebSocketState.Open; }
        }

        public void Connect(string url)
        {
            _socket = new ClientWebSocket();
            if (Proxy != null)
            {
                var proxy = new WebProxy(Proxy.Server, Proxy.Port);
                if (Proxy.User != null)
                {
                    proxy.Credentials = new NetworkCredential(Proxy.User, Proxy.Password);
                }
                _socket.Options.Proxy = proxy;
            }
            _socket.Options.UseDefaultCredentials = AuthScheme == WsclientAuthSchemes.authNtlm;
            try
            {
                using (var timeout = new CancellationTokenSource(Timeout > 0 ? Timeout * 1000 : -1))
                {
                    _socket.ConnectAsync(new Uri(url), timeout.Token).Wait();
                }
            }
            catch (Exception ex)
            {
                Raise(OnError, new WsclientErrorEventArgs { Description = ex.GetBaseException().Message });
                throw new IPWorksWSException(ex.GetBaseException().Message, ex);
            }
            Raise(OnConnectionStatus, new WsclientConnectionStatusEventArgs { Description = "Connected to " + url });
            Raise(OnConnected, new WsclientConnectedEventArgs { Description = "OK" });
            new Thread(ReceiveLoop) { IsBackground = true }.Start(_socket);
        }

        public void Send(byte[] data)
        {
            var type = DataFormat == WsclientDataFormats.dfText ? WebSocketMessageType.Text : WebSocketMessageType.Binary;
            _socket.SendAsync(new ArraySegment<byte>(data), type, true, CancellationToken.None).Wait();
        }

        public void Disconnect()
        {
            if (Connected)
            {
                _socket.CloseAsync(WebSocketCloseStatus.NormalClosure, "", CancellationToken.None).Wait();
            }
        }

        // Raises OnDataIn once for each whole message until the socket closes.
        private void ReceiveLoop(object state)
        {
            var socket = (ClientWebSocket)state;
            var buffer = new byte[4096];
            try
            {
                while (socket.State == WebSocketState.Open)
                {
                    var message = new System.IO.MemoryStream();
                    WebSocketReceiveResult result;
                    do
                    {
                        result = socket.ReceiveAsync(new ArraySegment<byte>(buffer), CancellationToken.None).Result;
                        message.Write(buffer, 0, result.Count);
                    } while (!result.EndOfMessage);
                    if (result.MessageType == WebSocketMessageType.Close)
                    {
                        break;
                    }
                    Raise(OnDataIn, new WsclientDataInEventArgs { TextB = message.ToArray() });
                }
            }
            catch (Exception ex)
            {
                Raise(OnError, new WsclientErrorEventArgs { Description = ex.GetBaseException().Message });
            }
            Raise(OnConnectionStatus, new WsclientConnectionStatusEventArgs { Description = "Disconnected" });
        }

        private void Raise<T>(EventHandler<T> handler, T args)
        {
            if (handler != null)
            {
                handler(this, args);
            }
        }
    }
}
