using System;
using System.Linq;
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
                w.ToFileSelection();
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
                countdown.GetType().GetField("timestamp", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).SetValue(countdown, new DateTime(1900, 1, 1, 1, 0, 1));
                Wizard.Until(() => w.Logged("reconnecting to the panel"), "reconnect");
            });
        }
    }
}
