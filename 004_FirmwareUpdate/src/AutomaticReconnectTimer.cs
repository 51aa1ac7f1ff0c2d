/*
 * Countdown page shown while the panel applies the firmware and resets. Load sets the text and a
 * two-minute start value and enables a one-second timer. Each tick moves the display down one
 * second. When the count runs out, or the checkbox is changed, the hosting frmAutoReconnectTimer's
 * EndFirmwareTransfer decides between reconnecting and disconnecting.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using BRATEZA;
using BRATEZA.GlobalSettings;

namespace FirmwareUpdate
{
    public partial class AutomaticReconnectTimer : UserControl
    {
        private CResourceManger m_oResourceManger;
        DateTime timestamp;
        DateTime compareTimestamp;
        public AutomaticReconnectTimer()
        {
            InitializeComponent();
        }

        private void AutomaticReconnect_Load(object sender, EventArgs e)
        {
            m_oResourceManger = CResourceManger.GetInstance();
            String sImageFilePath = CGlobalSettings.GetResourcesFolder() + "\\file_process.gif";
            pbinfo.Image = Image.FromFile(sImageFilePath);
            lblReconnectMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_84", "The Panel is currently implementing the firmware update with a system reset. Once the count down time expires RPS will either automatically reconnect to the panel or the operator will be able to do this operation manually.");

            lblTimer.Text = "02:00";
            lblAutomaticCkbox.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_83", "Automatically reconnect to the panel at the completion of the firmware update and panel reset.");

            // Only the difference to compareTimestamp counts: two minutes, so 120 ticks. The date
            // part is a fixed base, and "mm:ss" hides the hour.
            timestamp = new DateTime(1900, 1, 1, 1, 2, 0);
            compareTimestamp = new DateTime(1900, 1, 1, 1, 0, 0);

            tmrReconnect.Enabled = true;

        }

        private void tmrReconnect_Tick(object sender, EventArgs e)
        {
            int result = 0;
            timestamp = timestamp.AddSeconds(-1);
            // Example: after tick 119 timestamp is 1:00:01, shown as "00:01"; tick 120 reaches
            // 1:00:00, Compare returns 0 and the countdown ends.
            result = DateTime.Compare(timestamp, compareTimestamp);
            if (result > 0)
            {
                lblTimer.Text = timestamp.ToString("mm:ss");
                Application.DoEvents();
            }
            else
            {
                tmrReconnect.Enabled = false;
                ((frmAutoReconnectTimer)this.ParentForm).EndFirmwareTransfer();
            }

        }

        /// <summary>
        /// Any change, in either direction, stops the countdown and ends at once with reconnection
        /// turned off.
        /// </summary>
        private void cbAcknowledge_CheckedChanged(object sender, EventArgs e)
        {
            tmrReconnect.Enabled = false;
            ((frmAutoReconnectTimer)this.ParentForm).m_bAutoReconnectRequired = false;
            ((frmAutoReconnectTimer)this.ParentForm).EndFirmwareTransfer();

        }
    }
}
