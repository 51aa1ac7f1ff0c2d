/*
 * Wraps a CBSRESTful client so callers can configure it from a WSStateInfo, then test
 * connectivity, register panels, read panel state, fetch relay URLs and manage authentication
 * tokens. SetupCloudService copies the service URL, dealer ID, password and proxy settings into
 * the one shared _cbsREST instance, and every later call goes through that instance. The
 * WSStateInfo constructor or GetCBSDetails therefore supplies the settings before the other calls.
 * Service errors become CloudConnectionStatus values, empty strings or nulls in some methods, and
 * are passed on as CBSRestException in others.
 */
namespace RPSCloud
{
	using System;
	using System.Net;
	using RPSCloud.Enums;
	using RPSCloud.Exceptions;
	using RPSCloud.JSONObjects;

	public class CloudRestfulService
	{
		/// <summary>
		/// Same strings as CBSEnums.RelayProtocolRPS and RelayProtocolMode2, suited to the
		/// relayProtocol argument of GetCloudServiceURL.
		/// </summary>
		public const string RELAY_PROTOCOL_RPS = "RPS";
		public const string RELAY_PROTOCOL_MODE2 = "Mode2";

		/// <summary>
		/// Settings last given to the constructor or GetCBSDetails; null after the parameterless
		/// constructor, in which case SetupCloudService does nothing.
		/// </summary>
		private WSStateInfo wsInfo;
		/// <summary>
		/// Single REST client shared by every call; each SetupCloudService reconfigures it in
		/// place.
		/// </summary>
		private CBSRESTful _cbsREST;
		private string m_operatorGUID = string.Empty;

		public WSStateInfo WSServiceInfo
		{
			get
			{
				return wsInfo;
			}
		}

		public string ProtocolVersion { get; set; }

		public string ClientID { get; set; }

		public CloudRestfulService()
		{
			_cbsREST = new CBSRESTful();
		}

		/// <summary>
		/// ProtocolVersion is set to "1" before SetupCloudService runs, so the client version
		/// becomes "v1".
		/// </summary>
		public CloudRestfulService(WSStateInfo cloudInfo) : this()
		{
			wsInfo = cloudInfo;
			ProtocolVersion = "1";
			SetupCloudService();
		}

		public void ToggleValidatingCerts(bool allowBadCerts)
		{
			CBSRESTful.ToggleValidatingCerts(allowBadCerts);
		}

