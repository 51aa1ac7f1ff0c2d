using System;
using System.Data;

namespace BRATEZA.DataStorage
{
    /// <summary>
    /// A panel note (PanelNotes table); type 2 is the account's own note.
    /// </summary>
    public class CSystemNotesData
    {
        public string PanelGUID = "";
        public int NoteTypeID;
        public string NoteHeader = "";
        public string Memo = "";

        public static CSystemNotesData Create()
        {
            return new CSystemNotesData();
        }
    }

    /// <summary>
    /// The file number counter of the Settings table (once the file FILEID.dat).
    /// </summary>
    public class CLottery
    {
        public int FileID;

        public static CLottery Create()
        {
            return new CLottery();
        }

        public void LoadData(DataRow oRow)
        {
            FileID = Convert.ToInt32(oRow["FileID"]);
        }
    }

    /// <summary>
    /// The default DAT image of a panel type (DefaultDat table).
    /// </summary>
    public class CDefaultDat
    {
        public int PanelTypeID;
        public string PIFDataFile = "";
        public string Data = "";

        public static CDefaultDat Create()
        {
            return new CDefaultDat();
        }
    }

    /// <summary>
    /// An account's area (Areas table).
    /// </summary>
    public class CPnlAcctsData
    {
        public string PanelGUID = "";
        public int AreaNumber;
        public string AccountID = "";

        public static CPnlAcctsData Create()
        {
            return new CPnlAcctsData();
        }
    }

    /// <summary>
    /// An account's unit of measurement settings (UOM table).
    /// </summary>
    public class CUOMData
    {
        public string GUID = "";
        public int PanelID;
        public int ActionMask;
        public int UOMZoneOffset;

        public static CUOMData Create()
        {
            return new CUOMData();
        }
    }

    /// <summary>
    /// A DAT image of a panel (DAT table).
    /// </summary>
    public class CDAT
    {
        public string PanelGUID = "";
        public string Data = "";

        public static CDAT Create()
        {
            return new CDAT();
        }
    }

    /// <summary>
    /// One cellular row of a panel (Cellular table), kept as read so it can be written for another panel.
    /// </summary>
    public class CCellularData
    {
        private DataRow m_oRow;

        public void LoadCellularData(DataRow oRow)
        {
            m_oRow = oRow;
        }

        public DataRow GetPanelCellularData(string sPanelGUID)
        {
            DataRow oRow = m_oRow.Table.Clone().NewRow();
            oRow.ItemArray = m_oRow.ItemArray;
            oRow["PanelGUID"] = sPanelGUID;
            return oRow;
        }
    }

    /// <summary>
    /// The cloud registration of an account (PanelCloud table), as text.
    /// </summary>
    public class CAccountPanelMappingData
    {
        public string PanelID = "";
        public string RSCToken = "";
        public string IsRegistered = "";
        public string IsConnected = "";
        public string LicenseExpire = "";
        public string LastStatusDateTime = "";
    }
}
