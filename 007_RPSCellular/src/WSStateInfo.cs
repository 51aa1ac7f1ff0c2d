/*
 * Collects the settings needed to reach a web service, optionally through a proxy, from two
 * sources into private fields that are exposed as properties. ReadPanelCellularDetails pulls the
 * proxy settings, proxy credentials, service URL and service user from database tables obtained
 * through the CDatabaseManager singleton, and decrypts the stored passwords. ReadSettingsFromINI
 * walks every section and key of the INI file at INIFilePath using the kernel32 profile functions,
 * and keeps only the global IP and port, also decrypted. The two readers fill separate fields, so
 * they can be called in either order, but INIFilePath must be set before any INI method is used.
 */
using System;
using System.Collections.Generic;

using System.IO;
using System.Data;
using System.Runtime.InteropServices;
using BRATEZA.DataBaseManager;

namespace RPSCellular
{
    // ****************************************************************************
    //
    // Holds Web service state information, this is used for maintaining real time 
    // communication with the web service.
    //
    // ****************************************************************************
    public class WSStateInfo
    {
        #region "External Property Names"
        //This is used to connect to the external Web Service
        public const string m_sWebServiceURL = "Service_URL";
        public const string m_swebServiceUser = "Service_UserName";
        public const string m_swebServicePassword = "Service_Password";
        public const string m_swebServicePartnerID = "Partner_ID";
        public const string m_suseProxy = "Use_Proxy";
        public const string m_sproxyURL = "Proxy_URL";
        public const string m_sproxyPort = "Proxy_Port";
        public const string m_suseDefaultCredentials = "Use_Default_Credentials";
        public const string m_sproxyUser = "Proxy_UserName";
        public const string m_sproxyPassword = "Proxy_Password";
        public const string m_sproxyDomain = "Proxy_Domain";
        /// <summary>
        /// These are the only two key names that ReadSettingsFromINI looks for, and the values
        /// stored under them are encrypted.
        /// </summary>
        public const string m_sglobalIP = "Global_IP";
        public const string m_sglobalPort = "Global_Port";
        public const string m_sVersion = "Version";
        #endregion

        #region "Private variables"
        private string m_webServiceURL = string.Empty;
        private string m_webServiceUser = string.Empty;
        private string m_webServicePassword = string.Empty;
        private string m_webServicePartnerID = string.Empty;
        private bool m_useProxy = false;
        private string m_proxyURL = string.Empty;
        private string m_proxyPort = string.Empty;
        private bool m_useDefaultCredentials = false;
        private string m_proxyUser = string.Empty;
        private string m_proxyPassword = string.Empty;
        private string m_proxyDomain = string.Empty;
        private string m_globalIP = string.Empty;
        private string m_globalPort = string.Empty;
        /// <summary>
        /// Path used by the instance INI methods; the static helpers take the path as an argument
        /// instead.
        /// </summary>
        private string m_iniFilePath = string.Empty;
        /// <summary>
        /// Decrypts the proxy password, the service password and the two INI values.
        /// </summary>
        private BRATEZA.Encryption.CCrypt m_oEncryption = null;
        #endregion

        #region "Win32 API declaration"
        /// <summary>
        /// Unicode entry points. The helpers pass a .NET string as the output buffer and rely on
        /// the call writing into its characters, which is why each helper first builds a
        /// space-filled string of the buffer size.
        /// </summary>
        [DllImport("KERNEL32.DLL", EntryPoint = "GetPrivateProfileStringW", SetLastError = true, CharSet = CharSet.Unicode, ExactSpelling = true, CallingConvention = CallingConvention.StdCall)]
        private static extern int GetPrivateProfileString(string lpAppName, string lpKeyName, string lpDefault, string lpReturnString, int nSize, string lpFilename);
        [DllImport("KERNEL32.DLL", EntryPoint = "WritePrivateProfileStringW", SetLastError = true, CharSet = CharSet.Unicode, ExactSpelling = true, CallingConvention = CallingConvention.StdCall)]
        private static extern int WritePrivateProfileString(string lpAppName, string lpKeyName, string lpString, string lpFilename);
        # endregion

        #region "Public Properties"
        public WSStateInfo()
        {
            m_oEncryption = new BRATEZA.Encryption.CCrypt();
        }

        public string WebServiceURL
        {
            get
            {
                return m_webServiceURL;
            }
            set
            {
                m_webServiceURL = value;
            }
        }

        public string WSUser
        {
            get
            {
                return m_webServiceUser;
            }
            set
            {
                m_webServiceUser = value;
            }
        }

