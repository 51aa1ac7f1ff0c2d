/*
 * Copies an existing panel account into a new backup account in the database and offers a few
 * direct reads and writes on the Panel table. CreateBackupAccount loads the account through
 * GetAccountData. It fills in cellular, cloud and UOM values, clones the account to keep the
 * original GUID, renames it with GetUniquePanelName and points Template at the original. It then
 * hands the account to New. New calls CreateNewAccountData, which gives the account a fresh GUID,
 * copies the template's DAT rows under it and advances the Settings file counter; New then inserts
 * the account, its optional cellular, cloud and UOM rows, its area, its type-specific extras, its
 * worklist mapping and its notes, in that order. Most database work goes through the
 * CDatabaseManager singleton, while UpdatePanelTypeID and GetPanelVersion open their own SQL
 * connection.
 */
using System;
using System.Data;
using System.Collections;
using BRATEZA.DataStorage;
using BRATEZA.DataBaseManager;
using System.Xml.Serialization;
using System.Runtime.InteropServices;
using System.IO;
using BRATEZA.GlobalSettings;
using BRATEZA.Encryption;
using System.Data.SqlClient;
using Microsoft.Win32;
using BRATEZA.DatFileIntegration;
namespace FirmwareUpdate
{
    /// <summary>
    /// Has no fields, so calls share no state except what the database manager singleton and the
    /// database hold.
    /// </summary>
    public class clsCreateAccountBackup
    {
        /// <summary>
        /// Builds a backup name for the Accounts table. A name without "_back" gets "_back"
        /// appended and is not checked against the table. A name that contains it is cut at the
        /// last "_back" and numbered from 1 upward until no row has that name: "Shop_back" becomes
        /// "Shop_back1", or "Shop_back2" if "Shop_back1" already exists.
        /// </summary>
        private string GetUniquePanelName(string pnlName, int count)
        {
            DataTable table = null;
            
                table =
                    CDatabaseManager.GetInstance().GetDataTable(TableType.Accounts);


            string uniqueName = string.Empty;

            if (pnlName.Contains("_back"))
            {
                string nameString = pnlName.Substring(0, pnlName.LastIndexOf("_back"));

                int copyNo = 1;
                bool flag = false;
                while (!flag)
                {
                    string sNameCopyNO = nameString + "_back" + copyNo.ToString();

                    // Apostrophes are doubled so that a name such as O'Neil still forms a valid
                    // Select filter string.
                    DataRow[] dataRowArray = table.Select("Name='" + sNameCopyNO.Replace("'", "''") + "'");
                    if (dataRowArray != null && dataRowArray.Length > 0)
                    {
                        copyNo++;
                    }
                    else
                    {
                        uniqueName = sNameCopyNO;
                        flag = true;
                    }
                }
            }
            else
            {
                uniqueName = pnlName + "_back";
            }
            // A result of 32 or more characters is replaced by a new GUID with its dashes removed
            // (32 hex characters), so the name and its suffix are lost in that case.
            pnlName = uniqueName.Length >= 32 ? Guid.NewGuid().ToString().Replace("-", "") : uniqueName;
            return pnlName;
        }
        
        
        #region Notes methods
                

        /// <summary>
        /// Stores the account's PanelNotes as note type 2, keyed by panel GUID and note type. When
        /// bInsertRecord is false, an existing record is probed first, and a failed probe turns the
        /// write into an insert. A non-empty note is inserted or updated. An empty note always goes
        /// to DeleteRecord, even when an insert was requested, so no empty note row is ever
        /// written.
        /// </summary>
        private void WritePanelNotes(CAccountData oAccountData, bool bInsertRecord)
        {
            CSystemNotesData systemNotesData = null;


            systemNotesData = CSystemNotesData.Create();
            systemNotesData.PanelGUID = oAccountData.GUID;

            systemNotesData.NoteTypeID = 2;
            systemNotesData.NoteHeader = "Panel Note";
            systemNotesData.Memo = oAccountData.PanelNotes;



            if (!bInsertRecord)
            {
                try
                {

                    ArrayList keyValues = new ArrayList();
                    keyValues.Add(oAccountData.GUID.ToString());
                    keyValues.Add(systemNotesData.NoteTypeID);
                    // The returned record is not used; the call only tells whether a record
                    // exists, through the exception it throws when none does.
                    CDatabaseManager.GetInstance().GetRecord(DataType.PanelNotesData, keyValues);

                }
                catch (Exception)
                {
                    bInsertRecord = true;
                }
            }


            if (bInsertRecord && oAccountData.PanelNotes != "")
            {
                CDatabaseManager.GetInstance().InsertRecord(DataType.PanelNotesData, systemNotesData);
            }
            else if (!bInsertRecord && oAccountData.PanelNotes != "")
            {
                CDatabaseManager.GetInstance().SetRecord(DataType.PanelNotesData, systemNotesData);
            }
            else
            {
                ArrayList keyValues = new ArrayList();
                keyValues.Add(oAccountData.GUID);
                keyValues.Add(systemNotesData.NoteTypeID);
                CDatabaseManager.GetInstance().DeleteRecord(DataType.PanelNotesData, keyValues);
            }
        }