		/// <summary>
		/// Replaces the stored settings and reconfigures the client. After the parameterless
		/// constructor ProtocolVersion is still null, so unless it is set first the version becomes
		/// just "v".
		/// </summary>
		public void GetCBSDetails(WSStateInfo _wsinfo)
		{
			try
			{
				wsInfo = _wsinfo;
				SetupCloudService();
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		/// <summary>
		/// Runs only when settings exist. WSDealerID and WSPassword are sent as the login; WSUser
		/// is not passed.
		/// </summary>
		private void SetupCloudService()
		{
			if (wsInfo != null)
			{
				// The toggle is a static call on CBSRESTful, so it is not scoped to this
				// instance's client.
				ToggleValidatingCerts(false);
				_cbsREST.Version = "v" + ProtocolVersion;
				_cbsREST.SetupWebService(wsInfo.WebServiceURL, wsInfo.WSDealerID, wsInfo.WSPassword, true);
				_cbsREST.SetupWebProxy(wsInfo.UseProxy, wsInfo.ProxyURL, wsInfo.ProxyPort, wsInfo.UseDefaultCredentials, wsInfo.ProxyUser, wsInfo.ProxyPassword, wsInfo.ProxyDomain);
			}
		}

		/// <summary>
		/// Tests the proxy on its own, without the cloud client, and passes throwExceptions false
		/// so failures come back as a status.
		/// </summary>
		public WebProxyTest.ProxyConnectionStatus TestProxyConnection(bool useProxy, string proxyURL, string proxyPort, bool useDefaulatCredentials, string proxyuser, string password, string domain)
		{
			WebProxyTest proxyTest = new WebProxyTest();
			return proxyTest.TestProxyConnection(false, useProxy, proxyURL, proxyPort, useDefaulatCredentials, proxyuser, password, domain);
		}

		/// <summary>
		/// Results come back through the ref parameters. A value the switch does not list, such as
		/// PanelAssigendToOtherCompany, leaves status as the caller passed it and errorMessage
		/// empty.
		/// </summary>
		public void TestCloudConnection(ref string errorMessage, ref CloudConnectionStatus status)
		{
			errorMessage = string.Empty;
			try
			{
				CBSEnums.ConnectionStatus connectionStatus = _cbsREST.TestConnection();
				switch (connectionStatus)
				{
					case CBSEnums.ConnectionStatus.Success:
						status = CloudConnectionStatus.OK;
						break;
					case CBSEnums.ConnectionStatus.InvalidCredentials:
					case CBSEnums.ConnectionStatus.NoExistingAccount:
						status = CloudConnectionStatus.INVALID_CREDENTIALS;
						break;
					case CBSEnums.ConnectionStatus.InvalidProxy:
						status = CloudConnectionStatus.BAD_PROXY_CREDENTIALS;
						break;
					case CBSEnums.ConnectionStatus.InvalidURL:
						status = CloudConnectionStatus.WRONG_URL;
						break;
					case CBSEnums.ConnectionStatus.UnknownError:
						status = CloudConnectionStatus.UN_KNOWN;
						break;
					case CBSEnums.ConnectionStatus.UserIsNotActivated:
						status = CloudConnectionStatus.USER_NOT_ACTIVATED;
						break;
				}
			}
			catch (CBSRestException ex)
			{
				errorMessage = ex.StatusDescription;
				switch (ex.StatusCode)
				{
					case HttpStatusCode.Unauthorized:
						status = CloudConnectionStatus.INVALID_CREDENTIALS;
						break;
					case HttpStatusCode.ProxyAuthenticationRequired:
						status = CloudConnectionStatus.NO_PROXY_CREDENTIALS;
						break;
					case HttpStatusCode.NotFound:
						status = CloudConnectionStatus.WRONG_URL;
						break;
					default:
						status = CloudConnectionStatus.ERROR;
						break;
				}
			}
		}

		/// <summary>
		/// OK needs both a licence and a live connection. hasValidLicense "true" with connected
		/// "false" gives PANEL_NOT_CONNECTED, and a null detail or a null or "false" licence flag
		/// gives NO_LICENSE. Any exception, including text Convert.ToBoolean cannot parse, gives
		/// ERROR with its message.
		/// </summary>
		public CloudConnectionStatus GetPanelCloudConnectionStatus(string productID, ref string errorMessage)
		{
			errorMessage = string.Empty;
			try
			{
				JSONPanelDetail panelDetail = _cbsREST.GetPanelDetail(productID);
				if (panelDetail != null && Convert.ToBoolean(panelDetail.hasValidLicense))
				{
					if (Convert.ToBoolean(panelDetail.connected))
					{
						return CloudConnectionStatus.OK;
					}
					return CloudConnectionStatus.PANEL_NOT_CONNECTED;
				}
				return CloudConnectionStatus.NO_LICENSE;
			}
			catch (Exception ex)
			{
				errorMessage = ex.Message;
				return CloudConnectionStatus.ERROR;
			}
		}

		/// <summary>
		/// Writes the panel only when the service has no detail for it or reports no licence, then
		/// reads the detail back. An already licensed panel is returned as found.
		/// </summary>
		public JSONPanelDetail RegisterCloudService(string cloudID, string panelName, string accountNumber, string destination, bool grabLicense)
		{
			JSONPanelDetail panelDetail = null;
			try
			{
				panelDetail = GetCloudPanelDetails(cloudID);
				// GetCloudPanelDetails swallows lookup errors, so a failed lookup reads as null
				// and leads to registration. Here only the text "False", in any case, counts as
				// unlicensed.
				if (panelDetail == null || panelDetail.hasValidLicense.Equals("False", StringComparison.CurrentCultureIgnoreCase))
				{
					panelDetail = new JSONPanelDetail();
					panelDetail.panelID = cloudID;
					_cbsREST.SetPanelDetail(cloudID, panelName, accountNumber, destination, grabLicense);
					panelDetail = _cbsREST.GetPanelDetail(cloudID);
				}
			}
			catch (CBSRestException ex)
			{
				throw ex;
			}
			return panelDetail;
		}

		/// <summary>
		/// Returns null instead of throwing on CBSRestException; other exceptions pass through.
		/// </summary>
		public JSONPanelDetail GetCloudPanelDetails(string panelid)
		{
			JSONPanelDetail panelDetail = null;
			try
			{
				panelDetail = _cbsREST.GetPanelDetail(panelid);
			}
			catch (CBSRestException)
			{
			}
			return panelDetail;
		}

		/// <summary>
		/// Any failure yields an empty string, so callers test for empty rather than catching.
		/// </summary>
		public string GetCloudServiceURL(string relayProtocol, string productID)
		{
			string url = string.Empty;
			try
			{
				url = _cbsREST.GetWebSocketURL(relayProtocol, productID);
			}
			catch (Exception)
			{
				url = string.Empty;
			}
			return url;
		}

		public JSONAuthenticationToken GetAuthenticationToken(string panelid)
		{
			JSONAuthenticationToken token = null;
			try
			{
				token = _cbsREST.GetAuthenticationToken(panelid);
			}
			catch (CBSRestException ex)
			{
				throw ex;
			}
			return token;
		}

		/// <summary>
		/// Returns the HTTP status the client reports; service errors surface as CBSRestException.
		/// </summary>
		public HttpStatusCode RevokeAuthenticationToken(string panelid)
		{
			HttpStatusCode statusCode = HttpStatusCode.ServiceUnavailable;
			try
			{
				statusCode = _cbsREST.RevokeAuthenticationToken(panelid);
			}
			catch (CBSRestException ex)
			{
				throw ex;
			}
			return statusCode;
		}

		/// <summary>
		/// OK through ERROR carry the same numbers, 0 to 5, as the same names in
		/// WebProxyTest.ProxyConnectionStatus. TestCloudConnection also reports NoExistingAccount
		/// as INVALID_CREDENTIALS (-1).
		/// </summary>
		public enum CloudConnectionStatus
		{
			INVALID_CREDENTIALS = -1,
			PANEL_NOT_FOUND = -2,
			PANEL_NOT_CONNECTED = -3,
			NO_LICENSE = -4,
			OK = 0,
			NO_PROXY_CREDENTIALS = 1,
			WRONG_URL = 2,
			BAD_PROXY_PORT = 3,
			BAD_PROXY_CREDENTIALS = 4,
			ERROR = 5,
			UN_KNOWN = 6,
			PANEL_ASSIGNED_TO_OTHERCOMPANY = 7,
			NO_FREE_LICENSE_AVAILABLE = 8,
			RPSUSER_NOT_AUTHORIZED = 9,
			RPSRSC_CONFLICT = 10,
			NO_EXISTING_ACCOUNT = 11,
			USER_NOT_ACTIVATED = 12,
		}
	}
}
