/*
 * Hosts the countdown control in a fixed dialog at the end of a firmware update, then tells
 * m_objCommUtil to reconnect to the panel or disconnect. When AutoPanelUpgrade is set before load,
 * it also runs DoConvert on a background worker to convert the panel's DAT data for its panel
 * type, update the backup account and store the result, then reports success through
 * ReloadAfterAutoUpgrdae. The child control and the closing handler share m_bAutoReconnectRequired
 * and m_bFormClose to pick the outcome and avoid ending twice.
 */
extern alias ConvertLib;
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using BRATEZA;
using BRATEZA.DataBaseManager;
using BRATEZA.GlobalSettings;
using FirmwareManagerTypeLib;
using ConvertLib::Convert;
using BRATEZA.DatFileIntegration;


namespace FirmwareUpdate
{
    public partial class frmAutoReconnectTimer : Form
    {
        AutomaticReconnectTimer m_oAutoMaticReconnectTimerComponent;
        /// <summary>
        /// Set just before EndFirmwareTransfer closes the form, so FormClosing can tell that close
        /// apart from a user close.
        /// </summary>
        public bool m_bFormClose = false;
        /// <summary>
        /// Read by EndFirmwareTransfer: true reconnects, false disconnects; the child control and
        /// FormClosing clear it.
        /// </summary>
        public bool m_bAutoReconnectRequired = true;
        private CResourceManger m_oResourceManger;
        HelpProvider m_oHelp = new HelpProvider();
        /// <summary>
        /// Holds an eModule value; DoConvert maps it to a panel type ID.
        /// </summary>
        public int PanelType;
        /// <summary>
        /// Must be assigned by the caller before the countdown ends or the automatic upgrade
        /// completes; both paths call into it.
        /// </summary>
        public FirmwareManagerTypeLib.ICommUtility m_objCommUtil;
        System.ComponentModel.BackgroundWorker bwAutoPanelUpgrade;
        /// <summary>
        /// Set before showing the form; when true the conversion runs in the background and closing
        /// the form is refused.
        /// </summary>
        public bool AutoPanelUpgrade = false;

        public frmAutoReconnectTimer()
        {
            InitializeComponent();
            m_oResourceManger = CResourceManger.GetInstance();
            string resPath = CGlobalSettings.GetResourcesFolder() + "\\fdownload.png";
            pbFileDownload.Image = Image.FromFile(resPath);
            resPath = CGlobalSettings.GetResourcesFolder() + "\\FW.bmp";
            pbleft.Image = Image.FromFile(resPath);

        }

        private void AutoReconnectTimer_Load(object sender, EventArgs e)
        {
            lblTitle.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_39", "Firmware Update Wizard");
            tbtitle.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_40", "This wizard will update firmware on the panel or modules, other RPS operations are temporarily unavailable");
            Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_39", "Firmware Update Wizard");

            //AutoReconnectTimer
            m_oAutoMaticReconnectTimerComponent = new AutomaticReconnectTimer();
            // The designer already checks this box, so this assignment raises no CheckedChanged; a
            // change would end the transfer at once.
            m_oAutoMaticReconnectTimerComponent.cbAcknowledge.Checked = true;
            pnlContent.Controls.Add(m_oAutoMaticReconnectTimerComponent);

            m_oHelp.HelpNamespace = CGlobalSettings.GetFolderValue(FolderType.ERRORFOLDER) + "\\GV4_1033.chm";
            m_oHelp.SetHelpNavigator(this, HelpNavigator.Topic);
            m_oHelp.SetHelpKeyword(this, m_oResourceManger.GetResourceString("R5M_HELP_107", "Firmware_Update.htm"));
            m_oAutoMaticReconnectTimerComponent.cbAcknowledge.Focus();

            // The checkbox is disabled so the user cannot end the countdown during the conversion;
            // the worker runs DoConvert off the UI thread.
            if (AutoPanelUpgrade)
            {
                m_oAutoMaticReconnectTimerComponent.cbAcknowledge.Checked = true;
                m_oAutoMaticReconnectTimerComponent.cbAcknowledge.Enabled = false;
                bwAutoPanelUpgrade = new System.ComponentModel.BackgroundWorker();
                bwAutoPanelUpgrade.DoWork += new System.ComponentModel.DoWorkEventHandler(bw_DoWork);
                bwAutoPanelUpgrade.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(bw_RunWorkerCompleted);
                bwAutoPanelUpgrade.RunWorkerAsync();
            }

        }

