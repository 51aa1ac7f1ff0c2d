/*
 * Declares the COM contract for Network. DataEvents is the dispatch event-source interface, and
 * its method names match the events Network raises. IIxdalinConnect is the set of methods COM
 * clients call. Open defaults to an empty port and a 3000 timeout, so COM callers may leave both
 * out.
 */
using System.Runtime.InteropServices;
using DalleLix;
namespace DalleLix
{
    [GuidAttribute("8F9B32CA-1B7E-4573-BCAE-64FC519F7C11")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface DataEvents
    {
        void OnReceive();
 
        void OnUSBStateChange();
    }


    [GuidAttribute("06E4198B-73EC-4C98-9D0C-52F84EE8D05B")]
    public interface IIxdalinConnect
    {
        int LocalPort { get; }
        int RemotePort{get;}

        string LocalIP { get; }

        Network.Protocol Transport { get; set; }

        void Open([Optional, DefaultParameterValue("")] ref string port, [Optional, DefaultParameterValue(3000)] ref int timeOut);

        void Close();

        void InitializeUSBStateChange(ref string usbName);

        void SetWebSocketCredentials(string url, string userName, string password, string proxyUrl, int proxyPort, string proxyUser, string proxyPassword, bool useProxy, bool useProxDefaultCredentials);

        /// <summary>
        /// COM callers that omit the last two arguments get limit 0 and dontRoute true. These are
        /// the same values the three-argument Network.Send overload passes.
        /// </summary>
        int Send(ref object data, ref string ip, ref string port, int limit = 0, bool dontRoute = true );

        int Receive([In, Out]ref object data, [In, Out] ref string ip);
        int GetUS1BPortNumber();
        bool GetIPAddress(ref string HostName, [In, Out] ref string HostIP);

        bool PingPanel(string IPAddress, int TTL, int Timeout, ref int RoundTripTime, ref string status);
        
    }

}
