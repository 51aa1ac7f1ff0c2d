using System;
using System.IO;
using System.Linq;
using BRATEZA.GlobalSettings;
using RPSCellular;
using Xunit;
using Status = RPSCellular.Cellular.WSConnectionStatus;

namespace RPSCellular.Tests
{
    // Against the operator's SOAP service stand-in that scripts/setup.d/40-cellular.sh starts; the
    // service is made as the host makes it, from the INI file and the operator's rows it seeded.
    public class ServiceTests
    {
        private static readonly Random Rng = new Random();

        private static string Env(string name)
        {
            return Environment.GetEnvironmentVariable(name);
        }

        private static CellularService Service()
        {
            return new CellularService(Env("RPS_CELLULAR_INI"), Env("RPS_CELLULAR_OPERATOR"));
        }

        // A new SIM (20 digits from 89) or CDMA modem (14 hex digits) for each test.
        private static string NewSim()
        {
            return "8901" + string.Concat(Enumerable.Range(0, 16).Select(i => Rng.Next(10)));
        }

        private static string NewCdma()
        {
            return "A1" + string.Concat(Enumerable.Range(0, 12).Select(i => Rng.Next(16).ToString("X")));
        }

        // The text of the last SMS the service sent to the phone.
        private static string LastSms(string phone)
        {
            return File.ReadAllLines(Env("RPS_CELLULAR_SMS")).Last(l => l.StartsWith(phone + "\t")).Substring(phone.Length + 1);
        }

        private static byte[] BKDecode(string text)
        {
            return Enumerable.Range(0, text.Length / 2).Select(i => (byte)((text[2 * i] - 0x62) << 4 | (text[2 * i + 1] - 0x6B))).ToArray();
        }

        [Fact]
        public void SettingsComeFromTheDatabaseAndTheIniFile()
        {
            CellularService service = Service();
            WSStateInfo info = service.WSServiceInfo;
            Assert.Equal(Env("RPS_CELLULAR_URL"), info.WebServiceURL);
            Assert.Equal(Env("RPS_CELLULAR_USER"), info.WSUser);
            Assert.Equal(Env("RPS_CELLULAR_PASSWORD"), info.WSPassword);
            Assert.Equal(Env("RPS_CELLULAR_PARTNER"), info.WSPartnerID);
            Assert.False(info.UseProxy);
            Assert.Equal("127.0.0.1", service.GlobalIPAddress);
            Assert.Equal(7700, service.GlobalPort);
        }

        [Fact]
        public void ConnectionTestTellsAWrongPasswordAndAnUnreachableService()
        {
            string error;
            Assert.Equal(Status.SUCCESS, Service().TestService(out error, true));
            WSStateInfo info = Service().WSServiceInfo;
            info.WSPassword = "wrong";
            Assert.Equal(Status.WYLESS_AUTHENTICATION_FAIL, CellularService.Create(info).TestService(out error, true));
            info.WebServiceURL = "http://127.0.0.1:1/PorthosAPI/PorthosWSF2.asmx";
            Assert.Equal(Status.BAD_PROXY_PORT, CellularService.Create(info).TestService(out error, true));
            Assert.NotEmpty(error);
        }

        [Fact]
        public void ActivatedModemsGetAnAddressOfTheirSegment()
        {
            CellularService service = Service();
            foreach (string id in new[] { NewSim(), NewCdma() })
            {
                Assert.True(service.Activate(id, "10.30.0.0", id.StartsWith("89") ? "12" : "21", "1234", "Shop"));
                string meid = id, ip = "", phone = "";
                Assert.True(service.GetPanelCellularDetailsFromMEID(ref meid, ref ip, ref phone));
                Assert.StartsWith("10.30.", ip);
                Assert.NotEmpty(phone);
            }
            Assert.False(service.Activate(NewSim(), "10.99.0.0", "12", "1234", "Shop"));
        }

        [Fact]
        public void PlanChangeShowsInTheCurrentPlan()
        {
            CellularService service = Service();
            foreach (string id in new[] { NewSim(), NewCdma() })
            {
                bool sim = id.StartsWith("89");
                service.Activate(id, "10.20.0.0", sim ? "11" : "21", "1234", "Shop");
                Assert.False(service.ConfigurePlan(id, 0));
                Assert.True(service.ConfigurePlan(id, sim ? 13 : 21));
                int plan = 0;
                bool suspended = true;
                Assert.True(service.GetCurrentPlanID(id, ref plan, ref suspended));
                Assert.Equal(sim ? 13 : 21, plan);
                Assert.False(suspended);
            }
        }

