/*
 * Wizard page asking whether to reconnect to the panel after the firmware update and reset. On
 * load it fills in localized text and an icon, and each checkbox change copies the checked state
 * to the hosting wizard's m_bAutoReconnectRequired.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using BRATEZA;
using BRATEZA.GlobalSettings;

namespace FirmwareUpdate
{
    public partial class AutomaticReconnect : UserControl
    {
        private CResourceManger m_oResourceManger;
        public AutomaticReconnect()
        {
            InitializeComponent();
        }

        private void AutomaticReconnect_Load(object sender, EventArgs e)
        {
            m_oResourceManger = CResourceManger.GetInstance();
            lblAutomaticCkbox.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_83", "Automatically reconnect to the panel at the completion of the firmware update and panel reset.");

            String sImageFilePath = CGlobalSettings.GetResourcesFolder() + "\\help.png";
            pbicon.Image = Image.FromFile(sImageFilePath);
        }

        /// <summary>
        /// Needs a FirmwareWizard as ParentForm for the cast; because the box starts checked, the
        /// flag is only written after the user toggles it.
        /// </summary>
        private void cbAcknowledge_CheckedChanged(object sender, EventArgs e)
        {
            if (cbAcknowledge.Checked == true)
            {
                ((FirmwareWizard)this.ParentForm).m_bAutoReconnectRequired = true;
            }
            else
            {
                ((FirmwareWizard)this.ParentForm).m_bAutoReconnectRequired = false;
            }
        }
    }
}
