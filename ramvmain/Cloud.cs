// 008 RPSCloud: the cloud service client as the main application uses it. The host fills the
// settings from its database; here they come from the run's environment (scripts/setup.d/20-cloud.sh).
using System;
using System.Linq;
using System.Web.Script.Serialization;
using RPSCloud;
using RPSCloud.Exceptions;
using RPSCloud.JSONObjects;

namespace ramvmain
{
    internal static class Cloud
    {
        public const string Usage = "[certs <allowBadCerts>] test | proxy [<user> <password>] | status <panel> | register <panel> <name> <account> <destination> <grabLicense> | panel <panel> | relay <RPS|Mode2> <panel> | token <panel> | revoke <panel> | protocol <version> <clientId> | panels <pageSize>";

        private static WSStateInfo Settings()
        {
            WSStateInfo info = new WSStateInfo();
            string dealer = Environment.GetEnvironmentVariable("RPS_CLOUD_DEALER");
            string proxyPort = Environment.GetEnvironmentVariable("RPS_PROXY_PORT");
            info.LoadWSParameters(Environment.GetEnvironmentVariable("RPS_CLOUD_URL"), dealer, Environment.GetEnvironmentVariable("RPS_CLOUD_PASSWORD"), dealer,
                !string.IsNullOrEmpty(proxyPort), "127.0.0.1", proxyPort, false,
                Environment.GetEnvironmentVariable("RPS_PROXY_USER"), Environment.GetEnvironmentVariable("RPS_PROXY_PASSWORD"), "");
            return info;
        }

        public static int Run(string[] args)
        {
            WSStateInfo info = Settings();
            CloudRestfulService cloud = new CloudRestfulService(info);
            if (args.Length > 1 && args[0] == "certs")
            {
                cloud.ToggleValidatingCerts(bool.Parse(args[1]));
                args = args.Skip(2).ToArray();
            }
            // The jobs only CBSRESTful offers go to a client of its own, set up as CloudRestfulService sets up its one.
            CBSRESTful cbs = new CBSRESTful();
            cbs.Version = "v" + cloud.ProtocolVersion;
            cbs.SetupWebService(info.WebServiceURL, info.WSDealerID, info.WSPassword, true);
            cbs.SetupWebProxy(info.UseProxy, info.ProxyURL, info.ProxyPort, info.UseDefaultCredentials, info.ProxyUser, info.ProxyPassword, info.ProxyDomain);
            string error = string.Empty;
            try
            {
                switch (args.Length > 0 ? args[0] : "")
                {
                    case "test":
                        CloudRestfulService.CloudConnectionStatus status = CloudRestfulService.CloudConnectionStatus.UN_KNOWN;
                        cloud.TestCloudConnection(ref error, ref status);
                        return Print(status, error, status == CloudRestfulService.CloudConnectionStatus.OK);
                    case "proxy":
                        WebProxyTest.ProxyConnectionStatus proxy = cloud.TestProxyConnection(true, info.ProxyURL, info.ProxyPort, false,
                            args.Length > 2 ? args[1] : info.ProxyUser, args.Length > 2 ? args[2] : info.ProxyPassword, info.ProxyDomain);
                        return Print(proxy, "", proxy == WebProxyTest.ProxyConnectionStatus.OK);
                    case "status":
                        CloudRestfulService.CloudConnectionStatus panelStatus = cloud.GetPanelCloudConnectionStatus(args[1], ref error);
                        return Print(panelStatus, error, panelStatus != CloudRestfulService.CloudConnectionStatus.ERROR);
                    case "register":
                        return Print(cloud.RegisterCloudService(args[1], args[2], args[3], args[4], bool.Parse(args[5])));
                    case "panel":
                        return Print(cloud.GetCloudPanelDetails(args[1]));
                    case "relay":
                        string url = cloud.GetCloudServiceURL(args[1], args[2]);
                        return Print(url, "", url != "");
                    case "token":
                        return Print(cloud.GetAuthenticationToken(args[1]));
                    case "revoke":
                        return Print(cloud.RevokeAuthenticationToken(args[1]), "", true);
                    case "protocol":
                        return Print(cbs.IsProtocolSupported(args[1], args[2]), cbs.GetLastError(), true);
                    case "panels":
                        int start = 0, pageSize = int.Parse(args[1]), last;
                        JSONListOfPanels page;
                        do
                        {
                            page = cbs.GetAllPanels(start, pageSize, out last);
                            Console.WriteLine("panels {0}-{1}:", start, start + page.panels.Count - 1);
                            page.panels.ForEach(p => Print(p));
                            start += pageSize;
                        }
                        while (page.properties.hasNext);
                        return 0;
                }
            }
            catch (CBSRestException ex)
            {
                return Print((int)ex.StatusCode + " " + ex.ConnectionStatus, cbs.GetLastError(), false);
            }
            Console.WriteLine("ramvmain cloud " + Usage);
            return 1;
        }

        private static int Print(object result, string error, bool ok)
        {
            Console.WriteLine(string.IsNullOrEmpty(error) ? "{0}" : "{0} ({1})", result, error);
            return ok ? 0 : 1;
        }

        private static int Print(object json)
        {
            Console.WriteLine(new JavaScriptSerializer().Serialize(json));
            return json != null ? 0 : 1;
        }
    }
}
