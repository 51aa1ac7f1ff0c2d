/*
 * Runs a wizard that updates the firmware of a control panel or its modules through an
 * ICommUtility link. btnNext_Click acts on the stage in m_iCurrStage, and UpdateStatus handles the
 * link's replies, accepting only the kind recorded beforehand in m_iAwaitingNotification. A panel
 * update passes power, panel and area checks, on-site authorization, file selection, a sync check,
 * the payload transfer, a CRC compare and a second status round before the form closes.
 * FormClosing then reboots the panel and logs the version, while a module update asks the panel to
 * apply the firmware instead. Failures go through DisplayError, whose AbortError stage skips the
 * quit prompt.
 */
using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Data;
using BRATEZA;
using BRATEZA.ConfigurationSettings;
using BRATEZA.DataBaseManager;
using BRATEZA.DataStorage;
using BRATEZA.Encryption;
using BRATEZA.BRATEZAControls;
using BRATEZA.GlobalSettings;
using System.ComponentModel;
using System.Reflection;
using System.Text.RegularExpressions;
using FirmwareManagerTypeLib;
using System.Diagnostics;
using System.Diagnostics.Contracts;
using Microsoft.Win32;

namespace FirmwareUpdate
{
    public partial class FirmwareWizard : Form, FirmwareManagerTypeLib.IFirmwareUpdate
    {
        #region Private Enumerations
        /// <summary>
        /// Stage values stored as an int in m_iCurrStage. btnNext_Click switches on them, and
        /// FirmwareWizard_FormClosing compares m_iCurrStage with the raw numbers 0, 1, 3, 4, 5, 6,
        /// 7 and 1000, so renumbering Reconnect, FinishWizard, AbortError or the status and
        /// transfer stages changes what closing does. The numbers do not follow the step order:
        /// PCPowerStatus (-2) is the start stage, and FirmwareFileSelection (11) comes before
        /// CheckPanelSync (2).
        /// </summary>
        private enum EIntermediateStage
        {
            PCPowerStatus = -2,
            ScanLibrary = -1,
            CheckPanelStatus = 0,
            CheckAreaStatus = 1,
            FirmwareFileSelection = 11,
            OlderFirmwareVersionSelected = 12,
            CheckPanelSync = 2,
            SendPayload = 3,
            CompareCRC = 4,
            OnsiteAuthorization = 5,
            Reconnect = 6,
            FinishWizard = 7,
            ModuleConfiguredCheck = 8,
            ModuleUpdateProgress = 9,
            /// <summary>
            /// Set by DisplayError; closing at this stage shows no prompt and only cancels the link
            /// operation.
            /// </summary>
            AbortError = 1000,
            /// <summary>
            /// Set after a PanelComplete reply with Result[3]; Next then disconnects and closes,
            /// and FormClosing treats it like a finished stage.
            /// </summary>
            DisconnectForModuleUpdate = 20,
            UpdateAdditionalModules = 21,
            /// <summary>
            /// Set after a failed module update; Next then sends the same payload again through the
            /// transfer branch.
            /// </summary>
            RetryModuleUpdate = 22,
            DisregardConfiguredCheck = 23,
            /// <summary>
            /// Set by SetAutoReconnectControl; Next from here starts the panel sync check.
            /// </summary>
            AutoReconnectRequiredSelection = 25
        };
        /// <summary>
        /// Panel group ids passed as the GROUP_ID condition when ScanFiles loads the firmware
        /// table. ScanFiles picks one from the panel type the link reports; it writes 19 and 26 as
        /// literals, which equal GV4 and US1A.
        /// </summary>
        private enum EPanelGroups
        {
            GV4 = 19,
            US1B = 21,
            Gv4Step3 = 23,
            B3512 = 24,
            US1A = 26,
            US1BV3 = 31
        };

        private System.Version m_vGV4 = new System.Version("1.00");
        /// <summary>
        /// Boundary used by the GV4 checks: a panel at or above this version getting a file below
        /// it sets m_bGV4V2_Downgrade_GV4, the reverse sets m_bGV4_Upgrade_GV4V2, and panel type 71
        /// refuses files above it.
        /// </summary>
        private System.Version m_vGV4_V2 = new System.Version("1.99");
        /// <summary>
        /// Description of the selected module file, set while checking a module file and put into
        /// the success activity text when the PanelComplete reply reports success.
        /// </summary>
        private string m_sModuleName = "";
        #endregion  Private Enumerations

        #region Private Variables
        /// <summary>
        /// Fetched in the constructor after the language is chosen; every visible string is read
        /// through GetResourceString, whose second argument is the fallback text.
        /// </summary>
        private BRATEZA.CResourceManger m_oResourceManger;
        /// <summary>
        /// Created in ScanFiles once the library has files. UpdateStatus does nothing while it is
        /// null, so replies that arrive before the scan are dropped. Its ReportProgress calls feed
        /// m_oWorker_ProgressChanged, which draws the download progress.
        /// </summary>
        private BackgroundWorker m_oWorker;

        /// <summary>
        /// Set during panel file selection for the GV4 groups when the chosen file and the panel
        /// sit on opposite sides of 1.99. Either flag replaces the ordinary older-version warning
        /// with a GV4-specific one. Neither is cleared before those checks, so a value set by an
        /// earlier selection carries over.
        /// </summary>
        private bool m_bGV4_Upgrade_GV4V2;
        private bool m_bGV4V2_Downgrade_GV4;

        /// <summary>
        /// Link to the panel. Requests go out through it and their results come back as
        /// UpdateStatus calls, which setWizardObject in the constructor makes possible.
        /// </summary>
        private FirmwareManagerTypeLib.ICommUtility m_oCommUtil = null;
        /// <summary>
        /// Current EIntermediateStage as an int; it decides what btnNext_Click, btnRetest_Click and
        /// FormClosing do.
        /// </summary>
        private int m_iCurrStage;
        /// <summary>
        /// Round of panel and area checks: 1 before file selection, 2 after the CRC compare
        /// succeeds. The area-status reply asks for on-site authorization in round 1 and finishes
        /// the update in round 2, and FormClosing logs an abort from the status stages only in
        /// round 2.
        /// </summary>
        private int m_iCheckCnt;
        /// <summary>
        /// GUID of the grid row the user picked; it is the key for loading the firmware record both
        /// when checking a module and when building the payload.
        /// </summary>
        private string m_sSelGUID;
        /// <summary>
        /// Version of the picked file, compared with m_vPanelFirmwareRevision and written into the
        /// activity messages.
        /// </summary>
        private Version m_vSelFirmwareVersion;
        /// <summary>
        /// Panel firmware version read from the link in ScanFiles; the version comparisons and the
        /// module-support check use it.
        /// </summary>
        private Version m_vPanelFirmwareRevision;
        /// <summary>
        /// Bytes of the firmware image cut from the decrypted record and handed to sendPayload
        /// together with the current offset.
        /// </summary>
        private byte[] m_obPayload;
        /// <summary>
        /// Image length from the ImageLength tag, rounded up to a multiple of 225 before sending;
        /// the rounded value goes with compareCRC and is the base of the progress percentage.
        /// </summary>
        private int m_dImageLength;
        /// <summary>
        /// Offset of the next 225-byte step, moved forward on each accepted SendPayload reply.
        /// </summary>
        private int m_iImageOffset;
        /// <summary>
        /// Count of accepted steps and the total; the transfer moves on to the CRC compare when the
        /// count reaches the total.
        /// </summary>
        private int m_iPktNum;
        private int m_iNumOfPkts;
        /// <summary>
        /// Kind of reply the wizard expects, as an IFirmwareUpdate.NotifyStatus value. Each request
        /// sets it first, and UpdateStatus ignores any reply of another kind, so a late reply to an
        /// earlier request cannot move the wizard. It is set to zero before a new module selection.
        /// </summary>
        private int m_iAwaitingNotification;
        /// <summary>
        /// Grid table rebuilt in ShowSelectionBox: its columns come from CreateFirmwareTableView
        /// and its rows from FillFirmwareData.
        /// </summary>
        private DataTable m_oFirmwareDataTable;
        /// <summary>
        /// Answer of the quit prompt; FormClosing reads it right after ConfirmThread and cancels
        /// the close when it is false.
        /// </summary>
        private bool m_bConfirmedExit;
        /// <summary>
        /// Keeps RequestOnsiteAuthorization from rebuilding the waiting page on every repeated
        /// authorization poll.
        /// </summary>
        private bool m_bReqAuthLoaded=false;
        /// <summary>
        /// Panel group id chosen by ScanFiles from the panel type; it stays 0 when the type matches
        /// none of the listed values.
        /// </summary>
        private int m_iSelGroupId;
        /// <summary>
        /// Panel type number read from the link in ScanFiles; it selects the group, the v3 upgrade
        /// prompt and the type 71 limit, and is handed to the reconnect timer.
        /// </summary>
        private int m_iPanelType;
        /// <summary>
        /// Firmware rows of the panel's group, shown in the selection grid. For groups 31 and 26 on
        /// panels at 3.02 or later it is filled from m_oDTFirmwareTable_Temp by
        /// UpdateTableBasedonFWRversion.
        /// </summary>
        private DataTable m_oDTFirmwareTable;
        private DataTable m_oDTFirmwareTable_Temp;
        /// <summary>
        /// True when the picked file targets a module (TargetType MOD); it skips the panel
        /// description and hardware checks when the payload is built and makes the second area
        /// check apply the module firmware instead of closing.
        /// </summary>
        private bool m_bIsModuleUpdate=false;
        private int m_iReconnectMinutes;

        /// <summary>
        /// Chooses, after a panel update, between the Reconnect stage (true) and FinishWizard
        /// (false); FormClosing reboots with true or false and shows the reconnect timer only for
        /// Reconnect.
        /// </summary>
        public bool m_bAutoReconnectRequired = true;
        #endregion

        #region User Controls
        /// <summary>
        /// Pages shown one at a time inside pnlContent. Processor, MsgBoard and AutomaticReconnect
        /// are created on first use and reused; FileSelectionBox, Download and Disclaimer are
        /// created anew each time they are shown.
        /// </summary>
        FileSelectionBox          m_oFileSelectionBoxComponent;
        Download            m_oDownloadComponent;
        MsgBoard           m_oMsgBoardComponent;
        Disclaimer          m_oDisclaimerComponent;
        Processor          m_oProcessorComponent;
        AutomaticReconnect m_oAutoMaticReconnectComponent;

        /// <summary>
        /// Set when the user accepts the v3 account upgrade prompt; it locks the reconnect checkbox
        /// and is handed to the reconnect timer.
        /// </summary>
        public bool m_bAutoAccountUpgrade = false;
        /// <summary>
        /// Set when the user declines that prompt; FormClosing then closes without asking and
        /// cancels the link operation.
        /// </summary>
        public bool m_bAutoAccountUpgradeCancel = false;
        #endregion

