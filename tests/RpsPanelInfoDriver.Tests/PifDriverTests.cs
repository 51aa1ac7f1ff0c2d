using System;
using System.Linq;
using System.Text;
using Ixdalin.Core.Enumerations;
using Rps.PanelInfoDriver.Interfaces;
using Rps.PanelInfoDriver.PifDrivers;
using Xunit;

namespace RpsPanelInfoDriver.Tests
{
    // Each PIF format read from a DAT image just long enough for its last field.
    public class PifDriverTests
    {
        private static readonly PifDriverFactory Factory = new PifDriverFactory();

        internal static void Put(byte[] dat, int offset, params byte[] bytes)
        {
            Array.Copy(bytes, 0, dat, offset, bytes.Length);
        }

        internal static void Put(byte[] dat, int offset, string text)
        {
            Put(dat, offset, Encoding.ASCII.GetBytes(text));
        }

        // A user record: passcode nibbles, then 16 authority bytes from +4.
        internal static void PutUser(byte[] dat, int offset, byte authority, params byte[] passcode)
        {
            Put(dat, offset, passcode);
            Put(dat, offset + 4 + 15, authority);
        }

        [Fact]
        public void Format1ReadsTheD7412GImage()
        {
            var dat = new byte[69339];
            Put(dat, 2975, 0x12, 0x34, 0x5F);
            PutUser(dat, 10193 + 3 * 20, 1, 0x98, 0x76, 0xFF);
            Put(dat, 30468 + 3 * 12, 0x86, 0x20); // "AB" packed six bits a character
            Put(dat, 59059 + 72, "Front\0");
            Put(dat, 59107 + 72, "Lobby");
            Put(dat, 63219 + 254 * 24, "Siren");

            IPifDriver driver = Factory.Resolve((int)ProductIds.D7412G, 0);

            Assert.IsType<PifFormat1Driver>(driver);
            Assert.Equal("12345F", driver.GetRpsPasscode(dat));
            Assert.Throws<NotSupportedException>(() => driver.GetAutomationPasscode(dat));
            var user = driver.GetPanelUsers(dat)[3];
            Assert.Equal("9876", user.Passcode);
            Assert.Equal(1, user.Authorities[15]);
            Assert.Equal("AB", driver.GetPanelUserName(dat, 3));
            Assert.Equal("Front", driver.GetAreasText(dat)[1].EntityName);
            Assert.Equal("Lobby", driver.GetDoorsText(dat)[1].EntityName);
            var output = driver.GetOutputsText(dat).Last();
            Assert.Equal(255, output.EntityId);
            Assert.Equal("Siren", output.EntityName);
            Assert.Equal(string.Empty, driver.GetPointText(1, dat));
        }

        [Fact]
        public void Format2ReadsTheD9412Image()
        {
            var dat = new byte[113850];
            Put(dat, 4823, "RPS1\0");
            Put(dat, 4847, "AUTO2");
            Put(dat, 4871, "APP3");
            PutUser(dat, 27708 + 5 * 20, 2, 0x24, 0x68, 0xFF);
            Put(dat, 47983 + 5 * 32, "Ann Smith ");
            Put(dat, 82 + 31 * 147, "Store");
            Put(dat, 103618 + 7 * 72, "Back door");
            Put(dat, 107730 + 254 * 24, "Bell");

            IPifDriver driver = Factory.Resolve((int)ProductIds.D9412, 0);

            Assert.IsType<PifFormat2Driver>(driver);
            Assert.Equal("RPS1", driver.GetRpsPasscode(dat));
            Assert.Equal("AUTO2", driver.GetAutomationPasscode(dat));
            Assert.Equal("APP3", driver.GetApplicationPasscode(dat));
            Assert.Equal(1000, driver.GetPanelUsers(dat).Count);
            Assert.Equal("2468", driver.GetPanelUsers(dat)[5].Passcode);
            Assert.Equal("Ann Smith", driver.GetPanelUserName(dat, 5));
            Assert.Equal("Store", driver.GetAreasText(dat)[31].EntityName);
            Assert.Equal("Back door", driver.GetDoorsText(dat)[7].EntityName);
            Assert.Equal("Bell", driver.GetOutputsText(dat)[254].EntityName);
        }