        #endregion

        /// <summary>
        /// Create new Account
        /// </summary>
        private void CreateNewAccountData(CAccountData oAccountData)
        {
            // Chooses the account's data file name from the Settings counter and gives the account
            // a new GUID. It copies DAT content under that GUID, taken from the panel type's
            // default DAT when Template is empty and from every DAT row of the template panel
            // otherwise, and then saves the counter plus one. New relies on the GUID set here for
            // all later inserts.
            string databasefolder = CGlobalSettings.GetDataBaseFolder();

            DataTable lottery = CDatabaseManager.GetInstance().GetDataTable(TableType.Settings);
            // Only the first Settings row is read; if the table is empty, Rows[0] throws before
            // anything is written.
            DataRow lotteryDataRow = lottery.Rows[0];

            CLottery emptyLotteryObject = CLottery.Create();
            emptyLotteryObject.LoadData(lotteryDataRow);

            string id = emptyLotteryObject.FileID.ToString();

 

            if (oAccountData.PanelSource == 0 || oAccountData.PanelSource == 2)
            {
                // Sources 0 and 2 get the counter plus one, padded to eight digits: FileID 41
                // gives "00000042.dat". The counter goes through its string form and int.Parse.
                oAccountData.PifDataFile = String.Format("{0,0:00000000}", int.Parse(id) + 1) + ".dat";
            } 
            else if (oAccountData.PanelSource == 1)
            {
                // Source 1 uses the account name itself; any source other than 0, 1 or 2 gets the
                // numbered name with ".xml".
                oAccountData.PifDataFile = oAccountData.Name + ".xml";
            }
            else
            {
                oAccountData.PifDataFile = String.Format("{0,0:00000000}", int.Parse(id) + 1) + ".xml";
            }

            try
            {
                if (oAccountData.Template == "")
                {
                    DataTable dt = CDatabaseManager.GetInstance().GetDataTable(TableType.Panels);
                    // If the panel type has no Panels row, rows[0] throws and the catch below
                    // reports it and passes it on.
                    DataRow[] rows = dt.Select("PanelTypeID = " + oAccountData.PanelType.ToString());
                    String sPIFDataName = rows[0]["PIFDataFile"].ToString();

                    // Getting default DAT data from Database (DEFAULT_PIFDATA.dat)
                    CDefaultDat oDefaultDat = CDefaultDat.Create();
                    oDefaultDat.PanelTypeID = oAccountData.PanelType;
                    oDefaultDat.PIFDataFile = sPIFDataName;
                    // The partly filled object acts as the lookup key and is replaced by the
                    // result; a null result skips the DAT write, but the counter is still
                    // advanced.
                    oDefaultDat = (CDefaultDat)CDatabaseManager.GetInstance().GetRecord(DataType.DefaultDat, oDefaultDat);

                    // The GUID is assigned before the DAT write, so the DAT row and the account
                    // row that New inserts later share it.
                    oAccountData.GUID = CUtility.GetGUID();
                    string sPanelGUID = String.Empty; ;
                    string sPanelData = String.Empty;
                    if (oDefaultDat != null)
                    {
                        //Write DAT file in database For New Panel
                        sPanelGUID = oAccountData.GUID;
                        sPanelData = oDefaultDat.Data;
                        WriteDATFileInDatabase(sPanelGUID, sPanelData);
                    }
                    

                    // Updating CLottery data in database (FILEID.dat)
                    emptyLotteryObject.FileID = emptyLotteryObject.FileID + 1;
                    // The counter is saved only after the DAT write succeeds; if that write
                    // throws, the counter stays as it was and the next call computes the same file
                    // number.
                    CDatabaseManager.GetInstance().SetRecord(DataType.Settings, emptyLotteryObject);
                }
                else
                {
                    // get defined template's panel type
                    DataTable dtPanels = CDatabaseManager.GetInstance().GetDataTable(TableType.Panel, ConditionType.None, null);
                    // Template holds the source panel's GUID; the new account takes that panel's
                    // PanelTypeID, which replaces any type it had.
                    DataRow[] dtRows = dtPanels.Select("GUID = '" + oAccountData.Template.ToString() + "'");
                    oAccountData.PanelType = short.Parse(dtRows[0]["PanelTypeID"].ToString());

                    // Getting parent DAT data from Database (FILEID.dat)
                    string sPanelGUID = dtRows[0]["GUID"].ToString();  // template's GUID

                    // Every DAT row of the template is copied, and each one is inserted as a
                    // separate row under the new panel's GUID.
                    DataTable dtDats = CDatabaseManager.GetInstance().GetDataTable(TableType.Dat, ConditionType.None, sPanelGUID);
                    // generate GUID for new panel
                    oAccountData.GUID = CUtility.GetGUID();

                    string sNewPanelGuid = string.Empty;
                    string sPanelData = string.Empty;
                    if (dtDats != null)
                    {
                        //Write DAT file in database For New Panel
                        foreach (DataRow dr in dtDats.Rows)
                        {
                            sNewPanelGuid = oAccountData.GUID;
                            sPanelData = dr["data"].ToString();
                            WriteDATFileInDatabase(sNewPanelGuid, sPanelData);
                        }
                    }

                    // Updating CLottery data in database (FILEID.dat)
                    emptyLotteryObject.FileID = emptyLotteryObject.FileID + 1;
                    CDatabaseManager.GetInstance().SetRecord(DataType.Settings, emptyLotteryObject);
                }
            }
            catch (Exception oException)
            {
                // Failures are reported and passed on, so New stops before inserting the account
                // when DAT data or the counter update is missing.
                CErrorLog.GetInstance().ShowMessage(oException);
                throw;
            }
        }