        /// <summary>
        /// Points F1 help at a help file and topic that FirmwareWizard_Load picks by panel type.
        /// </summary>
        System.Windows.Forms.HelpProvider m_oHelp = new System.Windows.Forms.HelpProvider();
        #region Constructor/Destructor
        /// <summary>
        /// Needs a non-null link, since it is used straight away. The wizard starts at
        /// PCPowerStatus, so the first Next click runs the power check.
        /// </summary>
        public FirmwareWizard(ICommUtility CommUtil)
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();
            m_oCommUtil = CommUtil;
            // Registers this form with the link so the link can call UpdateStatus and
            // abortFirmwareUpdate later.
            m_oCommUtil.setWizardObject(this);
            m_iCurrStage = (int)EIntermediateStage.PCPowerStatus;
            CIni oIni = new CIni("RPS.sys");
            String sLangId = oIni.IniReadValue("Installation", "LangId");
            // Enum.Parse throws when the LangId entry is missing or is not a Languages name, and
            // the form is then not created.
            Languages language = (Languages)Enum.Parse(typeof(Languages), sLangId);
            BRATEZA.CResourceManger.LanguageSupport(language);
            m_oResourceManger = BRATEZA.CResourceManger.GetInstance();
            string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\fdownload.png";
            // Image.FromFile throws when a resource image is missing, which also stops
            // construction.
            pbFileDownload.Image = Image.FromFile(sImageLocation);
            sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\FW.bmp";
            pbleft.Image = Image.FromFile(sImageLocation);
            // Reset so a new wizard starts with no exit answer, no authorization page shown yet
            // and a panel target assumed.
            m_bConfirmedExit = false;
            m_bReqAuthLoaded = false;
            m_bIsModuleUpdate = false;
        }
        #endregion

