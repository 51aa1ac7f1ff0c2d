using System;
using System.IO;
using Net_CustomUI;
using Xunit;
using SystemZone = System.TimeZoneInfo;

namespace NetCustomUI.Tests
{
    // The current time of a zone from the registry's Windows zones (scripts/setup.d/40-customui.sh),
    // checked against the machine's own zone rules; and the PIF layout reader.
    public class ZoneAndLayoutTests
    {
        [Theory]
        [InlineData(-300, true, "America/New_York")]      // northern daylight rules
        [InlineData(600, true, "Australia/Sydney")]       // southern daylight rules
        [InlineData(330, false, "Asia/Kolkata")]          // no daylight time
        [InlineData(-360, false, "America/Guatemala")]    // same bias as US Central, the zone without DST
        public void ZoneTimeFollowsTheZoneOfThatBiasAndDaylightUse(int bias, bool daylight, string zone)
        {
            Net_CustomUI.TimeZoneInfo info = Net_CustomUI.TimeZoneInfo.Create(bias, daylight);
            DateTime expected = SystemZone.ConvertTimeFromUtc(DateTime.UtcNow, SystemZone.FindSystemTimeZoneById(zone));
            Assert.InRange((info.GetTimeZoneDate() - expected).TotalSeconds, -60, 60);
        }

        private static PifXMLReader Load(string text, out bool loaded)
        {
            string path = Path.GetTempFileName();
            File.WriteAllText(path, text);
            var reader = new PifXMLReader();
            loaded = reader.LoadPifFile(path);
            File.Delete(path);
            return reader;
        }

        [Fact]
        public void LayoutListsTheItemsWhoseBytesDiffer()
        {
            PifXMLReader reader = Load("<PIF>\n<Items>\nx,1,100,4,2\nx,2,101,8,3\nx,3,102,1,4\n</Items>\n<PIFParms>\nx,1,101,1,5001,0,1,FF\n</PIFParms>\n</PIF>\n", out bool loaded);
            Assert.True(loaded);
            Assert.Equal(3, reader.ItemsCount);
            Assert.Equal(8, reader.GetItemInfo(101).Offset);
            Assert.Equal("FF", reader.GetParameterInfo(101, 5001).MaskValue);

            byte[] account = new byte[36], panel = new byte[36];
            panel[1] = panel[2] = panel[9] = panel[35] = 1;
            Assert.Equal(new[] { 100, 101, 102 }, reader.GetItemNoForOffset(0, 0, account, panel));
            Assert.Equal(new[] { 101 }, reader.GetItemNoForOffset(8, 0, new byte[2], new byte[] { 0, 1 }));

            reader = Load("<Items>\nx,1,200,2,3\nx,2,201,2,3\n</Items>\n", out loaded);
            panel = new byte[12];
            panel[1] = panel[6] = 1;
            Assert.Equal(new[] { 200, 201 }, reader.GetItemNoForOffset(0, 0, new byte[12], panel));
        }

        [Fact]
        public void LayoutLoadFailsOnAShortLineOrAMissingFileKeepingWhatWasRead()
        {
            PifXMLReader reader = Load("<Items>\nx,1,100,4,2\nx,2,101\n</Items>\n", out bool loaded);
            Assert.False(loaded);
            Assert.Equal(1, reader.ItemsCount);
            Assert.False(new PifXMLReader().LoadPifFile(Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".pif")));
        }
    }
}
