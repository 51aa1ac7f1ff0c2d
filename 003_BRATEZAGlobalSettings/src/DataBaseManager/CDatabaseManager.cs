using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using BRATEZA.DataStorage;
using BRATEZA.GlobalSettings;

namespace BRATEZA.DataBaseManager
{
    /// <summary>
    /// The records of GetRecord, InsertRecord, SetRecord and DeleteRecord.
    /// </summary>
    public enum DataType
    {
        FIRMWARE_KEY,
        PANEL_GROUP_KEY,
        PIFDATA,
        PanelNotesData,
        DefaultDat,
        Settings,
        Areas,
        Accounts,
        CellularData,
        PanelCloud,
        PanelCloudInfo,
        UOMData,
        WorklistAreaMapping,
        DatNEwUp,
        GetCellularDataByPnlGUID,
        GetOperatorSecLvlByPnlGUID,
        GetSecurityLevelInformation,
        GetOperatorAuthLvl,
    }

    /// <summary>
    /// The tables of GetDataTable.
    /// </summary>
    public enum TableType
    {
        FIRMWARE_TABLE,
        Accounts,
        Settings,
        Panels,
        Panel,
        Dat,
        NAV7,
        PROXY_SETTINGS,
        PROXY_CREDENTIALS,
        OPERATOR_WEBSERVICE,
        WEBSERVICEUSER_MASTER,
    }

    /// <summary>
    /// How GetDataTable's value selects the rows.
    /// </summary>
    public enum ConditionType
    {
        None,
        GROUP_ID,
        Index,
        SELECT_USING_OPERATOR_GUID,
    }

    /// <summary>
    /// A panel's cellular connections, as GetCellularDataByPnlGUID returns them: the primary first.
    /// </summary>
    public enum CellType
    {
        PrimaryCell,
    }

    /// <summary>
    /// The program's records in the SQL Server database (CGlobalSettings.GetServerDBConnectString);
    /// the tables are in database/schema.sql. An account is a row of the Panel table.
    /// </summary>
    public class CDatabaseManager
    {
        private static CDatabaseManager m_oInstance;

        public static CDatabaseManager GetInstance()
        {
            if (m_oInstance == null)
            {
                m_oInstance = new CDatabaseManager();
            }
            return m_oInstance;
        }

        /// <summary>
        /// Runs one statement; aParams are parameter names and values in turn (null is sent as NULL).
        /// Returns the rows of a query, an empty table otherwise.
        /// </summary>
        internal DataTable Query(string sSQL, params object[] aParams)
        {
            using (SqlConnection oConnection = new SqlConnection(CGlobalSettings.GetServerDBConnectString()))
            using (SqlCommand oCommand = new SqlCommand(sSQL, oConnection))
            {
                for (int i = 0; i < aParams.Length; i += 2)
                {
                    oCommand.Parameters.AddWithValue((string)aParams[i], aParams[i + 1] ?? DBNull.Value);
                }
                oConnection.Open();
                DataTable oTable = new DataTable();
                using (SqlDataReader oReader = oCommand.ExecuteReader())
                {
                    oTable.Load(oReader);
                }
                return oTable;
            }
        }

        /// <summary>
        /// Inserts one row: aValues are column names and values in turn.
        /// </summary>
        internal void Insert(string sTable, params object[] aValues)
        {
            string[] aColumns = Enumerable.Range(0, aValues.Length / 2).Select(i => (string)aValues[2 * i]).ToArray();
            Query("INSERT INTO " + sTable + " (" + string.Join(", ", aColumns) + ") VALUES (@" + string.Join(", @", aColumns) + ")",
                aValues.Select((v, i) => i % 2 == 0 ? "@" + v : v).ToArray());
        }

        /// <summary>
        /// Inserts a row built elsewhere (its table gives the column names).
        /// </summary>
        private void Insert(string sTable, DataRow oRow)
        {
            Insert(sTable, oRow.Table.Columns.Cast<DataColumn>().SelectMany(c => new[] { c.ColumnName, oRow[c] }).ToArray());
        }

