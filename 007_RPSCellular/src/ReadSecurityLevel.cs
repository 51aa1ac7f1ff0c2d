/*
 * Reads the logged-in operator's authority level and GUID for a panel, plus the minimum authority
 * level the database sets for each diagnostics and passcode-masking feature, and keeps them in
 * properties for callers to compare. ReadLoggedUserSecurityLevel does both reads,
 * GetLoogedOperatorGUID only the operator one, and GETLoggedUserAuthorityLevel queries one
 * operator's level directly. The class also converts card numbers between decimal strings and
 * big-endian byte arrays of four or eight bytes.
 */
using System;
using System.Data;
using System.Windows;
using System.Windows.Forms;
using BRATEZA.DataBaseManager;

namespace RPSCellular
{
    public class ReadSecurityLevel
    {
        /// <summary>
        /// These texts must equal the SettingName column exactly, case included, for a row to set a
        /// minimum level.
        /// </summary>
        public const string DiagBasic = "Diagnostics: Basic";
        public const string DiagAreaArming = "Diagnostics: Area Arming";
        public const string DiagAreaDisarming = "Diagnostics: Area Disarming";
        public const string DiagDoor = "Diagnostics: Door";
        public const string MaskUserPasscode = "Mask User Passcodes";
        
        private int m_UserAuthorityLevel;
        private string m_OperatoGUID = string.Empty;

        /// <summary>
        /// Each stays 0 until a matching row is read, so settings absent from the table keep 0.
        /// </summary>
        private int m_DiagnosticBasic;
        private int m_DiagnosticsAreaArming;
        private int m_DiagnosticsAreaDisarming;
        private int m_DiagnosticsDoor;
        private int m_MaskLevel;


        DataTable securityLevelDataTable;


        /// <summary>
        /// This method read basic security infoemation from DB.
        /// </summary>
        public void ReadLoggedUserSecurityLevel(string PanelGUID)
        {
            try
            {
                if (!string.IsNullOrEmpty(PanelGUID))
                {
                    // An empty PanelGUID skips the operator lookup and keeps the previous level
                    // and GUID, but the settings table is still read.
                    DataRow logdUserDataTable = (DataRow)CDatabaseManager.GetInstance().GetRecord(DataType.GetOperatorSecLvlByPnlGUID, PanelGUID);
                    if (logdUserDataTable != null)
                    {
                        m_UserAuthorityLevel = Convert.ToInt32(logdUserDataTable["AuthorityLevel"]);
                        m_OperatoGUID = logdUserDataTable["GUID"].ToString();
                    }
                }
                securityLevelDataTable = (DataTable)CDatabaseManager.GetInstance().GetRecord(DataType.GetSecurityLevelInformation, ""); ;
                // Rows whose SettingName matches no constant are ignored; if a name appears twice,
                // the later row wins.
                foreach (DataRow dr in securityLevelDataTable.Rows)
                {
                    switch (Convert.ToString(dr["SettingName"]))
                    {
                        case DiagBasic:
                            m_DiagnosticBasic = Convert.ToInt32(dr["MinLevel"]);
                            break;
                        case DiagAreaArming:
                            m_DiagnosticsAreaArming = Convert.ToInt32(dr["MinLevel"]);
                            break;
                        case DiagAreaDisarming:
                            m_DiagnosticsAreaDisarming = Convert.ToInt32(dr["MinLevel"]);
                            break;
                        case DiagDoor:
                            m_DiagnosticsDoor = Convert.ToInt32(dr["MinLevel"]);
                            break;
                        case MaskUserPasscode:
                            m_MaskLevel = Convert.ToInt32(dr["MinLevel"]);
                            break;
                    }
                }
            }
            catch (Exception ExcepReadSecLevel)
            {
                // Any failure, such as a null table or a non-numeric MinLevel, is shown to the
                // user instead of being thrown, and fields set before it keep their new values.
                MessageBox.Show("ReadLoggedUserSecurityLevel: " + Convert.ToString(ExcepReadSecLevel.Message));
            }
        }



        /// <summary>
        /// Method to Get the Authority Level for the Logged In User
        /// </summary>
        /// <returns>Integer</returns>
        public int GETLoggedUserAuthorityLevel(string OperatorGUID)
        {
            try
            {

                // Parses the record's text form; a null record, non-numeric text or any database
                // error gives -1.
                return Int32.Parse(CDatabaseManager.GetInstance().GetRecord(DataType.GetOperatorAuthLvl, OperatorGUID).ToString());
            }
            catch (Exception)
            {
                return -1;
            }
        }