        [Fact]
        public void SuspendAndResumeShowInTheActivationState()
        {
            CellularService service = Service();
            foreach (string id in new[] { NewSim(), NewCdma() })
            {
                service.Activate(id, "10.20.0.0", id.StartsWith("89") ? "11" : "21", "1234", "Shop");
                Assert.True(service.SuspendPlan(id));
                int plan = 0;
                bool suspended = false;
                service.GetCurrentPlanID(id, ref plan, ref suspended);
                Assert.True(suspended);
                // A new service, as for each of the host's jobs: the inquiry sets its own credentials.
                Assert.False(Service().IsActivated(id));
                Assert.True(service.UnsuspendPlan(id));
                Assert.True(Service().IsActivated(id));
            }
        }

        [Fact]
        public void AnUnknownModemHasNoAddressOrPlan()
        {
            string id = NewSim(), ip = "", phone = "";
            int plan = 5;
            bool suspended = false;
            Assert.False(Service().GetPanelCellularDetailsFromMEID(ref id, ref ip, ref phone));
            Assert.False(Service().GetCurrentPlanID(id, ref plan, ref suspended));
            Assert.Equal(0, plan);
            Assert.False(Service().IsActivated(id));
        }

        [Fact]
        public void PlansAreParsedFromTheirNamesAndGroupedInFamilies()
        {
            CellularDataPlan[] plans = Service().EnumeratePlans();
            Assert.Equal(new[] { "11", "12", "13", "21" }, plans.Select(p => p.PlanID));
            CellularDataPlan basic = plans[1];
            Assert.Equal("Basic 5MB", basic.Name);
            Assert.Equal("B5", basic.SimpleName);
            Assert.Equal(5, basic.DataPlanMax);
            Assert.Equal(50, basic.SMSMax);
            Assert.Equal(Cellular.RadioTech.SIM, basic.PlanType);
            Assert.Equal(Cellular.RadioTech.CDMA, plans[3].PlanType);
            // The family: the same first word and radio type.
            Assert.Equal(new[] { "11", "12" }, Service().EnumeratePlans(12).Select(p => p.PlanID));
            CellularDataPlan[] unknown = Service().EnumeratePlans(99);
            Assert.Equal(5, unknown.Length);
            Assert.Equal("No Plan Selected", unknown[4].Name);
        }

        [Fact]
        public void SegmentsAreListed()
        {
            IPSegments segment = Service().EnumerateIPSegments().First();
            Assert.Equal("10.20.0.0", segment.IPSeg);
            Assert.Equal("RPS-Private", segment.Name);
            Assert.Equal("Wyless", segment.OperatorName);
            Assert.Equal("rps.wyless.net", segment.APN);
        }

        [Fact]
        public void SmsReachesThePhone()
        {
            Service().SendSMS("5559000001", "Test message");
            Assert.Equal("Test message", LastSms("5559000001"));
        }

        [Fact]
        public void ShoulderTapCarriesTheCallbackAddressAndCrc()
        {
            Service().SendShoulderTap("5559000002", "192.168.10.20", "5000");
            string text = LastSms("5559000002");
            Assert.StartsWith("RPS Callback Request  ", text);
            byte[] packet = BKDecode(text.Substring(22));
            Assert.Equal(12, packet.Length);
            Assert.Equal(new byte[] { 192, 168, 10, 20, 0x13, 0x88 }, packet.Take(6));
            Assert.Equal(CUtility.GetCRC(packet.Take(10).ToArray()), packet.Skip(10));
        }

        [Fact]
        public void B450ShoulderTapCarriesTheCommand43Packet()
        {
            Service().SendShoulderTapB450("5559000003", "10.1.2.3", "7700", "ABC", 9);
            string text = LastSms("5559000003");
            Assert.StartsWith("%4;", text);
            byte[] packet = BKDecode(text.Substring(3));
            Assert.Equal(63, packet.Length);
            Assert.Equal(new byte[] { 10, 1, 2, 3, 0x1E, 0x14, (byte)'D', 0x00, 0x37, 0x81 }, packet.Take(10));
            Assert.Equal(new byte[] { 10, 0, 0, 0, 0x0A, 0xBC }, packet.Skip(28).Take(6));
            Assert.All(packet.Skip(34).Take(12), b => Assert.Equal(0xFF, b));
            Assert.Equal(new byte[] { 0xDB, 0x42, 9 }, packet.Skip(46).Take(3));
            Assert.Equal(0xFF - packet.Take(60).Sum(b => b) % 256, packet[60]);
            Assert.Equal(CUtility.GetCRC(packet.Take(61).ToArray()), packet.Skip(61));
        }

        [Theory]
        [InlineData("1234567890", Cellular.RadioTech.SIM, "89013106901234567890")]
        [InlineData("8901310690123456789", Cellular.RadioTech.SIM, "8901310690123456789")]
        [InlineData("A10000000012AB", Cellular.RadioTech.CDMA, "270113177600004779")]
        [InlineData("12345", Cellular.RadioTech.CDMA, "12345")]
        public void ModemIdsAreClassifiedAndNormalised(string id, Cellular.RadioTech radio, string normalised)
        {
            Assert.Equal(radio, Service().GetRadioType(ref id));
            Assert.Equal(normalised, id);
        }
    }
}