        /// <summary>
        /// The first row, or an exception when there is none: callers test a record's existence so.
        /// </summary>
        private static DataRow Row(DataTable oTable, object oKey)
        {
            if (oTable.Rows.Count == 0)
            {
                throw new DataException("No record for " + oKey);
            }
            return oTable.Rows[0];
        }

        public object GetRecord(DataType eType, object oKey)
        {
            DataRow oRow;
            switch (eType)
            {
                case DataType.FIRMWARE_KEY:
                    oRow = Row(Query("SELECT FileName, Version, data FROM Firmware WHERE GUID = @GUID", "@GUID", oKey), oKey);
                    CFirmwareData oFirmware = CFirmwareData.Create();
                    oFirmware.FileName = oRow["FileName"].ToString();
                    oFirmware.Version = oRow["Version"].ToString();
                    oFirmware.data = oRow["data"].ToString();
                    return oFirmware;
                case DataType.PANEL_GROUP_KEY:
                    return Row(Query("SELECT * FROM PanelGroup WHERE GroupId = @GroupId", "@GroupId", oKey), oKey);
                case DataType.PIFDATA:
                    return Query("SELECT * FROM Panels WHERE PanelTypeID = @PanelTypeID", "@PanelTypeID", oKey).Rows.Cast<DataRow>().FirstOrDefault();
                case DataType.PanelNotesData:
                    ArrayList aKeys = (ArrayList)oKey;
                    oRow = Row(Query("SELECT * FROM PanelNotes WHERE PanelGUID = @PanelGUID AND NoteTypeID = @NoteTypeID", "@PanelGUID", aKeys[0].ToString(), "@NoteTypeID", aKeys[1]), aKeys[0]);
                    CSystemNotesData oNote = CSystemNotesData.Create();
                    oNote.PanelGUID = oRow["PanelGUID"].ToString();
                    oNote.NoteTypeID = Convert.ToInt32(oRow["NoteTypeID"]);
                    oNote.NoteHeader = oRow["NoteHeader"].ToString();
                    oNote.Memo = oRow["Memo"].ToString();
                    return oNote;
                case DataType.DefaultDat:
                    CDefaultDat oDefault = (CDefaultDat)oKey;
                    DataTable oDefaults = Query("SELECT Data FROM DefaultDat WHERE PanelTypeID = @PanelTypeID", "@PanelTypeID", oDefault.PanelTypeID);
                    if (oDefaults.Rows.Count == 0)
                    {
                        return null;
                    }
                    oDefault.Data = oDefaults.Rows[0]["Data"].ToString();
                    return oDefault;
                case DataType.Areas:
                    oRow = Row(Query("SELECT * FROM Areas WHERE PanelGUID = @PanelGUID", "@PanelGUID", oKey), oKey);
                    CPnlAcctsData oArea = CPnlAcctsData.Create();
                    oArea.PanelGUID = oRow["PanelGUID"].ToString();
                    oArea.AreaNumber = Convert.ToInt32(oRow["AreaNumber"]);
                    oArea.AccountID = oRow["AccountID"].ToString();
                    return oArea;
                case DataType.Accounts:
                    return CAccountData.Load(Row(Query("SELECT * FROM Panel WHERE GUID = @GUID", "@GUID", oKey), oKey));
                case DataType.CellularData:
                    return Query("SELECT * FROM Cellular WHERE PanelGUID = @PanelGUID", "@PanelGUID", oKey);
                case DataType.PanelCloudInfo:
                    return Query("SELECT c.PanelCloudID, m.PanelProductID FROM PanelCloud c LEFT JOIN accountpanelmapping m ON m.AccountGUID = c.AccountGUID WHERE c.AccountGUID = @GUID",
                        "@GUID", oKey).Rows.Cast<DataRow>().FirstOrDefault();
                case DataType.UOMData:
                    oRow = Row(Query("SELECT * FROM UOM WHERE GUID = @GUID", "@GUID", oKey), oKey);
                    CUOMData oUOM = CUOMData.Create();
                    oUOM.GUID = oRow["GUID"].ToString();
                    oUOM.PanelID = Convert.ToInt32(oRow["PanelID"]);
                    oUOM.ActionMask = Convert.ToInt32(oRow["ActionMask"]);
                    oUOM.UOMZoneOffset = Convert.ToInt32(oRow["UOMZoneOffset"]);
                    return oUOM;
                case DataType.GetCellularDataByPnlGUID:
                    return Query("SELECT MEID, PhoneNumber, IPAddress, Port, UseVPN FROM Cellular WHERE PanelGUID = @PanelGUID", "@PanelGUID", oKey);
                case DataType.GetOperatorSecLvlByPnlGUID:
                    // The operator who has the panel open (holds its lock).
                    return Query("SELECT o.SecurityLevel AS AuthorityLevel, o.OperatorGUID AS GUID FROM LockPanel l JOIN Operator o ON o.OperatorGUID = l.OperatorGUID WHERE l.PanelGUID = @PanelGUID",
                        "@PanelGUID", oKey).Rows.Cast<DataRow>().FirstOrDefault();
                case DataType.GetSecurityLevelInformation:
                    return Query("SELECT SettingName, MinLevel FROM SecurityLevelSettings");
                case DataType.GetOperatorAuthLvl:
                    return Row(Query("SELECT SecurityLevel FROM Operator WHERE OperatorGUID = @GUID", "@GUID", oKey), oKey)["SecurityLevel"];
            }
            throw new NotSupportedException("GetRecord " + eType);
        }

