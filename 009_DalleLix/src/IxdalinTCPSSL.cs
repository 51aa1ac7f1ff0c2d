/*
 * Sends byte messages to a remote endpoint over TCP wrapped in SSL and keeps the single reply for
 * later pickup. Send parses the port and reopens the connection whenever there is no client, the
 * client is disconnected, or the address or port differs from the last call. It then writes the
 * data and reads one reply into a shared buffer. Receive hands that buffer out once and then
 * clears it. A server certificate that passes the policy or chain check must also match a
 * thumbprint in a fixed list. OnReceive fires after a reply arrives, and BubbleUP relays listener
 * validation status.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Threading;
using System.Security.Authentication;

namespace DalleLix
{
    class IxdalinTCPSSL : IConnectProtocol
    {
        internal delegate void BubbleUpEvent(string message);
        internal event BubbleUpEvent BubbleUP;

        public delegate void ReceiveEvent(string ip);
        public event ReceiveEvent OnReceive;

        private const string CERTNAME = "Ixdalin.com";

        /// <summary>
        /// These entries are compared to X509Certificate2.Thumbprint with an exact, case-sensitive
        /// Equals, so they must be uppercase hex with no spaces.
        /// </summary>
        private List<string> m_Thumbprints;
        private int m_localPort;
        private int m_timeOutMilliSeconds;
        private string m_ipAddress;
        /// <summary>
        /// Used only as the Close join limit, so Close waits at most 1001 ms for the thread.
        /// </summary>
        private int m_receiveLoopTime = 1000;
        private Thread m_V4Listenthread;
        private IPEndPoint m_sender = new IPEndPoint(IPAddress.Any, 0);
        private TcpClient m_tcpClient;
        private SslStream m_sslStream;
        /// <summary>
        /// Only Send sets this, so an Open called directly reuses the IP version from the last
        /// Send.
        /// </summary>
        private Network.IPVersion m_ipVersion;
        private NetworkStream m_ns;
        /// <summary>
        /// Holds the last reply trimmed to its length; it is null when no reply is pending or after
        /// Receive has taken it.
        /// </summary>
        private byte[] m_receivedBytes;
        private int m_remotePort;

        public int RemotePort
        {
            get { return m_remotePort; }
        }

        public IxdalinTCPSSL()
        {
            m_ipAddress = null;
            m_localPort = 0;
            // This default applies until an Open overload replaces it; Open(ref port) passes 3000
            // ms instead.
            m_timeOutMilliSeconds = 5000;
            LoadCertificates();
        }

        private void LoadCertificates()
        {
            m_Thumbprints = new List<string>();
            m_Thumbprints.Add("EE1C3DD90AAE7DAA3C83672C5F7D1E18F2C4BA3F");
        }

        /// <summary>
        /// Validation has two stages: the policy or chain check, then a thumbprint match. For
        /// example, a self-signed server certificate raises chain errors with an UntrustedRoot
        /// status, passes stage one, and is then accepted only if its thumbprint is listed.
        /// </summary>
        public bool ValidateSSLAsSender(object sender,
                                        X509Certificate certificate,
                                        X509Chain chain,
                                        SslPolicyErrors sslPolicyErrors)
        {
            bool retValue = false;
            if (sslPolicyErrors == SslPolicyErrors.None)
            {
                retValue = true;
            }
            else
            {
                // Allow self-signed cert on chain
                foreach (var status in chain.ChainStatus)
                {
                    // One UntrustedRoot or PartialChain entry is enough to pass, whatever the
                    // other ChainStatus entries or a name-mismatch flag say.
                    if (status.Status == X509ChainStatusFlags.UntrustedRoot ||
                        status.Status == X509ChainStatusFlags.PartialChain)
                    {
                        retValue = true;
                    }

                    if (retValue)
                        break;
                }
            }

            // When certificate is null, the result of the first stage stands.
            if (retValue && (certificate != null))
            {
                retValue = false;
                String currentThumbprint = ((X509Certificate2)certificate).Thumbprint;
                foreach (var thumbprint in m_Thumbprints)
                {
                    if (currentThumbprint.Equals(thumbprint))
                    {
                        retValue = true;
                        break;
                    }
                }
            }
            return retValue;
        }

        public bool ValidateSSLAsListener(object sender,
                                        X509Certificate certificate,
                                        X509Chain chain,
                                        SslPolicyErrors sslPolicyErrors)
        {
            bool retValue = false;
            // A missing client certificate is accepted outright; any other policy error goes
            // through the sender rules.
            if (sslPolicyErrors == SslPolicyErrors.RemoteCertificateNotAvailable)
            {
                // The remote side presented no certificate; none is required when listening
                retValue = true;
            }
            else
            {
                retValue = ValidateSSLAsSender(sender, certificate, chain, sslPolicyErrors);
            }

            BubbleUpStatus("Listening - SSL validate " + retValue + " " + sslPolicyErrors);

            return retValue;
        }

        public void Open(ref string port)
        {
            int timeOut = 3000;
            Open(ref port, ref timeOut);
        }       

        public void Open(ref string port, ref int timeOut)
        {
            int res;
            // A null or unparsable port keeps the previous m_localPort, and the stored address is
            // reused.
            if ((port != null) && int.TryParse(port, out res))
            {
                m_localPort = res;
            }
            m_timeOutMilliSeconds = timeOut;           
            Open(m_ipAddress, m_localPort, m_timeOutMilliSeconds, false);
        }

        public void Open(string address, int port, int timeoutMilliseconds, bool useIPV6)
        {
            m_ipAddress = address;
            m_localPort = port;
            m_timeOutMilliSeconds = timeoutMilliseconds;

            // Nothing is opened when the address is null or the port is 0, which is the state
            // Close leaves behind.
            if ((m_ipAddress != null) && (m_localPort != 0))
            {               
                m_sender = new IPEndPoint(IPAddress.IPv6Any, 0);                               

                if (m_ipVersion == Network.IPVersion.IPV6)
                {
                    // On this path the address must be a literal IP, because it is parsed, while
                    // the IPv4 path lets TcpClient resolve a host name.
                    IPAddress ipv6Addr = IPAddress.Parse(m_ipAddress);
                    IPEndPoint iplocalEndPoint = new IPEndPoint(ipv6Addr, m_localPort);                   
                    m_tcpClient = new TcpClient(AddressFamily.InterNetworkV6);
                    m_tcpClient.Connect(iplocalEndPoint);
                }
                else
                {
                    m_tcpClient = new TcpClient(m_ipAddress, m_localPort);
                }

                m_ns = m_tcpClient.GetStream();

                // Create an SSL stream that will close the client's stream.
                m_sslStream = new SslStream(m_ns, false,
                    new RemoteCertificateValidationCallback(ValidateSSLAsSender),
                    null);

                // The server name must match the name on the server certificate.
                try
                {
                    m_sslStream.AuthenticateAsClient(CERTNAME);
                }
                catch (AuthenticationException)
                {
                    // After a failed handshake m_sslStream is null, so SendIPV4 writes nothing.
                    // The closed client then fails the Connected test, which makes the next Send
                    // reopen.
                    m_tcpClient.Close();
                    m_sslStream = null;
                    return;
                }

                // set the receive timeout
                m_tcpClient.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, m_timeOutMilliSeconds);

                // Both constructor paths have already connected the client by this point, so this
                // call normally just reports that state.
                Connect();
            }
        }        

        public bool Connect()
        {
            // A reconnect is tried only when disconnected with a target set; socket errors are
            // swallowed and show up as a false return.
            if ((!m_tcpClient.Connected) && (m_ipAddress != null) && (m_localPort != 0))
            {
                try
                {
                    m_tcpClient.Connect(m_ipAddress, m_localPort);
                }
                catch (SocketException)
                {
                }
            }

            return m_tcpClient.Connected;
        }

        public void Close()
        {
            if (m_V4Listenthread != null)
            {
                m_V4Listenthread.Join(m_receiveLoopTime + 1);
                m_V4Listenthread = null;
            }

            if (m_tcpClient != null)
                m_tcpClient.Close();

            // With these cleared, Open(ref port) stays a no-op until Send or the four-argument
            // Open sets an address again.
            m_ipAddress = null;
            m_localPort = 0;
        }

        /// <summary>
        /// A pending reply is returned once, with its length; if none is pending, data becomes null
        /// and 0 is returned. ip is always the last target address.
        /// </summary>
        public int Receive(ref object data, ref string ip)
        {
            int bytesRead = 0;
            ip = m_ipAddress;
            data = m_receivedBytes;
            if (m_receivedBytes != null)
            {
                bytesRead = m_receivedBytes.Length;
                m_receivedBytes = null;
            }
            return bytesRead;
        }

        public int Send(ref object data, ref string ipAddress, ref string port, Network.IPVersion ipVersion)
        {
            int retValue = 0;
            bool isGoodPort = false;
            string previousAddress = m_ipAddress;
            int previousPort = m_localPort;
            // Resetting to 0 means a bad or empty port leaves 0, which skips the send.
            m_localPort = 0;

            if (port != null && port.Length > 0)
                isGoodPort = int.TryParse(port, out m_localPort);

            if (isGoodPort && ipAddress != null && ipAddress.Length > 0)
            {
                Byte[] dataIn = (Byte[])data;
                m_ipAddress = ipAddress;
                m_ipVersion = ipVersion;

                // Opens lazily with the current timeout, and anew when the address or port changes.
                if (m_tcpClient == null || !m_tcpClient.Connected ||
                    ipAddress != previousAddress || m_localPort != previousPort)
                {
                    if (m_tcpClient != null)
                        m_tcpClient.Close();
                    // The IPv6 choice comes from m_ipVersion set just above, not from this false
                    // argument.
                    Open(ipAddress, m_localPort, m_timeOutMilliSeconds, false);
                }

                retValue = SendIPV4(dataIn, dataIn.Length, ipAddress, m_localPort);                
            }
            return retValue;
        }

        private int SendIPV4(byte[] encryptedData, int length, string ipAddress, int localPort)
        {
            int retValue = 0;
            bool isCompleted = false;
            // Writes, flushes, then blocks on one read bounded by the receive timeout set in Open.
            if (m_sslStream != null)
            {
                m_sslStream.Write(encryptedData, 0, encryptedData.Length);
                m_sslStream.Flush();

                // Read the  message sent by the server.
                isCompleted = DoReceive(ref m_receivedBytes);                
                // OnReceive fires only when the read returned at least one byte.
                if ((isCompleted == true) && (this.OnReceive != null))
                    this.OnReceive(ipAddress);
            }

            return retValue;
        }

        private bool DoReceive(ref byte[] receivedBuffer)
        {
            bool isCompleted = false;
            // Only one Read is made, so at most 1024 bytes of the reply are taken per send.
            byte[] localBuffer = new byte[1024];
            int bytesRead = 0;

            try
            {
                bytesRead = m_sslStream.Read(localBuffer, 0, localBuffer.Length);
                if (bytesRead > 0)
                {
                    isCompleted = true;
                }
            }
            catch (SocketException)
            {
                isCompleted = false;
            }
            catch (System.IO.IOException)
            {
                // A receive timeout surfaces here, leaving receivedBuffer unchanged from its
                // previous value.
                isCompleted = false;
            }

            if (isCompleted)
            {
                // For example, if 300 bytes are read, the buffer is trimmed to 300, so Receive
                // later reports 300.
                Array.Resize(ref localBuffer, bytesRead);
                receivedBuffer = localBuffer;
            }

            return isCompleted;
        }

        /// <summary>
        /// Just a helper function to bubble up status
        /// </summary>
        /// <param name="message"></param>
        internal void BubbleUpStatus(string message)
        {          
            // With no subscribers, the status message is dropped.
            if (this.BubbleUP != null)
            {
                this.BubbleUP(message);           

            }
        }
    }
}
