using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using BRATEZA.DataBaseManager;

namespace BRATEZA.DataStorage
{
    /// <summary>
    /// A panel account: its row of the Panel table, its note, its cloud registration, and the data
    /// of its panel family (PanelInfo table: EZ 56, EZ_Net 59, GV4Step4 72-73, US1B 74-76,
    /// US1B_V2 79-81, US1A 77-78), which the Get*Info methods load and the Update*Info methods
    /// write for a GUID.
    /// </summary>
    public class CAccountData : ICloneable
    {
        public string GUID = "";
        public string Name = "";
        public short PanelType;
        public int PanelSource;
        public string PifDataFile = "";
        public string Template = "";
        public string AccountID = "";
        public string PanelNotes = "";
        public string WorkListGUID = "";
        public int lUOMActionMask;
        public int lUOMZoneOffset;
        public bool IsCellularSupport;
        public bool IsCloudBasedSupport;
        public int PanelCloudID;
        public string PanelProductID = "";
        public List<CCellularData> CellularData = new List<CCellularData>();
        public CAccountPanelMappingData AccountPanelMappingData = new CAccountPanelMappingData();
        private string m_sPanelInfo;

        internal static CAccountData Load(DataRow oRow)
        {
            CAccountData oAccount = new CAccountData();
            oAccount.GUID = oRow["GUID"].ToString();
            oAccount.Name = oRow["Name"].ToString();
            oAccount.PanelType = short.Parse(oRow["paneltype"].ToString());
            oAccount.PanelSource = oRow["PanelSource"] == DBNull.Value ? 0 : Convert.ToInt32(oRow["PanelSource"]);
            oAccount.PifDataFile = oRow["PifDataFile"].ToString();
            oAccount.Template = oRow["Template"].ToString();
            oAccount.AccountID = oRow["AccountID"].ToString();
            CDatabaseManager oDatabase = CDatabaseManager.GetInstance();
            DataRow oNote = oDatabase.Query("SELECT Memo FROM PanelNotes WHERE PanelGUID = @GUID AND NoteTypeID = 2", "@GUID", oAccount.GUID).Rows.Cast<DataRow>().FirstOrDefault();
            oAccount.PanelNotes = oNote == null ? "" : oNote["Memo"].ToString();
            DataRow oCloud = oDatabase.Query("SELECT * FROM PanelCloud WHERE AccountGUID = @GUID", "@GUID", oAccount.GUID).Rows.Cast<DataRow>().FirstOrDefault();
            if (oCloud != null)
            {
                CAccountPanelMappingData oMapping = oAccount.AccountPanelMappingData;
                oMapping.PanelID = oCloud["PanelID"].ToString();
                oMapping.RSCToken = oCloud["RSCToken"].ToString();
                oMapping.IsRegistered = oCloud["IsRegistered"].ToString();
                oMapping.IsConnected = oCloud["IsConnected"].ToString();
                oMapping.LicenseExpire = oCloud["LicenseExpiration"].ToString();
                oMapping.LastStatusDateTime = oCloud["LastStatusDateTime"].ToString();
            }
            return oAccount;
        }

        public object Clone()
        {
            return MemberwiseClone();
        }

        private void GetPanelInfo(string sGUID, string sFamily)
        {
            DataRow oRow = CDatabaseManager.GetInstance().Query("SELECT Data FROM PanelInfo WHERE GUID = @GUID AND Family = @Family", "@GUID", sGUID, "@Family", sFamily).Rows.Cast<DataRow>().FirstOrDefault();
            m_sPanelInfo = oRow == null ? null : oRow["Data"].ToString();
        }

        /// <summary>
        /// Writes the loaded family data under sGUID; an account without any takes its panel type's
        /// defaults (the NAV7 table), when given.
        /// </summary>
        private void UpdatePanelInfo(string sGUID, string sFamily, DataTable oDefaults)
        {
            string sData = m_sPanelInfo;
            if (sData == null && oDefaults != null && oDefaults.Rows.Count > 0)
            {
                sData = oDefaults.Rows[0]["Data"].ToString();
            }
            CDatabaseManager.GetInstance().Insert("PanelInfo", "GUID", sGUID, "Family", sFamily, "Data", sData);
        }

        public void GetEzInfo(string sGUID) { GetPanelInfo(sGUID, "EZ"); }
        public void GetEzInfo_Net(string sGUID) { GetPanelInfo(sGUID, "EZ_Net"); }
        public void GetGV4Step4Info(string sGUID) { GetPanelInfo(sGUID, "GV4Step4"); }
        public void GetUS1BInfo(string sGUID) { GetPanelInfo(sGUID, "US1B"); }
        public void GetUS1B_V2Info(string sGUID) { GetPanelInfo(sGUID, "US1B_V2"); }
        public void GetUS1AInfo(string sGUID) { GetPanelInfo(sGUID, "US1A"); }
        public void UpdateEzInfo(string sGUID) { UpdatePanelInfo(sGUID, "EZ", null); }
        public void UpdateEzInfo_Net(string sGUID) { UpdatePanelInfo(sGUID, "EZ_Net", null); }
        public void UpdateGV4Step4Info(string sGUID) { UpdatePanelInfo(sGUID, "GV4Step4", null); }
        public void UpdateUS1BInfo(string sGUID, ref DataTable oNav7) { UpdatePanelInfo(sGUID, "US1B", oNav7); }
        public void UpdateUS1B_V2Info(string sGUID, ref DataTable oNav7) { UpdatePanelInfo(sGUID, "US1B_V2", oNav7); }
        public void UpdateUS1AInfo(string sGUID, ref DataTable oNav7) { UpdatePanelInfo(sGUID, "US1A", oNav7); }
    }
}
