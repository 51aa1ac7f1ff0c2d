using System;
using System.Net;
using System.Net.Sockets;
using System.Runtime.Remoting.Messaging;
using System.Threading;
using System.Timers;

namespace DalleLix
{
  using System.Windows.Forms;

  /// <summary>
  /// TCP link working request-response: each Send writes the message, then blocks for one reply.
  /// </summary>
  internal class IxdalinTCP : IConnectProtocol
  {
    #region Properties

    #region IConnectProtocol implementation
    public void Open(ref string port)
    {
      int timeOut = 3000;
      Open(ref port, ref timeOut);
    }

    /// <summary>
    /// The port string replaces the stored port only when it parses; otherwise the previous port is
    /// kept. The address is whatever was stored last, by Send or the four-argument Open.
    /// </summary>
    public void Open(ref string port, ref int timeOut)
    {
      int portInt;
      if (port != null)
      {
        if (Int32.TryParse(port, out portInt))
        {
          m_localPort = portInt;
        }
      }

      m_timeOutMilliSeconds = timeOut;
      Open(m_ipAddress, m_localPort, m_timeOutMilliSeconds, false);
    }

    /// <summary>
    /// Nothing is created when the address is null or the port is 0, and any existing client stays.
    /// The address family follows m_ipVersion, which Send sets, not useIPV6.
    /// </summary>
    public void Open(string address, int port, int timeoutMilliseconds, bool useIPV6)
    {
      m_ipAddress = address;
      m_localPort = port;
      m_timeOutMilliSeconds = timeoutMilliseconds;
      if (m_ipAddress != null && m_localPort != 0)
      {
        m_sender = new IPEndPoint(IPAddress.IPv6Any, 0);
        if (m_ipVersion == Network.IPVersion.IPV6)
        {
          m_tcpClient = new TcpClient(AddressFamily.InterNetworkV6);
        }
        else
        {
          m_tcpClient = new TcpClient();
        }

        // This timeout bounds the blocking read in DoReceive. On expiry the read throws a
        // SocketException, which DoReceive reports as no data.
        m_tcpClient.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, m_timeOutMilliSeconds);
        Connect();
      }
    }

    /// <summary>
    /// Returns the connection state. Failures are written to the console, not thrown. m_socket holds
    /// the client's socket only while connected.
    /// </summary>
    public bool Connect()
    {
      if (!m_tcpClient.Connected && m_ipAddress != null && m_localPort != 0)
      {
        try
        {
          m_tcpClient.Connect(m_ipAddress, m_localPort);
        }
        catch (SocketException socketException)
        {
          Console.WriteLine("Connection Exception: " + socketException.Message);
        }
      }
      if (m_tcpClient.Connected)
      {
        m_socket = m_tcpClient.Client;
      }
      else
      {
        m_socket = null;
        Console.WriteLine("Connection to {0}-{1} failed", m_ipAddress, m_localPort.ToString());
      }
      return m_tcpClient.Connected;
    }

    /// <summary>
    /// Waits up to m_receiveLoopTime + 1 ms (1001 ms) for the listen thread. Address and port are
    /// cleared, so the next Send must supply both.
    /// </summary>
    public void Close()
    {
      if (m_V4Listenthread != null)
      {
        m_V4Listenthread.Join(m_receiveLoopTime + 1);
        m_V4Listenthread = null;
      }
      if (m_tcpClient != null)
      {
        m_tcpClient.Close();
      }
      m_ipAddress = null;
      m_localPort = 0;
    }

    public int Receive(ref object data, ref string ip)
    {
      var len = 0;
      ip = m_ipAddress;
      data = m_receivedBytes;
      if (m_receivedBytes != null)
      {
        len = m_receivedBytes.Length;
        m_receivedBytes = null;
      }

      return len;
    }

    /// <summary>
    /// The port is reset to 0 before parsing. An empty or unparsable port, or an empty address,
    /// sends nothing and returns 0.
    /// </summary>
    public int Send(ref object data, ref string ipAddress, ref string port, Network.IPVersion ipVersion)
    {
      int sent = 0;
      bool parsed = false;
      string previousAddress = m_ipAddress;
      int previousPort = m_localPort;
      m_localPort = 0;
      if (port != null && port.Length > 0)
      {
        parsed = int.TryParse(port, out m_localPort);
      }

      if (parsed && ipAddress != null && ipAddress.Length > 0)
      {
        byte[] encryptedData = (byte[])data;
        m_ipAddress = ipAddress;
        m_ipVersion = ipVersion;
        if (m_tcpClient == null || !m_tcpClient.Connected ||
            ipAddress != previousAddress || m_localPort != previousPort)
        {
          if (m_tcpClient != null)
            m_tcpClient.Close();
          Open(ipAddress, m_localPort, m_timeOutMilliSeconds, false);
        }

        sent = SendIPV4(encryptedData, encryptedData.Length, ipAddress, m_localPort);
      }

      return sent;
    }

    public int RemotePort
    {
      get { return m_remotePort; }
    }

    #endregion

    private int m_receiveLoopTime = 1000;
    #endregion

    #region Fields
    private TcpClient m_tcpClient;
    private Socket m_socket;
    private int m_localPort;
    private int m_timeOutMilliSeconds;
    private string m_ipAddress;
    public event ReceiveEvent OnReceive;
    private Thread m_V4Listenthread;
    private IPEndPoint m_sender = new IPEndPoint(IPAddress.Any, 0);
    private Network.IPVersion m_ipVersion;
    private byte[] m_receivedBytes;
    private int m_remotePort;
    #endregion

    #region Delegates
    public delegate void ReceiveEvent(string ip);
    #endregion

    #region IProtocol
    public IxdalinTCP()
    {
      this.m_ipAddress = null;
      this.m_localPort = 0;
      this.m_timeOutMilliSeconds = 3000;
    }

    /// <summary>
    /// Each send is followed immediately by one blocking read. The reply is stored for Receive, and
    /// OnReceive is raised with the target address.
    /// </summary>
    private int SendIPV4(byte[] encryptedData, int length, string ipAddress, int localPort)
    {
      int sent = 0;
      SocketError outError;
      bool newDataReceived = false;
      if (m_socket != null)
      {
        sent = this.m_socket.Send(encryptedData, 0, encryptedData.Length, SocketFlags.None, out outError);
        newDataReceived = DoReceive(ref m_receivedBytes);
        if (newDataReceived && this.OnReceive != null)
        {
          OnReceive.Invoke(ipAddress);
        }
      }

      return sent;
    }

    /// <summary>
    /// Reads at most 1024 bytes in one call, so a longer reply keeps only the first chunk. The
    /// buffer is trimmed to the count read, e.g. 37 bytes give a 37-element array. On 0 bytes or an
    /// error, receivedBuffer is left unchanged.
    /// </summary>
    private bool DoReceive(ref byte[] receivedBuffer)
    {
      bool success = false;
      Byte[] bytes = new Byte[1024];
      var bytesReceived = 0;
      try
      {
        bytesReceived = this.m_socket.Receive(bytes);
        if (bytesReceived > 0)
        {
          success = true;
        }
      }
      catch (SocketException socketException)
      {
        success = false;
        Console.WriteLine("Connection Error: " + socketException.Message);
      }
      if (success)
      {
        Array.Resize(ref bytes, bytesReceived);
        receivedBuffer = bytes;
      }

      return success;
    }
    #endregion
  }
}
