/*
 * Hides a transport choice behind a COM-visible class: UDP, TCP with or without SSL, or a
 * websocket-based CBS link. Open builds the object chosen by Transport and UseSSL, hooks its
 * receive and status events to LowLevelReceive and Network_BubbleUP, and then opens it. Send,
 * Receive and Close delegate to that object, so Open has to run before them. The last peer address
 * in m_ipAddress, and the IP version derived from it, are shared by the receive and send paths.
 * Helpers resolve host names, ping panels and look up the US1B COM port.
 */
using System;
using System.Linq;
using System.Text;
using DalleLix;
using System.Runtime.InteropServices;
using System.Threading;
using nsoftware.IPWorksWS;
using System.Net;
using System.Net.Sockets;
using System.Net.NetworkInformation;

namespace DalleLix
{
    /// <summary>
    /// COM class: clients use it through IIxdalinConnect, and its events are offered to COM sinks
    /// by name. With ClassInterface None, members that are only on the class are not visible to
    /// COM.
    /// </summary>
    [ComSourceInterfaces(typeof(DataEvents), typeof(IIxdalinConnect))]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("F1A11305-72DD-3281-86E0-D842FE1F1370")]
    public class Network : IIxdalinConnect, IDisposable
    {
        /// <summary>
        /// Raised with no arguments once LowLevelReceive has recorded the sender; the payload
        /// itself is read through Receive.
        /// </summary>
        public delegate void DataEvent();
        public event DataEvent OnReceive;

        public delegate void USBStateChangeEvent();
        public event USBStateChangeEvent OnUSBStateChange;

        /// <summary>
        /// StatusCallback fires only while m_Debug is true, which is its initial value; ReportState
        /// is the single place that raises it.
        /// </summary>
        public delegate void StateCallBack(string errorMessage);
        public event StateCallBack StatusCallback;

        private int m_localPort;
        private int m_remotePort;

        public Protocol Transport
        {
            get { return m_transport; }
            set { m_transport = value; }
        }
        public bool UseSSL
        {
            get { return m_useSSL; }
            set { m_useSSL = value; }
        }

        public int LocalPort
        {
            get { return m_localPort; }
        }
        public int RemotePort
        {
            get { return m_remotePort; }
        }
        public string LocalIP
        {
            get { return m_ipAddress; }
        }
        /// <summary>
        /// Null before Open and after Close; Open replaces it with a new transport object on each
        /// call.
        /// </summary>
        private IConnectProtocol m_ixdalinProtocol;

        /// <summary>
        /// Holds the last peer address, set from incoming traffic by LowLevelReceive and from
        /// resolved targets by Send; LocalIP returns this value.
        /// </summary>
        private string m_ipAddress;
        /// <summary>
        /// Starts as IPV4, the enum's zero value, and changes only when DetermineIPVersion parses
        /// an address.
        /// </summary>
        private IPVersion m_IPVersion;

        private bool m_Debug = true;
        private Protocol m_transport;
        private bool m_useSSL = true;   // if TCP protocol, use SSL or not

        /// <summary>
        /// Websocket and proxy settings are copied into the IxdalinCBS object when Open runs with
        /// the CBS transport.
        /// </summary>
        private string _wsUrl;
        private string _userName;
        private string _password;

        private string _proxyUrl;
        private int _proxyPort;
        private string _proxyPassword;
        private string _proxyUserName;
        private bool _useProxy;
        private bool _useDefaultProxyCredentials;
        public Network()
        {
            // m_transport is not set here, so a new instance uses UDP, the enum's zero value,
            // until Transport is assigned.
            m_localPort = 0;
            m_ipAddress = null;
            m_useSSL = true; // default to use of ssl
            ReportState("Network c-tor");
        }
        public enum IPVersion
        {
            IPV4 = 0x00,
            IPV6 = 0x01
        }
        public enum Protocol
        {
            UDP = 0x00,
            TCP = 0x01,
            CBS = 0x02  // nsoftware support for websockets
        }
        /// <summary>
        /// Switch between TCP and UDP protocol
        /// </summary>
        public void SwitchProtocol()
          {
            // TCP becomes UDP, and any other transport, CBS included, becomes TCP. It waits three
            // seconds between Close and Open, then reopens with an empty port string and a 3000
            // timeout.
            int timeOut;
            string port = "";
            Protocol transport = m_transport;
            Protocol p = Protocol.TCP;
            Close();
            if (transport == Protocol.TCP)
            {
                p = Protocol.UDP;
            }
            Thread.Sleep(3000);
            m_transport = p;
            timeOut = 3000;
            Open(ref port, ref timeOut);
        }
        private void RaiseUSBChange()
        {
            if (OnUSBStateChange != null)
            {
                OnUSBStateChange();
            }
        }
        /// <summary>
        /// Callback for a receive event
        /// </summary>
        /// <param name="ip"></param>
        private void LowLevelReceive(string ip)
        {
            bool ipChanged = false;


            if (ip != null )
            {
                if (m_ipAddress == null)
                {
                    ipChanged = true;
                }
                else if (!m_ipAddress.Equals(ip))
                {
                    ipChanged = true;
                }
            }
            if (ipChanged)
            {
                DetermineIPVersion(ip);
            }
            m_ipAddress = ip;
            if (OnReceive != null)
            {
                OnReceive();
            }
        }
        /// <summary>
        /// Initialize USB remote
        /// </summary>
        /// <param name="usbName"></param>
        public void InitializeUSBStateChange(ref string usbName)
        {
            // Show creates the hidden window so that its WndProc starts getting messages, which it
            // passes to DetectUSBChange. An empty name sets up nothing.
            if (usbName != String.Empty)
            {
                USBStateChange usbState = new USBStateChange(usbName);
                usbState.OnUSBChange += new USBStateChange.USBEvent(RaiseUSBChange);
                usbState.Visible = false;
                usbState.Show();
            }
        }
        public void SetWebSocketCredentials(string url, string userName, string password, string proxyUrl, int proxyPort, string proxyUser, string proxyPassword, bool useProxy, bool useProxDefaultCredentials)
        {
            // The values are dropped unless Transport is already CBS, so Transport must be set
            // before this call.
            if (Transport == Network.Protocol.CBS)
            { 
                _wsUrl = url;
                _userName = userName;
                _password = password;
                _proxyUrl = proxyUrl;
                _proxyPort = proxyPort;
                _proxyPassword = proxyPassword;
                _proxyUserName = proxyUser;
                _useProxy = useProxy;
                _useDefaultProxyCredentials = useProxDefaultCredentials;
            }
        }

        /// <summary>
        /// Open for TCP or UDP protocol
        /// </summary>
        /// <param name="port"></param>
        /// <param name="timeOut"></param>
        public void Open([Optional, DefaultParameterValue("")] ref string port, [Optional, DefaultParameterValue(3000)] ref int timeOut)
        {
            // For UDP, only a numeric port updates m_localPort: "5000" gives 5000, while "abc" or
            // "" leave the previous value. The raw string is still handed to the transport. Unlike
            // the other transports, plain TCP hooks no BubbleUP handler.
            int localPort = 0;
            if (Protocol.UDP == m_transport)
            {
                ReportState("In Open as UDP to port: " + port);
                if (port != null)
                {
                    if (port.Length > 0)
                    {
                        if (int.TryParse(port, out localPort))
                        {
                             m_localPort = localPort;
                        }
                    }
                }
                
                m_ixdalinProtocol = new IxdalinUDP();
                ((IxdalinUDP)m_ixdalinProtocol).OnReceive += new IxdalinUDP.ReceiveEvent(LowLevelReceive);
                ((IxdalinUDP)m_ixdalinProtocol).BubbleUP += new IxdalinUDP.BubbleUpEvent(Network_BubbleUP);
            }
            else if (m_transport == Protocol.TCP)
            {
                if (m_useSSL)
                {
                    m_ixdalinProtocol = new IxdalinTCPSSL();
                    ((IxdalinTCPSSL)m_ixdalinProtocol).OnReceive += new IxdalinTCPSSL.ReceiveEvent(LowLevelReceive);
                    ((IxdalinTCPSSL)m_ixdalinProtocol).BubbleUP += new IxdalinTCPSSL.BubbleUpEvent(Network_BubbleUP);
                }
                else
                {
                    m_ixdalinProtocol = new IxdalinTCP();
                    ((IxdalinTCP)m_ixdalinProtocol).OnReceive += new IxdalinTCP.ReceiveEvent(LowLevelReceive);
                }
            }
            else if (m_transport == Protocol.CBS)
            {
                m_ixdalinProtocol = new IxdalinCBS();

                ((IxdalinCBS)m_ixdalinProtocol).WSUrl = _wsUrl;
                ((IxdalinCBS)m_ixdalinProtocol).UserName = _userName;
                ((IxdalinCBS)m_ixdalinProtocol).Password = _password;
                ((IxdalinCBS)m_ixdalinProtocol).ProxyUrl = _proxyUrl;
                ((IxdalinCBS)m_ixdalinProtocol).ProxyPort = _proxyPort;
                ((IxdalinCBS)m_ixdalinProtocol).ProxyPassword = _proxyPassword;
                ((IxdalinCBS)m_ixdalinProtocol).ProxyUserName = _proxyUserName;
                ((IxdalinCBS)m_ixdalinProtocol).UseProxy = _useProxy;
                ((IxdalinCBS)m_ixdalinProtocol).UseDefaultProxyCredentials = _useDefaultProxyCredentials;
                ((IxdalinCBS)m_ixdalinProtocol).OnReceive += new IxdalinCBS.ReceiveEvent(LowLevelReceive);
                ((IxdalinCBS)m_ixdalinProtocol).BubbleUP += new IxdalinCBS.BubbleUpEvent(Network_BubbleUP);
            }

           
           // port and timeOut are passed by ref, so whatever the transport writes back reaches the
           // caller.
           m_ixdalinProtocol.Open(ref port, ref timeOut);
        }
        private void Network_BubbleUP(string message)
        {
            ReportState(message);
        }

        /// <summary>
        /// Callback to receive status
        /// </summary>
        /// <param name="errorMessage"></param>
        private void ReportState(string errorMessage)
        {
            // Both transport BubbleUP messages and this class's own notes arrive here.
            if (m_Debug)
            {
                if (StatusCallback != null)
                {
                    StatusCallback(errorMessage);
                }
            }

        }

        public void Close()
        {

            // Setting the field to null turns a second Close, or Dispose after Close, into a
            // no-op.
            if (m_ixdalinProtocol != null)
            {
                m_ixdalinProtocol.Close();
                m_ixdalinProtocol = null;
            }

        }
        public int Receive([In, Out] ref object data, [In, Out] ref string ip)
        {
            int returnValue = 0;

            // The return value comes straight from the transport, and RemotePort is refreshed
            // after each call.
            returnValue = m_ixdalinProtocol.Receive(ref data, ref ip); 

            // since we can ignore the port on a TCP receive, we need to extract from the implemented object
            m_remotePort = m_ixdalinProtocol.RemotePort;
            return returnValue;
        }

        public int Send(ref object data, ref string ipAddress, ref string port, int limitCount, bool dontRoute)
        {
            int returnValue = 0;
            bool ipChanged = false;
            string ipVersionStr = "V4";
            string protocolStr = "UDP";

            try
            {
                if (m_ipAddress == null)
                {
                    ipChanged = true;
                }
                else if (m_ipAddress == null)
                {
                    ipChanged = true;
                }
                else if (m_ipAddress.Length == 0)
                {
                    ipChanged = true;
                }
                else if (!m_ipAddress.Equals(ipAddress))
                {
                    ipChanged = true;
                }
                if (ipChanged)
                {
                    if (!string.IsNullOrWhiteSpace(ipAddress))
                    {
                        m_ipAddress = EvaluateAddress(ipAddress);
                    }
                }
                if (m_transport == Protocol.TCP)
                {
                    protocolStr = "TCP";
                }
                if (m_IPVersion == IPVersion.IPV6)
                {
                    ipVersionStr = "V6";
                }

                // CBS always reports V4 here, whatever m_IPVersion holds.
                if (m_transport == Protocol.CBS)
                {
                    protocolStr = "CBS";
                    ipVersionStr = "V4";
                }

                ReportState("Going to send (" + protocolStr + ipVersionStr + ") to " + ipAddress + ":" + port);
                returnValue = m_ixdalinProtocol.Send(ref data, ref m_ipAddress, ref port, m_IPVersion);

            }
            catch (Exception ex)
            {
                // Any exception becomes a status message, and the method then returns 0.
                ReportState("Send exception: " + ex.Message);

            }

            return returnValue;

        }

        /// <summary>
        /// Three-argument overload for callers outside the COM interface; it passes limit 0 and
        /// dontRoute true.
        /// </summary>
        public int Send(ref object data, ref string ipAddress, ref string port)
        {
            bool dontRoute = true;
            return Send(ref data, ref ipAddress, ref port, 0, dontRoute);
        }




        /// <summary>
        /// Method to evaluate ip address
        /// </summary>
        /// <param name="ipAddress">IP address to evaluate</param>
        /// <returns>Either ip address or a valid ip address resolved from a hostname</returns>
        private string EvaluateAddress(string ipAddress)
        {
            // A literal address is returned unchanged after its version is recorded. Otherwise the
            // name goes to DNS and the first listed address is used. On a SocketException the name
            // is returned as it came and m_IPVersion is left alone.
            string retIpAddress = ipAddress;
            if (!DetermineIPVersion (ipAddress))
            {
            
                try
                {
                    IPHostEntry hostEntry = Dns.GetHostEntry(ipAddress);
                    if (hostEntry != null)
                    {
                        if (hostEntry.AddressList.Length > 0)
                        {
                            if (hostEntry.AddressList[0] != null)
                            {
                                retIpAddress = hostEntry.AddressList[0].ToString();
                                DetermineIPVersion(retIpAddress);
                            }
                        }
                    }
                }
                catch (SocketException)
                {
                    // just let return as the ip address  
                }

            }
            return retIpAddress;
        }

        /// <summary>
        /// Returns whether the text parses as an IP address and, as a side effect, sets
        /// m_IPVersion. For example, "::1" gives IPV6 and true, while a host name gives false and
        /// leaves the version unchanged. Families other than IPv4 and IPv6 fall back to IPV4.
        /// </summary>
        internal bool DetermineIPVersion(string ipAddress)
        {
            IPAddress ipAddr;
            bool validIpAddress = false;
            // determine ip version
            if (IPAddress.TryParse(ipAddress, out ipAddr))
            {
                // found a valid ip address
                validIpAddress = true;
                AddressFamily af = ipAddr.AddressFamily;
                if (af == AddressFamily.InterNetwork)
                {
                    m_IPVersion = IPVersion.IPV4;
                }
                else if (af == AddressFamily.InterNetworkV6)
                {
                    m_IPVersion = IPVersion.IPV6;
                }
                else
                {
                    m_IPVersion = IPVersion.IPV4;
                }
            }
            return validIpAddress;
        }
        /// <summary>
        /// Get a valid ip address
        /// </summary>
        /// <param name="HostName"></param>
        /// <param name="HostIP"></param>
        /// <returns></returns>
        public bool GetIPAddress(ref string HostName, [In, Out] ref string HostIP)
        {
            // HostIP is written only when the resolved text parses as an address. A name that DNS
            // cannot resolve returns false and leaves HostIP as it was. Either way m_IPVersion may
            // change, which affects the next Send.
            bool sc = false;
            string ipAddress = "";
            if (HostName != null)
            {
                if (HostName.Length > 0)
                {

                    ipAddress = EvaluateAddress(HostName);
                    sc = DetermineIPVersion(ipAddress);
                    if (sc)
                    {
                        HostIP = ipAddress;
                    }
                }
            }
            return sc;
        }

        public int GetUS1BPortNumber()
        {
            // The -1 preset is replaced by whatever GetCOMMPort returns.
            int port = -1;
            USBPanelType ustype = USBPanelType.US1B; 

            GetUSBPortNumber comm = new GetUSBPortNumber();
            comm.PanelType = ustype; 
            port = comm.GetCOMMPort();
            return port;
        }

    
        /// <summary>
        /// Ping a panel ipv4 or ipv6 address
        /// </summary>
        /// <returns></returns>
        public bool PingPanel(string IPAddress, int TTL, int Timeout, ref int RoundTripTime,ref string status)
        {
            // Timeout is given in seconds, so 2 becomes 2000 ms. PingOptions sets the TTL and
            // forbids fragmentation. Resolution goes through GetIPAddress, so host names work, but
            // m_IPVersion may change. The method returns true only on Success, and only then sets
            // RoundTripTime. status stays empty if resolution fails or an exception occurs.
            Ping ping = new System.Net.NetworkInformation.Ping();
            string resolvedIPAddress = string.Empty;
            string data = "abcdefghijklmnopqrstuvwabcdefghijklmnopqrstuvwabcdefghijklmnopqr";
            Timeout = Timeout * 1000;  // converts to milliseconds
            status = string.Empty;

            try
            {
                byte[] pingData = Encoding.ASCII.GetBytes(data);
                PingOptions poptions = new System.Net.NetworkInformation.PingOptions(TTL, true);

                if (GetIPAddress(ref IPAddress, ref resolvedIPAddress))
                {
                    PingReply reply = ping.Send(resolvedIPAddress, Timeout, pingData, poptions);
                    status = reply.Status.ToString();
                    if (reply != null)
                    {
                        if (reply.Status == IPStatus.Success)
                        {
                            RoundTripTime = Convert.ToInt32(reply.RoundtripTime);
                            return true;
                        }
                    }
                }
            }
            catch (Exception)
            {
                return false;
            }
            return false;
        }

      #region IDisposable Members

      /// <summary>
      /// Only closes the transport; calling it repeatedly does nothing more.
      /// </summary>
      public void Dispose()
      {
        Close();
      }

      #endregion

    }
}
