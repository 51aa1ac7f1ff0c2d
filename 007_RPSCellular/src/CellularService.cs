/*
 * Wraps a Cellular web-service client so callers can send SMS and shoulder taps, look up cellular
 * details by MEID and enumerate, activate, configure, suspend and unsuspend data plans. Each
 * instance creates its client in the parameterless constructor. Connection settings come from a
 * WSStateInfo that is either handed to Create or built from an INI file by the other constructors
 * or by the operator lookup below. SetupCellularService pushes those settings into the client. The
 * operation methods then forward to it and let its exceptions reach the caller.
 */
using System;
using BRATEZA.GlobalSettings;

namespace RPSCellular
{
    /// <summary>
    /// Represents a cellular service to handle the functionalities related
    /// to SMS, Shoulder Tap and Data Plan activation etc.
    /// </summary>
    public class CellularService
    {
        /// <summary>
        /// Connection and proxy settings for the client. They stay null after the parameterless
        /// constructor until Create assigns them, and while null the two Global properties return
        /// their fallback values.
        /// </summary>
        private WSStateInfo wsInfo;
        /// <summary>
        /// Filled only through INIPath, not by the INI constructors; the operator lookup below
        /// reloads settings only when this is non-empty.
        /// </summary>
        private string m_iniPath = string.Empty;
        private string m_operatorGUID = string.Empty;


        /// <summary>
        /// The client every operation forwards to. It exists before any settings are known, so it
        /// stays unconfigured until SetupCellularService runs with a usable URL.
        /// </summary>
        private Cellular m_ws;

        #region --- Property Procedures

        /// <summary>
        /// Both INI constructors run this first through this(), so the client exists before they
        /// call SetupCellularService.
        /// </summary>
        public CellularService()
        {
            m_ws = new Cellular();
        }

        /// <summary>
        /// Get the initialized WSStateInfo instance.
        /// </summary>
        public WSStateInfo WSServiceInfo
        {
            get { return wsInfo; }
        }
        #endregion

        #region --- Private Methods

        /// <summary>
        /// Setup the Service
        /// </summary>
        private void SetupCellularService()
        {
            // Without settings, or with an empty URL, nothing is configured and the client keeps
            // whatever state it had.
            if (wsInfo != null && !string.IsNullOrEmpty(wsInfo.WebServiceURL))
            {
                // First initialize the web service
                m_ws.SetupWebService(wsInfo.WebServiceURL, wsInfo.WSUser, wsInfo.WSPassword, wsInfo.WSPartnerID);
                // Next, initialize the webproxy.
                m_ws.SetupWebProxy(wsInfo.UseProxy, wsInfo.ProxyURL, wsInfo.ProxyPort,
                    wsInfo.UseDefaultCredentials, wsInfo.ProxyUser, wsInfo.ProxyPassword, wsInfo.ProxyDomain);
            }
        }
        #endregion

        #region ---- Static Methods ---
        /// <summary>
        /// Create an instance of cellular Service
        /// </summary>
        /// <param name="_wsInfo">The initialized WSStateInfo Object</param>
        /// <returns>Cellular Service Object</returns>
        public static CellularService Create(WSStateInfo _wsInfo)
        {
            // The settings are assigned after construction and must be in place before
            // SetupCellularService runs; a null argument leaves the client unconfigured.
            CellularService service = new CellularService();
            service.wsInfo = _wsInfo;
            service.SetupCellularService();
            return service;
        }
        #endregion

        #region --- Public Methods

        public CellularService(string iniPath)
            : this()
        {
            wsInfo = new WSStateInfo();
            wsInfo.INIFilePath = iniPath;
            wsInfo.ReadSettingsFromINI();
            SetupCellularService();
        }
        /// <summary>
        /// Like the single-path constructor, but it also loads the panel cellular details for
        /// opGUID before the client is configured.
        /// </summary>
        public CellularService(string iniPath, string opGUID)
            : this()
        {
            wsInfo = new WSStateInfo();
            wsInfo.INIFilePath = iniPath;
            wsInfo.ReadSettingsFromINI();
            wsInfo.ReadPanelCellularDetails(opGUID);
            SetupCellularService();
        }

        public string GlobalIPAddress
        {
            get
            {
                string ipaddress = string.Empty;
                // Returns an empty string when no settings are loaded.
                if (wsInfo != null)
                {
                    ipaddress = wsInfo.GlobalIP;
                }
                return ipaddress;
            }
        }

        public int GlobalPort
        {
            get
            {
                // -1 means no settings are loaded. When settings exist but the text is not an
                // integer, TryParse leaves 0, so "7700" gives 7700 and "abc" gives 0.
                int port = -1;
                if (wsInfo != null)
                {
                    int.TryParse(wsInfo.GlobalPort, out port);
                }
                return port;
            }
        }