        /// <summary>
        /// Creates every database record for a new account and returns its GUID. Only IO exceptions
        /// are caught here: they are shown, and the GUID held at that point is still returned even
        /// though later records were not written. Any other exception, including the one passed on
        /// by CreateNewAccountData, reaches the caller.
        /// </summary>
        private string New(Object oObjectData)
        {
            string sReturn;
            try
            {

                CreateNewAccountData((CAccountData)oObjectData);

                string sNewUUID = ((CAccountData)oObjectData).GUID;
                CAccountData oAccountData = (CAccountData)oObjectData;

                CPnlAcctsData pnlAcctsData = null;

                try
                {
                    // An area record that already exists for the new GUID is reused as it is. When
                    // the lookup throws, a new record for area 1 is built, and default account IDs
                    // are set only when Template is empty, so a backup keeps the AccountID it was
                    // cloned with.
                    pnlAcctsData =
                        (CPnlAcctsData)CDatabaseManager.GetInstance().GetRecord(DataType.Areas, sNewUUID);
                }
                catch (Exception)
                {
                    pnlAcctsData = CPnlAcctsData.Create();
                    // EZPRO AccountID should be 6 digits 000000
                    if (oAccountData.PanelType == 56 ||
                        oAccountData.PanelType == 59)
                    {
                        if (oAccountData.Template == "")
                            oAccountData.AccountID = "000000";
                    }
                    else if (oAccountData.PanelType == 58 ||
                        oAccountData.PanelType == 57)
                    {
                        if (oAccountData.Template == "")
                            oAccountData.AccountID = "";
                    }
                    else if (oAccountData.PanelType == 75 ||
                        oAccountData.PanelType == 74 ||
                        oAccountData.PanelType == 76 ||
                        oAccountData.PanelType == 77 ||  
                        oAccountData.PanelType == 78 ||  
                        oAccountData.PanelType == 72 ||
                        oAccountData.PanelType == 73 ||
                        oAccountData.PanelType == 80 ||
                        oAccountData.PanelType == 79 ||
                        oAccountData.PanelType == 81)
                    {
                        // For these types the default ID is a comma-separated value; the area
                        // record later keeps only the part before the first comma.
                        if (oAccountData.Template == "")
                            oAccountData.AccountID = "0000,,00000000,DB42,141E";
                    }
                    else if (oAccountData.Template == "")
                    {
                        oAccountData.AccountID = "0000";
                    }

                    // The area record takes the account ID as it stands after the defaults above.
                    pnlAcctsData.AccountID = oAccountData.AccountID;
                    pnlAcctsData.AreaNumber = 1;
                }
                // Set in both branches, so a reused area record is also tied to the new panel.
                pnlAcctsData.PanelGUID = oAccountData.GUID;

                // The account row goes in before the rows below that carry its GUID.
                CDatabaseManager.GetInstance().InsertRecord(DataType.Accounts, oObjectData);
                //add Cellulardata into Cellular table

                if (oAccountData.IsCellularSupport)
                {
                    // Cellular rows are written only when the flag is set and the list is not
                    // empty, and each entry becomes one row built for the new GUID.
                    if (oAccountData.CellularData != null && oAccountData.CellularData.Count > 0)
                    {
                        foreach (CCellularData cellData in oAccountData.CellularData)
                        {
                            DataRow dr = cellData.GetPanelCellularData(oAccountData.GUID);
                            CDatabaseManager.GetInstance().InsertRecord(DataType.CellularData, dr);
                        }
                    }

                }
                //supporting Cloud Base Connection
                if (oAccountData.IsCloudBasedSupport)
                {
                   
                    // GetPanelCloudData reads AccountPanelMappingData, so that object has to be
                    // set whenever IsCloudBasedSupport is true.
                    DataRow row = GetPanelCloudData(oAccountData);
                    CDatabaseManager.GetInstance().InsertRecord(DataType.PanelCloud, row);
                }

                // A UOM record is written only when the global UOM setting is on and the type is
                // listed here; its mask and offset come from the lUOM fields that
                // CreateBackupAccount fills before calling New.
                if (CUOMSettings.bShowUOM)
                {
                    if (oAccountData.PanelType == 19 ||
                        oAccountData.PanelType == 59 ||
                        oAccountData.PanelType == 67 ||
                        oAccountData.PanelType == 66 ||
                        oAccountData.PanelType == 68 ||
                        oAccountData.PanelType == 70 ||
                        oAccountData.PanelType == 69 ||
                        oAccountData.PanelType == 71 ||
                        oAccountData.PanelType == 72 ||
                        oAccountData.PanelType == 73 ||
                        oAccountData.PanelType == 74 ||
                        oAccountData.PanelType == 75 ||
                        oAccountData.PanelType == 76 ||
                        oAccountData.PanelType == 77 ||
                        oAccountData.PanelType == 78 ||
                        oAccountData.PanelType == 79 ||
                        oAccountData.PanelType == 80 ||
                        oAccountData.PanelType == 81)
                    {
                        CUOMData oUomData = CUOMData.Create();
                        oUomData.ActionMask = oAccountData.lUOMActionMask;
                        oUomData.GUID = oAccountData.GUID;
                        oUomData.PanelID = oAccountData.PanelType;
                        oUomData.UOMZoneOffset = oAccountData.lUOMZoneOffset;
                        CDatabaseManager.GetInstance().InsertRecord(DataType.UOMData, oUomData);
                    }
                }

                try
                {
                    // "0000,,00000000,DB42,141E" becomes "0000" for the area record, and an ID
                    // without a comma stays as it is. A null AccountID throws here and is ignored
                    // by the empty catch, so the insert below goes ahead with the null.
                    int nIndex = pnlAcctsData.AccountID.IndexOf(",");
                    if (nIndex >= 0)
                    {
                        pnlAcctsData.AccountID = pnlAcctsData.AccountID.Substring(0, nIndex);
                    }
                }
                catch { }
                CDatabaseManager.GetInstance().InsertRecord(DataType.Areas, pnlAcctsData);

                // Types 56 and 59 are checked on their own; the chain below picks at most one
                // further update for the remaining listed types.
                if (oAccountData.PanelType == 56)
                {
                    oAccountData.UpdateEzInfo(oAccountData.GUID);
                }
                if (oAccountData.PanelType == 59)
                {
                    oAccountData.UpdateEzInfo_Net(oAccountData.GUID);
                }
                if (oAccountData.PanelType == 72 ||
                    oAccountData.PanelType == 73)
                {
                    oAccountData.UpdateGV4Step4Info(oAccountData.GUID);
                }
                else if (oAccountData.PanelType == 75 ||
                    oAccountData.PanelType == 74 ||
                    oAccountData.PanelType == 76)
                {
                    // The NAV7 rows for the panel type are passed by reference to the type's
                    // update method.
                    DataTable dt = CDatabaseManager.GetInstance().GetDataTable(TableType.NAV7, ConditionType.None, oAccountData.PanelType);
                    oAccountData.UpdateUS1BInfo(oAccountData.GUID, ref dt);
                }
                else if (oAccountData.PanelType == 80 ||
                 oAccountData.PanelType == 79 ||
                 oAccountData.PanelType == 81)
                {
                    DataTable dt = CDatabaseManager.GetInstance().GetDataTable(TableType.NAV7, ConditionType.None, oAccountData.PanelType);
                    oAccountData.UpdateUS1B_V2Info(oAccountData.GUID, ref dt);
                }
                else if (oAccountData.PanelType == 77 ||
                   oAccountData.PanelType == 78)
                {
                    DataTable dt = CDatabaseManager.GetInstance().GetDataTable(TableType.NAV7, ConditionType.None, oAccountData.PanelType);
                    oAccountData.UpdateUS1AInfo(oAccountData.GUID, ref dt);
                }

                // The mapping row is built from the account object itself; CreateBackupAccount
                // always sets a fresh WorkListGUID, so backups always get a row here.
                if (oAccountData.WorkListGUID != "")
                {
                    CDatabaseManager.GetInstance().InsertRecord(DataType.WorklistAreaMapping, oObjectData);
                }

                // Passing true requests an insert, but an empty note still goes down the delete
                // path in WritePanelNotes.
                WritePanelNotes(oAccountData, true);

                sReturn = oAccountData.GUID;
            }
            catch (DirectoryNotFoundException oException)
            {
                CErrorLog.GetInstance().ShowMessage(oException);
                sReturn = ((CAccountData)oObjectData).GUID;
            }
            catch (FileNotFoundException oException)
            {
                CErrorLog.GetInstance().ShowMessage(oException);
                sReturn = ((CAccountData)oObjectData).GUID;
            }
            catch (IOException oException)
            {
                CErrorLog.GetInstance().ShowMessage(oException);
                sReturn = ((CAccountData)oObjectData).GUID;
            }
            
            return sReturn;
        }
        /// <summary>
        /// Builds a detached row in a throwaway table, with the seven cloud columns filled from the
        /// account's GUID and its AccountPanelMappingData; the row is never added to the table's
        /// Rows.
        /// </summary>
        public DataRow GetPanelCloudData(CAccountData oAccountData)
        {
            DataTable cloudDataTable = new DataTable();
            cloudDataTable.Columns.Add("AccountGUID");
            cloudDataTable.Columns.Add("PanelID");
            cloudDataTable.Columns.Add("RSCToken");
            cloudDataTable.Columns.Add("IsRegistered");
            cloudDataTable.Columns.Add("IsConnected");
            cloudDataTable.Columns.Add("LicenseExpiration");
            cloudDataTable.Columns.Add("LastStatusDateTime");
            DataRow dr = cloudDataTable.NewRow();
            dr["AccountGUID"] = oAccountData.GUID;
            dr["PanelID"] = oAccountData.AccountPanelMappingData.PanelID;
            dr["RSCToken"] = oAccountData.AccountPanelMappingData.RSCToken;
            dr["IsRegistered"] = oAccountData.AccountPanelMappingData.IsRegistered;
            dr["IsConnected"] = oAccountData.AccountPanelMappingData.IsConnected;
            dr["LicenseExpiration"] = oAccountData.AccountPanelMappingData.LicenseExpire;
            dr["LastStatusDateTime"] = oAccountData.AccountPanelMappingData.LastStatusDateTime;
            return dr;
        }

