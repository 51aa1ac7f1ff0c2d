using System;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using FirmwareUpdate;
using Xunit;

namespace FirmwareUpdate.Tests
{
    public class PanelUpdateTests
    {
        [Fact]
        public void PanelFirmwareIsSentCheckedAndThePanelRebootedThenReconnected()
        {
            string file = Data.Firmware(24, "2.03.010", "US1B");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76" }, w =>
            {
                w.Choose(file);
                w.Next(() => w.Page is AutomaticReconnect, "auto reconnect choice");
                Assert.True(((AutomaticReconnect)w.Page).cbAcknowledge.Checked);
                w.Next(() => w.Page is Disclaimer, "disclaimer");
                Assert.False(w.Form.btnNext.Enabled);
                w.Transfer();
                Wizard.Until(() => w.Logged("panel reboot"), "reboot");
                Assert.True(w.Logged("activity: FIRMWARE_UPDATE_ACK"));
                Assert.Equal(5, w.Panel.Log.Count(l => l.StartsWith("packet ")));
                Assert.True(w.Logged("panel reboot, reconnect afterwards: True"));
                Assert.True(w.Logged("activity: eRemoteFirmwareFirmware Update Success: Firmware version updated from 2.01.000 to 2.03.010"));

                // The countdown form: at its end it reconnects.
                var timer = Application.OpenForms.OfType<frmAutoReconnectTimer>().Single();
                var countdown = Wizard.Field<AutomaticReconnectTimer>(timer, "m_oAutoMaticReconnectTimerComponent");
                typeof(AutomaticReconnectTimer).GetField("timestamp", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(countdown, new DateTime(1900, 1, 1, 1, 0, 1));
                Wizard.Until(() => w.Logged("reconnecting to the panel"), "reconnect");
            });
        }

        [Fact]
        public void AcFailAndMissingBatteryWarnAnArmedAreaStopsUntilRetestAndAuthorisationIsAwaited()
        {
            Data.Firmware(24, "2.03.012", "US1B");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76", "AcFail=true", "MissingBattery=true", "Armed=true", "AuthRefusals=1" }, w =>
            {
                w.Next(() => w.Page is MsgBoard, "power warning");
                Assert.Contains("* AC Fail has been detected at the control panel." + Environment.NewLine + "* Control panel is detecting a missing battery.", w.Details);
                Assert.True(w.Form.btnNext.Enabled && w.Retest.Visible);
                w.Next(() => w.Logged("area status") && w.Page is MsgBoard, "armed area");
                Assert.Contains("armed", w.Details);
                Assert.False(w.Form.btnNext.Enabled);
                Assert.True(w.Retest.Visible);

                w.Panel.Armed = false;
                w.Retest.PerformClick();
                Wizard.Until(() => w.Stage == 11, "file selection");
                Assert.True(w.Logged("on-site authorisation granted: False"));

                // Leaving before the transfer asks, cancels and logs no abort.
                Wizard.Answer(DialogResult.Yes);
                w.Form.btnCancel.PerformClick();
                Wizard.Until(() => w.Logged("operation cancelled"), "cancel");
                Assert.False(w.Logged("activity: FIRMWARE_UPDATE_ABORTED"));
            });
        }

        [Fact]
        public void AFileOfThePanelsVersionIsRefused()
        {
            string file = Data.Firmware(24, "2.03.011", "US1B");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76", "Revision=2.3.11" }, w =>
            {
                w.Choose(file);
                w.Next(() => w.Stage == 1000, "error page");
                Assert.Contains("same as in the control panel", w.Details);
            });
        }

        [Fact]
        public void AnOlderFileIsWarnedOfAndWithoutReconnectThePanelIsOnlyRebooted()
        {
            string file = Data.Firmware(24, "2.02.000", "US1B");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76", "Revision=2.5" }, w =>
            {
                w.Choose(file);
                w.Next(() => w.Stage == 12, "older version warning");
                Assert.Contains("older firmware version 2.02.000", w.Details);
                w.Next(() => w.Page is AutomaticReconnect, "auto reconnect choice");
                ((AutomaticReconnect)w.Page).cbAcknowledge.Checked = false;
                w.Next(() => w.Page is Disclaimer, "disclaimer");
                w.Transfer();
                Wizard.Until(() => w.Logged("panel reboot"), "reboot");
                Assert.True(w.Logged("panel reboot, reconnect afterwards: False"));
                Assert.Empty(Application.OpenForms.OfType<frmAutoReconnectTimer>());
            });
        }

        [Fact]
        public void ACrcMismatchEndsOnTheCorruptionError()
        {
            string file = Data.Firmware(24, "2.04.000", "US1B");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76", "CorruptByte=300" }, w =>
            {
                w.Choose(file);
                w.Next(() => w.Page is AutomaticReconnect, "auto reconnect choice");
                w.Next(() => w.Page is Disclaimer, "disclaimer");
                w.Transfer();
                Wizard.Until(() => w.Stage == 1000, "error page");
                Assert.Contains("data corruption", w.Details);
                Assert.False(w.Logged("panel reboot"));
            });
        }

        [Fact]
        public void AnAbortFromTheHostIsLoggedAndShowsTheErrorPage()
        {
            Data.Firmware(24, "2.03.013", "US1B");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76" }, w =>
            {
                w.ToFileSelection();
                w.Form.abortFirmwareUpdate(3);
                Assert.True(w.Logged("activity: FIRMWARE_UPDATE_FAILURE"));
                Assert.Equal(1000, w.Stage);
                Assert.Contains("Please retry firmware update", w.Details);
                w.Form.btnCancel.PerformClick();
                Wizard.Until(() => w.Logged("operation cancelled"), "cancel");
            });
        }
    }

    public class ModuleUpdateTests
    {
        [Fact]
        public void ModuleFirmwareIsSentAndAppliedThenMoreModulesCanFollow()
        {
            string file = Data.Firmware(Data.ModuleGroup, "1.02.000", "B426");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76", "Module=B426:1.0" }, w =>
            {
                w.Choose(file);
                w.Next(() => w.Page is Disclaimer, "disclaimer");
                w.Transfer();
                Wizard.Until(() => w.Stage == 21, "module update success");
                Assert.True(w.Logged("module firmware applied: success"));
                Assert.True(w.Logged("activity: eRemoteFirmwareModule Firmware Update Success: Firmware version of  B426 updated to 1.02.000"));
                Assert.False(w.Logged("panel reboot"));
                w.Next(() => w.Stage == 11, "file selection");
            });
        }

        [Fact]
        public void AModuleNotOnTheBusCanBeDisregardedAndAFailedUpdateRetried()
        {
            string file = Data.Firmware(Data.ModuleGroup, "1.03.000", "B426");
            Wizard.Run(Guid.NewGuid().ToString(), new[] { "PanelType=76", "ModuleResult=fail" }, w =>
            {
                w.Choose(file);
                w.Next(() => w.Stage == 23, "module not configured");
                Assert.Contains("module is missing", w.Details);
                w.Next(() => w.Page is Disclaimer, "disclaimer");
                w.Transfer();
                Wizard.Until(() => w.Stage == 22, "retry");
                Assert.True(w.Logged("activity: MODULE_FIRMWARE_UPDATE_FAILURE"));

                w.Panel.ModuleResult = "success";
                w.Next(() => w.Stage == 21, "module update success");
                Assert.Equal(10, w.Panel.Log.Count(l => l.StartsWith("packet ")));
            });
        }
    }
}
