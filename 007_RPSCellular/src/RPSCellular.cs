/*
 * Wraps a cellular management web service and some local helpers behind a COM-exposed class. It
 * covers device activation, suspension, restore and plan change, device lookup, plan and segment
 * listing, SMS text including letter-encoded callback packets, and VPN dialing through rasdial.
 * Device IDs pass through GetRadioType, which normalizes them in place and picks SIM or CDMA. SIM
 * IDs go to single-device calls, while CDMA suspend, restore, plan change and status calls address
 * the device by the phone number found through Query. SetupWebService must run first, since it
 * sets the URL and the settings that EstablishCredentials copies onto the shared proxy before each
 * request.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Runtime.InteropServices;
using System.Net;
using RPSCellular.PorthosWSF2;
using System.Windows.Forms;
using System.Diagnostics;
using System.Net.NetworkInformation;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;

namespace RPSCellular
{
    // This interface holds definitions of all the method
    // and properties that will be exposed to COM clients
    // You must define the InterfaceType as Dual in order
    // to use this code from .NET and C++ and VBs..

    [Guid("DD92D89C-0CCB-4C20-8C15-F11C607150F0")]
    [InterfaceType( ComInterfaceType.InterfaceIsDual)]
    public interface ICellular
    {
        
        /// <summary>
        /// Activate a MEID with its desired network segment
        /// </summary>
        /// <param name="MEID">MEID number</param>
        /// <param name="IPSegmentGUID">IP segment GUID defined in the web service</param>
        /// <returns>true if activation succeed, otherwise throws an exception</returns>
        bool Activate(string MEID, string IPSegment, string planID, string field1Description, string field2Description);

        /// <summary>
        /// Suspends the plan on a MEID
        /// </summary>
        /// <param name="MEID">MEID number</param>
        /// <returns>true if the service is suspended, otherwise throws an exception</returns>
        bool SuspendPlan(string MEID);

        /// <summary>
        /// Unsuspends the plan on a MEID
        /// </summary>
        /// <param name="MEID">MEID number</param>
        /// <returns>true if the service is resumed, otherwise throws an exception</returns>
        bool UnsuspendPlan(string MEID);

        /// <summary>
        /// Configures plan for a MEID
        /// </summary>
        /// <param name="MEID">MEID number</param>
        /// <returns>true if the configuration server succeeds to configure the plan, 
        /// otherwise throws an exception</returns>
        bool ConfigurePlan(string MEID, int planID);

        /// <summary>
        /// Gets IP Address and cell phone number from a MEID
        /// </summary>
        /// <param name="MEID">MEID number</param>
        /// <param name="IP">IP address out</param>
        /// <param name="cellPhone">cell phone number out</param>
        /// <returns></returns>
        bool GetIPAndCellPhoneFromMEID(ref string MEID, ref string IP, ref string cellPhone);

        /// <summary>
        /// Sends a SMS
        /// </summary>
        /// <param name="phoneNumber">phone number</param>
        /// <param name="message">message to send</param>
        void SendSMS(string phoneNumber, string message);

        /// <summary>
        /// Configure web service credentials
        /// </summary>
        /// <param name="webServiceURL">URL</param>
        /// <param name="webServiceUser">User name</param>
        /// <param name="webServicePassword">Password</param>
        /// <param name="webServicePartnerID">Partner ID</param>
        void SetupWebService(string webServiceURL, string webServiceUser, string webServicePassword, string webServicePartnerID);

        /// <summary>
        /// Configure proxy credentials for the web service
        /// </summary>
        /// <param name="useProxy">Use a proxy</param>
        /// <param name="proxyURL">proxy URL</param>
        /// <param name="proxyPort">proxy port</param>
        /// <param name="useDefaultCredentials">use default credentials</param>
        /// <param name="proxyUser">proxy user name</param>
        /// <param name="proxyPassword">proxy password</param>
        /// <param name="proxyDomain">proxy domain</param>
        void SetupWebProxy(bool useProxy, string proxyURL, string proxyPort, bool useDefaultCredentials, string proxyUser, string proxyPassword, string proxyDomain);

        /// <summary>
        /// Send a shoulder tap packet using credentials passed through this class
        /// </summary>
        /// <param name="phoneNumber">phone number</param>
        /// <param name="ip">IP that the RPS server can be reached</param>
        /// <param name="port">port that the RPS sever is listening on</param>
        void SendShoulderTap(string phoneNumber, string ip, string port);
    }
    
    /// <summary>
    /// Cellular class
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(ICellular))]
    [Guid("DD92D89C-0CCB-4C20-8C15-F11C607150F0")]
    public class Cellular : ICellular
    {
        /// <summary>
        /// Result of TestWebConnection. SUCCESS needs both a 200 OK from the plain HTTP probe and a
        /// non-blank version from the service's Authenticate call. A blank version gives the
        /// authentication-failure value, and failures without a specific mapping give ERROR.
        /// </summary>
        public enum WSConnectionStatus
        {
            SUCCESS,
            ERROR,
            NO_PROXY_CREDENTIALS,
            WRONG_URL,
            BAD_PROXY_PORT,
            BAD_PROXY_CREDENTIALS,
            WYLESS_AUTHENTICATION_FAIL
        }

        /// <summary>
        /// Result of ConnectToVPN. The negative values come from local format checks made before
        /// rasdial runs. The other values are produced only when rasdial's exit code equals one of
        /// them exactly, and any other exit code becomes ERROR.
        /// </summary>
        public enum VPNConnectStatus
        {
            INVALID_USERNAME_FORMAT = -3,
            INVALID_PASSWORD_FORMAT = -2,
            ERROR = -1,
            SUCCESS = 0,
            ALREADYCONNECTED = 1,
            INVALID_VPN = 632,
            INVALID_USERPASS = 691,
            NOTALLOWED = 800,

        }

        /// <summary>
        /// Length rules used by GetRadioType and ConvertCDMAMEIDHexToDec. A 14-character hex CDMA
        /// ID becomes 18 decimal digits, and a SIM ID has 19 or 20 characters beginning with
        /// SIM_MEID_MARKER. A 10-character ID is the short SIM form that gets JALBENO_MAGIC_HEADER
        /// prepended.
        /// </summary>
        private const int CDMA_MEIDLEN_HEX = 14;
        private const int CDMA_MEIDLEN_DEC = 18;
        private const string SIM_MEID_MARKER = "89";
        private const int SIM_MEIDLEN_MIN = 19;
        private const int SIM_MEIDLEN_MAX = 20;
        private const int SIM_MEIDLEN_SHORT = 10;
        /// <summary>
        /// This header is 10 characters long and begins with SIM_MEID_MARKER, so prepending it to a
        /// 10-character ID yields a 20-character ID that passes the SIM check.
        /// </summary>
        private const string JALBENO_MAGIC_HEADER = "8901310690";

        /// <summary>
        /// Kind of device ID. SIM selects the single SIM service calls and CDMA the one-element
        /// bulk CDMA calls. SIM is the first member, so an unset RadioTech field reads as SIM; one
        /// example is CellularDataPlan.PlanType when the plan name has no PlanType element.
        /// </summary>
        public enum RadioTech
        {
            SIM,
            CDMA,
            UNKNOWN
        }

        /// <summary>
        /// One service proxy is shared by every call on this instance. SetupWebService sets its
        /// Url, and EstablishCredentials replaces its credential before each request.
        /// </summary>
        PorthosWSF2.PorthosWSF2 m_porthosWSF2;

        /// <summary>
        /// Stored by SetupWebService. They are read by EstablishCredentials on each service call,
        /// by TestWebConnection as the probe URL, and by EnumeratePlans to build the company
        /// filter.
        /// </summary>
        string m_webServiceURL;
        string m_webServiceUser;
        string m_webServicePassword;
        string m_webServicePartnerID;


        /// <summary>
        /// Copies of the last settings passed to SetupWebProxy with useProxy true; the WebProxy is
        /// built from them immediately in that call.
        /// </summary>
        string m_proxyURL;
        string m_proxyPort;
        bool m_useDefaultCredentials = false;
        string m_proxyUser;
        string m_proxyPassword;
        string m_proxyDomain;

        /// <summary>
        /// Creates the service proxy once. Its URL is only set by SetupWebService, so that call has
        /// to come before any service request.
        /// </summary>
        public Cellular()
        {
            m_porthosWSF2 = new PorthosWSF2.PorthosWSF2();
        }

        /// <summary>
        /// Points the proxy at the URL immediately. The user, password and partner ID take effect
        /// only when EstablishCredentials runs at the start of the next service call.
        /// </summary>
        public void SetupWebService(string webServiceURL, string webServiceUser, string webServicePassword, string webServicePartnerID)
        {
            m_webServiceURL = webServiceURL;
            m_webServiceUser = webServiceUser;
            m_webServicePassword = webServicePassword;
            m_webServicePartnerID = webServicePartnerID;

            m_porthosWSF2.Url = m_webServiceURL;
        }

		/// <summary>
		/// Probes the service in two stages: a plain HTTP GET of the stored URL, then, only after a
		/// 200 OK, an Authenticate call with fresh credentials. With throwExceptions false the
		/// status is returned and errorMessage holds the reason. With it true, a failure caught
		/// here is rethrown wrapped, with the URL in the message.
		/// </summary>
		public WSConnectionStatus TestWebConnection( bool throwExceptions, bool testAuthentication, out string errorMessage )
        {
            string url = "";
	    	WSConnectionStatus ret = WSConnectionStatus.ERROR;
	    	errorMessage = string.Empty;
	    	
            url = m_webServiceURL;

            try
            {
                HttpWebRequest req = WebRequest.Create(url) as HttpWebRequest;
                // Timeout is in milliseconds, so 30 * 1000 gives the probe 30 seconds.
                req.Timeout = 30 * 1000;
                using (HttpWebResponse rsp = req.GetResponse() as HttpWebResponse)
                {
                    if (rsp.StatusCode == HttpStatusCode.OK)
                    {
                        // The probe GET carries no service credentials. They are attached here so
                        // that Authenticate is sent with the current user, password and partner
                        // ID.
                        EstablishCredentials();

                        string version = m_porthosWSF2.Authenticate();
		    				        
                        // A null, empty or whitespace-only version is read as rejected credentials
                        // rather than as a connection failure.
                        if ( string.IsNullOrWhiteSpace( version ) )
                        {
                            ret = WSConnectionStatus.WYLESS_AUTHENTICATION_FAIL;
                        }
                        else
                        {
                            ret = WSConnectionStatus.SUCCESS;
                        }
                    }
                    else
                    {
                        // Thrown inside the try, so the general catch below turns it into ERROR
                        // and, when asked, rethrows it wrapped.
                        throw new Exception("Error locating web service");
                    }
                }
            }
            catch (WebException e )
            {
                // Maps the transport failure to the nearest status. UnknownError and any status
                // not listed keep the initial ERROR.
                switch (e.Status)
                {
                    case WebExceptionStatus.ConnectFailure:
                        ret = WSConnectionStatus.BAD_PROXY_PORT;
                        break;
                    case WebExceptionStatus.ConnectionClosed:
                        ret = WSConnectionStatus.WRONG_URL;
                        break;
                    case WebExceptionStatus.NameResolutionFailure:
                        ret = WSConnectionStatus.WRONG_URL;
                        break;
                    case WebExceptionStatus.ProtocolError:
                        ret = WSConnectionStatus.NO_PROXY_CREDENTIALS;
                        break;
                    case WebExceptionStatus.UnknownError:
                    default:
                        break;
                }

                // The full exception text goes to the trace log and into any rethrown exception,
                // while the errorMessage returned to the caller is cut back to e.Message below.
                errorMessage = string.Format("Error testing connection to web service at \"{0}\":\r\n{1}", url, e.ToString());
                Trace.TraceError(errorMessage);
                if (throwExceptions)
                {
                    throw new Exception(errorMessage, e);
                }
		    	// Reached only when throwExceptions is false; the caller gets the short message,
		    	// not the full exception text.
		    	errorMessage = e.Message;
	    	}
            catch (Exception e)
            {
                // Unlike the WebException branch, errorMessage here keeps the full exception text
                // when returned.
                errorMessage = string.Format("Error testing connection to web service at \"{0}\":\r\n{1}", url, e.ToString());
                Trace.TraceError(errorMessage);
                ret =  WSConnectionStatus.ERROR;
                if (throwExceptions)
                {
                    throw new Exception(errorMessage, e);
                }
            }
            	    	
	    	return ret;
        }

        // This method is called to establish credentials
        // it is used by all methods that need to access the webservice
        public void EstablishCredentials()
        {
            // The partner ID stays 0 when the stored text is null, empty or not a valid long, e.g.
            // "abc", because TryParse leaves 0 on failure.
            long id = 0;

            if (String.IsNullOrEmpty(m_webServicePartnerID) == false)
            {
                long.TryParse(m_webServicePartnerID, out id);
            }

            // Setup credentials
            Credential credential = new Credential();
            credential.Login = m_webServiceUser;
            credential.Password = m_webServicePassword;
            credential.PartnerId = id;

            // A new credential object is built on every call and replaces the proxy's current one.
            // As a result, the next request carries whatever was last passed to SetupWebService.
            m_porthosWSF2.CredentialValue = credential;
        }

        /// <summary>
        /// WebRequest.DefaultWebProxy is process-wide, so this affects every web request in the
        /// application, not only this class. Because the old default is cleared first, a call with
        /// useProxy false leaves no default proxy at all.
        /// </summary>
        public void SetupWebProxy(bool useProxy, string proxyURL, string proxyPort, bool useDefaultCredentials, string proxyUser, string proxyPassword, string proxyDomain)
        {
            // make sure to reset one we've been called.
            if (WebRequest.DefaultWebProxy != null)
            {
                WebRequest.DefaultWebProxy.Credentials = null;
                WebRequest.DefaultWebProxy = null;
            }

            if (useProxy)
            {
                m_proxyURL = proxyURL;
                m_proxyPort = proxyPort;
                m_useDefaultCredentials = useDefaultCredentials;
                m_proxyUser = proxyUser;
                m_proxyPassword = proxyPassword;
                m_proxyDomain = proxyDomain;

                int port = 0;
                // A port string that is not a number, e.g. "80a", leaves port 0 for the WebProxy.
                int.TryParse(m_proxyPort, out port);
                WebProxy proxy = new WebProxy(m_proxyURL, port);

                // Uses either the current Windows logon credentials or the explicit user, password
                // and domain, never both.
                if (m_useDefaultCredentials)
                {
                    proxy.UseDefaultCredentials = true;
                }
                else
                {
                    proxy.Credentials = new NetworkCredential(m_proxyUser, m_proxyPassword, m_proxyDomain);
                }
                WebRequest.DefaultWebProxy = proxy;
            }
        }

        /// <summary>
        /// Sends one text message under a fresh transaction ID. The service's reply is not
        /// inspected, so only an exception signals failure.
        /// </summary>
        public void SendSMS(string phoneNumber, string message)
        {
            EstablishCredentials();
            SendSMSType smsType = new SendSMSType();

            smsType.TextMessage = message;
            smsType.MSISDN = phoneNumber;
            smsType.TransactionId = GetTransactionID();

            m_porthosWSF2.SingleSendSMS(smsType);
        }

        // return true if succeed
        public bool Activate(string MEID, string IPSegment, string planID, string field1Description, string field2Description)
        {
            // Any result text other than the accepted ones returns false, and exceptions from the
            // service reach the caller.
            bool status = false;

            EstablishCredentials();

            // Normalizes MEID in place before use. A 10-character SIM ID is sent as 20 characters
            // with the header prepended, and a 14-character hex CDMA ID is sent as 18 decimal
            // digits.
            if (GetRadioType(ref MEID) == RadioTech.CDMA)
            {
                BulkActivateCDMAInputType[] bulkActivateCDMAInputs = new BulkActivateCDMAInputType[1];

                BulkActivateCDMAInputType bulkActivateCDMAInput = new BulkActivateCDMAInputType();
                bulkActivateCDMAInput.IMEI = MEID;
                bulkActivateCDMAInput.PricePlanId = planID;
                // The bulk CDMA input carries the normalized MEID both as IMEI and as NetworkID.
                // The two description arguments fill AccountNumber and UserName in both branches.
                bulkActivateCDMAInput.NetworkID = MEID;
                bulkActivateCDMAInput.Network = NetworkType.CDMA;
                bulkActivateCDMAInput.SegmentIP = IPSegment;
                bulkActivateCDMAInput.AccountNumber = field1Description;
                bulkActivateCDMAInput.UserName = field2Description;
                bulkActivateCDMAInputs[0] = bulkActivateCDMAInput;

                string transactionID = GetTransactionID();

                // A one-element array is sent because CDMA activation only exists as a bulk call
                // here.
                BulkResponseType ret = m_porthosWSF2.BulkActivateCDMA(bulkActivateCDMAInputs, transactionID, null);

                // The bulk call may still be running when it returns, so "In-Progress" counts like
                // "Success", but only when a batch ID came back.
                if ((ret != null) &&
                    (ret.BatchId != null))
                {
                    if (ret.Result.Equals("Success") ||
                        ret.Result.Equals("In-Progress"))
                    {
                        status = true;
                    }
                }
            }
            else
            {
                ActivateInputType activateInputType = new ActivateInputType();
                activateInputType.SIMNo = MEID;
                activateInputType.PricePlanId = planID;
                activateInputType.SegmentIP = IPSegment;
                activateInputType.TransactionId = GetTransactionID();
                activateInputType.AccountNumber = field1Description;
                activateInputType.UserName = field2Description;

                ResponseType ret = m_porthosWSF2.SingleActivateSIM(activateInputType);

                // For SIM only the exact, case-sensitive "Success" counts.
                if (ret.Result.Equals("Success"))
                {
                    status = true;
                }
            }

            return status;
        }

        /// <summary>
        /// Changes a device's price plan. Plan ID 0 is refused with false before any service
        /// request, although credentials are still set.
        /// </summary>
        public bool ConfigurePlan(string MEID, int planID)
        {
            bool status = false;

            EstablishCredentials();

            if (planID == 0)
            {
                status = false;
            }
            else
            {
                PlanInputType planInputType = new PlanInputType();

                if (GetRadioType(ref MEID) == RadioTech.CDMA)
                {
                    string IP = "";
                    string cellPhone = "";
                    // MEID is already normalized, and GetRadioType leaves an 18-digit or
                    // SIM-length ID unchanged, so the lookup searches the same ID. If nothing is
                    // found, cellPhone stays empty and the request goes out with an empty
                    // Connection.
                    GetIPAndCellPhoneFromMEID(ref MEID, ref IP, ref cellPhone);

                    BulkChangePlanDeviceInputType[] bulkChangePlanDeviceInputs = new BulkChangePlanDeviceInputType[1];

                    BulkChangePlanDeviceInputType bulkChangePlanDeviceInput = new BulkChangePlanDeviceInputType();
                    bulkChangePlanDeviceInput.PricePlanId = planID.ToString();
                    bulkChangePlanDeviceInput.Connection = cellPhone;
                    bulkChangePlanDeviceInput.Network = NetworkType.CDMA;
                    bulkChangePlanDeviceInputs[0] = bulkChangePlanDeviceInput;

                    BulkResponseType ret = m_porthosWSF2.BulkChangePlanCDMA(bulkChangePlanDeviceInputs, GetTransactionID(), null);


                    // Both spellings of the in-progress result are accepted; no batch ID check is
                    // made here.
                    if (ret.Result.Equals("In-Progress") || ret.Result.Equals("InProgress"))
                    {
                        status = true;
                    }
                }
                else
                {
                    // SIM plans are changed by SIM number directly, with no lookup.
                    planInputType.SIMNo = MEID;
                    planInputType.PricePlanId = planID.ToString();
                    planInputType.TransactionId = GetTransactionID();

                    PlanResponseType ret = m_porthosWSF2.SingleChangePlan(planInputType);

                    if (ret.Result.Equals("Success"))
                    {
                        status = true;
                    }
                }
            }

            return status;
        }

        // return true if succeed
        public bool SuspendPlan(string MEID)
        {
            // Suspends service. A CDMA device is found by phone number and suspended with a
            // one-element bulk call that accepts an in-progress result. A SIM device is suspended
            // by SIM number with a single call that has to return "Success".
            bool status = false;

            EstablishCredentials();

            PlanInputType planInputType = new PlanInputType();
            SuspendInputType suspendInputType = new SuspendInputType();

            if (GetRadioType(ref MEID) == RadioTech.CDMA)
            {
                BulkSuspendDeviceInputType[] bulkSuspendDeviceInputs = new BulkSuspendDeviceInputType[1];

                BulkSuspendDeviceInputType bulkSuspendDeviceInput = new BulkSuspendDeviceInputType();

                string IP = "";
                string cellPhone = "";
                GetIPAndCellPhoneFromMEID(ref MEID, ref IP, ref cellPhone);

                bulkSuspendDeviceInput.Connection = cellPhone;
                bulkSuspendDeviceInput.Network = NetworkType.CDMA;
                bulkSuspendDeviceInputs[0] = bulkSuspendDeviceInput;

                // The bulk request identifies the device only by the looked-up phone number and
                // the CDMA network type.
                BulkResponseType ret = m_porthosWSF2.BulkSuspendCDMA(bulkSuspendDeviceInputs, GetTransactionID(), null);

                if (ret.Result.Equals("In-Progress") || ret.Result.Equals("InProgress"))
                {
                    status = true;
                }
            }
            else
            {
                suspendInputType.SIMNo = MEID;
                suspendInputType.TransactionId = GetTransactionID();

                ResponseType ret = m_porthosWSF2.SingleSuspendSIM(suspendInputType);

                if (ret.Result.Equals("Success"))
                {
                    status = true;
                }
            }

            return status;
        }

        // return true if succeed
        public bool UnsuspendPlan(string MEID)
        {
            // Restores a suspended device the same way SuspendPlan suspends it, with the same
            // accepted result strings for each radio type.
            bool status = false;

            EstablishCredentials();
            PlanInputType planInputType = new PlanInputType();
            SuspendInputType suspendInputType = new SuspendInputType();

            if (GetRadioType(ref MEID) == RadioTech.CDMA)
            {
                BulkDeviceInputType[] bulkDeviceInputs = new BulkDeviceInputType[1];
                BulkDeviceInputType bulkDeviceInput = new BulkDeviceInputType();

                string IP = "";
                string cellPhone = "";
                GetIPAndCellPhoneFromMEID(ref MEID, ref IP, ref cellPhone);
                bulkDeviceInput.Connection = cellPhone;
                // Unlike the suspend request, the restore request also sends the normalized MEID
                // as NetworkID alongside the phone number.
                bulkDeviceInput.NetworkID = MEID;
                bulkDeviceInput.Network = NetworkType.CDMA;
                bulkDeviceInputs[0] = bulkDeviceInput;

                string transactionID = GetTransactionID();

                BulkResponseType ret = m_porthosWSF2.BulkRestoreCDMA(bulkDeviceInputs, transactionID, null);

                if (ret.Result.Equals("In-Progress") || ret.Result.Equals("InProgress"))
                {
                    status = true;
                }
            }
            else
            {
                InputType inputType = new InputType();

                inputType.SIMNo = MEID;
                inputType.TransactionId = GetTransactionID();

                // The SIM restore uses the plain input type, since only the SIM number and
                // transaction ID are needed.
                ResponseType ret = m_porthosWSF2.SingleRestoreSIM(inputType);

                if (ret.Result.Equals("Success"))
                {
                    status = true;
                }
            }

            return status;
        }

        /// <summary>
        /// Asks the service for the device's status. A CDMA device is asked about by the phone
        /// number found through a lookup, and a SIM device by its SIM number.
        /// </summary>
        public bool IsActivated(string MEID)
        {
            // Only a status of exactly "Active" returns true.
            bool status = false;

            EstablishCredentials();

            if (GetRadioType(ref MEID) == RadioTech.CDMA)
            {
                DeviceInputType inputType = new DeviceInputType();

                string IP = "";
                string cellPhone = "";
                GetIPAndCellPhoneFromMEID(ref MEID, ref IP, ref cellPhone);

                inputType.Connection = cellPhone;
                inputType.TransactionId = GetTransactionID();
                inputType.Network = NetworkType.CDMA;

                DeviceResponseType ret = m_porthosWSF2.SingleCDMAInquiry(inputType);

                if (ret.Result.Equals("Failed"))
                {
                    Trace.Assert(true, "SingleCDMAInquiry failed");
                }

                // The decision rests on the reply's Status field, not its Result.
                if ((ret != null) && (ret.Status.Equals("Active")))
                {
                    status = true;
                }
            }
            else
            {
                InputType inputType = new InputType();

                inputType.SIMNo = MEID;
                inputType.TransactionId = GetTransactionID();

                ResponseType ret = m_porthosWSF2.SingleSIMInquiry(inputType);

                if ((ret != null) && (ret.Status.Equals("Active")))
                {
                    status = true;
                }
            }

            return status;
        }

        /// <summary>
        /// Builds the ID from a fixed prefix and DateTime.Now.Ticks, the count of 100-nanosecond
        /// intervals, so later calls give larger numbers. Each service request takes a new one.
        /// </summary>
        string GetTransactionID()
        {
            return "IXDALIN" + System.DateTime.Now.Ticks.ToString();
        }

        // return true if succeed
        public bool GetIPAndCellPhoneFromMEID(ref string MEID, ref string IP, ref string cellPhone)
        {
            // Returns true whenever a device record exists, even one with no IP or phone. Empty
            // fields leave the caller's IP and cellPhone as passed in; the callers shown pass
            // empty strings. The caller's MEID is not changed, since Query normalizes its own
            // copy.
            bool status = false;

            EstablishCredentials();

            CellConnection cellConnection = Query(MEID);

            if (cellConnection != null)
            {
                status = true;
                if (String.IsNullOrEmpty(cellConnection.IP) == false)
                {
                    IP = cellConnection.IP;
                }
                if (String.IsNullOrEmpty(cellConnection.PhoneNumber) == false)
                {
                    cellPhone = cellConnection.PhoneNumber;
                }
            }

            return status;
        }

        /// <summary>
        /// Searches mobile connections by the normalized ID and keeps only the first record.
        /// Returns null when the search finds nothing.
        /// </summary>
        CellConnection Query(string ID)
        {
            CellConnection result = null;

            string modifiedID = ID;

            GetRadioType(ref modifiedID);


            // Single quotes are doubled so the ID stays one quoted literal in the filter. For
            // example, ab'c becomes SIMID = 'ab''c'.
            string sqlid = "SIMID = '" + modifiedID.Replace("'", "''") + "'";


            SearchResult ret = m_porthosWSF2.Search(sqlid, SearchTableName.MobileConnections, GetTransactionID());

            if ((ret != null) &&
                (ret.records != null) &&
                (ret.records.Length > 0))
            {
                result = new CellConnection();

                // The untyped records are copied into a MobileConnection array so their fields can
                // be read; only element 0 is used.
                MobileConnection[] mc = new MobileConnection[ret.records.Length];
                ret.records.CopyTo(mc, 0);

                result.IP = mc[0].IP;
                // The ID is stored in its normalized form, e.g. 18 decimal digits for a
                // 14-character hex ID.
                result.MEID = modifiedID;
                result.PhoneNumber = mc[0].Phone;

            }

            return result;
        }

        /// <summary>
        /// Determines the device's current plan
        /// </summary>
        /// <param name="ID">Device Identifier</param>
        /// <param name="planID">Device's current plan</param>
        /// <param name="isSuspended">Device suspended</param>
        /// <returns>True, if plan could determined; False, otherwise</returns>
        public bool GetCurrentPlanID(string ID, ref int planID, ref bool isSuspended)
        {
            // Reads the plan ID and the suspension flag from the first matching connection record.
            // planID is reset to 0 before the search, so a false result leaves 0 there, while
            // isSuspended keeps the caller's value.
            bool result = false;

            string modifiedID = ID;

            GetRadioType(ref modifiedID);

            planID = 0;

            EstablishCredentials();

            MobileConnection mc = null;

            // Query the device
            string search = string.Format("SIMID = '{0}'", modifiedID.Replace("'", "''"));
            // Uses the same filter as Query but reads the record directly, because CellConnection
            // has no plan or activation fields.
            SearchResult searchResult = m_porthosWSF2.Search(search, SearchTableName.MobileConnections, GetTransactionID());
            if ((searchResult != null) &&
                (searchResult.records != null) &&
                (searchResult.records.Length > 0))
            {
                mc = (MobileConnection)searchResult.records[0];

                if (mc != null)
                {
                    // Get price plan info
                    planID = mc.PlanID;
                    // A record whose ActivationStatus is false is reported as suspended, and true
                    // as not suspended.
                    isSuspended = mc.ActivationStatus == false ? true : false;
                    result = true;
                }
            }

            return result;
        }

        /// <summary>
        /// Narrows the full plan list to a family around one plan. -1 returns the full list. If a
        /// plan with that ID exists, the result holds each plan whose name starts with the same
        /// first word and that has the same PlanType. Otherwise it returns the full list plus a "No
        /// Plan Selected" entry whose PlanID is the default "0".
        /// </summary>
        public CellularDataPlan[] EnumeratePlans(int planID)
        {
            CellularDataPlan[] servicePlans = null;

            CellularDataPlan[] servicePlansAll = EnumeratePlans();

            CellularDataPlan selectedServicePlan = null;

            int plansCount = 0;

            bool planFound = false;

            string firstName = "";

            if (planID == -1)
            {
                // Null, here and for any other planID, when the service returned no plans.
                servicePlans = servicePlansAll;
            }
            else if (servicePlansAll != null)
            {
                foreach (CellularDataPlan plan in servicePlansAll)
                {
                    int planIDint;
                    // A PlanID that is not numeric parses to 0 and so matches a requested planID
                    // of 0.
                    int.TryParse(plan.PlanID, out planIDint);
                    if (planID == planIDint)
                    {
                        planFound = true;
                        // The first word is the text before the first space. For example, take
                        // plans "Basic 1GB" (SIM), "Basic 5GB" (SIM), "Basic 2GB" (CDMA) and "Pro
                        // 10GB" (SIM); asking for "Basic 1GB" gives "Basic" and the two SIM Basic
                        // plans. A name without a space leaves firstName empty, and every name
                        // starts with "", so all plans of the same type match.
                        int indexOf = plan.Name.IndexOf(' ');
                        if (indexOf != -1)
                        {
                            firstName = plan.Name.Substring(0, indexOf);
                        }

                        selectedServicePlan = plan;
                        break;
                    }
                }

                if ((planFound == true) && (selectedServicePlan != null) && (firstName != null))
                {
                    foreach (CellularDataPlan plan in servicePlansAll)
                    {
                        if (plan.Name.StartsWith(firstName) &&
                            (plan.PlanType == selectedServicePlan.PlanType))
                        {
                            ++plansCount;
                        }
                    }

                    // The selected plan matches its own prefix and type, so the count is at least
                    // one whenever a plan was found.
                    if (plansCount > 0)
                    {
                        // Counting in a first pass lets the array be allocated at its exact size.
                        // The second pass then fills it in the order of the full list.
                        servicePlans = new CellularDataPlan[plansCount];

                        int index = 0;
                        foreach (CellularDataPlan plan in servicePlansAll)
                        {
                            if (plan.Name.StartsWith(firstName) && (plan.PlanType == selectedServicePlan.PlanType))
                            {
                                servicePlans[index] = plan;
                                ++index;
                            }
                        }
                    }
                }
                else
                {
                    // No match: the full list plus one slot for the placeholder, e.g. 4 plans give
                    // a 5-element array with the placeholder last.
                    servicePlans = new CellularDataPlan[servicePlansAll.Length + 1];

                    int i = 0;
                    foreach (CellularDataPlan plan in servicePlansAll)
                    {
                        servicePlans[i] = plan;
                        ++i;
                    }

                    CellularDataPlan planNoSelect = new CellularDataPlan();

                    planNoSelect.Name = "No Plan Selected";
                    planNoSelect.SimpleName = "No Plan Selected";

                    servicePlans[i] = planNoSelect;
                }
            }

            return servicePlans;
        }

        /// <summary>
        /// Fetches the company's price plans and parses each plan's Name text into a
        /// CellularDataPlan, then sets PlanID from the service's plan Id. Returns null, not an
        /// empty array, when nothing is found.
        /// </summary>
        public CellularDataPlan[] EnumeratePlans()
        {
            EstablishCredentials();

            CellularDataPlan[] servicePlans = null;

            long partnerID = 0;
            // A missing or non-numeric partner ID gives 0, so the filter becomes COMPANYID = 0.
            long.TryParse(m_webServicePartnerID, out partnerID);
            // The name condition accepts any name or a null name, so in effect rows are selected
            // by company alone.
            string sqlplanid = string.Format("COMPANYID = {0} AND (Name like '%' or Name is null)", partnerID);

            SearchResult ret = m_porthosWSF2.Search(sqlplanid, SearchTableName.PricePlan, GetTransactionID());

            if ( (ret != null) &&
                 (ret.records != null) &&
                 (ret.records.Length > 0)
               )
            {
                int i = 0;
                servicePlans = new CellularDataPlan[ret.records.Length];

                PricePlan[] pp = new PricePlan[ret.records.Length];
                ret.records.CopyTo(pp, 0);

                foreach (PricePlan plan in pp)
                {
                    servicePlans[i] = ParsePlanFromName(plan.Name);
                    // Set after parsing, so the service's Id replaces the default "0". The plan's
                    // Name field itself comes from the Name= element inside the name text.
                    servicePlans[i].PlanID = plan.Id;

                    ++i;
                }
            }

            return servicePlans;
        }

        /// <summary>
        /// Lists every network segment by searching with an empty filter. Each record's APN, name,
        /// operator name and IP are copied into an IPSegments entry in the same order. Returns null
        /// when there are none.
        /// </summary>
        public IPSegments[] EnumerateIPSegments()
        {
            EstablishCredentials();

            IPSegments[] ipSegments = null;

            string sqlplanid = string.Empty;
            SearchResult ret = m_porthosWSF2.Search(sqlplanid, SearchTableName.NetworkSegments, GetTransactionID());

            if ((ret != null) &&
                 (ret.records != null) &&
                 (ret.records.Length > 0)
               )
            {
                NetworkSegment[] ns = new NetworkSegment[ret.records.Length];
                ipSegments = new IPSegments[ret.records.Length];
                ret.records.CopyTo(ns, 0);
                int i = 0;
                foreach (NetworkSegment segment in ns)
                {
                    ipSegments[i] = new IPSegments();
                    ipSegments[i].APN = segment.APN;
                    ipSegments[i].Name = segment.Name;
                    ipSegments[i].OperatorName = segment.OperatorName;
                    ipSegments[i].IPSeg = segment.IP;
                    ++i;
                }
            }

            return ipSegments;
        }

        /// <summary>
        /// This function parses plans names with this form:
        /// 
        /// "DataplanMax=1024|Name=VZWM-SIMM-AT-02531903|PlanType=GSM|SimpleName=AT|SMSMax=0|"
        /// 
        /// </summary>
        /// <param name="planName"></param>
        /// <returns></returns>
        private CellularDataPlan ParsePlanFromName(string planName)
        {
            // Each '|'-separated piece is parsed into the same object, so a repeated key
            // overwrites the earlier value. The empty piece after a trailing '|' is skipped by
            // ParseOnePlanElement. Keys that never appear keep the defaults: null names, 0 maxima
            // and PlanType SIM.
            CellularDataPlan cellularDataPlan = new CellularDataPlan();

            string[] parsePlan = planName.Split('|');

            for (int i = 0; i < parsePlan.Length; i++)
            {
                ParseOnePlanElement(parsePlan[i], ref cellularDataPlan);
            }

            return cellularDataPlan;
        }

        /// <summary>
        /// Handles one key=value piece. Pieces without exactly one '=', such as "" or "a=b=c", are
        /// ignored. Keys are compared exactly after trimming, so "dataplanmax" is ignored.
        /// </summary>
        private void ParseOnePlanElement(string oneElement, ref CellularDataPlan onePlan)
        {
            string[] paramElement;

            paramElement = oneElement.Split('=');

            if (paramElement.Length == 2)
            {
                string elementName, elementValue;
                elementName = paramElement[0].Trim();
                elementValue = paramElement[1].Trim();

                switch (elementName)
                {
                    case "Name":
                        onePlan.Name = elementValue;
                        break;
                    case "DataplanMax":
                        {
                            // The value is divided by 1024 with integer division: 1024 gives 1,
                            // 1536 gives 1 and 512 gives 0. A non-numeric value leaves 0 from
                            // TryParse.
                            int.TryParse(elementValue, out onePlan.DataPlanMax);
                            if (onePlan.DataPlanMax > 0)
                            {
                                onePlan.DataPlanMax = onePlan.DataPlanMax / 1024;
                            }
                        }
                        break;
                    case "SMSMax":
                        int.TryParse(elementValue, out onePlan.SMSMax);
                        break;
                    case "SimpleName":
                        onePlan.SimpleName = elementValue;
                        break;
                    case "PlanType":
                        // Only the exact text "GSM" gives SIM. Any other value, e.g. "CDMA" or
                        // "gsm", gives CDMA.
                        if (elementValue.Equals("GSM"))
                        {
                            onePlan.PlanType = RadioTech.SIM;
                        }
                        else
                        {
                            onePlan.PlanType = RadioTech.CDMA;
                        }
                        break;
                    default:
                        break;
                }
            }
        }

        // Check for legal formats for the ID and if it's a cellular ID, return the proper RadioTech
        // So far the ID's are:
        //      CDMA are 14 chars
        //      SIM are 19 to 20 chars with the first 2 chars are 89
        public RadioTech GetRadioType(ref string ID)
        {
            // make sure we don't end up with half a result
            RadioTech result = RadioTech.CDMA;

            // Expand the short 10 digit SIM ID that may be sent by the handheld terminal
            if (ID != null)
            {
                // The 10-character ID is expanded before the SIM check below, so it then has 20
                // characters beginning with "89" and is classed as SIM. For example, 1234567890
                // becomes the header followed by 1234567890.
                if (ID.Length == SIM_MEIDLEN_SHORT)
                {
                    ID = JALBENO_MAGIC_HEADER + ID;
                }

                // Check to see if the radio type is SIM
                if ((ID.Length == SIM_MEIDLEN_MIN) || (ID.Length == SIM_MEIDLEN_MAX))
                {
                    // Length alone is not enough: a 19- or 20-character ID that does not begin
                    // with the marker stays CDMA.
                    if (ID.StartsWith(SIM_MEID_MARKER))
                    {
                        result = RadioTech.SIM;
                    }
                }
            }

            // Anything not classed as SIM is treated as CDMA and sent to the hex conversion, which
            // changes only 14-character IDs. Since ID is passed by ref, callers get the normalized
            // form back.
            if (result == RadioTech.CDMA)
            {
                ConvertCDMAMEIDHexToDec(ref ID);
            }

            return result;
        }

        /// <summary>
        /// Splits a 14-character hex ID into its first 8 and last 6 hex digits and writes them as
        /// 10 and 8 zero-padded decimal digits. For example, in A0000000000001, A0000000 is
        /// 2684354560 and 000001 is 1, giving 268435456000000001. The largest parts, FFFFFFFF =
        /// 4294967295 and FFFFFF = 16777215, still fit those widths. Non-hex characters make Parse
        /// throw FormatException.
        /// </summary>
        private void ConvertCDMAMEIDHexToDec(ref string ID)
        {
            // Check for the 14 char length, assume it's CDMA and convert hex to dec
            if (ID.Length == CDMA_MEIDLEN_HEX)
            {
                const int FIRST_PART_HEX_LEN = 8;
                const int SECOND_PART_HEX_LEN = 6;

                string firstPart = ID.Substring(0, FIRST_PART_HEX_LEN);
                string secondPart = ID.Substring(FIRST_PART_HEX_LEN, SECOND_PART_HEX_LEN);

                long firstPartInt = long.Parse(firstPart, System.Globalization.NumberStyles.HexNumber);
                long secondPartInt = int.Parse(secondPart, System.Globalization.NumberStyles.HexNumber);

                // some time, the conversion of ixdalin 128 hex MEID generate 17 digits in stead of 18 digits
                // that is to say, the conversion is not right, it may be caused by the number 00000000 in the second part of mei
                // so workaround to this problem is to format it, and to check the length.  If the length is equal to 18, accept it, else refused it
                string formatMEID = string.Format("{0:0000000000}{1:00000000}", firstPartInt, secondPartInt);
                if (formatMEID.Length == CDMA_MEIDLEN_DEC)
                    ID = formatMEID;
            }
        }

        // Format a shoulder tap packet
        private string FormatShoulderTapPacket(string callBackIP, string callBackPort)
        {
            // Returns an empty string unless both IP and port are given. Otherwise the result is
            // the text header followed by the letter encoding of the IP bytes, 2 port bytes, 4
            // random bytes and then the CRC of those bytes. For an IPv4 address that is 10 bytes
            // before the CRC.
            string encodedPacket = "";

            if ((String.IsNullOrEmpty(callBackIP) == false) && (String.IsNullOrEmpty(callBackPort) == false))
            {
                encodedPacket = "RPS Callback Request  ";   // There are 2 space char at the end

                // 4 bytes for the IP, 2 for the port, 4 for a random number
                byte[] packet = GetIPAsByteArray(callBackIP);

                byte[] packetWithRandomNumber = null;
                byte[] packetWithCRC = null;

                int position = 0;

                if ((packet != null) && (packet.Length > 0))
                {
                    // Allocate 4 byte for the random number
                    packetWithRandomNumber = new byte[packet.Length + 6];

                    // The array was sized as the address length plus 6: 2 port bytes and 4 random
                    // bytes after the copied address.
                    Array.Copy(packet, 0, packetWithRandomNumber, 0, packet.Length);
                }

                position = packet.Length;

                if (callBackPort.Length > 0)
                {
                    int port = 0;

                    int.TryParse(callBackPort, out port);

                    byte[] portByteArray = BitConverter.GetBytes(port);

                    // Writes byte 1 and then byte 0 of the int. On a little-endian machine that
                    // puts the high byte first: 8080 = 0x1F90 gives 0x1F, 0x90. A non-numeric port
                    // string becomes 0.
                    packetWithRandomNumber[position++] = portByteArray[1];
                    packetWithRandomNumber[position++] = portByteArray[0];
                }

                // Add Random number at the end
                // Always get new random number
                byte[] randomNumberByteArray = new byte[4];

                // The random bytes come from the cryptographic generator, so the packet varies
                // from one tap to the next even for the same IP and port.
                RNGCryptoServiceProvider randomNumber = new RNGCryptoServiceProvider();

                randomNumber.GetBytes(randomNumberByteArray);

                for (int i = 0; i < randomNumberByteArray.Length; i++)
                {
                    packetWithRandomNumber[position++] = randomNumberByteArray[i];
                }

                // Get CRC
                // The CRC covers the IP, port and random bytes, not the text header, and is
                // appended after them.
                byte[] crcPacket = BRATEZA.GlobalSettings.CUtility.GetCRC(packetWithRandomNumber);

                // The CRC is appended after the data bytes. Its length comes from the helper, and
                // the total packet size follows from it.
                packetWithCRC = new byte[packetWithRandomNumber.Length + crcPacket.Length];

                Array.Copy(packetWithRandomNumber, 0, packetWithCRC, 0, packetWithRandomNumber.Length);
                Array.Copy(crcPacket, 0, packetWithCRC, packetWithRandomNumber.Length, crcPacket.Length);

                // Encode it in ASCII
                string encodedData = BKEncode(packetWithCRC);

                // The header text stays plain; only the binary part is letter-encoded, at two
                // letters per byte.
                encodedPacket += encodedData;
            }

            return encodedPacket;
        }
        
        /// <summary>
        /// Turns each byte into two lowercase letters. The high nibble plus 0x62 gives 'b' to 'q',
        /// and the low nibble plus 0x6B gives 'k' to 'z'. For example, 0x1F becomes "cz" and 0x90
        /// becomes "kk". The output is exactly twice the input length, and subtracting the same
        /// offsets reverses it.
        /// </summary>
        private string BKEncode( byte[] binary )
        {
	        char[]	    encoded;
            string      str;
        	
            // each byte becomes 2 nibbles
            encoded = new char[ binary.Length * 2 ];
        	
	        int i;
	        		
	        // need to encode each byte of data going into the buffer
	        byte nibble1 = 0;
	        byte nibble2 = 0;

	        for (i = 0; i < binary.Length; i++)
	        {
		        nibble1 = (byte)(binary[i] >> 4);
		        encoded[(i * 2)     ] = (char)(nibble1 + 0x62);	// must be ASCII alpha characters
		        nibble2 =  (byte)(binary[i] & 0x0F);
		        encoded[(i * 2) + 1] = (char)(nibble2 + 0x6B);
	        }
        	
            str = new string( encoded );
            return str;
        }

        private byte[] GetIPAsByteArray(string ipAddress)
        {
            IPAddress ip;
            byte[] result = null;

            IPAddress.TryParse(ipAddress, out ip);

            result = ip.GetAddressBytes();

            return result;
        }

        /// <summary>
        /// Runs rasdial with the entry name in quotes, then the user and password unquoted. The
        /// checks run in order (user, password, entry name), so only the first problem found is
        /// reported.
        /// </summary>
        public VPNConnectStatus ConnectToVPN(string VPN, string user, string password)
        {
            VPNConnectStatus ret = VPNConnectStatus.ERROR;

            // reject the usernames and passwords that have space or quote chars because of bug in rasdial
            if (user.Contains(" ") || user.Contains("\""))
            {
                ret = VPNConnectStatus.INVALID_USERNAME_FORMAT;
            }
            else if (password.Contains(" ") || password.Contains("\""))
            {
                ret = VPNConnectStatus.INVALID_PASSWORD_FORMAT;
            }
            else if (VPN != null && VPN.Contains("\""))
            {
                ret = VPNConnectStatus.ERROR;
            }
            else
            {
                // For example, entry Office, user user1 and password x1 give the arguments
                // "Office" user1 x1.
                string inputParameters = String.Format("\"{0}\" {1} {2}", VPN, user, password);

                int exitCode = callRasDialForVPN(inputParameters);
                // Only exit codes equal to a defined VPNConnectStatus value are passed through:
                // 691 becomes INVALID_USERPASS, while an undefined code such as 5 leaves ERROR.
                if (Enum.IsDefined(typeof(VPNConnectStatus), exitCode))
                {
                    ret = (VPNConnectStatus)exitCode;
                }
            }

            return ret;
        }

        /// <summary>
        /// Hangs up the named entry with rasdial's /d switch. A name containing a double quote
        /// would break the quoting, so the method returns without running rasdial, and no exit code
        /// is reported either way.
        /// </summary>
        public void DisconnectFromVPN(string VPN)
        {
            if (VPN != null && VPN.Contains("\""))
            {
                return;
            }

            string parameterString = String.Format("\"{0}\" /d", VPN);

            callRasDialForVPN(parameterString);
        }

        private int callRasDialForVPN(string parameterString)
        {
            int ret = 0;

            ProcessStartInfo processRunInfo = new ProcessStartInfo("rasdial.exe", parameterString);

            // UseShellExecute must be false for the standard streams to be redirected, and
            // CreateNoWindow keeps the console hidden.
            processRunInfo.UseShellExecute = false;
            processRunInfo.RedirectStandardError = true;
            processRunInfo.RedirectStandardInput = true;
            processRunInfo.RedirectStandardOutput = true;
            processRunInfo.CreateNoWindow = true;
            processRunInfo.WindowStyle = ProcessWindowStyle.Hidden;


            Process processRun = new Process();
            processRun.StartInfo = processRunInfo;
            bool status = processRun.Start();
            StreamReader streamOut = null;
            StreamReader streamErr = null;

            if (status)
            {
                streamOut = processRun.StandardOutput;
                streamErr = processRun.StandardError;

                // wait until we get a response
                processRun.WaitForExit();

                // check if the process was closed normally
                if (processRun.HasExited)
                {
                    // The exit code is the value returned to ConnectToVPN, which maps it to a
                    // status.
                    ret = processRun.ExitCode;

                    string rasdialResponse = string.Format("Exit Code :[{0}] - ", ret.ToString());
                    rasdialResponse += streamOut.ReadToEnd();
                    rasdialResponse += streamErr.ReadToEnd();
                }
            }

            if (streamOut != null)
            {
                streamOut.Close();
            }
            if (streamErr != null)
            {
                streamErr.Close();
            }

            processRun.WaitForExit();

            return ret;
        }


        /// <summary>
        /// Sends the encoded callback packet to the device as an SMS. When IP or port is empty the
        /// packet string is empty, and that empty text is still sent.
        /// </summary>
        public void SendShoulderTap(string phoneNumber, string ip, string port)
        {
            string encodedPacket = FormatShoulderTapPacket(ip, port);

            SendSMS(phoneNumber, encodedPacket);
        }

        // Add CMD 43 to the SMS text message of the shoulder tap packet
        // so the B450 will shoulder tap back over its SIM connection.
        public void SendShoulderTapB450(string phoneNumber, string ipAddress, 
                                              string port, string accNumber, int panelType)
        {
            // Delivered the same way as SendShoulderTap, but the text is the "%4;" command packet,
            // which also carries the account number and panel type.
            string encodedPacket = BuildEncodedCMD43(ipAddress, port, accNumber, panelType);

            SendSMS(phoneNumber, encodedPacket);
        }


     /// <summary>
     /// Fills a fixed-size buffer, puts a checksum in its last byte and a CRC after it, then
     /// letter-encodes the whole behind the "%4;" prefix.
     /// </summary>
     private string BuildEncodedCMD43(string callBackIP, 
                                      string callBackPort, 
                                      string acctNumber,
                                      int    panelType )
     {
	     string	encodedPacket = "";
	     byte[]	Packet = {  (byte)'D', 0x00, 0x37, 0x81, 0x00, 0x00, 0x00, 0x00, 
		                        0x00,  0x00, 0x00, 0x00, 0x00, 0x01, 0xCC, 0x00, 
		                        0x00,  0x00, 0x00, 0x00, 0x00, 0x00 };
	     const	int IPLEN = 31;
	     const	int UDP_PORT_LEN = 2;
	     const	int UNKNOWN_LEN = 12;
	     const	int IMEI_LEN = 10;
	     const  int NPANLES = 6;
        	
	     // An empty IP or port returns the empty string set above, without the prefix.
	     if ( !string.IsNullOrEmpty(callBackIP) && !string.IsNullOrEmpty(callBackPort) )
         {
		     encodedPacket = "%4;";

             // 4 bytes for the IP, 2 for the port
             byte[] packet = GetIPAsByteArray(callBackIP);

             // The size is 6 + 22 + 31 + 2. For an IPv4 address the writes below fill indexes 0
             // through 58, skip 59 and put the checksum at 60.
             byte[] packetWithRandomNumber = new byte[NPANLES + Packet.Length + IPLEN + UDP_PORT_LEN];
             byte[] packetWithCRC = null;

             int position = 0;

             if ((packet != null) && (packet.Length > 0))
             {
                Array.Copy(packet, 0, packetWithRandomNumber, 0, packet.Length);
             }

             position = packet.Length;

             if (callBackPort.Length > 0)
             {
                 int port = 0;

                 int.TryParse(callBackPort, out port);

                 byte[] portByteArray = BitConverter.GetBytes(port);

                 // The port bytes are written in the same order as in FormatShoulderTapPacket,
                 // landing at indexes 4 and 5 after an IPv4 address.
                 packetWithRandomNumber[position++] = portByteArray[1];
                 packetWithRandomNumber[position++] = portByteArray[0];
             }
              // move in the shoulder tap packet
	          Array.Copy(Packet, 0, packetWithRandomNumber, position, Packet.Length );

              // After the 22-byte template, position is 28 for an IPv4 address.
              position += Packet.Length;
        	
	          // Add RPS IP length (10)
	          packetWithRandomNumber[position++] = 10;
        	
 	          // convert and insert the account number
	          byte[] acctNoParts = Util.StringToByteArray( acctNumber, 4 );

	          // lower 2 bytes of account number needs to have 000000 prepended
	          packetWithRandomNumber[position++] = 0x00;
	          packetWithRandomNumber[position++] = 0x00;
	          packetWithRandomNumber[position++] = 0x00;
	          // Only the first two entries of the converted account number are used; they land at
	          // indexes 32 and 33.
	          packetWithRandomNumber[position++] = acctNoParts[0];
	          packetWithRandomNumber[position++] = acctNoParts[1];
        	
	          // move in the unknown data
	          for(int i = 0; i < UNKNOWN_LEN; i++)
	          {
	            packetWithRandomNumber[position++] = 0xFF;
	          }

	          // These fixed bytes sit at indexes 46 and 47, after the twelve 0xFF bytes at 34 to
	          // 45. The panel type follows at 48, cast to byte so only its low 8 bits survive: 300
	          // becomes 44.
	          packetWithRandomNumber[position++] = 0xDB;
	          packetWithRandomNumber[position++] = 0x42;

	          // move in the panel type
	          packetWithRandomNumber[position++] = (byte)panelType;
        	
	          // move in the unknown data
	          for(int i = 0; i < IMEI_LEN; i++)
	          {
	            packetWithRandomNumber[position++] = 0x00;
	          }
        	
	          // Skips index 59, which keeps its zero from allocation, so the checksum goes into
	          // index 60, the last byte.
	          position++;
        	
	          // move in the chksum
	          packetWithRandomNumber[position] = Util.CalculateChkSum( packetWithRandomNumber );

              // Get CRC
              // The CRC covers all 61 bytes, including the checksum, and is appended after them.
              byte[] crcPacket = BRATEZA.GlobalSettings.CUtility.GetCRC(packetWithRandomNumber);

              // The CRC bytes follow the checksum. The encoded text is then 2 × (61 + CRC length)
              // letters after the prefix.
              packetWithCRC = new byte[packetWithRandomNumber.Length + crcPacket.Length];

              Array.Copy(packetWithRandomNumber, 0, packetWithCRC, 0, packetWithRandomNumber.Length);
              Array.Copy(crcPacket, 0, packetWithCRC, packetWithRandomNumber.Length, crcPacket.Length);

              // Encode it in ASCII
              string encodedData = BKEncode(packetWithCRC);

              encodedPacket += encodedData;
            }

	     return encodedPacket;
    }
  }
}