        /// <summary>
        /// Errors go to the caller; in CreateNewAccountData they are reported and passed on.
        /// </summary>
        private void WriteDATFileInDatabase(string GUID, string data)
        {
            // Inserts one DAT row under DataType.DatNEwUp; each call adds a new row, so a template
            // with several DAT rows gives the new panel as many rows.
            try
            {
                CDAT datData = CDAT.Create();
                datData.PanelGUID = GUID;
                datData.Data = data;
                CDatabaseManager.GetInstance().InsertRecord(DataType.DatNEwUp, datData);
            }
            catch (Exception oException)
            {
                throw oException;
            }
        }
        
        //seperate the data retrieve out
        private Object GetAccountData(String oKey)
        {
            // Loads an account with its type-specific extras, cellular rows and cloud IDs. The
            // result is null if the record itself could not be read. A failure after the record
            // was read is passed to the caller.
            Object oReturn = null;
            try
            {
                oReturn = CDatabaseManager.GetInstance().GetRecord(DataType.Accounts, oKey);

                if (((CAccountData)oReturn).PanelType == 56)
                {
                    ((CAccountData)oReturn).GetEzInfo(oKey.ToString());
                }
                if (((CAccountData)oReturn).PanelType == 59)
                {
                    ((CAccountData)oReturn).GetEzInfo_Net(oKey.ToString());
                }

                // The Panels row for the panel type decides whether cellular and cloud data are
                // loaded; a DBNull flag counts as not supported.
                DataTable dtPanel = CDatabaseManager.GetInstance().GetDataTable(TableType.Panels, ConditionType.Index, ((CAccountData)oReturn).PanelType);
                if (dtPanel != null && dtPanel.Rows != null && dtPanel.Rows.Count > 0)
                {
                   
                    if (dtPanel.Rows[0]["IsCellularSupported"] != DBNull.Value && Convert.ToBoolean(dtPanel.Rows[0]["IsCellularSupported"]))
                    {
                        DataTable dtCallData = (DataTable)CDatabaseManager.GetInstance().GetRecord(DataType.CellularData, oKey);
                        //get the panel cellular data from db
                        if (dtCallData != null && dtCallData.Rows != null && dtCallData.Rows.Count > 0)
                        {
                            foreach (DataRow dr in dtCallData.Rows)
                            {
                                // Each stored row is added to the account's existing CellularData
                                // list; nothing is cleared first.
                                CCellularData panelCelInfo = new CCellularData();
                                panelCelInfo.LoadCellularData(dr);
                                ((CAccountData)oReturn).CellularData.Add(panelCelInfo);

                            }
                        }

                    }
                    if (dtPanel.Rows[0]["IsCloudSupported"] != DBNull.Value && Convert.ToBoolean(dtPanel.Rows[0]["IsCloudSupported"]))
                    {
                        //if panel support cloud connection, get the cloud data from db
                       DataRow drPanelCloud = (DataRow)CDatabaseManager.GetInstance().GetRecord(DataType.PanelCloudInfo, oKey);
                       // Cloud ID and product ID are copied only when their columns are not null;
                       // PanelCloudID is parsed from its string form.
                       if (drPanelCloud != null)
                       {
                           if (drPanelCloud["PanelCloudID"] != DBNull.Value)
                               ((CAccountData)oReturn).PanelCloudID = Convert.ToInt32(drPanelCloud["PanelCloudID"].ToString());
                           if (drPanelCloud["PanelProductID"] != DBNull.Value)
                               ((CAccountData)oReturn).PanelProductID = drPanelCloud["PanelProductID"].ToString();
                       }
                    }

                }

                if ((((CAccountData)oReturn).PanelType == 72) ||
                    (((CAccountData)oReturn).PanelType == 73))
                {
                    ((CAccountData)oReturn).GetGV4Step4Info(oKey.ToString());
                }
                else if (((CAccountData)oReturn).PanelType == 75 ||
                    ((CAccountData)oReturn).PanelType == 74 ||
                    ((CAccountData)oReturn).PanelType == 76)
                {
                    ((CAccountData)oReturn).GetUS1BInfo(oKey.ToString());
                }
                else if (((CAccountData)oReturn).PanelType == 80 ||
                    ((CAccountData)oReturn).PanelType == 79 ||
                    ((CAccountData)oReturn).PanelType == 81)
                {
                    ((CAccountData)oReturn).GetUS1B_V2Info(oKey.ToString());
                }
                else if (((CAccountData)oReturn).PanelType == 77 ||
                    ((CAccountData)oReturn).PanelType == 78)
                {
                    ((CAccountData)oReturn).GetUS1AInfo(oKey.ToString());
                }
            }
            catch (Exception)
            {
                if (oReturn != null)
                    throw;
            }
            return oReturn;
        }

