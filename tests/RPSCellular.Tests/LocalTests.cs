using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using BRATEZA.DataStorage;
using RPSCellular;
using Xunit;
using VpnStatus = RPSCellular.Cellular.VPNConnectStatus;

namespace RPSCellular.Tests
{
    // The VPN settings file, the VPN dial through the rasdial stand-in (its phone book from
    // scripts/setup.d/40-cellular.sh), the INI helpers through the kernel32 stand-in, and the card
    // number conversions.
    public class LocalTests
    {
        private static string TempFile(string text)
        {
            string path = Path.GetTempFileName();
            File.WriteAllText(path, text);
            return path;
        }

        private static CVPNData Vpn(string id, string name, string password)
        {
            CVPNData data = CVPNData.Create();
            data.VPNID = id;
            data.VPNConnectionName = name;
            data.VPNServerName = "vpn.example.com";
            data.VPNUserName = "rpsvpn";
            data.VPNPassword = password;
            return data;
        }

        private static List<string> Connections(VPNService vpn)
        {
            List<string> result = new List<string>();
            for (int i = 0, count = vpn.GetVPNConnectionCount(); i < count; i++)
            {
                string id = "", name = "", server = "", user = "", password = "";
                vpn.GetVPNConnectionData(i, ref id, ref name, ref server, ref user, ref password);
                result.Add(string.Join("|", id, name, server, user, password));
            }
            return result;
        }

        [Fact]
        public void VpnSettingsAreCreatedModifiedAndDeleted()
        {
            VPNService vpn = new VPNService();
            vpn.ConfigPath = TempFile("<RPSSettings><VPNSettings></VPNSettings></RPSSettings>");
            vpn.CreateVPNData(Vpn("1", "Office", "first secret"));
            vpn.CreateVPNData(Vpn("2", "Depot", "second secret"));
            Assert.DoesNotContain("secret", File.ReadAllText(vpn.ConfigPath));
            vpn.ModifyVPNData(Vpn("1", "Head office", "new secret"));
            Assert.Equal(new[] { "1|Head office|vpn.example.com|rpsvpn|new secret", "2|Depot|vpn.example.com|rpsvpn|second secret" }, Connections(vpn));
            // A file written without whitespace between the connections holds the same two.
            File.WriteAllText(vpn.ConfigPath, System.Text.RegularExpressions.Regex.Replace(File.ReadAllText(vpn.ConfigPath), @">\s+<", "><"));
            Assert.Equal(new[] { "1|Head office|vpn.example.com|rpsvpn|new secret", "2|Depot|vpn.example.com|rpsvpn|second secret" }, Connections(vpn));
            Assert.True(vpn.DeleteVPNData("1"));
            Assert.False(vpn.DeleteVPNData("1"));
            Assert.Equal(new[] { "2|Depot|vpn.example.com|rpsvpn|second secret" }, Connections(vpn));
        }

        [Fact]
        public void VpnIsDialledAndHungUp()
        {
            VPNService vpn = new VPNService();
            Assert.Equal(VpnStatus.SUCCESS, vpn.ConnectToVPN("RPS VPN", "rpsvpn", "vpn-secret"));
            Assert.Equal(VpnStatus.ALREADYCONNECTED, vpn.ConnectToVPN("RPS VPN", "rpsvpn", "vpn-secret"));
            vpn.DisconnectFromVPN("RPS VPN");
            // rasdial's 691 does not fit a Unix exit status, so a wrong password comes back as ERROR.
            Assert.Equal(VpnStatus.ERROR, vpn.ConnectToVPN("RPS VPN", "rpsvpn", "wrong"));
            Assert.Equal(VpnStatus.SUCCESS, vpn.ConnectToVPN("RPS VPN", "rpsvpn", "vpn-secret"));
            vpn.DisconnectFromVPN("RPS VPN");
            Assert.Equal(VpnStatus.INVALID_USERNAME_FORMAT, vpn.ConnectToVPN("RPS VPN", "rps vpn", "vpn-secret"));
            Assert.Equal(VpnStatus.INVALID_PASSWORD_FORMAT, vpn.ConnectToVPN("RPS VPN", "rpsvpn", "a\"b"));
        }

        [Fact]
        public void IniHelpersWriteAndReadSectionsAndKeys()
        {
            string ini = TempFile("");
            WSStateInfo info = new WSStateInfo();
            info.INIFilePath = ini;
            BRATEZA.Encryption.CCrypt crypt = new BRATEZA.Encryption.CCrypt();
            info.WriteSettingsIntoINI("Panel", "Global_IP", crypt.EncryptString("10.0.0.1"));
            info.WriteSettingsIntoINI("Server", "Version", "2.1");
            info.WriteSettingsIntoINI("Server", "Global_Port", crypt.EncryptString("7700"));
            info.WriteSettingsIntoINI("Cellular", "Global_IP", crypt.EncryptString("10.0.0.2"));
            info.WriteSettingsIntoINI("Server", "Version", "2.2");
            Assert.Equal(new[] { "Panel", "Server", "Cellular" }, WSStateInfo.GetCategories(ini));
            Assert.Equal(new[] { "Version", "Global_Port" }, WSStateInfo.GetKeys(ini, "Server"));
            Assert.Equal("2.2", WSStateInfo.GetKeyContent(ini, "Server", "Version", "-"));
            Assert.Equal("-", WSStateInfo.GetKeyContent(ini, "Server", "Missing", "-"));
            // A later section's Global_IP wins.
            info.ReadSettingsFromINI();
            Assert.Equal("10.0.0.2", info.GlobalIP);
            Assert.Equal("7700", info.GlobalPort);
            Assert.Empty(WSStateInfo.GetCategories(ini + ".missing"));
        }

        [Fact]
        public void CardNumbersConvertToBytesAndBack()
        {
            ReadSecurityLevel card = new ReadSecurityLevel();
            Assert.Equal(new byte[] { 0, 0, 4, 0xD2 }, card.GetBytesForCardData("1234"));
            Assert.Null(card.GetBytesForCardData("x"));
            Assert.Equal("1234", card.GetCradDataValue(new byte[] { 0, 0, 4, 0xD2 }));
            byte[] us1a = card.GetBytesForCardDataForUS1A("123456789012", 8);
            Assert.Equal(new byte[] { 0, 0, 0, 0x1C, 0xBE, 0x99, 0x1A, 0x14 }, us1a);
            Assert.Equal("123456789012", card.GetCradDataValueForUS1A(us1a));
            Assert.Equal("1234", card.GetCradDataValueForUS1A(new byte[] { 4, 0xD2 }));
        }
    }
}