        public void GetLoogedOperatorGUID(string PanelGUID)
        {
            try
            {
                if (!string.IsNullOrEmpty(PanelGUID))
                {
                    // Same lookup as the first part of ReadLoggedUserSecurityLevel; errors are
                    // caught and dropped, leaving the fields unchanged.
                    DataRow logdUserDataTable = (DataRow)CDatabaseManager.GetInstance().GetRecord(DataType.GetOperatorSecLvlByPnlGUID, PanelGUID);
                    if (logdUserDataTable != null)
                    {
                        m_UserAuthorityLevel = Convert.ToInt32(logdUserDataTable["AuthorityLevel"]);
                        m_OperatoGUID = logdUserDataTable["GUID"].ToString();
                    }
                }
            }
            catch (Exception GetLoogedOperatorGUID)
            {
                string error = GetLoogedOperatorGUID.Message;
            }
        }

        public int UserAuthorityLevel
        {
            get { return m_UserAuthorityLevel; }
            set { m_UserAuthorityLevel = value; }
        }
        public int DiagnosticsBasic
        {
            get { return m_DiagnosticBasic; }
            set { m_DiagnosticBasic = value; }
        }

        public int DiagnosticsAreaArming
        {
            get { return m_DiagnosticsAreaArming; }
            set { m_DiagnosticsAreaArming = value; }
        }
        public int DiagnosticsAreaDisarming
        {
            get { return m_DiagnosticsAreaDisarming; }
            set { m_DiagnosticsAreaDisarming = value; }
        }
        public int DiagnosticsDoor
        {
            get { return m_DiagnosticsDoor; }
            set { m_DiagnosticsDoor = value; }
        }
        public string OperatorGUID
        {
            get { return m_OperatoGUID; }
            set { m_OperatoGUID = value; }
        } 
        public int MaskLevel
        {
            get { return m_MaskLevel; }
            set { m_MaskLevel = value; }
        }

        public byte[] GetBytesForCardData(string strValue)
        {
            uint iCardValue;
            // Returns null when the text is not an unsigned 32-bit number. The bytes are reversed
            // from BitConverter order, so on a little-endian machine 258 (0x00000102) becomes 00
            // 00 01 02.
            if (UInt32.TryParse(strValue, out iCardValue))
            {
                byte[] b = BitConverter.GetBytes(iCardValue);
                byte[] bytValue = new byte[b.Length];
                bytValue[0] = b[3];
                bytValue[1] = b[2];
                bytValue[2] = b[1];
                bytValue[3] = b[0];
                return bytValue;
            }
            return null;
        }
        public string GetCradDataValue(byte[] bytValue)
        {
            // Reverses GetBytesForCardData. The input needs at least four bytes and only the first
            // four are used, so 00 00 01 02 gives "258".
            byte[] b = new byte[bytValue.Length];
            b[0] = bytValue[3];
            b[1] = bytValue[2];
            b[2] = bytValue[1];
            b[3] = bytValue[0];
            return BitConverter.ToUInt32(b, 0).ToString();
        }


        public byte[] GetBytesForCardDataForUS1A(string strValue, int Len)
        {
            // Len up to 4 gives 4 bytes and larger Len gives 8; unparseable text becomes 0 because
            // TryParse zeroes its output. On a little-endian machine "1" with Len 4 gives 00 00 00
            // 01.
            if (Len <= 4)
            {
                UInt32 iCardValue;
                UInt32.TryParse(strValue, out iCardValue);
                byte[] bytValue = new byte[4];
                bytValue = BitConverter.GetBytes(iCardValue);
                Array.Reverse(bytValue);
                return bytValue;
            }
            else if (Len > 4)
            {
                UInt64 iCardValue;
                UInt64.TryParse(strValue, out iCardValue);
                byte[] bytValue = new byte[8];
                bytValue = BitConverter.GetBytes(iCardValue);
                Array.Reverse(bytValue);
                return bytValue;
            }

            return null;
        }

        public string GetCradDataValueForUS1A(byte[] bytValue)
        {
            byte[] c = new byte[8];
            // Reverses the caller's array in place before copying it into an 8-byte buffer, so the
            // input may hold at most 8 bytes. For 00 00 00 01 the buffer starts 01 00 00 00 and
            // ToUInt32 reads 1.
            Array.Reverse(bytValue);
            bytValue.CopyTo(c, 0);
            if (bytValue.Length <= 4)
            {
                return BitConverter.ToUInt32(c, 0).ToString();
            }
            else if (bytValue.Length > 4)
            {
                return BitConverter.ToUInt64(c, 0).ToString();
            }

            return null;

        }

    }
}
