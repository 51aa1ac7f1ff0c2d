using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using DalleLix;
using Xunit;

namespace DalleLix.Tests
{
    // Name to IP, ping, IPv6 and the USB panel's COM port and plug notice (registry entries seeded
    // by scripts/setup.d/30-dallelix.sh for the serial port in DALLELIX_USB_PORT).
    public class HostTests
    {
        [Fact]
        public void GetIPAddressResolvesAHostName()
        {
            string host = "localhost", ip = null;
            Assert.True(new Network().GetIPAddress(ref host, ref ip));
            Assert.True(IPAddress.IsLoopback(IPAddress.Parse(ip)));
        }

        [Fact]
        public void PingPanelGetsAnEchoFromThisMachine()
        {
            int roundTrip = -1;
            string status = null;
            Assert.True(new Network().PingPanel("localhost", 64, 5, ref roundTrip, ref status));
            Assert.Equal("Success", status);
            Assert.True(roundTrip >= 0);
        }

        [Fact]
        public void IPv6IsPresentWhenAnInterfaceOtherThanLoopbackHasAnIPv6Address()
        {
            bool expected = File.Exists("/proc/net/if_inet6") && File.ReadAllLines("/proc/net/if_inet6").Any(line => !line.EndsWith(" lo"));
            Assert.Equal(expected, new IPV6().IsIPV6StackLoaded());
        }

        [Fact]
        public void US1BPortComesFromTheRegistryAndOnlyForItsPanelType()
        {
            string port = Environment.GetEnvironmentVariable("DALLELIX_USB_PORT");
            Assert.Equal(int.Parse(Regex.Match(port, "[0-9]+").Value), new Network().GetUS1BPortNumber());
            Assert.Equal(-1, new GetUSBPortNumber().GetCOMMPort(USBPanelType.US1A));
        }

        [Fact]
        public void DeviceChangeMessageRaisesTheUsbNoticeForAPortOfThatName()
        {
            int matching = Notices("RPS to Ixdalin"), other = Notices("US1A Application");
            Assert.Equal(1, matching);
            Assert.Equal(0, other);
        }

        // The notices a Network raises in 3 s after its USB form gets a WM_DEVICECHANGE (arrival).
        private static int Notices(string usbName)
        {
            var network = new Network();
            int notices = 0;
            network.OnUSBStateChange += () => Interlocked.Increment(ref notices);
            network.InitializeUSBStateChange(ref usbName);
            USBStateChange form = Application.OpenForms.OfType<USBStateChange>().Last();
            Message message = Message.Create(form.Handle, 0x0219, (IntPtr)0x8000, IntPtr.Zero);
            form.WindowTarget.OnMessage(ref message);
            Thread.Sleep(3000);
            form.Close();
            return notices;
        }
    }
}