        private void DoConvert(int PanelType)
        {
            string sdatFilePath = "";
            bool bRet;
            int PanelTypeID = -1;
            string PIFDataFile = string.Empty;
            // Unmatched values leave PanelTypeID at -1, which is still passed to the database
            // lookup and the converter.
            switch (PanelType)
            {
                case (int)eModule.R5000FCC:
                    PanelTypeID = (int)ePanelType.R5000FCC;
                    break;
                case (int)eModule.R5000CE:
                    PanelTypeID = (int)ePanelType.R5000CE;
                    break;
                case (int)eModule.R5000SS:
                    PanelTypeID = (int)ePanelType.R5000SS;
                    break;
            }
            DataRow objDataRow = (DataRow)CDatabaseManager.GetInstance().GetRecord(DataType.PIFDATA, PanelTypeID);
            // If no row is found PIFDataFile stays empty and the source path is just the temp DAT
            // folder.
            if (objDataRow != null)
            {
                PIFDataFile = objDataRow["PIFDataFile"].ToString();
            }
            string sPanelInfoDatFilePath = CGlobalSettings.GetTempDATFolder() + PIFDataFile;

            DatFileOperations objDatFileOperations = new DatFileOperations();

            try
            {
                // The conversion writes into this temporary copy, which the finally block removes
                // whether or not it succeeds.
                sdatFilePath = objDatFileOperations.CreateTempDat(CFirmwareUpdate.PanelGUID, "temp_upgrade.dat");
                // The converter is a COM class, created by its ProgId.
                clsConvertMain objClsConvertMain = (clsConvertMain)Microsoft.VisualBasic.Interaction.CreateObject("Convert.clsConvertMain");
                string sPreFabDatPath = CGlobalSettings.GetFolderValue(FolderType.PANELPREFAB);
                bRet = objClsConvertMain.Convert(sPanelInfoDatFilePath, sdatFilePath, (short)PanelType, (short)PanelTypeID, sPreFabDatPath);
                if (bRet)
                {
                    clsCreateAccountBackup objCloudLatest = new clsCreateAccountBackup();
                    //Check whether backup account row updated or not. Only if it is updated, proceed
                    if (objCloudLatest.CreateBackupAccount(CFirmwareUpdate.PanelGUID))
                    {
                        string sPanelVersion = "";
                        bool bRPSCloud = false;
                        sPanelVersion = objCloudLatest.GetPanelVersion(CFirmwareUpdate.PanelGUID);
                        // TryParse leaves the version null on bad input, which keeps bRPSCloud
                        // false. Examples: "3.2" and "4.0" set it, "3.1" does not.
                        Version.TryParse(sPanelVersion, out Version tempPanelVersion);
                        if (tempPanelVersion != null)
                        {
                            if (tempPanelVersion.Major > 3 || (tempPanelVersion.Major == 3 && tempPanelVersion.Minor >= 2))
                            {
                                bRPSCloud = true;
                            }
                        }
                        // Update panel types for connections type.
                        objCloudLatest.UpdatePanelTypeID(CFirmwareUpdate.PanelGUID, PanelTypeID, CFirmwareUpdate.ConnectionType, bRPSCloud);
                        objCloudLatest.AddPanelCloudData(CFirmwareUpdate.PanelGUID);
                    }
                    // Runs whenever the conversion succeeded, even if CreateBackupAccount returned
                    // false.
                    objDatFileOperations.UpdateDATFileInDatabase(CFirmwareUpdate.PanelGUID, "temp_upgrade.dat");
                }
            }
            catch (Exception)
            {
                // Rethrows unchanged so bw_DoWork sees the failure, after the finally block
                // deletes the temp file.
                throw;
            }
            finally
            {
                objDatFileOperations.DeleteTempDatFile("temp_upgrade.dat");
            }
        }

        void bw_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            try
            {
                DoConvert(PanelType);
                // Any exception from DoConvert becomes a false result instead of surfacing in
                // RunWorkerCompleted.
                e.Result = true;
            }
            catch (Exception)
            {
                e.Result = false;
            }
        }
        void bw_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // Equals on the boxed result is true only when Result holds boolean true; the call is
            // marshaled to the form's thread.
            this.Invoke(new MethodInvoker(() =>
            {
                m_objCommUtil.ReloadAfterAutoUpgrdae(Equals(e.Result, true));
            }));
        }
        public void EndFirmwareTransfer()
        {
            Hide();

            if (m_bAutoReconnectRequired)
            {
                m_objCommUtil.reconnectToPanel();
            }
            else
            { 
                m_objCommUtil.DisconnectFromPanel();
            }
            // Set before Close so FormClosing skips its own EndFirmwareTransfer call; while
            // AutoPanelUpgrade is true that handler cancels this close too and shows the warning
            // instead.
            m_bFormClose = true;
            this.Close();
            return;

        }

        private void frmAutoReconnectTimer_FormClosing(object sender, FormClosingEventArgs e)
        {
            // During an automatic upgrade every close request is cancelled and the red warning on
            // the child control is shown.
            if (AutoPanelUpgrade)
            {
                m_oAutoMaticReconnectTimerComponent.lblWarning.Visible = true;
                e.Cancel = true;
            }
            else
            {
                // A close not started by EndFirmwareTransfer, such as the title bar button, stops
                // the countdown and ends with a disconnect.
                if (m_bFormClose == false)
                {
                    m_oAutoMaticReconnectTimerComponent.tmrReconnect.Enabled = false;
                    m_bAutoReconnectRequired = false;
                    EndFirmwareTransfer();
                }
            }
        }
    }
}