        //add the panel cloud data for new panel
        public void AddPanelCloudData(string guid)
        {
            // Inserts a cloud row for the GUID with empty PanelID and token and both flags false;
            // LicenseExpiration and LastStatusDateTime are left unset, so they stay DBNull.
            DataTable cloudDataTable = new DataTable();
            cloudDataTable.Columns.Add("AccountGUID");
            cloudDataTable.Columns.Add("PanelID");
            cloudDataTable.Columns.Add("RSCToken");
            cloudDataTable.Columns.Add("IsRegistered");
            cloudDataTable.Columns.Add("IsConnected");
            cloudDataTable.Columns.Add("LicenseExpiration");
            cloudDataTable.Columns.Add("LastStatusDateTime");
            DataRow dr = cloudDataTable.NewRow();
            dr["AccountGUID"] = guid;
            dr["PanelID"] = String.Empty;
            dr["RSCToken"] = String.Empty;
            dr["IsRegistered"] = false;
           dr["IsConnected"] = false;
            CDatabaseManager.GetInstance().InsertRecord(DataType.PanelCloud, dr);
        }

        //Update PanelTypeID when upgrade firmware
        public bool UpdatePanelTypeID(string guid, int paneltype, int connectiontype, bool remoteaccess)
        {
            // Sets the type, the connection type and the remote-user flag (as 0 or 1) on the Panel
            // row with the given GUID. It returns false on any exception, including a failed
            // connect, and true otherwise, even when no row matched.
            SqlConnection conn = null;
            SqlCommand cmd = null;
            try
            {
                string sqlcmd = @"Update Panel set paneltype=" + paneltype.ToString()
                                             + ", ConnectionType=" + connectiontype.ToString()
                                             + ", is_remote_user_supported="+ Convert.ToInt32(remoteaccess) +
                                               " where GUID=@guid";
                conn = new SqlConnection(CGlobalSettings.GetServerDBConnectString());
                conn.Open();

                cmd = new SqlCommand(sqlcmd, conn);
                // A null guid is sent as an empty string rather than DBNull.
                cmd.Parameters.AddWithValue("@guid", guid ?? string.Empty);
                cmd.ExecuteNonQuery();
            }
            catch (Exception)
            {
                return false;
            }
            finally
            {
                // Both objects are checked for null because the try can fail before either one is
                // created.
                if (conn != null)
                {
                    conn.Close();
                }
                if (cmd != null)
                {
                    cmd.Dispose();
                }
            }

            return true;
        }