        #region Process Control
        private void m_oWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            btnCancel.Enabled = false;
        }

        /// <summary>
        /// Draws a progress value on the Download page; it relies on m_oDownloadComponent, which is
        /// set once the transfer or module update page has been shown.
        /// </summary>
        private void m_oWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            m_oDownloadComponent.pbProgress.Value = e.ProgressPercentage;
            m_oDownloadComponent.lblPercentage.Text = e.ProgressPercentage + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_38", "% Complete");

            // The step counter is shown only while the panel image is sent; module update progress
            // shows the bar and percentage alone.
            if (m_iCurrStage == (int)EIntermediateStage.SendPayload)
            {
                string sItemMsg = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_01", "Sending Item %CURRENT% of %TOTAL%");
                // For example, after 3 accepted steps of 5 the text reads item 3 of 5.
                sItemMsg = sItemMsg.Replace("%CURRENT%", m_iPktNum.ToString());
                sItemMsg = sItemMsg.Replace("%TOTAL%", m_iNumOfPkts.ToString()); 
                m_oDownloadComponent.lblItemNum.Text = sItemMsg;
            }

        }

        private void m_oWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            for (int i = 0; i < 100; i++)
            {
                System.Threading.Thread.Sleep(100);
                m_oWorker.ReportProgress(i);
                if (m_oWorker.CancellationPending)
                {
                    e.Cancel = true;
                    m_oWorker.ReportProgress(0);
                    return;
                }
            }
            m_oWorker.ReportProgress(100);
        }
        #endregion

        #region Button Click Events
        /// <summary>
        /// Only starts closing; the prompt, logging and cancelling happen in
        /// FirmwareWizard_FormClosing.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Asks whether to quit and stores the answer in m_bConfirmedExit; No is the default
        /// button, so pressing Enter keeps the wizard open.
        /// </summary>
        private void ConfirmThread()
        {
            BringToFront();
            if (System.Windows.Forms.MessageBox.Show(m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_03", "Are you sure you want to quit the wizard?"), m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_39", "Firmware Update Wizard"), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Asterisk, System.Windows.Forms.MessageBoxDefaultButton.Button2) == System.Windows.Forms.DialogResult.Yes)
            {
                m_bConfirmedExit = true;
            }
            else
            {
                m_bConfirmedExit = false;
            } 
        }

        /// <summary>
        /// Mono's X11 driver has no power status (NotImplementedException); there it is Unknown.
        /// </summary>
        private static PowerLineStatus PCPowerLineStatus()
        {
            try
            {
                return SystemInformation.PowerStatus.PowerLineStatus;
            }
            catch (NotImplementedException)
            {
                return PowerLineStatus.Unknown;
            }
        }

        /// <summary>
        /// Advances the wizard by the current stage. Most branches either show a page and set the
        /// next stage, or send a request and leave the next move to the matching reply in
        /// UpdateStatus. Errors caught in a branch are shown through DisplayError, which ends the
        /// wizard at AbortError.
        /// </summary>
        private void btnNext_Click(object sender, EventArgs e)
        {
            switch (m_iCurrStage)
            {
                case (int)EIntermediateStage.PCPowerStatus:
                    try
                    {
                        SetProcessorControl();
                        btnNext.Enabled = true;
                        // Offline means the PC is not on AC power; the user is warned and the scan
                        // waits for the next click. An Unknown status does not trigger the
                        // warning.
                        if (PCPowerLineStatus() == System.Windows.Forms.PowerLineStatus.Offline)
                        {
                            SetMsgBoardControl();
                            m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_07", "Warning");
                            m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_04", "The PC is not running on AC power") + System.Environment.NewLine + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_10", "Click on 'Next' to proceed");

                            string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\info.png";
                            m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                            // Next now lands in the ScanLibrary branch below.
                            m_iCurrStage = (int)EIntermediateStage.ScanLibrary;
                        }
                        else
                        {
                            // On AC power the scan runs in the same click.
                            ScanFiles();
                        }
                    }
                    catch (Exception eError)
                    {
                        DisplayError("", eError.Message);
                    }
                    break;
                case (int)EIntermediateStage.ScanLibrary:
                    // Reached by the click after the battery warning.
                    ScanFiles();
                    break;
                case (int)EIntermediateStage.CheckPanelStatus:
                    try
                    {
                        // At this stage Next is enabled by the panel-status reply only when it
                        // lists problems, so this click goes on to the area check despite them.
                        btnRetest.Visible = false;
                        RequestAreaStatus();
                        // With this stage set, a Retest click sends the area request again.
                        m_iCurrStage = (int)EIntermediateStage.CheckAreaStatus;
                    }
                    catch (Exception eError)
                    {
                        DisplayError("", eError.Message);
                    }
                    break;
                case (int)EIntermediateStage.FirmwareFileSelection:
                    try
                    {

                        // Reads the row under the grid's cursor through its binding manager; the
                        // grid shows a sorted DataView, so the row comes from the view's current
                        // item rather than a table index.
                        BindingManagerBase bmb = m_oFileSelectionBoxComponent.dgFirmwareFiles.BindingContext[m_oFileSelectionBoxComponent.dgFirmwareFiles.DataSource,
                                this.m_oFileSelectionBoxComponent.dgFirmwareFiles.DataMember];
                        DataRow r = ((DataRowView)bmb.Current).Row;
                        string stmpFWRevision = r["Version"].ToString();
                        // new Version throws on text that is not a version, which ends in the
                        // invalid-file message of the catch below.
                        m_vSelFirmwareVersion = new Version(stmpFWRevision);
                        m_sSelGUID = (string)r["GUID"];
                        // TargetType comes from the panel group record (Firmware_Type) filled in
                        // by FillFirmwareData; PNL leads to the panel checks, MOD to the module
                        // checks, and any other value does nothing.
                        if (((string)r["TargetType"]).Trim() == "PNL")
                        {
                            m_bIsModuleUpdate = false;
                            // The 1.99 flags apply only to the GV4 and Gv4Step3 groups. For
                            // example, a panel at 2.0.5 given a 1.50 file sets the downgrade flag,
                            // and a panel at 1.50 given a 2.0.5 file sets the upgrade flag.
                            if (m_iSelGroupId == (int)EPanelGroups.GV4 || m_iSelGroupId == (int)EPanelGroups.Gv4Step3)
                            {
                                if (m_vSelFirmwareVersion.CompareTo(m_vGV4_V2) < 0 && m_vPanelFirmwareRevision.CompareTo(m_vGV4_V2) >= 0)
                                {
                                    m_bGV4V2_Downgrade_GV4 = true;
                                }

                                if (m_vSelFirmwareVersion.CompareTo(m_vGV4_V2) >= 0 && m_vPanelFirmwareRevision.CompareTo(m_vGV4_V2) < 0)
                                {
                                    m_bGV4_Upgrade_GV4V2 = true;
                                }
                            }

                            Version vFirmwareRevision = new Version(stmpFWRevision);

                            // Panel types 74, 75 and 76 getting a file of major version 3 or more
                            // need the user to accept the account upgrade. Declining sets the
                            // cancel flags and closes the form, and FormClosing then shuts down
                            // without the quit prompt.
                            if ((m_iPanelType == 74) || (m_iPanelType == 75) || (m_iPanelType == 76))
                            {
                                if (vFirmwareRevision.Major>=3)
                                {
                                    if (System.Windows.Forms.MessageBox.Show(m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_85", "This panel will be converted to a v3.XX panel version. Would you like to proceed and automatically upgrade the panel account while the panel is upgrading its firmware?"), m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_39", "Firmware Update Wizard"), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Asterisk, System.Windows.Forms.MessageBoxDefaultButton.Button2) == System.Windows.Forms.DialogResult.Yes)
                                    {
                                        m_bAutoAccountUpgrade = true;
                                    }
                                    else
                                    {
                                        m_bAutoAccountUpgradeCancel = true;
                                        m_bConfirmedExit = true;
                                        this.Close();
                                    }
                                }
                            }
                            // Checked in this order: the type 71 limit, an equal version, an older
                            // version without GV4 flags, then each GV4 flag; only when none
                            // applies does the wizard go to the reconnect choice. An equal version
                            // always stops with an error.
                            if ((m_iPanelType == 71) && m_vSelFirmwareVersion.CompareTo(m_vGV4_V2) > 0)
                            {
                                DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_57", "The Version 1.99 and above is not supported for 7212GV4 control panels."));
                            }
                            else if (m_vSelFirmwareVersion.CompareTo(m_vPanelFirmwareRevision) == 0)
                            {
                                DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_06", "The firmware you have selected is the same as in the control panel."));
                            }

                            else if ((m_vSelFirmwareVersion.CompareTo(m_vPanelFirmwareRevision) < 0) && ((!m_bGV4V2_Downgrade_GV4) && (!m_bGV4_Upgrade_GV4V2)))
                            {
                                // An older file is allowed after a warning: the stage becomes
                                // OlderFirmwareVersionSelected, and the next click shows the
                                // reconnect choice.
                                SetMsgBoardControl();
                                m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_07", "Warning");
                                string sStr = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_08", "You have selected an older firmware version %OLDER% to send to the control panel. Control panel is currenly running firmware version %NEWER%");
                                sStr = sStr.Replace("%OLDER%", FormatFirmwareVersion(m_vSelFirmwareVersion.ToString()));
                                sStr = sStr.Replace("%NEWER%", FormatFirmwareVersion(m_vPanelFirmwareRevision.ToString()));
                                sStr = sStr + System.Environment.NewLine + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_10", "Click on 'Next' to proceed");
                                m_oMsgBoardComponent.lblDetails.Text = sStr;

                                string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\info.png";
                                // With focus on Cancel, pressing Enter activates Cancel rather
                                // than Next.
                                btnCancel.Focus();
                                m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                m_iCurrStage = (int)EIntermediateStage.OlderFirmwareVersionSelected;
                            }
                            else if (m_bGV4V2_Downgrade_GV4)
                            {
                                // Uses the same OlderFirmwareVersionSelected stage, so the
                                // following click behaves as for an ordinary older file.
                                SetMsgBoardControl();
                                m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_07", "Warning");
                                string sStr = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_56", "You have chosen a GV4 ver %OLDER% firmware file. If you continue your GV4 ver %NEWER% panel will be downgraded. Please confirm that this is your true intention.");
                                sStr = sStr.Replace("%OLDER%", FormatFirmwareVersion(m_vSelFirmwareVersion.ToString()));
                                sStr = sStr.Replace("%NEWER%", FormatFirmwareVersion(m_vPanelFirmwareRevision.ToString()));
                                sStr = sStr + System.Environment.NewLine + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_10", "Click on 'Next' to proceed");
                                m_oMsgBoardComponent.lblDetails.Text = sStr;

                                string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\info.png";
                                btnCancel.Focus();
                                m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                m_iCurrStage = (int)EIntermediateStage.OlderFirmwareVersionSelected; 
                            }
                            else if (m_bGV4_Upgrade_GV4V2)
                            {
                                // An upgrade across 1.99 also asks for a confirming click, through
                                // the same stage.
                                SetMsgBoardControl();
                                m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_07", "Warning");
                                string sStr = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_58", "You have chosen a GV4 ver %NEWER% firmware file. If you continue your GV4 ver %OLDER% panel will be upgraded. Please confirm that this is your true intention.");
                                sStr = sStr.Replace("%NEWER%", FormatFirmwareVersion(m_vSelFirmwareVersion.ToString()));
                                sStr = sStr.Replace("%OLDER%", FormatFirmwareVersion(m_vPanelFirmwareRevision.ToString()));
                                sStr = sStr + System.Environment.NewLine + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_10", "Click on 'Next' to proceed");
                                m_oMsgBoardComponent.lblDetails.Text = sStr;

                                string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\info.png";
                                btnCancel.Focus();
                                m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                m_iCurrStage = (int)EIntermediateStage.OlderFirmwareVersionSelected; 
                            }
                            else
                            {   
                                // A newer file with no GV4 flag goes straight to the reconnect
                                // choice page, which also sets the stage.
                                SetAutoReconnectControl();
                                btnRetest.Visible = false;
                                btnNext.Visible = true;
                                btnNext.Enabled = true;
                            }
                        }
                        else if (((string)r["TargetType"]).Trim() == "MOD")
                        {
                            // Set before the checks so that the payload step and the second area
                            // check treat this as a module update.
                            m_bIsModuleUpdate = true;
                            //Check if panel revision supports module update without panel firmware update
                            //If module update is supported without panel FW update then update this condition.
                            if ((m_vPanelFirmwareRevision.Major == 2) && (m_vPanelFirmwareRevision.Minor == 0) && (m_vPanelFirmwareRevision.Build < 140))
                            {
                                // Panels at 2.0.x below build 140 cannot update modules; for
                                // example 2.0.139 stops here while 2.0.140 continues.
                                DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_76", "This panel does not support SDI2 module update. Panel firmware supporting SDI2 module update is available."));
                            }
                            else
                            {
                                // The record is loaded by the picked GUID and its data decrypted
                                // before the header tags are read.
                                CFirmwareData oRec = CFirmwareData.Create();
                                oRec = (CFirmwareData)CDatabaseManager.GetInstance().GetRecord(DataType.FIRMWARE_KEY, m_sSelGUID);
                                var oDecrypt = new CCrypt();
                                oRec.data = oDecrypt.DecryptString(oRec.data);
                                // Splitting on the component-end marker puts the tags before it in
                                // sArray[0] and the image text after it in sArray[1].
                                var sArray = Regex.Split(oRec.data, "<ComponentEnd,APPL>");
                                string sPanelDescription = "";
                                string sHWMin = "";
                                Regex oRegEx = new Regex("<SubType*(.*?)>");
                                sPanelDescription = oRegEx.Match(sArray[0]).ToString();
                                // The match is accepted only when longer than 9 characters:
                                // Substring(9) drops the tag name and the one character after it,
                                // and Remove drops the closing bracket. For example, a
                                // 13-character match leaves its characters 9 to 11. A shorter or
                                // missing match throws, which shows the invalid-file message.
                                if (sPanelDescription.Length > 9)
                                {
                                    sPanelDescription = sPanelDescription.Substring(9);
                                    sPanelDescription = sPanelDescription.Remove(sPanelDescription.Length - 1);
                                }
                                else
                                {
                                    throw new Exception();
                                }
                                // -1 marks a limit that was not read.
                                int iHWMin = -1;
                                int iHWMax = -1;
                                oRegEx = new Regex("<HWMin*(.*?)>");
                                sHWMin = oRegEx.Match(sArray[0]).ToString();
                                // HWMin is required: the tag name and its separator take 7
                                // characters, and Convert.ToInt32 throws on a non-number, both
                                // ending in the invalid-file message.
                                if (sHWMin.Length > 7)
                                {
                                    sHWMin = sHWMin.Substring(7);
                                    iHWMin = Convert.ToInt32(sHWMin.Remove(sHWMin.Length - 1));
                                }
                                else
                                {
                                    throw new Exception();
                                }
                                //get HWMax
                                oRegEx = new Regex("<HWMax*(.*?)>");
                                // HWMax is optional for modules: without it iHWMax stays -1,
                                // whereas the panel path in the transfer branch throws when it is
                                // missing.
                                sHWMin = oRegEx.Match(sArray[0]).ToString();
                                if (sHWMin.Length > 7)
                                {
                                    sHWMin = sHWMin.Substring(7);
                                    iHWMax = Convert.ToInt32(sHWMin.Remove(sHWMin.Length - 1));
                                }
                                // The module's description, version, HWMin and HWMax go to the
                                // link as one list in that order; both limits are passed as text,
                                // HWMax as -1 when unset.
                                m_sModuleName = sPanelDescription.ToString();
                                ArrayList aDetails = new ArrayList();
                                aDetails.Add(sPanelDescription.Trim());
                                aDetails.Add(m_vSelFirmwareVersion);
                                aDetails.Add(iHWMin.ToString());
                                aDetails.Add(iHWMax.ToString());
                                // The answer arrives as an isModuleConfigured reply in
                                // UpdateStatus.
                                checkModuleConfigured(aDetails);
                            }
                        }
                    }
                    catch (Exception eerror)
                    {
                        // Any exception in this branch, including a missing tag or bad version
                        // text, is reported as an invalid firmware file whatever its real cause.
                        DisplayError("", m_oResourceManger.GetResourceString("R5M_IMPORTFIRMWARE_15", "Not a valid Firmware file"));
                    }

                    break;
                // Second click after an older-version or 1.99 warning; it opens the reconnect
                // choice page.
                case (int)EIntermediateStage.OlderFirmwareVersionSelected:
                    try
                    {
                        SetAutoReconnectControl();
                        btnRetest.Visible = false;
                        btnNext.Visible = true;
                        btnNext.Enabled = true;
                    }
                    catch (Exception eError)
                    {
                        DisplayError("", eError.Message);
                    }
                    break;
                // These three stages share the transfer start: after the sync check, after a
                // module configured check, or to retry a failed module update. Only the retry
                // resets the Next caption, which had been changed to Retry.
                case (int)EIntermediateStage.CheckPanelSync:
                case (int)EIntermediateStage.ModuleConfiguredCheck:
                case (int)EIntermediateStage.RetryModuleUpdate:
                    if (m_iCurrStage == (int)EIntermediateStage.RetryModuleUpdate)
                    {
                        btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_82", "C&ontinue");
                    }
                    m_iCurrStage = (int)EIntermediateStage.SendPayload;
                    // The acknowledgement is logged before the image is parsed, so it is written
                    // even when the file turns out invalid.
                    m_oCommUtil.WriteToActivity("FIRMWARE_UPDATE_ACK");
                    // A new Download page replaces the content, and Next is disabled for the
                    // transfer while Cancel keeps the focus.
                    m_oDownloadComponent = new Download();
                    pnlContent.BackColor = Color.Transparent;
                    pnlContent.Controls.Clear();
                    pnlContent.Controls.Add(m_oDownloadComponent);
                    m_oDownloadComponent.Dock = DockStyle.Fill;
                    btnNext.Enabled = false;
                    btnCancel.Focus();

                    try
                    {
                        // The record is decrypted again here, so the transfer does not depend on
                        // anything parsed during file selection.
                        CFirmwareData oRec = CFirmwareData.Create();
                        oRec = (CFirmwareData)CDatabaseManager.GetInstance().GetRecord(DataType.FIRMWARE_KEY, m_sSelGUID);
                        var oDecrypt = new CCrypt();
                        oRec.data = oDecrypt.DecryptString(oRec.data);
                        var sArray = Regex.Split(oRec.data, "<ComponentEnd,APPL>");
                        string sPanelDescription = "";
                        Regex oRegEx;
                        // Panel files must name GV4, US1B or US1A in SubType and pass the hardware
                        // limits; module files skip both checks.
                        if (!m_bIsModuleUpdate)
                        {
                            oRegEx = new Regex("<SubType*(.*?)>");
                            sPanelDescription = oRegEx.Match(sArray[0]).ToString();
                            if (sPanelDescription.Length > 9)
                            {
                                sPanelDescription = sPanelDescription.Substring(9);
                                sPanelDescription = sPanelDescription.Remove(sPanelDescription.Length - 1);
                            }
                            else
                            {
                                throw new Exception();
                            }

                            if ((sPanelDescription != "GV4") && (sPanelDescription != "US1B") && (sPanelDescription != "US1A"))
                            {
                                DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_11", "Firmware update feature is not supported for the selected panel type."));
                                return;
                            }

                            int iHWMin = -1;
                            int iHWMax = -1;
                            string sHWMin = "";
                            oRegEx = new Regex("<HWMin*(.*?)>");
                            sHWMin = oRegEx.Match(sArray[0]).ToString();
                            if (sHWMin.Length > 7)
                            {
                                sHWMin = sHWMin.Substring(7);
                                iHWMin = Convert.ToInt32(sHWMin.Remove(sHWMin.Length - 1));
                            }
                            else
                            {
                                throw new Exception();
                            }
                            //get HWMax
                            oRegEx = new Regex("<HWMax*(.*?)>");
                            sHWMin = oRegEx.Match(sArray[0]).ToString();
                            if (sHWMin.Length > 7)
                            {
                                sHWMin = sHWMin.Substring(7);
                                iHWMax = Convert.ToInt32(sHWMin.Remove(sHWMin.Length - 1));
                            }
                            else
                            {
                                throw new Exception();
                            }
                            // Only the major part of the panel hardware revision is compared, and
                            // a limit of 0 or less is ignored. For example, HWMin 2 and HWMax 3
                            // accept revisions 2.x and 3.x and refuse 1.x and 4.x.
                            Version vPanelHardwareRevision = new Version(m_oCommUtil.getHardwareRevision());
                            if ((iHWMin > 0) && (vPanelHardwareRevision.Major < iHWMin))
                            {
                                DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_12", "Hardware Version of the Firmware is not compatible with that of the control panel."));
                                return;
                            }
                            if ((iHWMax > 0) && (vPanelHardwareRevision.Major > iHWMax))
                            {
                                DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_12", "Hardware Version of the Firmware is not compatible with that of the control panel."));
                                return;
                            }
                        }
                        //get Image Offset
                        oRegEx = new Regex("<ImageOffsetFirst*(.*?)>");
                        // ImageOffsetFirst gives where the image starts in sArray[1]; its tag name
                        // and separator take 18 characters.
                        int iImageOffSetFirst = 0;
                        sPanelDescription = oRegEx.Match(sArray[0]).ToString();
                        if (sPanelDescription.Length > 18)
                        {
                            sPanelDescription = sPanelDescription.Substring(18);
                            iImageOffSetFirst = Convert.ToInt32(sPanelDescription.Remove(sPanelDescription.Length - 1));
                        }
                        else
                        {
                            throw new Exception();
                        }
                        //get image length
                        oRegEx = new Regex("<ImageLength*(.*?)>");
                        // ImageLength's tag name and separator take 13 characters; the number sets
                        // how many characters of the image are taken.
                        sPanelDescription = oRegEx.Match(sArray[0]).ToString();
                        if (sPanelDescription.Length > 13)
                        {
                            sPanelDescription = sPanelDescription.Substring(13);
                            m_dImageLength = Convert.ToInt32(sPanelDescription.Remove(sPanelDescription.Length - 1));
                        }
                        else
                        {
                            throw new Exception();
                        }

                        // Everything up to the first '*' is dropped before the offset applies;
                        // with no '*', IndexOf returns -1 and the whole text is kept. Substring
                        // throws when offset plus length runs past the text, which ends in the
                        // invalid-file message.
                        sArray[1] = sArray[1].Substring(sArray[1].IndexOf("*") + 1);
                        sArray[1] = sArray[1].Substring(iImageOffSetFirst, m_dImageLength);
                        m_obPayload = Encoding.Default.GetBytes(sArray[1]);
                        string sRegistry;
                        sRegistry = "0";
                        RegistryKey key = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Ixdalin\RPS\Setup");
                        if (key != null)
                        {
                            sRegistry = (string)key.GetValue("Developer", "0");
                        }
                        if (sRegistry == "FUpdate")
                        {
                            m_obPayload = File.ReadAllBytes("C:\\Gv4.kfw");
                        }
                        // The image is sent in steps of 225. A length not divisible by 225 is
                        // rounded up and counts one more step: for 1000, 1000 / 225 = 4 with 100
                        // left, so the length becomes 1125 and the steps 5.
                        m_iNumOfPkts = m_dImageLength / 225;
                        
                        int iBalance = m_dImageLength % 225;
                        if (iBalance > 0)
                        {
                            m_dImageLength = m_dImageLength + (225 - iBalance);
                            m_iNumOfPkts++;
                        }
                        // Counters restart at zero so a retry or a further module starts from the
                        // first step.
                        m_iImageOffset = 0;
                        m_iPktNum = 0;
                        m_oDownloadComponent.lblStatus.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_43", "Sending the firmware");
                        m_oDownloadComponent.tbFileName.Text = m_oResourceManger.GetResourceString("R5M_IMPORTFIRMWARE_3", "FileName") + ": " + oRec.FileName + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_CONFIG_12_7", "Version") + ": " + oRec.Version;
                        // Sends the first step; the SendPayload replies then move the counters in
                        // UpdateStatus.
                        SendPayload();
                    }
                    catch (Exception eerror)
                    {
                        // The unsupported-type and hardware checks return early with their own
                        // messages; only thrown exceptions reach this message.
                        DisplayError("", m_oResourceManger.GetResourceString("R5M_IMPORTFIRMWARE_15", "Not a valid Firmware file"));
                    }     
                    break;
                // The form is hidden before the link disconnects, and at this stage FormClosing
                // skips the quit prompt.
                case (int)EIntermediateStage.DisconnectForModuleUpdate:
                    try
                    {
                        //End comm w/ panel
                        this.Hide();
                        m_oCommUtil.DisconnectForModuleUpdate();
                        this.Close();
                    }
                    catch (Exception exc)
                    {
                        DisplayError("", exc.Message);
                    }
                    break;
                case (int)EIntermediateStage.UpdateAdditionalModules:
                    try
                    {
                        // Clearing the awaited kind drops any late PanelComplete or progress reply
                        // while the user picks another file.
                        m_iAwaitingNotification = 0;
                        btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_82", "C&ontinue");
                        btnCancel.Text = m_oResourceManger.GetResourceString("ENT_6", "&Cancel");
                        ShowSelectionBox();
                        // The next click runs the file selection checks again, so a module file
                        // goes through the configured check once more.
                        m_iCurrStage = (int)EIntermediateStage.FirmwareFileSelection;
                    }
                    catch (Exception exc)
                    {
                        DisplayError("", exc.Message);
                    }
                    break;
                // After the not-configured warning the user may go on anyway: the disclaimer is
                // shown with the ModuleConfiguredCheck stage, so the following click starts the
                // transfer.
                case (int)EIntermediateStage.DisregardConfiguredCheck:
                    try
                    {
                        m_iCurrStage = (int)EIntermediateStage.ModuleConfiguredCheck;
                        ShowDisclaimer();
                        btnCancel.Enabled = true;
                    }
                    catch (Exception exc)
                    {
                        DisplayError("", exc.Message);
                    }
                    break;
                // The reconnect choice is made on the page itself; this click only starts the sync
                // check.
                case (int)EIntermediateStage.AutoReconnectRequiredSelection:
                    try
                    {
                        checkPanelSync();
                    }
                    catch (Exception eError)
                    {
                        DisplayError("", eError.Message);
                    }
                    break;
            }
        }

        /// <summary>
        /// Asks the link whether the panel is in sync; the checkPanelSync reply shows the
        /// disclaimer and enables Cancel again. Both buttons are disabled while waiting.
        /// </summary>
        private void checkPanelSync()
        {
            m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.checkPanelSync;
            m_oCommUtil.checkPanelSync();
            btnNext.Enabled = false;
            btnCancel.Enabled = false;
        }
        /// <summary>
        /// Pumps pending UI messages and waits a second before asking the link whether a module of
        /// this kind is configured; the buttons are disabled until the isModuleConfigured reply.
        /// </summary>
        private void checkModuleConfigured(ArrayList aDetails)
        {
            m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.isModuleConfigured;
            Application.DoEvents();
            System.Threading.Thread.Sleep(1000);
            m_oCommUtil.IsModuleConfigured(aDetails);
            btnNext.Enabled = false;
            btnCancel.Enabled = false;
        }
        /// <summary>
        /// Called from the round 2 area-status reply of a module update; the same pause comes
        /// before asking the panel to apply the module firmware.
        /// </summary>
        private void ApplyModuleFirmware()
        {
            Application.DoEvents();
            System.Threading.Thread.Sleep(1000);
            m_oCommUtil.ApplyModuleFirmware();
        }
        #endregion

        #region User Control Region
        /// <summary>
        /// Shows the Processor page, creating it on first use; pnlContent is cleared first so it
        /// holds one page at a time.
        /// </summary>
        private void SetProcessorControl()
        {
            if (m_oProcessorComponent == null)
            {
                m_oProcessorComponent = new Processor();
            }
            pnlContent.BackColor = Color.Transparent;
            pnlContent.Controls.Clear();
            pnlContent.Controls.Add(m_oProcessorComponent);
            m_oProcessorComponent.Dock = DockStyle.Fill;
        }

        /// <summary>
        /// Shows the shared MsgBoard page; callers set its labels and icon after this call,
        /// replacing whatever an earlier message left there.
        /// </summary>
        private void SetMsgBoardControl()
        {
            if (m_oMsgBoardComponent == null)
            {
                m_oMsgBoardComponent = new MsgBoard();
            }
            pnlContent.BackColor = Color.Transparent;
            pnlContent.Controls.Clear();
            pnlContent.Controls.Add(m_oMsgBoardComponent);
            m_oMsgBoardComponent.Dock = DockStyle.Fill;
        }
        /// <summary>
        /// Shows the reconnect choice and sets the AutoReconnectRequiredSelection stage. When auto
        /// connect is supported the box starts checked and is locked if an account upgrade was
        /// accepted; otherwise it is unchecked and locked.
        /// </summary>
        private void SetAutoReconnectControl()
        {
            if (m_oAutoMaticReconnectComponent == null)
            {
                m_oAutoMaticReconnectComponent = new AutomaticReconnect();
            }
            m_iCurrStage = (int)EIntermediateStage.AutoReconnectRequiredSelection;
            pnlContent.BackColor = Color.Transparent;
            pnlContent.Controls.Clear();
            pnlContent.Controls.Add(m_oAutoMaticReconnectComponent);
            if (CFirmwareUpdate.IsAutoConnectSupported)
            {
                
                m_oAutoMaticReconnectComponent.cbAcknowledge.Checked = true;
                if (m_bAutoAccountUpgrade)
                {
                    m_oAutoMaticReconnectComponent.cbAcknowledge.Enabled = false;
                }
                else
                {
                    m_oAutoMaticReconnectComponent.cbAcknowledge.Enabled = true;
                }
            }
            else
            {
                m_oAutoMaticReconnectComponent.cbAcknowledge.Checked = false;
                m_oAutoMaticReconnectComponent.cbAcknowledge.Enabled = false;
            }
            m_oAutoMaticReconnectComponent.Dock = DockStyle.Fill;
        }
        #endregion

        #region Firmware file Methods
        /// <summary>
        /// Works out the panel's group and loads the matching firmware rows. With rows present it
        /// sets up the progress relay, starts round 1 of the checks and asks for panel status;
        /// otherwise it shows the import message. The return value is always true.
        /// </summary>
        private bool ScanFiles()
        {

            SetProcessorControl();
            btnNext.Enabled = false;
            btnCancel.Focus();
            m_oProcessorComponent.pbwait.Visible = true;
            m_oProcessorComponent.lblStatusMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_13", "Scanning firmware library");
            Application.DoEvents();
            // Maps panel type to group: 69-71 to Gv4Step3, 72-73 to 19, 74-75 to US1B, 76 to
            // B3512, 77-78 to 26 and 79-81 to US1BV3. Any other type leaves the group at its
            // earlier value, 0 at first.
            m_iPanelType = Convert.ToInt32(m_oCommUtil.getPanelType());
            if ((m_iPanelType == 69) || (m_iPanelType == 70) || (m_iPanelType == 71))
            {
                m_iSelGroupId = (int)EPanelGroups.Gv4Step3;
            }
            else if ((m_iPanelType == 72) || (m_iPanelType == 73))
            {
                m_iSelGroupId = 19;
            }
            else if ((m_iPanelType == 74) || (m_iPanelType == 75))
            {
                m_iSelGroupId = (int)EPanelGroups.US1B;
            }
            else if ((m_iPanelType == 76))
            {
                m_iSelGroupId = (int)EPanelGroups.B3512;
            }
            else if ((m_iPanelType == 77) || (m_iPanelType == 78))
            {
                m_iSelGroupId = 26;
            }
            else if ((m_iPanelType == 79) || (m_iPanelType == 80)|| (m_iPanelType == 81))
            {
                m_iSelGroupId = (int)EPanelGroups.US1BV3;
            }
            // new Version throws when the panel revision text is not a version.
            m_vPanelFirmwareRevision = new Version(m_oCommUtil.getPanelRevision());
            //BW3.5x control panel firmware 2.00.140 support Module Update without Panel Firmware Update.
            if ((m_iSelGroupId == (int)EPanelGroups.GV4) && (m_vPanelFirmwareRevision.Major == 2) && (m_vPanelFirmwareRevision.Minor == 0) && (m_vPanelFirmwareRevision.Build < 140))
            {
                // A panel in group 19 at 2.0.x below build 140 is shown the group 23 files instead
                // of its own.
                m_oDTFirmwareTable = CDatabaseManager.GetInstance().GetDataTable(TableType.FIRMWARE_TABLE, ConditionType.GROUP_ID, 23);
            }
            else
            {
                if (m_iSelGroupId == 31)
                {
                    // Panels at 3.02 or later see files of their own description only from 3.02.00 onwards.
                    if (m_vPanelFirmwareRevision.Major > 3 || (m_vPanelFirmwareRevision.Major == 3 && m_vPanelFirmwareRevision.Minor >= 2))
                    {
                        // The unfiltered rows go to m_oDTFirmwareTable_Temp, and
                        // UpdateTableBasedonFWRversion writes the filtered result into
                        // m_oDTFirmwareTable.
                        m_oDTFirmwareTable_Temp = CDatabaseManager.GetInstance().GetDataTable(TableType.FIRMWARE_TABLE, ConditionType.GROUP_ID, m_iSelGroupId);
                        string sPanelDescription = "B5512/B4512/B3512";
                        System.Version Baseversion = new System.Version("3.02.00");
                        UpdateTableBasedonFWRversion(ref m_oDTFirmwareTable_Temp, Baseversion, sPanelDescription);
                    }
                    else
                        m_oDTFirmwareTable = CDatabaseManager.GetInstance().GetDataTable(TableType.FIRMWARE_TABLE, ConditionType.GROUP_ID, m_iSelGroupId);
                }
                else if (m_iSelGroupId == 26)
                {
                    // Group 26 applies the same 3.02 rule to files of its own description.
                    if (m_vPanelFirmwareRevision.Major > 3 || (m_vPanelFirmwareRevision.Major == 3 && m_vPanelFirmwareRevision.Minor >= 2))
                    {
                        //FW 3.2.0
                        m_oDTFirmwareTable_Temp = CDatabaseManager.GetInstance().GetDataTable(TableType.FIRMWARE_TABLE, ConditionType.GROUP_ID,m_iSelGroupId);
                        string sPanelDescription = "B9512G/B8512G";
                        System.Version Baseversion = new System.Version("3.02.00");
                        UpdateTableBasedonFWRversion(ref m_oDTFirmwareTable_Temp, Baseversion, sPanelDescription);
                    }
                    else
                        m_oDTFirmwareTable = CDatabaseManager.GetInstance().GetDataTable(TableType.FIRMWARE_TABLE, ConditionType.GROUP_ID, m_iSelGroupId);
                }
                else
                {
                    m_oDTFirmwareTable = CDatabaseManager.GetInstance().GetDataTable(TableType.FIRMWARE_TABLE, ConditionType.GROUP_ID, m_iSelGroupId);
                }
            }
            
            // One of the branches above has set m_oDTFirmwareTable; an empty table leads to the
            // import message.
            if (m_oDTFirmwareTable.Rows.Count > 0)
            {
                System.Threading.Thread.Sleep(1000);
                // The worker is set up here only for progress reports, and from now on
                // UpdateStatus acts on replies.
                m_oWorker = new BackgroundWorker();
                m_oWorker.DoWork += new DoWorkEventHandler(m_oWorker_DoWork);
                m_oWorker.ProgressChanged += new ProgressChangedEventHandler(m_oWorker_ProgressChanged);
                m_oWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(m_oWorker_RunWorkerCompleted);
                m_oWorker.WorkerReportsProgress = true;
                m_oWorker.WorkerSupportsCancellation = true;
                // Round 1: the area-status reply will then ask for on-site authorization.
                m_iCurrStage = (int)EIntermediateStage.CheckPanelStatus;
                m_iCheckCnt = 1;
                RequestPanelStatus();
            }
            else
            {
                // Firmware files are missing from the file system, or were not imported from the panel CD
                DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_14", "No firmware files were found in the database repository. Please import a firmware from") + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_44", "System>Config>Firmware Files before trying this wizard."));
            }
            return true;
        }
        /// <summary>
        /// Copies to m_oDTFirmwareTable the rows of m_oDTFirmwareTable_Temp that either have
        /// another description or a version at or above Baseversion. Both callers pass
        /// m_oDTFirmwareTable_Temp as Temp, so field and parameter are the same table. For example
        /// with 3.02.00, a 3.01.05 row of the given description is left out and a 3.02.00 row is
        /// kept.
        /// </summary>
        public void UpdateTableBasedonFWRversion(ref DataTable Temp, System.Version Baseversion,string sPanelDescription)
        {
            try
            {
                // Clone copies the columns without rows, so ImportRow has a matching schema to add
                // to.
                m_oDTFirmwareTable = m_oDTFirmwareTable_Temp.Clone(); 
                
                foreach (DataRow dr in m_oDTFirmwareTable_Temp.Rows)
                {
                    System.Version vFirmwareRevision = new System.Version(dr["Version"].ToString());
                    if (dr["Description"].ToString() != sPanelDescription ||(vFirmwareRevision >= Baseversion))
                    {
                        m_oDTFirmwareTable.ImportRow(dr);
                    }
                }
            }
            catch
            {
                // If any row fails, for example on version text that does not parse, the whole
                // unfiltered table is copied instead.
                m_oDTFirmwareTable = Temp.Copy();
            }
        }
        /// <summary>
        /// Sends the image from m_iImageOffset and shows 0% on the Download page. The awaited kind
        /// is set before sending so the reply passes the check in UpdateStatus. Exceptions reach
        /// the caller, where they become the invalid-file message.
        /// </summary>
        private bool SendPayload()
        {
            try
            {
                m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.SendPayload;
                m_oCommUtil.sendPayload(m_iImageOffset, ref m_obPayload);
                m_oWorker.ReportProgress(0);
                return true;
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                // A full collection runs after each send, whether it succeeded or threw.
                GC.Collect();
            }
        }
        private bool CheckModuleConfigured()
        {
            try
            {
                m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.isModuleConfigured;
                m_oCommUtil.sendPayload(m_iImageOffset, ref m_obPayload);
                m_oWorker.ReportProgress(0);
                return true;
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                GC.Collect();
            }
        }
        #endregion

        #region Get Control Panel Data Methods
        /// <summary>
        /// Shows the area check page, pauses a second with the UI refreshed, then asks for area
        /// status; the checkAreaStatus reply decides the next step.
        /// </summary>
        private void RequestAreaStatus()
        {
            try
            {
                SetProcessorControl();
                btnNext.Enabled = false;
                m_oProcessorComponent.lblStatusMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_15", "Checking Area Status");
                Application.DoEvents();
                System.Threading.Thread.Sleep(1000);
                m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.checkAreaStatus;
                m_oCommUtil.getAreaStatus();
                btnCancel.Focus();
            }
            catch (Exception eError)
            {
                DisplayError("", eError.Message);
            }
        }

        /// <summary>
        /// Same pattern for the AC and battery check; called for round 1 from ScanFiles and for
        /// round 2 after a good CRC compare.
        /// </summary>
        private void RequestPanelStatus()
        {
            try
            {
                SetProcessorControl();
                btnNext.Enabled = false;
                m_oProcessorComponent.lblStatusMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_16", "Checking AC and battery status");
                Application.DoEvents();
                System.Threading.Thread.Sleep(1000);
                m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.checkPanelStatus; ;
                m_oCommUtil.getPanelStatus();
            }
            catch (Exception eError)
            {
                DisplayError("", eError.Message);
            }
        }
        #endregion

        #region Display data Methods
        /// <summary>
        /// Builds a fresh file grid: the columns must exist before FillFirmwareData adds rows, and
        /// the table name matches the grid style's MappingName so the style applies.
        /// </summary>
        private void ShowSelectionBox()
        {
            m_oFileSelectionBoxComponent = new FileSelectionBox();
            pnlContent.Controls.Clear();
            pnlContent.Controls.Add(m_oFileSelectionBoxComponent);
            m_oFileSelectionBoxComponent.Dock = DockStyle.Fill;
            m_oFirmwareDataTable = new DataTable("FirmwareTable");
            //CreateFirmwareTableView method is used to create a firmware DataTable and DataGridTableStyle.
            //And the FillFirmwareData method is used to fill the table with firmware details of the selected panel group.
            CreateFirmwareTableView();
            FillFirmwareData();
            btnNext.Enabled = true;
            btnNext.Focus();
        }

        /// <summary>
        /// Shows the disclaimer with Next disabled; the stage set by the caller (CheckPanelSync or
        /// ModuleConfiguredCheck) makes the next Next click start the transfer.
        /// </summary>
        private void ShowDisclaimer()
        {
            m_oDisclaimerComponent = new Disclaimer();
            pnlContent.BackColor = Color.Transparent;
            pnlContent.Controls.Clear();
            pnlContent.Controls.Add(m_oDisclaimerComponent);
            m_oDisclaimerComponent.Dock = DockStyle.Fill;
            btnNext.Enabled = false;
            btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_82", "C&ontinue");

        }
        /// <summary>
        /// Builds the waiting page only on the first not-granted authorization reply; later polls
        /// leave it as it is.
        /// </summary>
        private void RequestOnsiteAuthorization()
        {
            if (!m_bReqAuthLoaded)
            {
                SetMsgBoardControl();
                m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_17", "RPS is waiting for the following conditions at the control panel before the firmware update process can continue:");
                m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_18", "* Local Firmware authorization granted.") + System.Environment.NewLine + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_19", "Note: Clicking Cancel will cancel the firmware update process.");
                string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\file_process.gif";
                m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                btnRetest.Visible = false;
                btnNext.Enabled = false;
                btnCancel.Focus();
                Application.DoEvents();
                m_bReqAuthLoaded = true;
            }
        }

        private void EndCommunicationWithPanel()
        {
            SetMsgBoardControl();
            if (m_iSelGroupId == (int)EPanelGroups.GV4 || m_iSelGroupId == (int)EPanelGroups.Gv4Step3)
            {
                if (m_bGV4V2_Downgrade_GV4 || m_bGV4_Upgrade_GV4V2)
                {
                    m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_53", "Disconnecting from the Panel");
                    if (m_bGV4_Upgrade_GV4V2)
                    {
                        m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_54", "It is recommended that you upgrade the Account to GV4 v2.00 or greater and verify that the control panel firmware has been modified to the desired revision.");
                    }
                    else if (m_bGV4V2_Downgrade_GV4)
                    {
                        m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_55", "It is recommended that you create an account of GV4 v1.00 thru v1.99 and verify that the control panel firmware has been modified to the desired revision.");
                    }
                    string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\ok.png";
                    m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                    btnRetest.Visible = false;
                    btnNext.Visible = false;
                    btnCancel.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_24", "&Close");
                    return;
                }
            }
            m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_20", "Reconnect Recommended");
            m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_21", "It is recommended that you reestablish the connection to this control panel and verify that the control panel firmware has been modified to the desired revision.") + System.Environment.NewLine + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_22", "Note: When RPS is trying to reestablish a connection with the control panel, the control panel may take a few minutes to complete the re-boot process before it is able to respond to RPS.");
            string sImageLocationA = CGlobalSettings.GetResourcesFolder() + "\\ok.png";
            m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocationA);
            btnRetest.Visible = false;
            btnNext.Visible = true;
            btnNext.Enabled = true;
            btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_23", "&Reconnect");
            btnCancel.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_24", "&Close");
        }

        // To create a firmware DataTable and fill the grid with desired columns and data
        private void CreateFirmwareTableView()
        {
            // MappingName must equal the DataTable name, FirmwareTable, for the grid to apply
            // these column styles.
            DataGridTableStyle m_dtFirmwareTableStyle = new DataGridTableStyle();
            m_dtFirmwareTableStyle.MappingName = "FirmwareTable";

            #region Create DataGridColumns

            //For GUID column
            BRATEZADataGridActiveCellColumn TextColumn3 = new BRATEZADataGridActiveCellColumn();
            TextColumn3.HeaderText = m_oResourceManger.GetResourceString("R5M_CONFIG_12_5", "GUID");
            TextColumn3.MappingName = "GUID";
            // GUID, ModuleID, PanelGroup and TargetType have width 0: they stay in each row for
            // the file selection code to read but are not visible.
            TextColumn3.Width = 0;
            m_dtFirmwareTableStyle.GridColumnStyles.Add(TextColumn3);

            //For ModuleID column
            BRATEZADataGridActiveCellColumn TextColumnModID = new BRATEZADataGridActiveCellColumn();
            TextColumnModID.HeaderText = "ModuleID";
            TextColumnModID.MappingName = "ModuleID";
            TextColumnModID.Width = 0;
            m_dtFirmwareTableStyle.GridColumnStyles.Add(TextColumnModID);

            //For PanelGroup column
            BRATEZADataGridActiveCellColumn TextColumn10 = new BRATEZADataGridActiveCellColumn();
            TextColumn10.HeaderText = m_oResourceManger.GetResourceString("R5M_IMPORTFIRMWARE_22", "Panel Group");
            TextColumn10.MappingName = "PanelGroup";
            TextColumn10.Width = 0;
            m_dtFirmwareTableStyle.GridColumnStyles.Add(TextColumn10);

            //For Target column
            BRATEZADataGridActiveCellColumn TextColumnType = new BRATEZADataGridActiveCellColumn();
            TextColumnType.HeaderText = "TargetType";
            TextColumnType.MappingName = "TargetType";
            TextColumnType.Width = 0;
            m_dtFirmwareTableStyle.GridColumnStyles.Add(TextColumnType);

            //For FileName column
            BRATEZADataGridActiveCellColumn TextColumn4 = new BRATEZADataGridActiveCellColumn();
            TextColumn4.HeaderText = m_oResourceManger.GetResourceString("R5M_IMPORTFIRMWARE_3", "File Name");
            TextColumn4.MappingName = "FileName";
            TextColumn4.Width = 145;
            m_dtFirmwareTableStyle.GridColumnStyles.Add(TextColumn4);

            //For Description column
            BRATEZADataGridActiveCellColumn TextColumn5 = new BRATEZADataGridActiveCellColumn();
            TextColumn5.HeaderText = m_oResourceManger.GetResourceString("R5M_CONFIG_12_10", "Description");
            TextColumn5.MappingName = "Description";
            TextColumn5.Width = 120;
            m_dtFirmwareTableStyle.GridColumnStyles.Add(TextColumn5);

            // For Version column
            BRATEZADataGridActiveCellColumn TextColumn8 = new BRATEZADataGridActiveCellColumn();
            TextColumn8.HeaderText = m_oResourceManger.GetResourceString("R5M_CONFIG_12_7", "Version");
            TextColumn8.MappingName = "Version";
            m_dtFirmwareTableStyle.GridColumnStyles.Add(TextColumn8);

            // Sorting by header is off, so the order stays the one set in FillFirmwareData.
            m_dtFirmwareTableStyle.RowHeadersVisible = false;
            m_dtFirmwareTableStyle.AllowSorting = false;
            #endregion

            // Add the DataGridTableStyle instance to GridTableStylesCollection instance for Firmware Table
            this.m_oFileSelectionBoxComponent.dgFirmwareFiles.TableStyles.Clear();
            this.m_oFileSelectionBoxComponent.dgFirmwareFiles.TableStyles.Add(m_dtFirmwareTableStyle);

            #region Assignment of DataGrid columns to firmware DataTable
            // GUID column
            DataColumn MyDataColumn1;
            MyDataColumn1 = new DataColumn();
            MyDataColumn1.DataType = System.Type.GetType("System.String");
            MyDataColumn1.ColumnName = "GUID";
            MyDataColumn1.AutoIncrement = false;
            // Identifier and group columns are read-only; file name, description and version are
            // writable in the table, though the view bound in FillFirmwareData forbids edits.
            MyDataColumn1.ReadOnly = true;
            MyDataColumn1.Unique = false;

            // Panel Group column
            DataColumn MyDataColumn6;
            MyDataColumn6 = new DataColumn();
            MyDataColumn6.DataType = System.Type.GetType("System.String");
            MyDataColumn6.ColumnName = "PanelGroup";
            MyDataColumn6.AutoIncrement = false;
            MyDataColumn6.ReadOnly = true;
            MyDataColumn6.Unique = false;

            //Firmware Type column
            DataColumn MyDataColumn7;
            MyDataColumn7 = new DataColumn();
            MyDataColumn7.DataType = System.Type.GetType("System.String");
            MyDataColumn7.ColumnName = "TargetType";
            MyDataColumn7.AutoIncrement = false;
            MyDataColumn7.ReadOnly = true;
            MyDataColumn7.Unique = false;

            //ModuleID column
            DataColumn MyDataColumn8;
            MyDataColumn8 = new DataColumn();
            MyDataColumn8.DataType = System.Type.GetType("System.String");
            MyDataColumn8.ColumnName = "ModuleID";
            MyDataColumn8.AutoIncrement = false;
            MyDataColumn8.ReadOnly = true;
            MyDataColumn8.Unique = false;

            // FileName column
            DataColumn MyDataColumn2;
            MyDataColumn2 = new DataColumn();
            MyDataColumn2.DataType = System.Type.GetType("System.String");
            MyDataColumn2.ColumnName = "FileName";
            MyDataColumn2.AutoIncrement = false;
            MyDataColumn2.ReadOnly = false;
            MyDataColumn2.Unique = false;

            //Description column
            DataColumn MyDataColumn3;
            MyDataColumn3 = new DataColumn();
            MyDataColumn3.DataType = System.Type.GetType("System.String");
            MyDataColumn3.ColumnName = "Description";
            MyDataColumn3.AutoIncrement = false;
            MyDataColumn3.ReadOnly = false;
            MyDataColumn3.Unique = false;

            //Version column
            DataColumn MyDataColumn9;
            MyDataColumn9 = new DataColumn();
            MyDataColumn9.DataType = System.Type.GetType("System.String");
            MyDataColumn9.ColumnName = "Version";
            MyDataColumn9.AutoIncrement = false;
            MyDataColumn9.ReadOnly = false;
            MyDataColumn9.Unique = false;

            // Add columns to Firmware DataTable
            m_oFirmwareDataTable.Columns.Add(MyDataColumn1);
            m_oFirmwareDataTable.Columns.Add(MyDataColumn6);
            m_oFirmwareDataTable.Columns.Add(MyDataColumn7);
            m_oFirmwareDataTable.Columns.Add(MyDataColumn8);
            m_oFirmwareDataTable.Columns.Add(MyDataColumn2);
            m_oFirmwareDataTable.Columns.Add(MyDataColumn3);
            m_oFirmwareDataTable.Columns.Add(MyDataColumn9);
            #endregion

            m_oFileSelectionBoxComponent.dgFirmwareFiles.SetLastColumnMaxSize(true);
        }

        // To insert the firmware details to the firmware table based on panel revision
        private void FillFirmwareData()
        {
            // Copies each row of m_oDTFirmwareTable and adds the group's display name and firmware
            // type, read from the panel group record with the row's GroupId; ModuleID holds that
            // GroupId.
            foreach (DataRow dr in m_oDTFirmwareTable.Rows)
            {
                DataRow MyDataRow = m_oFirmwareDataTable.NewRow();
                MyDataRow["GUID"] = dr["GUID"];
                MyDataRow["FileName"] = dr["FileName"];
                MyDataRow["Version"] = dr["Version"];
                MyDataRow["Description"] = dr["Description"];
                //To get the panel group as per the group id, for eg. groupId = 19 means panelgroup = GV4
                DataRow drGroup = (DataRow)CDatabaseManager.GetInstance().GetRecord(DataType.PANEL_GROUP_KEY, dr["GroupId"]);
                MyDataRow["PanelGroup"] = drGroup["Display_Name"];
                MyDataRow["TargetType"] = drGroup["Firmware_Type"];
                MyDataRow["ModuleID"] = dr["GroupId"];
                m_oFirmwareDataTable.Rows.Add(MyDataRow);
            }
            // To bind the grid with the filled table data
            DataView myDataView = new DataView(m_oFirmwareDataTable);
            myDataView.AllowNew = false;
            myDataView.AllowEdit = false;
            myDataView.AllowDelete = false;
            // Version is a string column, so this sort compares text.
            myDataView.Sort = "Version DESC";
            //To bind the firmware table to the grid
            m_oFileSelectionBoxComponent.dgFirmwareFiles.SetDataBinding(myDataView, "");
            m_oFileSelectionBoxComponent.dgFirmwareFiles.SetLastColumnMaxSize(true);
        }
        #endregion

        #region Error Displayer
        /// <summary>
        /// Shows the failure page and puts the wizard into AbortError: Next and Retest disappear
        /// and Cancel becomes Close. Closing from there cancels the link operation without a
        /// prompt. sErrNum is placed in front of the message text.
        /// </summary>
        private void DisplayError(string sErrNum, string sMessage)
        {
            m_iCurrStage = (int)EIntermediateStage.AbortError;
            SetMsgBoardControl();
            m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_25", "Could not update firmware");
            m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_26", "Details: ") + sErrNum + sMessage;
            string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\Cancel.png";
            m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
            btnCancel.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_24", "&Close");
            btnCancel.Enabled = true;
            btnCancel.Focus();
            btnNext.Visible = false;
            btnRetest.Visible = false;
        }
        #endregion

        #region Interface Functions

        //Method to update firmware update wizard UI when notify status is invoked from C# application.
        public bool UpdateStatus(IFirmwareUpdate.NotifyStatus NotifyStatus, string Message, ref bool[] Result, ref int ResultValue)
        {
            try
            {
                // Nothing here runs before the library scan has found files.
                if (m_oWorker != null)
                {
                    BringToFront();
                    switch (NotifyStatus)
                    {
                        case IFirmwareUpdate.NotifyStatus.checkPanelStatus:
                            if (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.checkPanelStatus)
                            {
                                string strError = "";
                                // Result[0], [1] and [2] flag AC fail, missing battery and low
                                // battery; each set flag is listed on its own line. Next stays
                                // enabled, so the user may go on to the area check anyway.
                                if (Result[0])
                                {
                                    strError += m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_27", "* AC Fail has been detected at the control panel.") + System.Environment.NewLine;
                                }
                                if (Result[1])
                                {
                                    strError += m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_28", "* Control panel is detecting a missing battery.") + System.Environment.NewLine;
                                }
                                if (Result[2])
                                {
                                    strError += m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_29", "* Control panel is detecting a low battery.") + System.Environment.NewLine;
                                }
                                if (strError != "")
                                {
                                    SetMsgBoardControl();
                                    m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_30", "RPS recommends that the following control panel conditions be resolved before proceeding with the Firmware Update.");
                                    m_oMsgBoardComponent.lblDetails.Text = strError + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_31", "If you choose to proceed and both AC and the battery are missing, the control panel will become inoperable. If the control panel becomes inoperable, you must use a programming key to restore the control panel operation.");
                                    string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\info.png";
                                    m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                    btnRetest.Visible = true;
                                    btnNext.Enabled = true;
                                    btnRetest.Focus();
                                }
                                else
                                {
                                    // No problems reported: the area check starts at once, without
                                    // a click.
                                    btnRetest.Visible = false;
                                    m_iCurrStage = (int)EIntermediateStage.CheckAreaStatus;
                                    RequestAreaStatus();
                                }
                            }
                            break;
                        case IFirmwareUpdate.NotifyStatus.checkAreaStatus:
                            if (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.checkAreaStatus)
                            {
                                // When Result[0] is set, the armed-area message stops the wizard
                                // on this page until a Retest gets a clear reply; Next stays
                                // disabled here.
                                if (Result[0])
                                {
                                    SetMsgBoardControl();
                                    m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_32", "RPS cannot update the control panel firmware due to the following control panel condition..");
                                    m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_33", "* One or more areas are currently armed. All areas must be disarmed for Firmware Update.") + System.Environment.NewLine + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_34", "Please resolve the identified condition then retry the firmware update process.");
                                    string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\Cancel.png";
                                    m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                    btnRetest.Visible = true;
                                    btnRetest.Focus();
                                }
                                else
                                {
                                    btnRetest.Visible = false;
                                    // Round 1 asks for on-site authorization and then polls
                                    // whether it was granted.
                                    if (m_iCheckCnt == 1)
                                    {
                                        m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.checkOnSiteAuth;
                                        m_oCommUtil.ReqOnsiteAuth();
                                        m_oCommUtil.IsOnsiteAuthGranted();
                                    }
                                    else if (m_iCheckCnt == 2)
                                    {
                                        // Round 2 after a module transfer asks the panel to apply
                                        // the firmware and shows a Download page for its progress;
                                        // the item counter is hidden since no steps are sent.
                                        if (m_bIsModuleUpdate)
                                        {
                                            ApplyModuleFirmware();
                                            m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.ModuleUpdateProgress;
                                            m_oDownloadComponent = new Download();
                                            m_oDownloadComponent.lblStatus.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_71", "Module firmware update is in progress");
                                            m_oDownloadComponent.tbFileName.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_74", "The panel is now transferring the new firmware to the module(s).");
                                            m_oDownloadComponent.tbFileName.Text = m_oDownloadComponent.tbFileName.Text + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_75", "The firmware wizard is waiting for the \tcompletion of the process before presenting the results of this operation.");
                                            m_oDownloadComponent.lblItemNum.Visible = false;
                                            pnlContent.BackColor = Color.Transparent;
                                            pnlContent.Controls.Clear();
                                            pnlContent.Controls.Add(m_oDownloadComponent);
                                            m_oDownloadComponent.Dock = DockStyle.Fill;
                                            btnNext.Enabled = false;
                                            btnCancel.Focus();
                                        }
                                        else if (m_bAutoReconnectRequired)
                                        {
                                            // Round 2 after a panel transfer closes the form;
                                            // FormClosing then reboots the panel according to the
                                            // Reconnect or FinishWizard stage chosen here.
                                            m_iCurrStage = (int)EIntermediateStage.Reconnect;
                                            this.Close();
                                        }
                                        else
                                        {
                                            m_iCurrStage = (int)EIntermediateStage.FinishWizard;
                                            this.Close();
                                        }
                                    }
                                }
                            }
                            break;
                        case IFirmwareUpdate.NotifyStatus.checkPanelSync:
                            // A sync reply of any content leads to the disclaimer; Result is not
                            // read here.
                            if (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.checkPanelSync)
                            {
                                m_iCurrStage = (int)EIntermediateStage.CheckPanelSync;
                                ShowDisclaimer();
                                btnCancel.Enabled = true;
                            }
                            break;
                        case IFirmwareUpdate.NotifyStatus.CompareCRC:
                            if (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.CompareCRC)
                            {
                                // The transfer counts as good only when both Result[0] and
                                // Result[1] are set; either one missing shows the corruption
                                // message.
                                if (!Result[0])
                                {
                                    DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_35", "A data corruption error was detected during the firmware file transfer to the control panel. To recover from this error please restart the firmware update process manually."));
                                }
                                else
                                {
                                    if (Result[1])
                                    {
                                        // Starts round 2 of the panel and area checks.
                                        m_iCurrStage = (int)EIntermediateStage.CheckPanelStatus;
                                        m_iCheckCnt = 2;
                                        RequestPanelStatus();
                                    }
                                    else
                                    {
                                        DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_35", "A data corruption error was detected during the firmware file transfer to the control panel. To recover from this error please restart the firmware update process manually."));
                                    }
                                }
                            }
                            break;
                        case IFirmwareUpdate.NotifyStatus.SendPayload:
                            if (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.SendPayload)
                            {
                                // When Result[0] is not set, the reply changes nothing. With
                                // Result[1] set the transfer goes straight to the CRC compare;
                                // otherwise the step is counted and the offset moves by 225.
                                if (Result[0])
                                {
                                    if (Result[1])
                                    {
                                        m_oWorker.ReportProgress(100);
                                        m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.CompareCRC;
                                        m_oCommUtil.compareCRC(m_dImageLength);
                                        break;
                                    }
                                    else
                                    {
                                        m_iPktNum++;
                                        m_iImageOffset = m_iImageOffset + 225;
                                        // After the last step the rounded image length goes with
                                        // the CRC request. Otherwise progress is offset over
                                        // rounded length: with 1125 and an offset of 450, 450 /
                                        // 1125 = 0.4, shown as 40%.
                                        if (m_iPktNum >= m_iNumOfPkts)
                                        {
                                            m_oWorker.ReportProgress(100);
                                            m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.CompareCRC;
                                            m_oCommUtil.compareCRC(m_dImageLength);
                                        }
                                        else
                                        {
                                            double dPercentage = ((double)m_iImageOffset / m_dImageLength);
                                            m_oWorker.ReportProgress((int)Math.Round(dPercentage * 100));
                                        }
                                    }
                                }
                            }
                            break;
                        case IFirmwareUpdate.NotifyStatus.checkOnSiteAuth:
                            if (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.checkOnSiteAuth)
                            {
                                // Not granted yet: the waiting page is shown once and the link is
                                // asked again, so this case repeats while replies keep saying not
                                // granted.
                                if (!Result[0])
                                {
                                    //Request for the OnSiteAuth again from the panel
                                    m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.checkOnSiteAuth;
                                    RequestOnsiteAuthorization();
                                    m_oCommUtil.IsOnsiteAuthGranted();

                                }
                                else
                                {
                                    // Granted: the file list is shown and the next click checks
                                    // the selection.
                                    ShowSelectionBox();
                                    m_iCurrStage = (int)EIntermediateStage.FirmwareFileSelection;
                                }
                            }
                            break;
                        case IFirmwareUpdate.NotifyStatus.isModuleConfigured:
                            if (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.isModuleConfigured)
                            {
                                // A configured module leads to the disclaimer as after the sync
                                // check; otherwise the user sees the possible reasons and may
                                // disregard them.
                                if (Result[0])
                                {
                                    m_iCurrStage = (int)EIntermediateStage.ModuleConfiguredCheck;
                                    ShowDisclaimer();
                                    btnCancel.Enabled = true;
                                }
                                else
                                {
                                    SetMsgBoardControl();
                                    m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_65", "Could not update firmware");
                                    m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_78", "The module update process cannot complete. Possible reasons include…") + System.Environment.NewLine + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_79", "* module firmware version already matches") + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_80", "* no module of that type") + System.Environment.NewLine + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_81", "* module is missing");
                                    string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\Cancel.png";
                                    m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                    btnRetest.Visible = false;
                                    btnNext.Visible = true;
                                    btnNext.Enabled = true;
                                    btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_73", "&Disregard and continue");
                                    btnNext.Focus();
                                    btnCancel.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_24", "&Close");
                                    btnCancel.Enabled = true;

                                    m_iCurrStage = (int)EIntermediateStage.DisregardConfiguredCheck;

                                }
                            }
                            break;
                        case IFirmwareUpdate.NotifyStatus.ModuleUpdateProgress:
                            if (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.ModuleUpdateProgress)
                            {
                                // ResultValue is used directly as the percentage.
                                m_oWorker.ReportProgress(ResultValue);
                            }
                            break;
                        case IFirmwareUpdate.NotifyStatus.PanelComplete:
                            // Accepted both when waiting for PanelComplete and during module
                            // progress. Result[1], Result[2] and Result[3] are tested in that
                            // order and only the first one set takes effect; with none set, only
                            // the bar moves to 100%.
                            if ((m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.PanelComplete) || (m_iAwaitingNotification == (int)IFirmwareUpdate.NotifyStatus.ModuleUpdateProgress))
                            {
                                m_oWorker.ReportProgress(100);
                                if (Result[1])
                                {
                                    SetMsgBoardControl();
                                    m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_65", "Could not update firmware");
                                    m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_66", "One or more of the modules failed the firmware update process. Please select the Retry button to have the panel retry the firmware update on the failed module(s). To review the results of the firmware updated please press the 'View Module Firmware Versions' button.");
                                    m_oCommUtil.WriteToActivity("MODULE_FIRMWARE_UPDATE_FAILURE");
                                    string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\Cancel.png";
                                    m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                    btnRetest.Visible = false;
                                    btnNext.Visible = true;
                                    btnNext.Enabled = true;
                                    btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_68", "&Retry");
                                    btnCancel.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_24", "&Close");
                                    btnCancel.Enabled = true;
                                    // Next then restarts the transfer of the same file.
                                    m_iCurrStage = (int)EIntermediateStage.RetryModuleUpdate;
                                }
                                else if (Result[2])
                                {
                                    SetMsgBoardControl();
                                    m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_63", "Successful Module Firmware Update");
                                    m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_64", "The panel has updated all of the modules of this type that were attached to the panel during the Module Firmware Update. If in the future a module with an older firmware version is added to the panel this process will need to be repeated. To review the results of the firmware update please press the 'View Module Firmware Versions' button.");
                                    string sNewActivity = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_77", "Module Firmware Update Success: Firmware version of  %MOD% updated to %TOVERSION%");
                                    sNewActivity = sNewActivity.Replace("%MOD%", m_sModuleName);
                                    sNewActivity = sNewActivity.Replace("%TOVERSION%", FormatFirmwareVersion(m_vSelFirmwareVersion.ToString()));
                                    // The activity text is prefixed with the name of the
                                    // eRemoteFirmware activity type.
                                    m_oCommUtil.WriteToActivity(eActivityTypesID.eRemoteFirmware.ToString() + sNewActivity);
                                    string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\ok.png";
                                    m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                    btnRetest.Visible = false;
                                    btnNext.Visible = true;
                                    btnNext.Enabled = true;
                                    btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_67", "&Update Additional Modules");
                                    // Cancel is relabelled Continue but still runs
                                    // btnCancel_Click, which at this stage goes through the quit
                                    // prompt; Next offers another module.
                                    btnCancel.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_82", "C&ontinue");

                                    btnCancel.Enabled = true;
                                    m_iCurrStage = (int)EIntermediateStage.UpdateAdditionalModules;
                                }
                                else if (Result[3])
                                {
                                    SetMsgBoardControl();
                                    m_oMsgBoardComponent.lblMessage.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_60", "Disconnect Required");
                                    m_oMsgBoardComponent.lblDetails.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_61", "The module that is being used to communicate with RPS will be updated, during this process it may not be possible to communicate with the panel. Click the 'Disconnect' button to have RPS disconnect fromthe panel.");
                                    m_oMsgBoardComponent.lblDetails.Text = m_oMsgBoardComponent.lblDetails.Text + m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_72", " It will be necessary to manually reestablish the RPS connection to the panel in approximately %MINUTES% minutes to verify the module was updated properly.");
                                    // Message is taken as the minute count shown in the text.
                                    m_oMsgBoardComponent.lblDetails.Text = m_oMsgBoardComponent.lblDetails.Text.Replace("%MINUTES%", Message);
                                    string sImageLocation = CGlobalSettings.GetResourcesFolder() + "\\info.png";
                                    m_oMsgBoardComponent.pbresultIcon.Image = Image.FromFile(sImageLocation);
                                    btnRetest.Visible = false;
                                    btnNext.Visible = true;
                                    btnNext.Enabled = true;
                                    btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_62", "&Disconnect");
                                    btnCancel.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_24", "&Close");
                                    btnCancel.Enabled = true;
                                    m_iCurrStage = (int)EIntermediateStage.DisconnectForModuleUpdate;
                                }
                            }
                            break;
                    }
                }
            }
            catch (Exception eError)
            {
                // Any exception while handling a reply shows the error page; the method still
                // returns true.
                DisplayError("", eError.Message);
            }
            return true;
        }

        //Method to abort firmware update
        public bool abortFirmwareUpdate(int errNo)
        {
            //log end of firmware update
            m_oCommUtil.WriteToActivity("FIRMWARE_UPDATE_FAILURE");
            // Logs the failure to the activity log and shows a general error page, which also sets
            // AbortError.
            DisplayError("", m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_36", "Error occured during the operation. Please retry firmware update."));
            return true;
        }

        //Method to initialize firmware update wizard windows
        public object init(FirmwareManagerTypeLib.ICommUtility CommUtilObj)
        {
            // Returns true and does nothing else; the constructor already takes the link.
            return true;
        }

        //Method to show firmware update wizard window
        public bool showWizard()
        {
            // Returns true without showing anything.
            return true;
        }
        #endregion

        /// <summary>
        /// Repeats the request of the current check; at any other stage the click does nothing.
        /// </summary>
        private void btnRetest_Click(object sender, EventArgs e)
        {
            if (m_iCurrStage == (int)EIntermediateStage.CheckPanelStatus)
            {
                m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.checkPanelStatus;
                m_oCommUtil.getPanelStatus();
            }
            else if (m_iCurrStage == (int)EIntermediateStage.CheckAreaStatus)
            {
                m_iAwaitingNotification = (int)IFirmwareUpdate.NotifyStatus.checkAreaStatus;
                m_oCommUtil.getAreaStatus();
            }
        }

        /// <summary>
        /// Decides what closing means from the state. A declined account upgrade closes at once and
        /// cancels the link operation. Reconnect, FinishWizard, AbortError and
        /// DisconnectForModuleUpdate close without asking. Every other stage asks first and stays
        /// open on No.
        /// </summary>
        private void FirmwareWizard_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                if (m_bAutoAccountUpgradeCancel)
                {
                    BringToFront();
                    this.Hide();
                    if (m_oWorker != null)
                    {
                        m_oWorker.CancelAsync();
                        m_oWorker.Dispose();
                    }
                    if (m_oCommUtil != null)
                    {
                        m_oCommUtil.cancelOperation();
                    }
                }
                else if (m_iCurrStage != 6 && m_iCurrStage != 7 && m_iCurrStage != 1000 && m_iCurrStage != (int)EIntermediateStage.DisconnectForModuleUpdate)
                {
                    // The prompt runs inside FormClosing, and setting e.Cancel below keeps the
                    // form open on No.
                    ConfirmThread();
                    this.BringToFront();
                    if (m_bConfirmedExit)
                    {
                        this.Hide();
                        if (m_oWorker != null)
                        {
                            m_oWorker.CancelAsync();
                            m_oWorker.Dispose();
                        }
                        // An abort is logged only once the transfer has begun: stages 3 to 5, or
                        // the status checks in round 2.
                        if (m_iCurrStage == 3 || m_iCurrStage == 4 || m_iCurrStage == 5 || (m_iCurrStage == 0 && m_iCheckCnt == 2) || (m_iCurrStage == 1 && m_iCheckCnt == 2))
                        {
                            m_oCommUtil.WriteToActivity("FIRMWARE_UPDATE_ABORTED");
                        }
                        if (m_oCommUtil != null)
                        {
                            m_oCommUtil.cancelOperation();
                        }
                    }
                    else
                    {
                        e.Cancel = true;
                    }
                }
                else
                {
                    this.Hide();
                    // AbortError only cancels the link operation; DisconnectForModuleUpdate
                    // reaches just the worker cleanup below.
                    if (m_iCurrStage == 1000)
                    {
                        if (m_oCommUtil != null)
                        {
                            m_oCommUtil.cancelOperation();
                        }
                    }
                    else if (m_iCurrStage == 6)
                    {
                        // Reconnect: after a one-second pause the panel is rebooted with true, the
                        // success with both versions is logged, and a reconnect timer form gets
                        // the link, panel type and upgrade flag.
                        Application.DoEvents();
                        System.Threading.Thread.Sleep(1000);
                        m_oCommUtil.rebootPanel(true);
                        string sActivityMessage = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_52", "Firmware Update Success: Firmware version updated from %FROMVERSION% to %TOVERSION%");
                        sActivityMessage = sActivityMessage.Replace("%FROMVERSION%", FormatFirmwareVersion(m_vPanelFirmwareRevision.ToString()));
                        sActivityMessage = sActivityMessage.Replace("%TOVERSION%", FormatFirmwareVersion(m_vSelFirmwareVersion.ToString()));

                        m_oCommUtil.WriteToActivity(eActivityTypesID.eRemoteFirmware.ToString() + sActivityMessage);
                        frmAutoReconnectTimer oTimer = new frmAutoReconnectTimer();
                        oTimer.AutoPanelUpgrade = m_bAutoAccountUpgrade;
                        oTimer.PanelType = m_iPanelType;
                        oTimer.m_objCommUtil = m_oCommUtil;
                        oTimer.Show();
                    }
                    else if (m_iCurrStage == 7)
                    {
                        // FinishWizard reboots with false and logs the same success text, with no
                        // reconnect timer.
                        Application.DoEvents();
                        System.Threading.Thread.Sleep(1000);
                        m_oCommUtil.rebootPanel(false);
                        string sActivityMessage = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_52", "Firmware Update Success: Firmware version updated from %FROMVERSION% to %TOVERSION%");
                        sActivityMessage = sActivityMessage.Replace("%FROMVERSION%", FormatFirmwareVersion(m_vPanelFirmwareRevision.ToString()));
                        sActivityMessage = sActivityMessage.Replace("%TOVERSION%", FormatFirmwareVersion(m_vSelFirmwareVersion.ToString()));

                        m_oCommUtil.WriteToActivity(eActivityTypesID.eRemoteFirmware.ToString() + sActivityMessage);
                    }
                    // The worker is cancelled and disposed on every path through this branch.
                    if (m_oWorker != null)
                    {
                        m_oWorker.CancelAsync();
                        m_oWorker.Dispose();
                    }
                }

            }
            catch (Exception eError)
            {
                // A failure here shows the error page instead of leaving the closing event with an
                // exception.
                DisplayError("", eError.Message);
            }

        }
        /// <summary>
        /// Replaces the captions set in InitializeComponent with resource strings and picks the
        /// help file by panel type, asking the link for the type itself since ScanFiles has not run
        /// yet.
        /// </summary>
        private void FirmwareWizard_Load(object sender, EventArgs e)
        {
            btnRetest.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_37", "R&etest");
            btnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_82", "C&ontinue");
            btnCancel.Text = m_oResourceManger.GetResourceString("ENT_6", "&Cancel");
            lblTitle.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_39", "Firmware Update Wizard");
            tbtitle.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_40", "This wizard will update firmware on the panel or modules, other RPS operations are temporarily unavailable");
            lblWelcome.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_41", "Welcome to the Firmware Update Wizard");
            lblClickOnNext.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_10", "Click on 'Next' to proceed");
            this.Text = m_oResourceManger.GetResourceString("R5M_FIRMWARE_UPDATE_39", "Firmware Update Wizard");
            int iPanelType = Convert.ToInt32(m_oCommUtil.getPanelType());

            // Types 74-76 and 79-81 share one help file, 77-78 use another, and every other type
            // falls back to a third with a different topic key.
            if (iPanelType == 79 || iPanelType == 80 || iPanelType == 81 || iPanelType == 74 || iPanelType == 75 || iPanelType == 76)
            {
                m_oHelp.HelpNamespace = CGlobalSettings.GetFolderValue(FolderType.HELP) + "\\US1B_1033.chm";
                m_oHelp.SetHelpNavigator(this, HelpNavigator.Topic);
                m_oHelp.SetHelpKeyword(this, m_oResourceManger.GetResourceString("R5M_HELP_134", "620.html"));
            }

            else if(iPanelType == 77 || iPanelType == 78 )
            {
                m_oHelp.HelpNamespace = CGlobalSettings.GetFolderValue(FolderType.HELP) + "\\US1A_1033.chm";
                m_oHelp.SetHelpNavigator(this, HelpNavigator.Topic);
                m_oHelp.SetHelpKeyword(this, m_oResourceManger.GetResourceString("R5M_HELP_134", "620.html"));
            }

            else
            {
                m_oHelp.HelpNamespace = CGlobalSettings.GetFolderValue(FolderType.HELP) + "\\GV4_1033.chm";
                m_oHelp.SetHelpNavigator(this, HelpNavigator.Topic);
                m_oHelp.SetHelpKeyword(this, m_oResourceManger.GetResourceString("R5M_HELP_107", "Firmware_Update.htm"));
            }
        }
        /// <summary>
        /// Writes a version as major, two-digit minor and three-digit build, so 2.0.140 becomes
        /// 2.00.140; text that is not a version comes back unchanged.
        /// </summary>
        private string FormatFirmwareVersion(string ver)
        {
            Version vFW;
            bool parseResult = false;
            parseResult = Version.TryParse(ver, out vFW);
            if (parseResult == true)
                return String.Format("{0}.{1}.{2}",vFW.Major.ToString(), vFW.Minor.ToString("00"),vFW.Build.ToString("000"));
            else
                return ver;
        }
    }
}
