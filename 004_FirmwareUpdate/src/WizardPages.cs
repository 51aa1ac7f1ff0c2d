using System.Drawing;
using System.Windows.Forms;
using BRATEZA.GlobalSettings;
using BRATEZA.GUIControlLibs;

namespace FirmwareUpdate
{
    // The wizard's pages, shown one at a time in its content panel (433 x 237).

    /// <summary>
    /// The firmware files to choose from.
    /// </summary>
    public class FileSelectionBox : UserControl
    {
        public BRATEZADataGrid dgFirmwareFiles = new BRATEZADataGrid { Dock = DockStyle.Fill, CaptionVisible = false, ReadOnly = true };

        public FileSelectionBox()
        {
            Size = new Size(433, 237);
            Controls.Add(dgFirmwareFiles);
        }
    }

    /// <summary>
    /// A transfer: its file, its state and its progress.
    /// </summary>
    public class Download : UserControl
    {
        public Label lblStatus = new Label { Location = new Point(20, 20), Size = new Size(390, 20) };
        public TextBox tbFileName = new TextBox { Location = new Point(20, 50), Size = new Size(390, 60), Multiline = true, ReadOnly = true };
        public ProgressBar pbProgress = new ProgressBar { Location = new Point(20, 130), Size = new Size(390, 20), Minimum = 0, Maximum = 100 };
        public Label lblPercentage = new Label { Location = new Point(20, 160), Size = new Size(190, 20) };
        public Label lblItemNum = new Label { Location = new Point(220, 160), Size = new Size(190, 20), TextAlign = ContentAlignment.TopRight };

        public Download()
        {
            Size = new Size(433, 237);
            Controls.AddRange(new Control[] { lblStatus, tbFileName, pbProgress, lblPercentage, lblItemNum });
        }
    }

    /// <summary>
    /// A message with its details and an icon.
    /// </summary>
    public class MsgBoard : UserControl
    {
        public PictureBox pbresultIcon = new PictureBox { Location = new Point(20, 20), Size = new Size(48, 48), SizeMode = PictureBoxSizeMode.Zoom };
        public Label lblMessage = new Label { Location = new Point(80, 20), Size = new Size(340, 48), Font = new Font(FontFamily.GenericSansSerif, 9F, FontStyle.Bold) };
        public Label lblDetails = new Label { Location = new Point(20, 80), Size = new Size(400, 150) };

        public MsgBoard()
        {
            Size = new Size(433, 237);
            Controls.AddRange(new Control[] { pbresultIcon, lblMessage, lblDetails });
        }
    }

    /// <summary>
    /// Work in progress: a waiting picture and what is being done.
    /// </summary>
    public class Processor : UserControl
    {
        public PictureBox pbwait = new PictureBox { Location = new Point(20, 90), Size = new Size(48, 48), SizeMode = PictureBoxSizeMode.Zoom };
        public Label lblStatusMessage = new Label { Location = new Point(80, 105), Size = new Size(340, 40) };

        public Processor()
        {
            Size = new Size(433, 237);
            pbwait.Image = Image.FromFile(CGlobalSettings.GetResourcesFolder() + "\\file_process.gif");
            Controls.AddRange(new Control[] { pbwait, lblStatusMessage });
        }
    }

    /// <summary>
    /// What the update does to the panel. The wizard's Next stays disabled until the operator
    /// acknowledges it.
    /// </summary>
    public class Disclaimer : UserControl
    {
        public Label lblDisclaimer = new Label
        {
            Location = new Point(20, 20), Size = new Size(400, 150),
            Text = "The control panel stops operating while its firmware is updated and restarts at the end. Do not remove power from the panel or break the connection to it until the update has completed."
        };
        public CheckBox cbAcknowledge = new CheckBox { Location = new Point(20, 180), Size = new Size(400, 24), Text = "I understand and want to update the firmware now." };

        public Disclaimer()
        {
            Size = new Size(433, 237);
            cbAcknowledge.CheckedChanged += (s, e) => ((FirmwareWizard)ParentForm).btnNext.Enabled = cbAcknowledge.Checked;
            Controls.AddRange(new Control[] { lblDisclaimer, cbAcknowledge });
        }
    }
}
