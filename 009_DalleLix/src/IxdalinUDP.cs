using System;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Runtime.Remoting.Messaging;
using System.Threading;
using System.Timers;
using System.Windows.Forms;
using DalleLix;

namespace DalleLix
{
  /// <summary>
  /// UDP link listening asynchronously on a local port. Keeps the last datagram and its sender for
  /// Receive and RemotePort.
  /// </summary>
  internal class IxdalinUDP : IConnectProtocol
  {
    #region Properties
    #region IConnectProtocol implementation
    public void Open([Optional, DefaultParameterValue("")] ref string port)
    {
      int timeOut = 3000;
      Open(ref port, ref timeOut);
    }

    /// <summary>
    /// A null or unparsable port gives 0, which lets the system pick the local port. Bind failures
    /// are swallowed, leaving the clients null.
    /// </summary>
    public void Open([Optional, DefaultParameterValue("")] ref string port, [Optional, DefaultParameterValue(3000)] ref int timeOut)
    {
      int parsePort = 0;
      m_timeOutMilliSeconds = timeOut;
      if (port != null)
      {
        Int32.TryParse(port, out parsePort);
        m_localPort = parsePort;
      }
      IPEndPoint ep = new IPEndPoint(IPAddress.Any, parsePort);
      IPEndPoint ep6 = new IPEndPoint(IPAddress.IPv6Any, parsePort);
      try
      {
        m_udpV4Client = new UdpClient(ep);
        m_udpV4Client.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, m_timeOutMilliSeconds);
        m_udpV4Client.Client.ReceiveBufferSize = int.MaxValue;
        // The IPv6 socket is opened only when the stack was detected at construction. It binds to
        // the same port number as IPv4.
        if (m_IPV6StackLoaded)
        {
          m_udpV6Client = new UdpClient(ep6);
          m_udpV6Client.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveTimeout, m_timeOutMilliSeconds);
        }

