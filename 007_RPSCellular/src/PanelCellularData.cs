/*
 * Holds the MEID, phone number, IP address, port and VPN flag of a panel's cellular module, loaded
 * from the database by panel GUID. Callers set PanelGUID first. They then call
 * LoadPanelCellularData for the first row, or GetPanelCellularData to pick the row for the primary
 * or secondary connector, and read the results through the read-only properties. A database NULL
 * leaves a field at its previous value, so defaults such as port 7700 survive missing columns.
 */
using System;
using BRATEZA.DataBaseManager;
using System.Data;

namespace RPSCellular
{
    public class PanelCellularData
    {
        private CDatabaseManager oDatabaseManager;
        public PanelCellularData() 
        { 
            oDatabaseManager = CDatabaseManager.GetInstance();
        }

        /// <summary>
        /// Must be set through PanelGUID before either load method runs.
        /// </summary>
        private string m_sPnlGUID = string.Empty;
        public void LoadPanelCellularData()
        {
            try
            {
                DataTable dtCell = (DataTable)oDatabaseManager.GetRecord(DataType.GetCellularDataByPnlGUID, m_sPnlGUID);
                // No rows leaves every field unchanged; rows after the first are ignored here.
                if (dtCell != null && dtCell.Rows.Count > 0)
                {
                    DataRow dtRow = dtCell.Rows[0];
                    if (dtRow != null)
                    {
                        if (dtRow["MEID"] != DBNull.Value)
                            m_sMEID = dtRow["MEID"].ToString();
                        if (dtRow["PhoneNumber"] != DBNull.Value)
                            m_sCellNumber = dtRow["PhoneNumber"].ToString();
                        if (dtRow["IPAddress"] != DBNull.Value)
                            m_sIPAddress = dtRow["IPAddress"].ToString();
                        if (dtRow["Port"] != DBNull.Value)
                            m_iPortNumber = Convert.ToInt32(dtRow["Port"]);
                        if (dtRow["UseVPN"] != DBNull.Value)
                            m_bUseVPN = Convert.ToBoolean(dtRow["UseVPN"]);
                    }
                }
            }
            catch
            {
                throw;
            }
        }
        public string PanelGUID
        {
            set { m_sPnlGUID = value; }
        }
        /// <summary>
        /// Gets Panel Cellular Data.
        /// </summary>
        /// <param name="ecellConnector">Integer.Identifies what this module is reading i.e., PRI or SEC.</param>
        public void GetPanelCellularData(int ecellConnector)
        {
            try
            {
                DataTable dtCell = (DataTable)oDatabaseManager.GetRecord(DataType.GetCellularDataByPnlGUID, m_sPnlGUID);
                if (dtCell != null && dtCell.Rows.Count > 0)
                {
                    DataRow dtRow = null;
                    // The primary connector reads row 0 and any other value reads row 1, so a
                    // non-primary read needs at least two rows or Rows[1] throws.
                    if (ecellConnector == (int)(CellType.PrimaryCell))
                    {
                        dtRow = dtCell.Rows[0];
                    }
                    else
                    {
                        dtRow = dtCell.Rows[1];
                    }
                    if (dtRow != null)
                    {
                        if (dtRow["MEID"] != DBNull.Value)
                            m_sMEID = dtRow["MEID"].ToString();
                        if (dtRow["PhoneNumber"] != DBNull.Value)
                            m_sCellNumber = dtRow["PhoneNumber"].ToString();
                        if (dtRow["IPAddress"] != DBNull.Value)
                            m_sIPAddress = dtRow["IPAddress"].ToString();
                        if (dtRow["Port"] != DBNull.Value)
                            m_iPortNumber = Convert.ToInt32(dtRow["Port"]);
                        if (dtRow["UseVPN"] != DBNull.Value)
                            m_bUseVPN = Convert.ToBoolean(dtRow["UseVPN"]);
                    }
                }
            }
            catch
            {
                throw;
            }
        }
        private string m_sMEID = string.Empty;
        public string MEID
        {
            get
            {
                return m_sMEID;
            }
        }
        private string m_sCellNumber = string.Empty;
        public string PhoneNumber
        {
            get
            {
                return m_sCellNumber;
            }
        }
        private string m_sIPAddress = string.Empty;
        public string CellularIPAddress
        {
            get
            {
                return m_sIPAddress;
            }
        }
        /// <summary>
        /// Kept when the Port column is NULL or no row is found.
        /// </summary>
        private int m_iPortNumber = 7700;
        public int CellularPort
        {
            get
            {
                return m_iPortNumber;
            }
        }
        
        /// <summary>
        /// False until a row with a non-NULL UseVPN is loaded.
        /// </summary>
        private bool m_bUseVPN;
        public bool UseVPN
        {
            get
            {
                return m_bUseVPN;
            }
        }
    }
}