        public DataTable GetDataTable(TableType eTable)
        {
            return GetDataTable(eTable, ConditionType.None, null);
        }

        public DataTable GetDataTable(TableType eTable, ConditionType eCondition, object oValue)
        {
            switch (eTable)
            {
                case TableType.FIRMWARE_TABLE:
                    // The files of the group, and of the module groups that belong to it.
                    return Query("SELECT f.GUID, f.FileName, f.Version, f.Description, f.GroupId FROM Firmware f JOIN PanelGroup g ON g.GroupId = f.GroupId WHERE g.GroupId = @GroupId OR g.ParentGroupId = @GroupId",
                        "@GroupId", oValue);
                case TableType.Accounts:
                    return Query("SELECT GUID, Name FROM Panel");
                case TableType.Settings:
                    return Query("SELECT FileID FROM Settings");
                case TableType.Panels:
                    return eCondition == ConditionType.Index
                        ? Query("SELECT * FROM Panels WHERE PanelTypeID = @PanelTypeID", "@PanelTypeID", oValue)
                        : Query("SELECT * FROM Panels");
                case TableType.Panel:
                    return Query("SELECT GUID, paneltype AS PanelTypeID FROM Panel");
                case TableType.Dat:
                    return Query("SELECT Data FROM DAT WHERE GUID = @GUID", "@GUID", oValue);
                case TableType.NAV7:
                    return Query("SELECT * FROM NAV7 WHERE PanelTypeID = @PanelTypeID", "@PanelTypeID", oValue);
                case TableType.PROXY_SETTINGS:
                    return Query("SELECT UseProxy, URL, Port FROM PROXY_SETTINGS");
                case TableType.PROXY_CREDENTIALS:
                    return Query("SELECT UseDefault, [User], Password, Domain FROM PROXY_CREDENTIALS WHERE OperatorGUID = @OperatorGUID", "@OperatorGUID", oValue);
                case TableType.OPERATOR_WEBSERVICE:
                    return Query("SELECT ID, URL FROM OPERATOR_WEBSERVICE");
                case TableType.WEBSERVICEUSER_MASTER:
                    return Query("SELECT ID, WSUserName, WSPassword, WSDealerdID FROM WEBSERVICEUSER_MASTER WHERE OperatorGUID = @OperatorGUID", "@OperatorGUID", oValue);
            }
            throw new NotSupportedException("GetDataTable " + eTable);
        }

