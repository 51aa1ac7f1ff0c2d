/*
 * Shows a modal grid of a panel's event history read from the server history database.
 * clsHistory.ShowHistory builds a form and calls Display, which sets the caption and help topic
 * from the panel type and opens the form as a dialog. On load the grid columns are created and a
 * BackgroundWorker runs the query off the UI thread, filling lstHistory. When the worker finishes,
 * the list is bound to the grid on the UI thread and any error is shown.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace RPSCellular
{
    public class clsHistory
    {
        /// <summary>
        /// The ref parameters are only read. Display blocks until the dialog closes, so this
        /// returns after the user dismisses it.
        /// </summary>
        public void ShowHistory(ref string panelGUID, ref int pnlTypeID,ref string name )
        {
            frmHistory frm = new frmHistory();
            frm.Display(panelGUID,pnlTypeID,name);
        }
    }

    public partial class frmHistory : Form
    {
        /// <summary>
        /// Set by Display before ShowDialog, so the Load handler and the background query see them.
        /// </summary>
        private string pnlGUID = string.Empty;
        private int pnlType;
        /// <summary>
        /// Created with the form and disposed when it closes; its handlers are attached in Load.
        /// </summary>
        BackgroundWorker bw = new BackgroundWorker();
        /// <summary>
        /// Each property name matches a grid column's DataPropertyName, and properties left null
        /// show as empty cells.
        /// </summary>
        private class PanelHistoryData
        {
            public string PanelName { get; set; }
            public string EventDate { get; set; }
            public string AccountNum { get; set; }
            public string AreaNum { get; set; }
            public string EventName { get; set; }
            public string Details { get; set; }
        }

        System.Windows.Forms.HelpProvider m_oHelp = new System.Windows.Forms.HelpProvider();
        public frmHistory()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Written on the worker thread and read in RunWorkerCompleted on the UI thread once the
        /// worker has finished.
        /// </summary>
        List<PanelHistoryData> lstHistory;
        public void Display(string guid, int typeid, string name)
        {
            this.Icon = BRATEZA.GlobalSettings.CGlobalSettings.GetProjectIcon();
            pnlGUID = guid;
            pnlType = typeid;
            // Appends the panel name to the caption set in the designer.
            this.Text = this.Text + " - " + name;
               // Panel types 74 to 76 and 79 to 81 use one help file and 77 and 78 another, both
               // opening the same topic; other types get no help file.
               if ((pnlType == 79) || (pnlType == 80) || (pnlType == 81) || (pnlType == 74) || (pnlType ==75) || (pnlType == 76))
            {
                m_oHelp.HelpNamespace = BRATEZA.GlobalSettings.CGlobalSettings.GetFolderValue(BRATEZA.GlobalSettings.FolderType.GetRPSToolPath) + "\\US1B_1033.chm";
                m_oHelp.SetHelpNavigator(this, System.Windows.Forms.HelpNavigator.Topic);
                m_oHelp.SetHelpKeyword(this, "154.html");
            }
            else if ((pnlType == 77) || (pnlType == 78))
            {
                m_oHelp.HelpNamespace = BRATEZA.GlobalSettings.CGlobalSettings.GetFolderValue(BRATEZA.GlobalSettings.FolderType.GetRPSToolPath) + "\\US1A_1033.chm";
                m_oHelp.SetHelpNavigator(this, System.Windows.Forms.HelpNavigator.Topic);
                m_oHelp.SetHelpKeyword(this, "154.html");
            }

            // Modal, so Display returns only after the form closes.
            this.ShowDialog();
        }

        private void frmHistory_Load(object sender, EventArgs e)
        {
            CreatePanelHistoryTableView();
            // Load runs once per form, so the handlers are attached once; IsBusy guards against
            // starting the worker a second time.
            bw.DoWork +=new DoWorkEventHandler(bw_DoWork);
            bw.RunWorkerCompleted +=new RunWorkerCompletedEventHandler(bw_RunWorkerCompleted);
            if (!bw.IsBusy)
            {
                bw.RunWorkerAsync();
            }
        }

        /// <summary>
        /// Method which Gathers Panel History Data from History DB for current Panel.
        /// </summary>
        private void GetPanelHistoryData()
        {
            string connString = string.Empty;
            System.Data.SqlClient.SqlConnection conn = null;
            System.Data.SqlClient.SqlCommand DBCommand = null;
            try
            {
                connString = BRATEZA.GlobalSettings.CGlobalSettings.GetServerDBConnectString();
                conn = new System.Data.SqlClient.SqlConnection(connString);
                conn.Open();
                // Types 7, 53 and 10 are ordered by event date and time only; all other types are
                // ordered by creation date first.
                if (pnlType == 7 || pnlType == 53 || pnlType == 10)
                    DBCommand = new System.Data.SqlClient.SqlCommand("SELECT * FROM History INNER JOIN tblHistoryGroupEvents ON History.EventID = tblHistoryGroupEvents.EventID WHERE History.PanelGUID = @PanelGUID ORDER BY EventDate Asc ,EventTime Asc", conn);
                else
			DBCommand = new System.Data.SqlClient.SqlCommand("SELECT * FROM History INNER JOIN tblHistoryGroupEvents ON History.EventID = tblHistoryGroupEvents.EventID WHERE History.PanelGUID = @PanelGUID ORDER BY CreateDate,EventDate,EventTime", conn);
                // The GUID goes in as a query parameter, and a null GUID is sent as an empty
                // string.
                DBCommand.Parameters.AddWithValue("@PanelGUID", pnlGUID ?? string.Empty);
                System.Data.SqlClient.SqlDataReader oDataReader = DBCommand.ExecuteReader();
                lstHistory = new List<PanelHistoryData>();
                while (oDataReader != null && oDataReader.Read())
                {
                    PanelHistoryData history = new PanelHistoryData();
                    // A database NULL arrives as DBNull, whose ToString is empty, so NULL and
                    // empty columns both leave the property null.
                    if (oDataReader["PanelName"] != null && oDataReader["PanelName"].ToString() != string.Empty)
                        history.PanelName = oDataReader["PanelName"].ToString();
                    if (oDataReader["EventDate"] != null && oDataReader["EventDate"].ToString() != string .Empty)
                    {
                        // The listed panel types show the date without the year ("M/d h:mm tt"),
                        // and all others include it. Text that Convert.ToDateTime cannot parse
                        // throws, which ends the whole read through the catch below.
                        if(pnlType == 1 || pnlType == 2 || pnlType == 3 || pnlType == 4 || pnlType == 5 || pnlType == 6 || pnlType == 37|| pnlType == 38 || pnlType == 39
                          || pnlType == 49 || pnlType == 50 || pnlType == 51 || pnlType == 17 || pnlType == 18 || pnlType == 63 || pnlType == 64 || pnlType == 65)
                            history.EventDate = Convert.ToDateTime(oDataReader["EventDate"].ToString()).ToString("M/d h:mm tt");
                        else
                            history.EventDate = Convert.ToDateTime(oDataReader["EventDate"].ToString()).ToString("M/d/yyyy h:mm tt");
                    }
                    if (oDataReader["AccountNum"] != null && oDataReader["AccountNum"].ToString() != string.Empty)
                        history.AccountNum = oDataReader["AccountNum"].ToString();
                    if (oDataReader["AreaNum"] != null && oDataReader["AreaNum"].ToString() != string.Empty)
                        history.AreaNum = oDataReader["AreaNum"].ToString();
                    if (oDataReader["EventName"] != null && oDataReader["EventName"].ToString() != string.Empty)
                        history.EventName = oDataReader["EventName"].ToString();
                    if (oDataReader["Details"] != null && oDataReader["Details"].ToString() != string.Empty)
                        history.Details = oDataReader["Details"].ToString();
                    lstHistory.Add(history);
                }
            }
            catch (Exception)
            {
                // Any failure discards the rows already read. The grid then gets a null data
                // source and shows nothing, and the error is passed on to be reported.
                lstHistory = null;
                throw;
            }
            finally
            {
                // Runs after success and failure alike, after the catch has cleared lstHistory.
                if (conn != null)
                    conn.Close();
                if (DBCommand != null)
                {
                    DBCommand.Dispose();
                }
            }
        }

        void bw_DoWork(object sender, DoWorkEventArgs e)
        {
            try
            {
                // An exception here is captured by the BackgroundWorker and arrives as e.Error in
                // RunWorkerCompleted instead of escaping the worker thread.
                GetPanelHistoryData();
            }
            catch (Exception)
            { throw; }
        }

        /// <summary>
        /// Runs on the UI thread. lstHistory is null if the query failed, which leaves the grid
        /// empty, and the error is shown.
        /// </summary>
        void bw_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            dgvPanelHistory.DataSource = lstHistory;
            if (e.Error != null)
                MessageBox.Show(this, e.Error.Message, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
        /// <summary>
        /// Form Closing event to dispose the Work Instance
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmHistory_FormClosing(object sender, FormClosingEventArgs e)
        {
            bw.Dispose();
        }
        /// <summary>
        /// Method which creates the columns for the History Data Grid View.
        /// </summary>
        private void CreatePanelHistoryTableView()
        {

            // Removes any existing columns, then adds six read-only text columns bound by
            // DataPropertyName to the PanelHistoryData properties.
            dgvPanelHistory.Columns.Clear();

            DataGridViewTextBoxColumn colPanelName = new DataGridViewTextBoxColumn();
            colPanelName.HeaderText = "Panel Name";
            colPanelName.DataPropertyName = "PanelName";
            colPanelName.Width = 100;
            colPanelName.ReadOnly = true;
            dgvPanelHistory.Columns.Add(colPanelName);
            DataGridViewTextBoxColumn colEventDate = new DataGridViewTextBoxColumn();
            colEventDate.HeaderText = "Date/Time";
            colEventDate.DataPropertyName = "EventDate";
            colEventDate.Width = 150;
            colEventDate.ReadOnly = true;
            dgvPanelHistory.Columns.Add(colEventDate);
            DataGridViewTextBoxColumn colAccountNum = new DataGridViewTextBoxColumn();
            colAccountNum.HeaderText = "Acct Num";
            colAccountNum.DataPropertyName = "AccountNum";
            colAccountNum.Width = 80;
            colAccountNum.ReadOnly = true;
            dgvPanelHistory.Columns.Add(colAccountNum);
            DataGridViewTextBoxColumn colAreaNum = new DataGridViewTextBoxColumn();
            colAreaNum.HeaderText = "Area Num";
            colAreaNum.DataPropertyName = "AreaNum";
            colAreaNum.Width = 80;
            colAreaNum.ReadOnly = true;
            dgvPanelHistory.Columns.Add(colAreaNum);
            DataGridViewTextBoxColumn colEventName = new DataGridViewTextBoxColumn();
            colEventName.HeaderText = "Event Type";
            colEventName.DataPropertyName = "EventName";
            colEventName.Width = 130;
            colEventName.ReadOnly = true;
            dgvPanelHistory.Columns.Add(colEventName);
            DataGridViewTextBoxColumn colDetails = new DataGridViewTextBoxColumn();
            colDetails.HeaderText = "Details";
            colDetails.DataPropertyName = "Details";
            colDetails.Width = 210;
            colDetails.ReadOnly = true;
            dgvPanelHistory.Columns.Add(colDetails);
        }
        private void btnDone_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosing, which disposes the worker, and ends the ShowDialog call
            // in Display.
            this.Close();
        }
    }
}