        /// <summary>
        /// Reads ROMRevision for the GUID over its own connection. It returns "" when no row
        /// matches, when the column is NULL (Convert.ToString of DBNull gives an empty string) or
        /// when any exception occurs.
        /// </summary>
        public string GetPanelVersion(string guid)
        {
            SqlConnection conn = null;
            SqlCommand cmd = null;
            string version = "";
            try
            {
                string sqlcmd = @"select ROMRevision from  panel where GUID=@guid";
                conn = new SqlConnection(CGlobalSettings.GetServerDBConnectString());
                conn.Open();

                cmd = new SqlCommand(sqlcmd, conn);
                cmd.Parameters.AddWithValue("@guid", guid ?? string.Empty);
                object obj = cmd.ExecuteScalar();
                if (obj != null)
                {
                    version = Convert.ToString(obj);
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                if (conn != null)
                {
                    conn.Close();
                }
                if (cmd != null)
                {
                    cmd.Dispose();
                }
            }

            return version;
        }

        //Create backup account
        public bool CreateBackupAccount(String oKey)
        {
            // Creates a backup copy of the account oKey and returns false if anything throws. It
            // also returns true when the account could not be read, in which case nothing is
            // created. The placeholder object here is replaced by the clone before it is read.
            object backup = new object();

            try 
            {
                Object oBackupPanel = GetAccountData(oKey);
                if (oBackupPanel != null)
                {
                    CAccountData backupdata = (CAccountData)oBackupPanel;
                    // These flags make New write the backup's cellular and cloud rows; the
                    // cellular list and cloud IDs were already loaded by GetAccountData.
                    DataTable dt = CDatabaseManager.GetInstance().GetDataTable(TableType.Panels, ConditionType.Index, backupdata.PanelType);
                    if (dt != null && dt.Rows != null && dt.Rows.Count > 0)
                    {
                        if (dt.Rows[0]["IsCellularSupported"] != DBNull.Value && Convert.ToBoolean(dt.Rows[0]["IsCellularSupported"]))
                        {
                            backupdata.IsCellularSupport = true;
                        }
                        if (dt.Rows[0]["IsCloudSupported"] != DBNull.Value && Convert.ToBoolean(dt.Rows[0]["IsCloudSupported"]))
                        {
                            backupdata.IsCloudBasedSupport = true;
                        }
                    }

                    //Load Unit of measurement data
                    CDatabaseManager objCDatabase = CDatabaseManager.GetInstance();
                    CUOMData objUOM = CUOMData.Create();
                    objUOM.ActionMask = 0;
                    objUOM.GUID = backupdata.GUID;
                    int actionmask; 
                    try
                    {
                        // A stored UOM record supplies the mask and the offset. If the lookup
                        // throws, objUOM is still the object created above, and defaults are taken
                        // from the registry instead.
                        objUOM = (CUOMData)objCDatabase.GetRecord(DataType.UOMData, objUOM.GUID.ToString());
                        actionmask = objUOM.ActionMask;
                    }
                    catch (Exception)
                    {
                       
                        actionmask = 0;
                        // The key is only checked for existence; each value is read through
                        // ReadInUOMRegistry with "0" as the default. Types not listed keep mask 0,
                        // and types 59 and 19 keep the offset of the created CUOMData.
                        RegistryKey oRegistryKeyUOM = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Ixdalin\\RPS\\UOM", false);
                        if (oRegistryKeyUOM != null)
                        {
                            if (backupdata.PanelType == 59)
                            {
                                actionmask = Int32.Parse(CUOMSettings.ReadInUOMRegistry("DefaultpanelsettingsEZ", "0"));
                            }
                            else if (backupdata.PanelType == 19)
                            {
                                actionmask = Int32.Parse(CUOMSettings.ReadInUOMRegistry("Defaultpanelsettings", "0"));
                            }

                            else if (backupdata.PanelType == 69 ||
                                backupdata.PanelType == 70 ||
                                backupdata.PanelType == 71 ||
                                backupdata.PanelType == 72 ||
                                backupdata.PanelType == 73)
                            {
                                objUOM.UOMZoneOffset = Int32.Parse(CUOMSettings.ReadInUOMRegistry("PanelTimeAdjustmentGV4", "0"));
                                actionmask = Int32.Parse(CUOMSettings.ReadInUOMRegistry("DefaultpanelsettingsGV4", "0"));
                            }
                            else if (backupdata.PanelType == 75 ||
                                backupdata.PanelType == 74 ||
                                backupdata.PanelType == 76 ||
                                backupdata.PanelType == 80 ||
                                backupdata.PanelType == 79 ||
                                backupdata.PanelType == 81)
                            {
                                objUOM.UOMZoneOffset = Int32.Parse(CUOMSettings.ReadInUOMRegistry("PanelTimeAdjustmentUS1B", "0"));
                                actionmask = Int32.Parse(CUOMSettings.ReadInUOMRegistry("DefaultpanelsettingsUS1B", "0"));
                            }
                            else if (backupdata.PanelType == 77 ||
                                backupdata.PanelType == 78)
                            {
                                objUOM.UOMZoneOffset = 0;
                                actionmask = Int32.Parse(CUOMSettings.ReadInUOMRegistry("DefaultpanelsettingsUS1A", "0"));
                            }
                              
                        }
                    }
                    backupdata.lUOMActionMask = actionmask;
                    backupdata.lUOMZoneOffset = objUOM.UOMZoneOffset;
                    // The clone keeps the original GUID; backupdata itself gets a new GUID inside
                    // CreateNewAccountData, and Template tells that method which panel's type and
                    // DAT rows to copy.
                    backup=backupdata.Clone();
                     
                     // A new worklist GUID makes New insert a worklist mapping row for the backup.
                     backupdata.WorkListGUID = CUtility.GetGUID();
                     // An account named "Shop" becomes "Shop_back", and one named "Shop_back"
                     // becomes the first free "Shop_backN".
                     backupdata.Name = GetUniquePanelName(backupdata.Name, 0);
                    
                     backupdata.Template = ((CAccountData)backup).GUID;
                     // The returned GUID is not used; IO failures inside New are shown there and
                     // still count as success here.
                     New(backupdata);
                  
               }
                
                
            }
           
            catch (Exception)
            {  
                return false;
            }
            return true;
        }

        
    }
}