        public void InsertRecord(DataType eType, object oRecord)
        {
            switch (eType)
            {
                case DataType.PanelNotesData:
                    CSystemNotesData oNote = (CSystemNotesData)oRecord;
                    Insert("PanelNotes", "PanelGUID", oNote.PanelGUID, "NoteTypeID", oNote.NoteTypeID, "NoteHeader", oNote.NoteHeader, "Memo", oNote.Memo);
                    return;
                case DataType.Accounts:
                    CAccountData oAccount = (CAccountData)oRecord;
                    Insert("Panel", "GUID", oAccount.GUID, "Name", oAccount.Name, "paneltype", (int)oAccount.PanelType, "PanelSource", oAccount.PanelSource,
                        "PifDataFile", oAccount.PifDataFile, "Template", oAccount.Template, "AccountID", oAccount.AccountID);
                    return;
                case DataType.CellularData:
                    Insert("Cellular", (DataRow)oRecord);
                    return;
                case DataType.PanelCloud:
                    Insert("PanelCloud", (DataRow)oRecord);
                    return;
                case DataType.UOMData:
                    CUOMData oUOM = (CUOMData)oRecord;
                    Insert("UOM", "GUID", oUOM.GUID, "PanelID", oUOM.PanelID, "ActionMask", oUOM.ActionMask, "UOMZoneOffset", oUOM.UOMZoneOffset);
                    return;
                case DataType.Areas:
                    CPnlAcctsData oArea = (CPnlAcctsData)oRecord;
                    Insert("Areas", "PanelGUID", oArea.PanelGUID, "AreaNumber", oArea.AreaNumber, "AccountID", oArea.AccountID);
                    return;
                case DataType.WorklistAreaMapping:
                    CAccountData oMapped = (CAccountData)oRecord;
                    Insert("WorklistAreaMapping", "WorkListGUID", oMapped.WorkListGUID, "PanelGUID", oMapped.GUID);
                    return;
                case DataType.DatNEwUp:
                    CDAT oDat = (CDAT)oRecord;
                    Insert("DAT", "GUID", oDat.PanelGUID, "Data", oDat.Data);
                    return;
            }
            throw new NotSupportedException("InsertRecord " + eType);
        }

        public void SetRecord(DataType eType, object oRecord)
        {
            switch (eType)
            {
                case DataType.PanelNotesData:
                    CSystemNotesData oNote = (CSystemNotesData)oRecord;
                    Query("UPDATE PanelNotes SET NoteHeader = @NoteHeader, Memo = @Memo WHERE PanelGUID = @PanelGUID AND NoteTypeID = @NoteTypeID",
                        "@NoteHeader", oNote.NoteHeader, "@Memo", oNote.Memo, "@PanelGUID", oNote.PanelGUID, "@NoteTypeID", oNote.NoteTypeID);
                    return;
                case DataType.Settings:
                    Query("UPDATE Settings SET FileID = @FileID", "@FileID", ((CLottery)oRecord).FileID);
                    return;
            }
            throw new NotSupportedException("SetRecord " + eType);
        }

        public void DeleteRecord(DataType eType, object oKey)
        {
            switch (eType)
            {
                case DataType.PanelNotesData:
                    ArrayList aKeys = (ArrayList)oKey;
                    Query("DELETE FROM PanelNotes WHERE PanelGUID = @PanelGUID AND NoteTypeID = @NoteTypeID", "@PanelGUID", aKeys[0].ToString(), "@NoteTypeID", aKeys[1]);
                    return;
            }
            throw new NotSupportedException("DeleteRecord " + eType);
        }
    }
}