        public string OperatorGUID
        {
            get { return m_operatorGUID; }
            set { m_operatorGUID = value; }
        }
        public string INIPath
        {
            get { return m_iniPath; }
            set { m_iniPath = value; }
        }
        /// <summary>
        /// Stores the operator GUID even when no INI path is set. Only with INIPath set does it
        /// replace the settings with fresh INI and panel details and reconfigure the client.
        /// </summary>
        public void GetWylessDetails(string soperatorid)
        {

            m_operatorGUID = soperatorid;

            try
            {
                if (m_iniPath != string.Empty)
                {
                    wsInfo = new WSStateInfo();
                    wsInfo.INIFilePath = m_iniPath;
                    wsInfo.ReadSettingsFromINI();
                    wsInfo.ReadPanelCellularDetails(m_operatorGUID);
                    SetupCellularService();
                }
            }
            catch (Exception exc)
            {
                throw exc;
            }

        }
        /// <summary>
        /// Test the service information.
        /// </summary>
        /// <param name="errorMessage">The error message if any.</param>
        /// <param name="testAuthentication">Indicates whether to verify username, password</param>
        /// <returns>WSConnectionStatus enum value</returns>
        public Cellular.WSConnectionStatus TestService(out string errorMessage, bool testAuthentication)
        {
            errorMessage = string.Empty;
            // The error message and status come from the client's connection test, so a meaningful
            // result needs a configured client.
            Cellular.WSConnectionStatus status = m_ws.TestWebConnection(false, testAuthentication, out errorMessage);
            return status;
        }

        /// <summary>
        /// All three strings go to the client by reference, so it can replace them; the result is
        /// the client's success flag.
        /// </summary>
        public bool GetPanelCellularDetailsFromMEID(ref string MEID, ref string IP, ref string cellPhone)
        {
            return m_ws.GetIPAndCellPhoneFromMEID(ref MEID, ref IP, ref cellPhone);
        }

        public Cellular.RadioTech GetRadioType(ref string ID)
        {
            try
            {
                return m_ws.GetRadioType(ref ID);
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Like the other operation methods below, this forwards to the client; the bare throw
        /// rethrows the same exception with its stack trace.
        /// </summary>
        public void SendSMS(string phoneNumber, string message)
        {
            try
            {
                m_ws.SendSMS(phoneNumber, message);
            }
            catch
            {
                throw;
            }
        }

        /// <summary>
        /// Send Shoulder Tap
        /// </summary>
        /// <param name="phoneNumber">Phone Number of the cellular device</param>
        /// <param name="ipAddress">IPAddress</param>
        /// <param name="port">Port</param>
        public void SendShoulderTap(string phoneNumber, string ipAddress, string port)
        {
            try
            {
                m_ws.SendShoulderTap(phoneNumber, ipAddress, port);
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Also passes the account number and panel type to the client.
        /// </summary>
        public void SendShoulderTapB450(string phoneNumber, string ipAddress, string port, string accNumber, int panelType)
        {
            try
            {
                m_ws.SendShoulderTapB450(phoneNumber, ipAddress, port, accNumber, panelType);
            }
            catch
            {
                throw;
            }
        }
        public CellularDataPlan[] EnumeratePlans()
        {
            try
            {
                return m_ws.EnumeratePlans();
            }
            catch
            {
                throw;
            }
        }
        public CellularDataPlan[] EnumeratePlans(int planID)
        {
            try
            {
                return m_ws.EnumeratePlans(planID);
            }
            catch
            {
                throw;
            }
        }

        public IPSegments[] EnumerateIPSegments()
        {
            try
            {

                return m_ws.EnumerateIPSegments();
            }
            catch
            {
                throw;
            }
        }

        /// <summary>
        /// planID and isSuspended are filled by the client through ref; the returned flag is the
        /// client's own result.
        /// </summary>
        public bool GetCurrentPlanID(string MEID, ref int planID, ref bool isSuspended)
        {
            try
            {

                return m_ws.GetCurrentPlanID(MEID, ref planID, ref isSuspended);
            }
            catch
            {
                throw;
            }
        }
        public bool ConfigurePlan(string MEID, int planID)
        {
            try
            {
                return m_ws.ConfigurePlan(MEID, planID);
            }
            catch
            {
                throw;
            }
        }

        public bool SuspendPlan(string MEID)
        {
            try
            {
                return m_ws.SuspendPlan(MEID);
            }
            catch
            {
                throw;
            }
        }
        public bool UnsuspendPlan(string MEID)
        {
            try
            {
                return m_ws.UnsuspendPlan(MEID);
            }
            catch
            {
                throw;
            }
        }

        public bool IsActivated(string MEID)
        {
            try
            {
                return m_ws.IsActivated(MEID);
            }
            catch
            {
                throw;
            }
        }

        /// <summary>
        /// Returns the client's result for activating the MEID with the given IP segment, plan and
        /// two descriptions.
        /// </summary>
        public bool Activate(string MEID, string IPSegment, string dataPlan, string field1Description, string field2Description)
        {
            try
            {
                return m_ws.Activate(MEID, IPSegment, dataPlan, field1Description, field2Description);
            }
            catch
            {
                throw;
            }
        }

        #endregion 
    }
}
