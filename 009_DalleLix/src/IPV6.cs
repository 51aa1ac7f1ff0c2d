using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Net;

namespace DalleLix
{
    public class IPV6
    {
        /// <summary>
        /// This function is used to check if IPV6 stack is installed in system.
        /// Only if IPV6 stack is installed, IPV6 address will come in GetAllNetworkInterfaces list.
        /// Reference: http://social.msdn.microsoft.com/Forums/eu/netfxnetcom/thread/53ba2d4f-00f5-4ba8-8c31-12f19fa14a38
        /// </summary>
        /// <returns></returns>
        public bool IsIPV6StackLoaded()
        {
            bool ipv6Exists = false;
            NetworkInterface[] nics = NetworkInterface.GetAllNetworkInterfaces();
            foreach (NetworkInterface adapter in nics)
            {
                if (adapter.OperationalStatus == OperationalStatus.Up)
                {
                    IPInterfaceProperties ipAdapterProperties = adapter.GetIPProperties();
                    UnicastIPAddressInformationCollection unicastAddresses = ipAdapterProperties.UnicastAddresses;
                    foreach (UnicastIPAddressInformation ip in unicastAddresses)
                    {
                        IPAddress ipaddress = ip.Address;
                        if (ipaddress.AddressFamily == AddressFamily.InterNetworkV6)
                        {
                            ipv6Exists = true;
                            break;
                        }
                    }
                    //Only one active NIC will be sufficient.
                    if (ipv6Exists)
                        break;
                }
            }
            return ipv6Exists;
        }
    }
}