        [Fact]
        public void Format3ReadsOutputsAndPointsOfTheD9124Image()
        {
            var dat = new byte[111283];
            Put(dat, 4823, "RPS1");
            Put(dat, 103187, "Output one");
            Put(dat, 103187 + 126 * 64, "Output 127");
            Put(dat, 7542 + 247 * 75, "Point 248");

            IPifDriver driver = Factory.Resolve((int)ProductIds.D9124, 3);

            Assert.IsType<PifFormat3Driver>(driver);
            Assert.Equal("RPS1", driver.GetRpsPasscode(dat));
            Assert.Empty(driver.GetDoorsText(dat));
            var outputs = driver.GetOutputsText(dat);
            Assert.Equal(255, outputs.Count);
            Assert.Equal("Output 127", outputs[126].EntityName);
            Assert.Equal(0, outputs[127].EntityId);
            Assert.Equal(253, outputs[252].EntityId);
            Assert.Equal("Output one", outputs[252].EntityName);
            Assert.Equal("Point 248", driver.GetPointText(248, dat));
            Assert.Throws<ArgumentOutOfRangeException>(() => driver.GetPointText(249, dat));
        }

        [Fact]
        public void Format4ReadsOutputsAndPointsOfTheD9127Image()
        {
            var dat = new byte[111347];
            Put(dat, 103187 + 127 * 64, "Output 128");
            Put(dat, 103187 + 64, "Output two");
            Put(dat, 7542 + 599 * 75, "Point 600");

            IPifDriver driver = Factory.Resolve((int)ProductIds.D9127, 2);

            Assert.IsType<PifFormat4Driver>(driver);
            var outputs = driver.GetOutputsText(dat);
            Assert.Equal(131, outputs.Count);
            Assert.Equal("Output 128", outputs[127].EntityName);
            Assert.Equal(254, outputs[129].EntityId);
            Assert.Equal("Output two", outputs[129].EntityName);
            Assert.Equal("Point 600", driver.GetPointText(600, dat));
            Assert.Equal(600, ((PifFormat4Driver)driver).GetPointsText(dat).Count);
        }

        [Fact]
        public void Format6ReadsTheSmallerLayoutWithTheRemoteAccessFlag()
        {
            var dat = new byte[76744];
            Put(dat, 3015, "RPS6");
            Put(dat, 3039, "AUTO6");
            Put(dat, 3063, "APP6");
            PutUser(dat, 25872 + 250 * 44, 3, 0x13, 0x57, 0x9F);
            Put(dat, 25872 + 250 * 44 + 37, 1);
            Put(dat, 37340 + 250 * 32, "Last User");
            Put(dat, 86 + 3 * 460, "Office");
            Put(dat, 71656 + 79 * 64, "Strobe");
            Put(dat, 9370 + 79 * 88, "Point 80");

            IPifDriver driver = Factory.Resolve((int)ProductIds.D9127V2, 4);

            Assert.IsType<PifFormat6Driver>(driver);
            Assert.Equal("RPS6", driver.GetRpsPasscode(dat));
            Assert.Equal("AUTO6", driver.GetAutomationPasscode(dat));
            Assert.Equal("APP6", driver.GetApplicationPasscode(dat));
            var users = driver.GetPanelUsers(dat);
            Assert.Equal(251, users.Count);
            Assert.Equal("13579", users[250].Passcode);
            Assert.True(users[250].RemoteAccessEnabled);
            Assert.False(users[249].RemoteAccessEnabled);
            Assert.Equal("Last User", driver.GetPanelUserName(dat, 250));
            Assert.Equal("Office", driver.GetAreasText(dat)[3].EntityName);
            Assert.Equal("Strobe", driver.GetOutputsText(dat)[79].EntityName);
            Assert.Equal("Point 80", driver.GetPointText(80, dat));
        }

        [Theory]
        [InlineData((int)ProductIds.D9412A)]
        [InlineData((int)ProductIds.B5512)]
        [InlineData(999)]
        public void AProductWithoutAPifDriverIsNotSupported(int productId)
        {
            Assert.Throws<NotSupportedException>(() => Factory.Resolve(productId, 0));
        }
    }
}
