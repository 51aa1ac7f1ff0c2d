/*
 * Wraps a REST intrusion service behind one client object. It builds a base endpoint with basic
 * authentication and can route it through a proxy. It then sends GET, PUT, POST and DELETE calls
 * for protocol support, panel listing and detail, relay connection URLs, panel tokens and an
 * account check. SetupWebService must run first because it creates the shared RestClient that
 * every request method uses, and setting Version supplies the path prefix that the panel calls put
 * in front of each resource. Each request method serializes or deserializes JSON objects, maps
 * selected HTTP status codes to CBSEnums.ConnectionStatus values, and throws CBSRestException for
 * other failing statuses, while most of them also store a general message that GetLastError reads
 * back.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Web.Script.Serialization;
using RestSharp;
using RestSharp.Authenticators;
using RPSCloud.Exceptions;
using RPSCloud.Enums;
using RPSCloud.JSONObjects;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;

namespace RPSCloud
{
    /// <summary>
    /// Holds one client and its settings per instance, so all calls on one instance share the
    /// endpoint, credentials, proxy, protocol prefix and last error text.
    /// </summary>
    public class CBSRESTful
    {
        /// <summary>
        /// Suffix appended to every URL passed to SetupWebService; every request resource below is
        /// resolved beneath this path.
        /// </summary>
        private const string RESTFULEXTENSION = "/rest/intrusion";

        /// <summary>
        /// Base URL with the suffix appended, the same value the RestClient is built with.
        /// </summary>
        private string _webServiceUrl;
        /// <summary>
        /// Text returned by GetLastError; request methods overwrite it with a general failure
        /// message before sending and do not clear it after a success, so it names the last
        /// attempted call rather than proving that call failed.
        /// </summary>
        private string _errorString = string.Empty;
        /// <summary>
        /// Created by SetupWebService and null until then, so a request method called earlier fails
        /// on its Execute call with a NullReferenceException.
        /// </summary>
        private RestClient _restClient;
        /// <summary>
        /// Path prefix set through Version, for example "/v3"; while it is blank the panel and
        /// token methods skip their request and return defaults, but GetAllPanels and
        /// TestConnection still send with an empty prefix.
        /// </summary>
        private string _protocolVersion = string.Empty;

        /// <summary>
        /// Setup the web service every time
        /// </summary>
        /// <param name="webServiceURL">Cloud web service URL</param>
        /// <param name="eMail">web service user e-mail</param>
        /// <param name="webServicePassword">web service password</param>
        /// <param name="addServiceURL">is web service URL updated with RESTFUL extension</param>
        public void SetupWebService(string webServiceURL,
                                    string eMail,
                                    string webServicePassword,
                                    bool addServiceURL)
        {
            // The suffix is appended as is, so an input ending in "/" yields a doubled slash
            // before "rest/intrusion".
            _webServiceUrl = webServiceURL;

            // Attach CBS Rest extension
            _webServiceUrl += RESTFULEXTENSION;

            // Create a new client with the new end point
            _restClient = new RestClient(_webServiceUrl);

            // Each call builds a fresh client, so a proxy set earlier through SetupWebProxy is
            // lost and must be applied again after this; the e-mail and password go with every
            // request as HTTP basic authentication.
            _restClient.Authenticator = new HttpBasicAuthenticator(eMail, webServicePassword);
        }


        /// <summary>
        /// Sends the client's requests through the proxy, as WebProxyTest tests it.
        /// </summary>
        public void SetupWebProxy(bool useProxy,
                                  string proxyURL,
                                  string proxyPort,
                                  bool useDefaultCredentials,
                                  string proxyUser,
                                  string proxyPassword,
                                  string proxyDomain
                                  )
        {
            // When useProxy is false nothing changes, so a proxy already on the client stays in
            // place.
            if (useProxy)
            {
                // A port that does not parse, such as an empty string or "80a", leaves port at 0
                // because TryParse writes 0 on failure, and the proxy is still created with it.
                int port = 0;
                int.TryParse(proxyPort, out port);
                WebProxy proxy = new WebProxy(proxyURL, port);
                // With default credentials the process's own identity answers proxy challenges and
                // the user, password and domain arguments are not used.
                proxy.UseDefaultCredentials = useDefaultCredentials;
                if (!useDefaultCredentials)
                {
                    proxy.Credentials = new NetworkCredential(proxyUser, proxyPassword, proxyDomain);
                }
                // Needs SetupWebService to have run first, since the proxy is set on the existing
                // client instead of creating one.
                _restClient.Proxy = proxy;
            }
        }



        /// <summary>
        /// Asks the service whether a protocol version is supported for a client id; unlike the
        /// other request methods it does not turn HTTP error statuses into exceptions and reports
        /// problems only through the returned value and GetLastError.
        /// </summary>
        public CBSEnums.ProtocolSupportEnum IsProtocolSupported(string protocolVersion, string clientID)
        {
            // Default result: blank arguments, a null or non-OK response, blank content, a null
            // parse result or an unrecognised State all end as Unsupported with the general error
            // text still stored.
            CBSEnums.ProtocolSupportEnum support = CBSEnums.ProtocolSupportEnum.Unsupported;

            _errorString = "General Error attempting to query protocol support.";

            // Both values must be non-blank or no request is sent.
            if (!String.IsNullOrWhiteSpace(protocolVersion) &&
                !String.IsNullOrWhiteSpace(clientID))
            {
                // Formulate REST message for applicable panel information
                string restString = string.Format("protocol_support", 
                                                   _webServiceUrl);

                RestRequest request = new RestRequest(restString, Method.GET); //Method.GET

                // Coulde be multiple parameters
                request.AddParameter("protocolVersion", protocolVersion);
                // With the GET method these two values travel in the query string.
                request.AddParameter("clientId", clientID);

                // Execute popualtes Content and StatusCode, not data
                RestResponse response = (RestResponse)_restClient.Execute(request);

                

                // Only a 200 with non-blank content is parsed; every other outcome falls through
                // to the default.
                if (response != null && response.StatusCode == HttpStatusCode.OK &&
                    !String.IsNullOrWhiteSpace(response.Content))
                {
                    // Get content
                    string content = response.Content;

                    // Parse JSON
                    JavaScriptSerializer javaScriptSerializer = new JavaScriptSerializer();

                    // The switch below compares State case-sensitively, so a lower-case
                    // "supported" would match no case and leave the default.
                    CBSProtocolSupported protocol = javaScriptSerializer.Deserialize<CBSProtocolSupported>(content);

                    if (protocol != null)
                    {
                        // Now evaluate status message.
                        switch (protocol.State)
                        {
                            // The only case that yields Supported, and it leaves the general error
                            // text in place.
                            case "SUPPORTED":
                                support = CBSEnums.ProtocolSupportEnum.Supported;
                                break;
                            // Returns the same enum value as the default but replaces the error
                            // text with one naming both inputs, e.g. protocol "3" and client "A1"
                            // give "There is no support for this protocol 3 and client A1."
                            case "UNSUPPORTED":
                                _errorString = String.Format("There is no support for this protocol {0} and client {1}.", protocolVersion, clientID);
                                support = CBSEnums.ProtocolSupportEnum.Unsupported;
                                break;
                            // Deprecated is returned as its own value, with an error text naming
                            // the protocol and client.
                            case "DEPRECATED":
                                _errorString = String.Format("Support for this protocol {0} and client {1} has been deprecated.", protocolVersion, clientID);
                                support = CBSEnums.ProtocolSupportEnum.Deprecated;
                                break;
                        }
                    }
                }
            }

            return support;
        }


        /// <summary>
        /// Get a range of panels
        /// </summary>
        /// <param name="start">starting point in the list of panels</param>
        /// <param name="count">number of panels to retrieve</param>
        /// <param name="last">Cloud Database count</param>
        /// <returns>List of panels</returns>
        public JSONListOfPanels GetAllPanels(int start,
                                             int count,
                                             out int last)
        {
            // Stays null when the response is null; the out value last is set to 0 above and is
            // not changed anywhere in this method, whatever the service returns.
            JSONListOfPanels multipartList = null;


            // Zero out last
            last = 0;

            // Formulate REST message for applicable panel information
            string restString = string.Format("{0}/panels",
                                               _protocolVersion);

            // The resource is the protocol prefix plus "/panels", e.g. "/v3/panels" under the base
            // URL; this method does not check for an empty prefix before sending.
            RestRequest request = new RestRequest(restString, Method.GET);

            // Coulde be multiple parameters
            request.AddParameter("firstResult", start);
            // Paging values taken from the arguments, e.g. start 0 and count 50 request the first
            // block of at most 50 panels.
            request.AddParameter("maxResult", count);
                                 

            // Execute popualtes Content and StatusCode, not data
            RestResponse response = (RestResponse)_restClient.Execute(request);


            if (response != null)
            {
                // Content is deserialized here without the blank check that GetPanelDetail makes.
                if (response.StatusCode == HttpStatusCode.OK)
                {
                    // Get content
                    string content = response.Content;

                    // Parse JSON
                    JavaScriptSerializer javaScriptSerializer = new JavaScriptSerializer();

                    multipartList = javaScriptSerializer.Deserialize<JSONListOfPanels>(content);
                }
                else if (response.StatusCode == HttpStatusCode.Forbidden)
                {
                    // Status 403 maps to PanelAssigendToOtherCompany; the same mapping of 403, 412
                    // and any other status is repeated in GetPanelDetail and SetPanelDetail.
                    CBSRestException cbsRestException = new CBSRestException();
                    cbsRestException.StatusCode = response.StatusCode;
                    cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.PanelAssigendToOtherCompany;

                    throw cbsRestException;
                }
                else if (response.StatusCode == HttpStatusCode.PreconditionFailed)
                {
                    // Status 412 maps to NoFreeLicenseAvailable.
                    CBSRestException cbsRestException = new CBSRestException();
                    cbsRestException.StatusCode = response.StatusCode;
                    cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.NoFreeLicenseAvailable;

                    throw cbsRestException;
                }
                else
                {
                    // Every remaining status, including other 2xx codes such as 204, is reported
                    // as UnknownError, with the code kept in StatusCode.
                    CBSRestException cbsRestException = new CBSRestException();
                    cbsRestException.StatusCode = response.StatusCode;
                    cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.UnknownError;

                    throw cbsRestException;
                }
            }


            return multipartList;
        }


        /// <summary>
        /// Get the panel detail information based on the cloud ID parameter
        /// </summary>
        /// <param name="panelID">Cloud ID</param>
        /// <returns>Panel detail information</returns>
        public JSONPanelDetail GetPanelDetail(string panelID)
        {
            // Starts as an empty object, so blank input, a missing prefix, a null response or an
            // OK response with blank content all return this default rather than null.
            JSONPanelDetail panelDetail = new JSONPanelDetail();

            _errorString = string.Empty;
            // The general text is stored before the arguments are checked, so GetLastError returns
            // it even when no request was sent.
            _errorString = "General Error attempting to query panel detail.";


            // Both the cloud ID and the Version prefix are required; the ID is placed into the
            // path by plain string formatting, e.g. "/v3/panels/AB12".
            if (!String.IsNullOrWhiteSpace(panelID) &&
                !String.IsNullOrWhiteSpace(_protocolVersion))
            {
                // Formulate REST message for applicable panel information
                string restString = string.Format("{0}/panels/{1}",
                                                   _protocolVersion,
                                                   panelID);

                RestRequest request = new RestRequest(restString, Method.GET);

                // Execute popualtes Content and StatusCode, not data
                RestResponse response = (RestResponse) _restClient.Execute(request);

                if (response != null)
                {
                    // Only 200 counts as success here; a 204 would reach the UnknownError branch
                    // and throw.
                    if (response.StatusCode == HttpStatusCode.OK)
                    {
                        // Get content
                        string content = response.Content;

                        if (!String.IsNullOrWhiteSpace(content))
                        {
                            // Parse JSON
                            JavaScriptSerializer javaScriptSerializer = new JavaScriptSerializer();

                            panelDetail = javaScriptSerializer.Deserialize<JSONPanelDetail>(content);
                        }
                    }
                    else if (response.StatusCode == HttpStatusCode.Forbidden)
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.PanelAssigendToOtherCompany;

                        throw cbsRestException;
                    }
                    else if (response.StatusCode == HttpStatusCode.PreconditionFailed)
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.NoFreeLicenseAvailable;

                        throw cbsRestException;
                    }
                    else
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.UnknownError;

                        throw cbsRestException;
                    }
                }
            }
            

            return panelDetail;
        }

        /// <summary>
        /// Sets the panel detail information
        /// </summary>
        /// <param name="cloudID">Cloud ID</param>
        /// <param name="panelName">Panel Name</param>
        /// <param name="accountNumber">Account Number</param>
        /// <param name="destination">Receiver name</param>
        /// <param name="grabLicense">Request a valid license for the panel</param>
        public void SetPanelDetail(string cloudID, string panelName, string accountNumber, string destination, bool grabLicense)
        {
            // The general text is stored first and stays in place after a successful update.
            _errorString = "General Error attempting to query panel detail.";


            if (!String.IsNullOrWhiteSpace(cloudID) &&
                !String.IsNullOrWhiteSpace(_protocolVersion))
            {
                // Formulate REST message for applicable panel information
                string restString = string.Format("{0}/panels/{1}",
                                                   _protocolVersion,
                                                   cloudID);

                // PUT to the same resource path that GetPanelDetail reads.
                RestRequest request = new RestRequest(restString, Method.PUT);

                request.AddHeader("Content-Type", "application/json");
                // RequestFormat Json makes AddBody serialize the object as JSON, matching the
                // Content-Type header.
                request.RequestFormat = DataFormat.Json;

                JSONPanelUpdate panelUpdate = new JSONPanelUpdate();

                // Load panel settings into JSON object
                panelUpdate.friendlyName = panelName;
                // grabLicense is sent as the hasValidLicense field, so passing true requests a
                // license for this panel.
                panelUpdate.hasValidLicense = grabLicense;
                panelUpdate.accountNumber = accountNumber;
                panelUpdate.destination = destination;

                // Add body as a class
                request.AddBody(panelUpdate);

                // Execute popualtes Content and StatusCode, not data
                RestResponse response = (RestResponse)_restClient.Execute(request);


                if (response != null)
                {
                    // Both 200 and 204 are accepted; the method returns nothing and does not turn
                    // a response body into an object.
                    if (response.StatusCode == HttpStatusCode.OK ||
                        response.StatusCode == HttpStatusCode.NoContent)
                    {
                        // Get content
                        string content = response.Content;

                        if (!String.IsNullOrWhiteSpace(content))
                        {
                            // Parse JSON
                            JavaScriptSerializer javaScriptSerializer = new JavaScriptSerializer();
                        }
                    }
                    else if (response.StatusCode == HttpStatusCode.Forbidden)
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.PanelAssigendToOtherCompany;

                        throw cbsRestException;
                    }
                    else if (response.StatusCode == HttpStatusCode.PreconditionFailed)
                    {
                        // Status 412 maps to NoFreeLicenseAvailable, as in the read methods.
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.NoFreeLicenseAvailable;

                        throw cbsRestException;
                    }
                    else
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.UnknownError;

                        throw cbsRestException;
                    }
                }
            }
        }



        /// <summary>
        /// Determines of exception handling is needed
        /// </summary>
        /// <param name="response">Response object</param>
        private void RestResponseExceptionHandler(RestResponse response)
        {
            // A null response is rejected with ArgumentNullException before any status is read.
            if (response == null)
                throw new ArgumentNullException();

            // Hanling errors
            bool exceptionHandlingNeeded = false;

            // Holds description if provided
            string supplementalStatusDescription = string.Empty;

            CBSRestException cbsRestException;

            // Sorts status codes into pass or throw: 100, 101, 200 to 204, 302, 304 and the Unused
            // member pass silently, while every other code, listed or falling to default, sets the
            // flag, including 205, 206 and redirects such as 301 and 307.
            switch (response.StatusCode)
            {
                // Informational
                case HttpStatusCode.Continue:
                    break;
                case HttpStatusCode.SwitchingProtocols:
                    break;

                // Successful
                case HttpStatusCode.OK:
                    break;
                case HttpStatusCode.Created:
                    break;
                case HttpStatusCode.Accepted:
                    break;
                case HttpStatusCode.NonAuthoritativeInformation:
                    break;
                case HttpStatusCode.NoContent:
                    break;
                case HttpStatusCode.ResetContent:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.PartialContent:
                    exceptionHandlingNeeded = true;
                    break;

                // Redirects
                case HttpStatusCode.MultipleChoices:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.MovedPermanently:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.Found:
                    break;
                case HttpStatusCode.SeeOther:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.NotModified:
                    break;
                case HttpStatusCode.UseProxy:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.Unused:
                    break;
                case HttpStatusCode.TemporaryRedirect:
                    exceptionHandlingNeeded = true;
                    break;

                //Client Error
                case HttpStatusCode.BadRequest:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.Unauthorized:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.PaymentRequired:          // Reserved for future use.
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.Forbidden:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.NotFound:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.MethodNotAllowed:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.NotAcceptable:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.ProxyAuthenticationRequired:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.RequestTimeout:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.Conflict:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.Gone:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.LengthRequired:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.PreconditionFailed:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.RequestEntityTooLarge:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.RequestUriTooLong:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.UnsupportedMediaType:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.RequestedRangeNotSatisfiable:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.ExpectationFailed:
                    exceptionHandlingNeeded = true;
                    break;

                // Server Error
                case HttpStatusCode.InternalServerError:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.NotImplemented:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.BadGateway:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.ServiceUnavailable:
                    exceptionHandlingNeeded = true;
                    break;
                case HttpStatusCode.GatewayTimeout:
                    exceptionHandlingNeeded = true;
                    // Only 504 adds a hint, so its description carries three parts instead of two.
                    supplementalStatusDescription = "Please ensure the URL is valid.";
                    break;
                case HttpStatusCode.HttpVersionNotSupported:
                    exceptionHandlingNeeded = true;
                    break;

                // Unhandled
                default:
                    exceptionHandlingNeeded = true;
                    break;
            }
            

            // Handle any exceptions
            if (exceptionHandlingNeeded)
            {
                cbsRestException = new CBSRestException();

                // There is an eror message, for some reason StatusDescription is always OK only?
                cbsRestException.StatusCode = response.StatusCode;

                // With the hint the description is code, server status text and hint, e.g. "504 "
                // followed by the status text and "Please ensure the URL is valid."; otherwise it
                // is the numeric code, RestSharp's ErrorMessage and a trailing space, so a 404
                // with a null ErrorMessage yields "404  ".
                if(!string.IsNullOrWhiteSpace(supplementalStatusDescription))
                {
                    cbsRestException.StatusDescription = string.Format("{0} {1} {2}",
                                                                         (int)response.StatusCode,
                                                                         response.StatusDescription,
                                                                         supplementalStatusDescription);
                }
                else
                {
                    cbsRestException.StatusDescription = string.Format("{0} {1} ",
                                                                         (int)response.StatusCode,
                                                                         response.ErrorMessage);
                }

                // ConnectionStatus is left unset on this exception, unlike the ones thrown by the
                // public methods.
                throw cbsRestException;
            }

        }



        /// <summary>
        /// https://<cbs-service-host>/rest/intrusion/{protocolVersion}/panels/{panelID}/connections
        /// </summary>
        /// <param name="relayProtocol">Relay protocol</param>
        /// <param name="panelID">Cloud ID</param>
        /// <returns>Web Socket URL</returns>
        public string GetWebSocketURL(string relayProtocol,
                                      string panelID)
        {
            _errorString = string.Empty;

            // Stays empty when an argument is blank, the response is null, the body is blank or
            // the parse result is null; if the parsed object's relayAddress is null, null is
            // returned instead.
            string wsURL = string.Empty;

            _errorString = "General Error attempting to get Web Socket URL.";

            // All three inputs, including the Version prefix, must be non-blank before a request
            // is built.
            if (!String.IsNullOrWhiteSpace(panelID) &&
                !String.IsNullOrWhiteSpace(_protocolVersion) &&
                !String.IsNullOrWhiteSpace(relayProtocol))
            {
                // Formulate REST message for applicable panel information
                string restString = string.Format("{0}/panels/{1}/connections", 
                                                   _protocolVersion,
                                                   panelID);

                // POST to the connections resource with a JSON body naming the relay protocol; on
                // 200 the body is read for the relay address.
                RestRequest request = new RestRequest(restString, Method.POST);

                request.AddHeader("Content-Type", "application/json");
                request.RequestFormat = DataFormat.Json;

                JSONRelayProtocol relayProtocolJSONObject = new JSONRelayProtocol();

                relayProtocolJSONObject.relayProtocol = relayProtocol;

                // Add body as a class
                request.AddBody(relayProtocolJSONObject);

                // Execute popualtes Content and StatusCode, not data
                RestResponse response = (RestResponse)_restClient.Execute(request);

                if (response != null)
                {
                    if (response.StatusCode == HttpStatusCode.OK)
                    {
                        // Get content - should have URL
                        if (!string.IsNullOrWhiteSpace(response.Content))
                        {
                            // Parse JSON
                            JavaScriptSerializer javaScriptSerializer = new JavaScriptSerializer();

                            JSONRelayAddress relayAddress = javaScriptSerializer.Deserialize<JSONRelayAddress>(response.Content);
                            
                            if ( relayAddress != null )
                            {
                                wsURL = relayAddress.relayAddress;
                            }
                        }
                    }
                    else if (response.StatusCode == HttpStatusCode.Forbidden)
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.PanelAssigendToOtherCompany;

                        throw cbsRestException;
                    }
                    else if (response.StatusCode == HttpStatusCode.PreconditionFailed)
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.NoFreeLicenseAvailable;

                        throw cbsRestException;
                    }
                    else if (response.StatusCode == HttpStatusCode.Conflict)
                    {
                        // Status 409 maps to RPSRSCConflict, a case only this method
                        // distinguishes.
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.RPSRSCConflict;

                        throw cbsRestException;
                    }
                    else
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.UnknownError;

                        throw cbsRestException;
                    }
                }
            }

            return wsURL;
        }


        /// <summary>
        /// Access last error as a string
        /// </summary>
        /// <returns>last error to occur as description</returns>
        public string GetLastError()
        {
            // Returns the stored text or an empty string and does not reset it, so repeated calls
            // return the same value.
            string lastError = string.Empty;

            if (!String.IsNullOrEmpty(_errorString))
            {
                lastError = _errorString;
            }

            return lastError;
        }



        /// <summary>
        /// set the rest api protocol version.
        /// For example: "/v3"
        /// </summary>
        public string Version
        {
            // The setter is the only accessor, and the value is used verbatim as the start of each
            // resource path, so "/v3" gives "/v3/panels".
            set
            {
                _protocolVersion = value;

            }
        }



        /// <summary>
        /// Authenticate the current web service user
        /// </summary>
        /// <param name="panelID">4 alph-numeric value</param>
        /// <returns>JSONAuthenticationToken</returns>
        public JSONAuthenticationToken GetAuthenticationToken(string panelID)
        {
            // An empty token object is returned when an input is blank, the response is null, or a
            // 201 arrives with blank content.
            JSONAuthenticationToken jsonAuthenticationToken = new JSONAuthenticationToken();

            _errorString = string.Empty;

            _errorString = "General Error attempting to get panel token.";

            if (!String.IsNullOrWhiteSpace(panelID) &&
                !String.IsNullOrWhiteSpace(_protocolVersion))
            {
                // Formulate REST message for applicable panel information
                string restString = string.Format("{0}/panels/{1}/token",
                                                   _protocolVersion,
                                                   panelID);

                RestRequest request = new RestRequest(restString, Method.POST);

                // Execute popualtes Content and StatusCode, not data
                RestResponse response = (RestResponse)_restClient.Execute(request);

                if (response != null)
                {
                    // Only 201 Created counts as success here; a 200 falls into the UnknownError
                    // branch and throws.
                    if (response.StatusCode == HttpStatusCode.Created)
                    {
                        // Get content - should have token
                        string content = response.Content;

                        if (!string.IsNullOrWhiteSpace(content))
                        {
                            // Parse JSON
                            JavaScriptSerializer javaScriptSerializer = new JavaScriptSerializer();

                            jsonAuthenticationToken = javaScriptSerializer.Deserialize<JSONAuthenticationToken>(content);
                        }

                    }
                    else if (response.StatusCode == HttpStatusCode.Forbidden)
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        // Status 403 maps to RPSUserNotAuthorized here, not to
                        // PanelAssigendToOtherCompany as in the panel methods.
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.RPSUserNotAuthorized;

                        throw cbsRestException;
                    }
                    else
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.UnknownError;

                        throw cbsRestException;
                    }
                }
            }

            return jsonAuthenticationToken;
        }


        /// <summary>
        /// Revokes Authentication token
        /// </summary>
        /// <param name="panelID">4 alph-numeric value</param>
        /// <returns>status code of the revoke request</returns>
        public HttpStatusCode RevokeAuthenticationToken(string panelID)
        {
            // Returned unchanged when no request is sent or the response is null; since every
            // status other than 204 throws, the result is either this 403 value or 204.
            HttpStatusCode statusCode = HttpStatusCode.Forbidden;

            JSONAuthenticationToken jsonAuthenticationToken = new JSONAuthenticationToken();
            _errorString = string.Empty;

            _errorString = "General Error attempting to revoke panel token.";

            if (!String.IsNullOrWhiteSpace(panelID) &&
                !String.IsNullOrWhiteSpace(_protocolVersion))
            {
                // Formulate REST message for applicable panel information
                string restString = string.Format("{0}/panels/{1}/token",
                                                   _protocolVersion, panelID);

                // DELETE on the same token resource that GetAuthenticationToken posts to.
                RestRequest request = new RestRequest(restString, Method.DELETE);

                // Execute popualtes Content and StatusCode, not data
                RestResponse response = (RestResponse)_restClient.Execute(request);


                if (response != null)
                {
                    statusCode = response.StatusCode;

                    // 204 is the only accepted result and needs no further work.
                    if (response.StatusCode == HttpStatusCode.NoContent)
                    {
                        // Token revoked
                    }
                    else if (response.StatusCode == HttpStatusCode.Forbidden)
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.RPSUserNotAuthorized;

                        throw cbsRestException;
                    }
                    else
                    {
                        CBSRestException cbsRestException = new CBSRestException();
                        cbsRestException.StatusCode = response.StatusCode;
                        cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.UnknownError;

                        throw cbsRestException;
                    }
                }
            }

            return statusCode;
        }


        public static void ToggleValidatingCerts(bool allowBadCerts)
        {
            ServicePointManager.ServerCertificateValidationCallback = allowBadCerts ? AcceptAllCertifications : (RemoteCertificateValidationCallback)null;
        }

        private static bool AcceptAllCertifications(object sender, X509Certificate certification, X509Chain chain, SslPolicyErrors sslPolicyErrors)
        {
            return true;
        }

        /// <summary>
        /// Ability to detect a fault in connection setup
        /// </summary>
        /// <returns>
        /// Success = 0,                    NO_ERROR = 0,
        /// NoNetworkAvailable = 1,         ERROR_NO_NETWORK = 1223,
        /// NoExistingAccount = 2,          ERROR_NO_EXISTING_ACCT = 1043,
        /// UserIsNotActivated = 3,         RPS_USER_NOT_ACTIVE = 1237,
        /// UnknownError = 4                do no map any SECCOMM error codes to this value
        /// </returns>
        public CBSEnums.ConnectionStatus TestConnection()
        {
            // Sends a GET to the user_evaluator resource; only 204, 401 and 424 produce a return
            // value, and every other status throws.
            CBSEnums.ConnectionStatus connectionStatus = CBSEnums.ConnectionStatus.UnknownError;

            // Formulate REST message
            string restString = string.Format("{0}/user_evaluator", _protocolVersion);
            // No check for an empty prefix here, so this can be called before Version is set and
            // then requests "/user_evaluator".
            RestRequest request = new RestRequest(restString, Method.GET);

            // Guilt by assocation -- host
            connectionStatus = CBSEnums.ConnectionStatus.UnknownError;

            // Execute popualtes Content and StatusCode, not data, gets wiped out
            RestResponse response = (RestResponse)_restClient.Execute(request);

            // Sometimes it ends up in Exception Message.. BAD
            var exception = response.ErrorException;

            if (response != null)
            {
                // 204 rather than 200 marks success for this resource; a 200 would throw
                // UnknownError.
                if (response.StatusCode == HttpStatusCode.NoContent)
                {
                    connectionStatus = CBSEnums.ConnectionStatus.Success;
                }
                else if (response.StatusCode == HttpStatusCode.Unauthorized) // 401
                {
                    connectionStatus = CBSEnums.ConnectionStatus.NoExistingAccount;
                }
                else if (response.StatusCode == (HttpStatusCode)424) // 424
                {
                    // Status 424 is matched by casting the number to HttpStatusCode and maps to
                    // UserIsNotActivated.
                    connectionStatus = CBSEnums.ConnectionStatus.UserIsNotActivated;
                }
                else
                {
                    // Any other status throws with UnknownError and keeps the code in StatusCode.
                    CBSRestException cbsRestException = new CBSRestException();
                    cbsRestException.StatusCode = response.StatusCode;
                    cbsRestException.ConnectionStatus = CBSEnums.ConnectionStatus.UnknownError;

                    throw cbsRestException;
                }
            }
            

            return connectionStatus;
        }
    }
}
