using System;
using System.Net.Sockets;
using System.Runtime.Remoting.Messaging;
using System.Threading;
using System.Timers;

namespace DalleLix
{
  using nsoftware.IPWorksWS;

  /// <summary>
  /// Web-socket link. Replies arrive asynchronously through OnDataIn and are held in
  /// m_receivedBytes until Receive collects them.
  /// </summary>
  internal class IxdalinCBS : IConnectProtocol
  {
    #region Properties

    #endregion

    #region Fields

    public event ReceiveEvent OnReceive;
    internal event BubbleUpEvent BubbleUP;
    private byte[] m_receivedBytes;
    #endregion

    #region Delegates

    internal delegate void BubbleUpEvent(string message);
    public delegate void ReceiveEvent(string ip);

    #endregion

    #region IProtocol

    public string WSUrl { get; set; }
    private Wsclient _wsClient = null;

    #region IConnectProtocol implementation

    public string UserName { get; set; }
    public string Password { get; set; }
    public string ProxyUrl { get; set; }
    public int ProxyPort { get; set; }
    public string ProxyPassword { get; set; }
    public string ProxyUserName { get; set; }
    public bool UseProxy { get; set; }
    public bool UseDefaultProxyCredentials { get; set; }

    /// <summary>
    /// A fresh client is built on every call. The port and timeOut arguments are not used here; the
    /// target comes from WSUrl. A failed connect is reported through BubbleUP rather than thrown.
    /// </summary>
    public void Open(ref string port, ref int timeOut)
    {
      _wsClient = new Wsclient();
      _wsClient.RuntimeLicense = "YOUR_IPWORKS_RUNTIME_LICENSE";
      _wsClient.OnConnected += WsClientOnConnected;
      _wsClient.OnDataIn += WsClientOnDataIn;
      _wsClient.OnError += WsClientOnError;
      _wsClient.OnConnectionStatus += WsClientOnConnectionStatus;
      _wsClient.OnSSLServerAuthentication += WsClientOnSslServerAuthentication;
      _wsClient.DataFormat = WsclientDataFormats.dfBinary;
      _wsClient.Timeout = 60; // Timeout specified in seconds. 
      if (UseProxy)
      {
        var proxy = new Proxy();
        proxy.Server = ProxyUrl;
        proxy.Port = ProxyPort;
        if (UseDefaultProxyCredentials)
        {
          // With default credentials, NTLM is set on the client itself and no proxy user or
          // password is supplied.
          _wsClient.AuthScheme = WsclientAuthSchemes.authNtlm;
        }
        else
        {
          proxy.AuthScheme = ProxyAuthSchemes.authBasic;
          proxy.User = ProxyUserName;
          proxy.Password = ProxyPassword;
        }
        _wsClient.Proxy = proxy;
      }

      try
      {
        // call the open
        BubbleUpStatus("WS Open(" + WSUrl + ")");
        _wsClient.Connect(WSUrl);
      }
      catch (IPWorksWSException)
      {
        BubbleUpStatus("failed to connect to: " + WSUrl);
      }
    }

    public void Close()
    {
      _wsClient.Disconnect();
    }

    /// <summary>
    /// Reconnects on demand when there is no client or the link is down. If it is still not
    /// connected, the data is not sent. The result is 0 either way.
    /// </summary>
    public int Send(ref object data, ref string ip, ref string port, Network.IPVersion ipVersion)
    {
      byte[] bytes = (byte[])(data);
      if (_wsClient == null || !_wsClient.Connected)
      {
        var timeOut = 3000;
        Open(ref port, ref timeOut);
      }

      if (_wsClient != null && _wsClient.Connected)
      {
        _wsClient.Send((byte[])(data));
      }

      return 0;
    }

    /// <summary>
    /// Hands over the latest reply once. Later calls return null and 0 until new data arrives. Only
    /// the newest frame is kept, so an unread earlier one is overwritten.
    /// </summary>
    public int Receive(ref object data, ref string ip)
    {
      var len = 0;
      data = m_receivedBytes;
      if (m_receivedBytes != null)
      {
        len = m_receivedBytes.Length;
        m_receivedBytes = null;
      }

      return len;
    }

    public int RemotePort
    {
      get { return 0; }
    }
    #endregion

    #region IPWorks Events

    private void WsClientOnSslServerAuthentication(object sender, WsclientSSLServerAuthenticationEventArgs e)
    {
      BubbleUpStatus(string.Format("Certificate:\n- Issuer: {0}\n- Subject: {1}", e.CertIssuer, e.CertSubject));
    }

    private void WsClientOnConnectionStatus(object sender, WsclientConnectionStatusEventArgs wsclientConnectionStatusEventArgs)
    {
      BubbleUpStatus("OnConnectionStatus: " + wsclientConnectionStatusEventArgs.Description);
    }

    private void WsClientOnError(object sender, WsclientErrorEventArgs wsclientErrorEventArgs)
    {
      BubbleUpStatus("OnError: " + wsclientErrorEventArgs.Description);
    }

    private void WsClientOnDataIn(object sender, WsclientDataInEventArgs wsclientDataInEventArgs)
    {
      // BitConverter.ToString gives hyphen-separated hex, e.g. bytes 0x1A,0x2B log as "1A-2B".
      BubbleUpStatus("OnDataIn: " + BitConverter.ToString(wsclientDataInEventArgs.TextB));
      // Empty frames are only logged. They never replace a pending reply or raise OnReceive.
      if (wsclientDataInEventArgs.TextB != null && wsclientDataInEventArgs.TextB.Length > 0)
      {
        m_receivedBytes = wsclientDataInEventArgs.TextB;
        BubbleUpStatus("WS Received " + wsclientDataInEventArgs.TextB.Length);
        if (OnReceive != null)
        {
          // This link has no sender address to report, so listeners get an empty string.
          OnReceive(String.Empty);
        }
      }
    }

    private void WsClientOnConnected(object sender, WsclientConnectedEventArgs wsclientConnectedEventArgs)
    {
      BubbleUpStatus("OnConnected: " + wsclientConnectedEventArgs.Description);
    }
    #endregion

    internal void BubbleUpStatus(string message)
    {
      if (BubbleUP != null)
      {
        BubbleUP.Invoke(message);
      }
    }

    #endregion
  }
}
