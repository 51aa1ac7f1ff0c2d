using System;
using System.Diagnostics;
using System.IO;
using BRATEZA.GlobalSettings;
using Microsoft.Win32;
using Xunit;

namespace BRATEZAGlobalSettings.Tests
{
    // The settings come from scripts/setup.d (the run's registry); these tests read them as the parts do.
    public class UtilityTests
    {
        [Fact]
        public void UomRegistryIsSeededOnceByPanelFamilyAndKeepsWrittenValues()
        {
            Registry.LocalMachine.DeleteSubKeyTree(CUOMSettings.UOM_REGISTRY_KEY, false);
            CUOMSettings.UOM_PanelType_ID = ((int)PanelTypes.pnlEZ300).ToString();
            CUOMSettings.CreateUOMRegistry();
            Assert.Equal("pnlEZ300", CUOMSettings.ReadInUOMRegistry("PaneltypeidUOM"));
            Assert.Equal("ATE0X1S7=255S11=200S10=255", CUOMSettings.ReadInUOMRegistry("Initstring"));

            CUOMSettings.WriteInUOMRegistry("Ringcount", "5");
            CUOMSettings.UOM_PanelType_ID = null;
            CUOMSettings.CreateUOMRegistry();
            Assert.Equal("5", CUOMSettings.ReadInUOMRegistry("Ringcount", "3"));
            Assert.Equal("pnlEZ300", CUOMSettings.ReadInUOMRegistry("PaneltypeidUOM"));
            Assert.Equal("0", CUOMSettings.ReadInUOMRegistry("DefaultpanelsettingsGV4", "0"));

            Registry.LocalMachine.DeleteSubKeyTree(CUOMSettings.UOM_REGISTRY_KEY);
            CUOMSettings.CreateUOMRegistry();
            Assert.Equal("pnl7400", CUOMSettings.ReadInUOMRegistry("PaneltypeidUOM"));
            Assert.Equal("DS7400XiV4-EXP", CUOMSettings.ReadRegistry(CUOMSettings.UOM_REGISTRY_KEY, "Panelname"));
        }

        [Fact]
        public void ValidatesAddressesNumbersAndCharacters()
        {
            Assert.True(CUtility.IsValidIPAddress("192.168.0.255"));
            Assert.True(CUtility.IsValidIPAddress("server.local"));
            Assert.False(CUtility.IsValidIPAddress("192.168.0.256"));
            Assert.False(CUtility.IsValidIPAddress("1.2.3.4."));
            Assert.False(CUtility.IsValidIPAddress("1..2.3"));
            Assert.False(CUtility.IsValidIPAddress("1.2.3"));
            Assert.True(CUtility.IsNumberWithinRange("10", 1, 10));
            Assert.False(CUtility.IsNumberWithinRange("11", 1, 10));
            Assert.False(CUtility.IsNumberWithinRange("x", 1, 10));
            Assert.True(CUtility.IsValidCharacters("0A1", "0123456789ABCDEF"));
            Assert.False(CUtility.IsValidCharacters("0G", "0123456789ABCDEF"));
            Assert.True(CUtility.IsWholeNumber("0042"));
            Assert.False(CUtility.IsWholeNumber("-1"));
            Assert.Equal("a?b\u00e9", CUtility.ConvertSpecialChars("a\u20acb\u00e9"));
            Assert.Equal("5[%]off[_]", CUtility.ReplaceCharacters(new[] { '%', '_' }, "5%off_"));
        }

        [Fact]
        public void CrcIsAugCcittLowByteFirst()
        {
            Assert.Equal(new byte[] { 0xCC, 0xE5 }, CUtility.GetCRC(System.Text.Encoding.ASCII.GetBytes("123456789")));
            Assert.Equal(new byte[] { 0x0F, 0x1D }, CUtility.GetCRC(new byte[0]));
        }

        [Fact]
        public void SqlSettingsAreSetAndTheDatabaseCheckNeedsTheDatFolderAndTheAuditFile()
        {
            Assert.Equal("ODBC", CGlobalSettings.GetFolderValue(FolderType.DBType));
            Assert.True(CUtility.CheckSQLSettings());
            Directory.CreateDirectory(CGlobalSettings.GetTempDATFolder());
            Directory.CreateDirectory(CGlobalSettings.GetFolderValue(FolderType.Audit));
            string audit = CGlobalSettings.GetFolderValue(FolderType.Audit) + "\\" + CGlobalSettings.AuditName;
            File.WriteAllText(audit, "");
            Assert.True(CUtility.CheckDBExists());
            File.Delete(audit);
            Assert.False(CUtility.CheckDBExists());
        }