        public string WSPassword
        {
            get
            {
                return m_webServicePassword;
            }
            set
            {
                m_webServicePassword = value;
            }
        }

        public string WSPartnerID
        {
            get
            {
                return m_webServicePartnerID;
            }
            set
            {
                m_webServicePartnerID = value;
            }
        }

        public bool UseProxy
        {
            get
            {
                return m_useProxy;
            }
            set
            {
                m_useProxy = value;
            }
        }

        public string ProxyURL
        {
            get
            {
                return m_proxyURL;
            }
            set
            {
                m_proxyURL = value;
            }
        }

        public string ProxyPort
        {
            get
            {
                return m_proxyPort;
            }
            set
            {
                m_proxyPort = value;
            }
        }

        public bool UseDefaultCredentials
        {
            get
            {
                return m_useDefaultCredentials;
            }
            set
            {
                m_useDefaultCredentials = value;
            }
        }

        public string ProxyUser
        {
            get
            {
                return m_proxyUser;
            }
            set
            {
                m_proxyUser = value;
            }
        }

        public string ProxyPassword
        {
            get
            {
                return m_proxyPassword;
            }
            set
            {
                m_proxyPassword = value;
            }
        }

        public string ProxyDomain
        {
            get
            {
                return m_proxyDomain;
            }
            set
            {
                m_proxyDomain = value;
            }
        }

        public string GlobalIP
        {
            get
            {
                return m_globalIP;
            }
            set
            {
                m_globalIP = value;
            }
        }

        public string GlobalPort
        {
            get
            {
                return m_globalPort;
            }
            set
            {
                m_globalPort = value;
            }
        }

        public string INIFilePath
        {
            get
            {
                return m_iniFilePath;
            }
            set
            {
                m_iniFilePath = value;
            }
        }
        #endregion

        #region "Methods"
        /// <summary>
        /// Writes value verbatim under section and key. ReadSettingsFromINI decrypts Global_IP and
        /// Global_Port, so callers must pass those two values already encrypted for a later read to
        /// return them.
        /// </summary>
        public void WriteSettingsIntoINI(string section, string key, string value)
        {
            WritePrivateProfileString(section, key, value, m_iniFilePath);
        }

