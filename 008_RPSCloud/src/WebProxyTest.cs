/*
 * Checks outbound HTTP reachability by sending one request to a fixed test address with a
 * 30-second timeout, either directly or through a proxy built from the given settings.
 * WebException failures are sorted by their status into ProxyConnectionStatus values, and any
 * other exception becomes ERROR. Each failure is written to Trace. When throwExceptions is true it
 * is then rethrown, wrapped with that message.
 */
namespace RPSCloud
{
	using System;
	using System.Diagnostics;
	using System.Net;

	public class WebProxyTest
	{
		public ProxyConnectionStatus TestProxyConnection(bool throwExceptions, bool useProxy, string proxyURL, string proxyPort, bool useDefaultCredentials, string proxyUser, string proxyPassword, string proxyDomain)
		{
			ProxyConnectionStatus status = ProxyConnectionStatus.OK;
			string testUrl = "http://www.google.com";
			string message = string.Empty;
			try
			{
				HttpWebRequest request = WebRequest.Create(testUrl) as HttpWebRequest;
				request.Timeout = 30000;
				// The proxy is set on this request only, so other WebRequests in the application
				// keep their own proxy.
				request.Proxy = new WebProxy();
				// Without a proxy the request carries empty credentials.
				request.Credentials = new NetworkCredential();
				if (useProxy)
				{
					int port = 0;
					// A port that does not parse leaves port at 0; for example "80a" gives 0.
					int.TryParse(proxyPort, out port);
					WebProxy proxy = new WebProxy(proxyURL, port);
					// With default credentials the request and the proxy both use the process's
					// login. Otherwise one NetworkCredential built from user, password and domain
					// is shared by both.
					if (useDefaultCredentials)
					{
						request.Credentials = CredentialCache.DefaultCredentials;
						proxy.UseDefaultCredentials = true;
					}
					else
					{
						proxy.Credentials = new NetworkCredential(proxyUser, proxyPassword, proxyDomain);
						request.Credentials = proxy.Credentials;
					}
					request.Proxy = proxy;
				}
				// GetResponse throws WebException for HTTP error codes, so this check only sees
				// other non-200 codes. These end as ERROR through the general catch.
				using (HttpWebResponse response = request.GetResponse() as HttpWebResponse)
				{
					if (response.StatusCode != HttpStatusCode.OK)
					{
						throw new Exception("Error locating web service");
					}
				}
			}
			catch (WebException ex)
			{
				switch (ex.Status)
				{
					case WebExceptionStatus.ConnectFailure:
						status = ProxyConnectionStatus.BAD_PROXY_PORT;
						break;
					case WebExceptionStatus.ConnectionClosed:
						status = ProxyConnectionStatus.WRONG_URL;
						break;
					case WebExceptionStatus.NameResolutionFailure:
					case WebExceptionStatus.ProxyNameResolutionFailure:
						status = ProxyConnectionStatus.WRONG_URL;
						break;
					// ProtocolError covers any HTTP error reply, for example a 407 from the proxy,
					// and is reported as NO_PROXY_CREDENTIALS.
					case WebExceptionStatus.ProtocolError:
						status = ProxyConnectionStatus.NO_PROXY_CREDENTIALS;
						break;
					case WebExceptionStatus.UnknownError:
					default:
						status = ProxyConnectionStatus.ERROR;
						break;
				}
				message = string.Format("Error testing connection to web service at \"{0}\":\r\n{1}", testUrl, ex);
				Trace.TraceError(message);
				if (throwExceptions)
				{
					throw new Exception(message, ex);
				}
			}
			catch (Exception ex)
			{
				message = string.Format("Error testing connection to web service at \"{0}\":\r\n{1}", testUrl, ex);
				Trace.TraceError(message);
				status = ProxyConnectionStatus.ERROR;
				if (throwExceptions)
				{
					throw new Exception(message, ex);
				}
			}
			return status;
		}

		public enum ProxyConnectionStatus
		{
			OK,
			NO_PROXY_CREDENTIALS,
			WRONG_URL,
			BAD_PROXY_PORT,
			BAD_PROXY_CREDENTIALS,
			ERROR,
		}
	}
}