        StartAsyncUPDReceive();
      }
      catch (Exception)
      {
      }
    }

    private void StartAsyncUPDReceive()
    {
      if (m_udpV4Client != null)
      {
        m_udpV4Client.BeginReceive(new AsyncCallback(requestCallback), m_udpV4Client);
      }

      if (m_IPV6StackLoaded)
      {
        if (m_udpV6Client != null)
        {
          m_udpV6Client.BeginReceive(new AsyncCallback(requestCallback), m_udpV6Client);
        }
      }
    }

    /// <summary>
    /// Each datagram's sender address and port are recorded, so Receive and RemotePort report where
    /// the reply came from.
    /// </summary>
    private void requestCallback(IAsyncResult ar)
    {
      UdpClient receivingClient = null;
      if (ar.AsyncState == m_udpV4Client)
      {
        if (m_udpV4Client != null)
        {
          receivingClient = m_udpV4Client;
        }
      }
      else
      {
        if (m_IPV6StackLoaded && m_udpV6Client != null)
        {
          receivingClient = m_udpV6Client;
        }
      }
      try
      {
        IPEndPoint sender_ep = new IPEndPoint(IPAddress.Any, 0);
        if (receivingClient != null)
        {
          var data = receivingClient.EndReceive(ar, ref sender_ep);
          this.m_receivedBytes = data;
          this.m_ipAddress = sender_ep.Address.ToString();
          this.m_remotePort = sender_ep.Port;
          BubbleUpStatus("UDP Received " + this.m_receivedBytes.Length + " bytes from IP " + this.m_ipAddress);
          if (OnReceive != null)
          {
            OnReceive.Invoke(this.m_ipAddress);
          }

          // Receiving is re-armed here, or after an error below; the exception after Close
          // disposes the socket ends the loop silently.
          if (receivingClient != null)
          {
            receivingClient.BeginReceive(new AsyncCallback(requestCallback), receivingClient);
          }
        }
      }
      catch (ObjectDisposedException)
      {
      }
      catch (Exception ex)
      {
        BubbleUpStatus("UDP Receive error: " + ex.Message);
        receivingClient.BeginReceive(new AsyncCallback(requestCallback), receivingClient);
      }
    }

    /// <summary>
    /// The join wait is max(timeout, m_receiveLoopTime) + 10 ms, e.g. 3000 gives 3010 ms and 5
    /// gives 20 ms.
    /// </summary>
    public void Close()
    {
      var timeOut = m_timeOutMilliSeconds;
      if (timeOut < m_receiveLoopTime)
      {
        timeOut = m_receiveLoopTime;
      }
      timeOut = timeOut + 10;
      if (m_ListenThread != null)
      {
        m_ListenThread.Join(timeOut);
        m_ListenThread = null;
      }
      if (m_udpV4Client != null)
      {
        m_udpV4Client.Close();
        m_udpV4Client = null;
      }

      if (m_udpV6Client != null)
      {
        m_udpV6Client.Close();
        m_udpV6Client = null;
      }
      // Cleared to an empty string here, whereas the constructor starts it as null.
      m_ipAddress = "";
      m_localPort = 0;
    }

    /// <summary>
    /// Same once-only handover: the reply is returned once, then null and 0 until the next
    /// datagram.
    /// </summary>
    [ComVisible(true)]
    public int Receive([In, Out] ref object data, [In, Out] ref string ip)
    {
      var len = 0;
      ip = this.m_ipAddress;
      data = this.m_receivedBytes;
      if (m_receivedBytes != null)
      {
        len = m_receivedBytes.Length;
        m_receivedBytes = null;
      }
      return len;
    }

    public int Send(ref object data, ref string ipAddress, ref string port, Network.IPVersion ipVersion)
    {
      int sent = 0;
      bool parsed = false;
      // The port is reset first, so an empty or unparsable port sends nothing and returns 0.
      this.m_localPort = 0;
      if (port != null && port.Length > 0)
      {
        parsed = int.TryParse(port, out this.m_localPort);
      }

      if (parsed && ipAddress != null && ipAddress.Length > 0)
      {
        byte[] encryptedData = (byte[])data;
        this.m_ipAddress = ipAddress;
        this.m_ipVersion = ipVersion;
        try
        {
          // Address parse failures and socket errors propagate to the caller.
          if (m_ipVersion == Network.IPVersion.IPV4)
          {
            var ipEndP = new IPEndPoint(IPAddress.Parse(m_ipAddress), m_localPort);
            if (m_udpV4Client != null)
            {
              sent = m_udpV4Client.Send(encryptedData, encryptedData.Length, ipEndP);
            }
          }
          else
          {
            // Without an IPv6 stack this branch sends nothing and returns 0.
            if (m_IPV6StackLoaded)
            {
              sent = m_udpV6Client.Send(encryptedData, encryptedData.Length, m_ipAddress, this.m_localPort);
            }
          }
        }
        catch (Exception)
        {
          throw;
        }
      }

      return sent;
    }

    public int RemotePort
    {
      get { return m_remotePort; }
    }

    #endregion

    internal void BubbleUpStatus(string message)
    {
      if (BubbleUP != null)
      {
        BubbleUP(message);
      }
    }

    private int m_receiveLoopTime = 10;
    private byte[] m_receivedBytes;
    #endregion

    #region Fields
    private int m_localPort;
    private int m_timeOutMilliSeconds;
    private string m_ipAddress;
    public event ReceiveEvent OnReceive;
    internal event BubbleUpEvent BubbleUP;
    private Thread m_ListenThread;
    private UdpClient m_udpV4Client;
    private UdpClient m_udpV6Client;
    private IPEndPoint m_sender = new IPEndPoint(IPAddress.Any, 0);
    private Network.IPVersion m_ipVersion;
    private bool m_IPV6StackLoaded;
    #endregion

    #region Delegates
    internal delegate void BubbleUpEvent(string message);
    public delegate void ReceiveEvent(string ip);
    #endregion

    #region IProtocol
    public IxdalinUDP()
    {
      this.m_localPort = 0;
      this.m_ipAddress = null;
      this.m_timeOutMilliSeconds = 3000;
      IPV6 ipv6 = new IPV6();
      // IPv6 availability is checked once, here, and governs every later open, send and receive.
      m_IPV6StackLoaded = ipv6.IsIPV6StackLoaded();
    }

    private int m_remotePort;
    #endregion
  }
}