        [Fact]
        public void DatesFollowTheRegionalSettingsAndTheScheduleRules()
        {
            Assert.Equal("", CUtility.ValidateDateTime(new DateTime(), "g"));
            Assert.Equal("", CUtility.ValidateDateTime(new DateTime(1899, 12, 30), "g"));
            DateTime date = new DateTime(2024, 3, 5, 14, 15, 0);
            Assert.Equal(date.ToString(), CUtility.ValidateDateTime(date, "g"));

            DateTime parsed;
            Assert.True(CUtility.ConvertCustomToPCFormat("05/03/24 02:15:00 PM", "dd/MM/yyyy", out parsed));
            Assert.Equal(date, parsed);
            Assert.True(CUtility.ConvertCustomToPCFormat("03/05/1969 14:15", "MM/dd/yyyy", out parsed));
            Assert.Equal(new DateTime(1969, 3, 5, 14, 15, 0), parsed);
            Assert.True(CUtility.ConvertCustomToPCFormat("05/03/2024 12:30:00 PM", "dd/MM/yyyy", out parsed));
            Assert.Equal(new DateTime(2024, 3, 5, 12, 30, 0), parsed);
            Assert.True(CUtility.ConvertCustomToPCFormat("05/03/2024 12:30:00 AM", "dd/MM/yyyy", out parsed));
            Assert.Equal(new DateTime(2024, 3, 5, 0, 30, 0), parsed);
            Assert.False(CUtility.ConvertCustomToPCFormat("31/02/2024", "dd/MM/yyyy", out parsed));

            DateTime friday = new DateTime(2024, 1, 26), next = DateTime.MinValue;
            CUtility.CalculateNextProcessDate(0, friday, 0, ref next);
            Assert.Equal(friday.AddDays(1), next);
            CUtility.CalculateNextProcessDate(2, friday, 0, ref next);
            Assert.Equal(friday.AddDays(7), next);
            CUtility.CalculateNextProcessDate(3, new DateTime(2024, 1, 31), 0, ref next);
            Assert.Equal(new DateTime(2024, 2, 29), next);
            CUtility.CalculateNextProcessDate(1, friday, 2, ref next); // Monday only
            Assert.Equal(new DateTime(2024, 1, 29), next);
            CUtility.CalculateNextProcessDate(1, friday, 32, ref next); // Friday only: a week on
            Assert.Equal(friday.AddDays(7), next);
            CUtility.CalculateNextProcessDate(9, friday, 0, ref next);
            Assert.Equal(friday.AddDays(-1), next);

            DateTime start = DateTime.MinValue, stop = DateTime.MinValue;
            TimeSpan ten = new TimeSpan(22, 0, 0), six = new TimeSpan(6, 0, 0);
            CUtility.CalculateStartStop(friday.AddHours(23), ten, six, ref start, ref stop);
            Assert.Equal(new[] { friday.AddHours(22), friday.AddDays(1).AddHours(6) }, new[] { start, stop });
            CUtility.CalculateStartStop(friday.AddHours(3), ten, six, ref start, ref stop);
            Assert.Equal(new[] { friday.AddDays(-1).AddHours(22), friday.AddHours(6) }, new[] { start, stop });
            CUtility.CalculateStartStop(friday.AddHours(23), six, ten, ref start, ref stop);
            Assert.Equal(new[] { friday.AddHours(6), friday.AddHours(22) }, new[] { start, stop });

            Assert.Equal("dd/MM/yyyy HH:mm", CUtility.GetDateTimeFormatWithoutSec());
            Assert.Equal("dd/MM HH:mm", CUtility.GetDateTimeFormatWithoutYearAndSec());
            Assert.Equal("HH:mm", CUtility.GetTimeFormatWithoutSec());
            Assert.Equal("dd/MM/yyyy HH:mm:ss", CUtility.GetPCDateTimeFormat());
        }

        [Fact]
        public void GuidsAreNewAndRunningProcessesAreFound()
        {
            Assert.NotEqual(Guid.Parse(CUtility.GetGUID()), Guid.Parse(CUtility.GetGUID()));
            Assert.True(CUtility.IsProcessRunning(Process.GetCurrentProcess().ProcessName));
            Assert.False(CUtility.IsProcessRunning("no-such-process-" + Guid.NewGuid().ToString("N")));
        }
    }
}