        /// <summary>
        /// Fills the proxy and service fields from four tables in turn. A missing row or a null
        /// column leaves the matching field at its earlier value. Any exception is rethrown, and
        /// the fields set before it keep their new values.
        /// </summary>
        public void ReadPanelCellularDetails(string operatorGuid)
        {
            try
            {
                CDatabaseManager dbManager = CDatabaseManager.GetInstance();
                DataTable proxyTable = dbManager.GetDataTable(TableType.PROXY_SETTINGS);
                DataRow drow;
                if (proxyTable != null && proxyTable.Rows.Count > 0)
                {
                    drow = null;
                    // Only the first row of the proxy settings table is used.
                    drow = proxyTable.Rows[0];
                    if (drow != null)
                    {
                        if (drow["UseProxy"] != System.DBNull.Value)
                            m_useProxy = Convert.ToBoolean(drow["UseProxy"]);

                        if (drow["URL"] != System.DBNull.Value)
                            m_proxyURL = drow["URL"].ToString();

                        // Port is kept only if it converts to a positive integer: "8080" is
                        // stored, "0" leaves the earlier value, and a non-numeric value throws.
                        if (drow["Port"] != System.DBNull.Value && Convert.ToInt32(drow["Port"].ToString()) > 0)
                            m_proxyPort = drow["Port"].ToString();
                    }
                }

                // Credentials are filtered by the operator GUID passed in, and only the first row
                // is used.
                DataTable proxyCredTable = dbManager.GetDataTable(TableType.PROXY_CREDENTIALS, ConditionType.SELECT_USING_OPERATOR_GUID, operatorGuid);
                DataRow drowPCred;
                if (proxyCredTable != null && proxyCredTable.Rows.Count > 0)
                {
                    drowPCred = null;
                    drowPCred = proxyCredTable.Rows[0];
                    if (drowPCred != null)
                    {
                        if (drowPCred["UseDefault"] != System.DBNull.Value)
                            m_useDefaultCredentials = Convert.ToBoolean(drowPCred["UseDefault"]);

                        if (drowPCred["User"] != System.DBNull.Value)
                            m_proxyUser = drowPCred["User"].ToString();

                        // Passwords are stored encrypted and held decrypted in the field.
                        if (drowPCred["Password"] != System.DBNull.Value)
                            m_proxyPassword = m_oEncryption.DecryptString(drowPCred["Password"].ToString());

                        if (drowPCred["Domain"] != System.DBNull.Value)
                            m_proxyDomain = drowPCred["Domain"].ToString();
                    }
                }

                DataTable operatorWSCredTable = dbManager.GetDataTable(TableType.OPERATOR_WEBSERVICE);
                DataRow[] drows;
                if (operatorWSCredTable != null && operatorWSCredTable.Rows.Count > 0)
                {
                    // The filter expression becomes "ID = 1", so only the row with ID 1 supplies
                    // the service URL.
                    drows = operatorWSCredTable.Select("ID = " + Convert.ToInt32(1));
                    if (drows != null && drows.Length > 0 && drows[0]["URL"] != System.DBNull.Value)
                    {
                        m_webServiceURL = drows[0]["URL"].ToString();
                    }
                }

                DataTable wsMasterCredTable = dbManager.GetDataTable(TableType.WEBSERVICEUSER_MASTER, ConditionType.SELECT_USING_OPERATOR_GUID, operatorGuid);
                if (wsMasterCredTable != null && wsMasterCredTable.Rows.Count > 0)
                {
                    // The same "ID = 1" filter picks the service user row among those returned for
                    // this operator.
                    DataRow[] wsdrow = wsMasterCredTable.Select("ID = " + Convert.ToInt32(1));
                    if (wsdrow != null && wsdrow.Length > 0)
                    {
                        if (wsdrow[0]["WSUserName"] != System.DBNull.Value)
                            m_webServiceUser = wsdrow[0]["WSUserName"].ToString();

                        if (wsdrow[0]["WSPassword"] != System.DBNull.Value)
                            m_webServicePassword = m_oEncryption.DecryptString(wsdrow[0]["WSPassword"].ToString());

                        // The partner ID comes from the WSDealerdID column.
                        if (wsdrow[0]["WSDealerdID"] != System.DBNull.Value)
                            m_webServicePartnerID = wsdrow[0]["WSDealerdID"].ToString();
                    }
                }
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Reads every key of every section but stores only Global_IP and Global_Port. If one of
        /// those keys appears in several sections, the last section listed wins, and an empty value
        /// leaves the field unchanged.
        /// </summary>
        public void ReadSettingsFromINI()
        {
            string value = string.Empty;
            List<string> categories = GetCategories(m_iniFilePath);
            List<string> keys;
            foreach (string strCategory in categories)
            {
                keys = GetKeys(m_iniFilePath, strCategory);
                foreach (string strKey in keys)
                {
                    value = GetKeyContent(m_iniFilePath, strCategory, strKey, String.Empty);

                    switch (strKey)
                    {
                        case m_sglobalIP:
                            if (!string.IsNullOrEmpty(value))
                                m_globalIP = m_oEncryption.DecryptString(value);
                            break;
                        case m_sglobalPort:
                            if (!string.IsNullOrEmpty(value))
                                m_globalPort = m_oEncryption.DecryptString(value);
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Lists section names. With a null section, the API writes each name followed by a null
        /// character, then one extra null, and the rest of the buffer keeps its spaces. Splitting
        /// "A\0B\0\0" plus the spaces on '\0' gives A, B, an empty string and the run of spaces;
        /// RemoveRange drops the last two, leaving A and B.
        /// </summary>
        public static List<string> GetCategories(string iniFile) // INI Path
        {
            string strReturn = new string(' ', 65536);
            GetPrivateProfileString(null, null, null, strReturn, 65536, iniFile);
            List<string> result = new List<string>(strReturn.Split(new char[] { '\0' }));
            result.RemoveRange(result.Count - 2, 2);
            return result;
        }

        /// <summary>
        /// Uses the same buffer-and-split scheme for the key names of one section, with a
        /// 32768-character buffer.
        /// </summary>
        public static List<string> GetKeys(string iniFile, string category) /* 設定値の列挙 */
        {
            string strReturn = new string(' ', 32768);
            GetPrivateProfileString(category, null, null, strReturn, 32768, iniFile);
            List<string> result = new List<string>(strReturn.Split(new char[] { '\0' }));
            result.RemoveRange(result.Count - 2, 2);
            return result;
        }

        /// <summary>
        /// Returns the text before the first null, so the trailing null and spaces are cut off. The
        /// API writes defaultValue when the key is absent, and a value can use at most 1023
        /// characters of the 1024-character buffer.
        /// </summary>
        public static string GetKeyContent(string iniFile, string category, string key, string defaultValue)
        {
            string strReturn = new string(' ', 1024);
            GetPrivateProfileString(category, key, defaultValue, strReturn, 1024, iniFile);
            return strReturn.Split(new char[] { '\0' })[0];
        }
        #endregion
    }//end-WSStateInfo
}
