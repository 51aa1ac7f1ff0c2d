using System;
using System.Collections.Generic;
using System.Net;
using RPSCloud;
using RPSCloud.Enums;
using RPSCloud.Exceptions;
using RPSCloud.JSONObjects;
using Xunit;
using Status = RPSCloud.CloudRestfulService.CloudConnectionStatus;

namespace RPSCloud.Tests
{
    // Against the cloud service and proxy stand-ins that scripts/setup.d/20-cloud.sh starts; the
    // settings come from the environment it exports, as ramvmain's cloud command reads them.
    public class CloudTests
    {
        private static string Env(string name)
        {
            return Environment.GetEnvironmentVariable(name);
        }

        private static WSStateInfo Settings(string url, string dealer, string password, bool useProxy = false, string proxyUser = null)
        {
            WSStateInfo info = new WSStateInfo();
            info.LoadWSParameters(url, dealer, password, dealer, useProxy, "127.0.0.1", Env("RPS_PROXY_PORT"), false, proxyUser, Env("RPS_PROXY_PASSWORD"), "");
            return info;
        }

        private static CloudRestfulService Cloud(string dealer = null, string password = null)
        {
            return new CloudRestfulService(Settings(Env("RPS_CLOUD_URL"), dealer ?? Env("RPS_CLOUD_DEALER"), password ?? Env("RPS_CLOUD_PASSWORD")));
        }

        // A client of CBSRESTful's own, for the jobs CloudRestfulService does not offer.
        private static CBSRESTful Cbs()
        {
            CBSRESTful cbs = new CBSRESTful();
            cbs.Version = "v1";
            cbs.SetupWebService(Env("RPS_CLOUD_URL"), Env("RPS_CLOUD_DEALER"), Env("RPS_CLOUD_PASSWORD"), true);
            return cbs;
        }

        private static string NewPanel()
        {
            return Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant();
        }

        private static Status AccountTest(CloudRestfulService cloud)
        {
            string error = null;
            Status status = Status.UN_KNOWN;
            cloud.TestCloudConnection(ref error, ref status);
            return status;
        }

        [Fact]
        public void ConfiguredClientPassesTheAccountTest()
        {
            Assert.Equal(Status.OK, AccountTest(Cloud()));
        }

        [Fact]
        public void AccountTestReportsWrongCredentialsAndADealerNotActivated()
        {
            Assert.Equal(Status.INVALID_CREDENTIALS, AccountTest(Cloud(password: "wrong")));
            Assert.Equal(Status.USER_NOT_ACTIVATED, AccountTest(Cloud(Env("RPS_CLOUD_INACTIVE_DEALER"))));
        }

        [Fact]
        public void ProxyTestPassesWithTheProxyCredentials()
        {
            IWebProxy systemProxy = WebRequest.DefaultWebProxy;
            Assert.Equal(WebProxyTest.ProxyConnectionStatus.OK,
                Cloud().TestProxyConnection(true, "127.0.0.1", Env("RPS_PROXY_PORT"), false, Env("RPS_PROXY_USER"), Env("RPS_PROXY_PASSWORD"), ""));
            // The test's proxy is its own request's: the application's other requests keep theirs.
            Assert.Same(systemProxy, WebRequest.DefaultWebProxy);
        }

        [Fact]
        public void MissingProxyCredentialsAreReported()
        {
            Assert.Equal(WebProxyTest.ProxyConnectionStatus.NO_PROXY_CREDENTIALS,
                Cloud().TestProxyConnection(true, "127.0.0.1", Env("RPS_PROXY_PORT"), false, "", "", ""));
            // The cloud client goes through the proxy of its settings too (an outside address, which
            // the proxy answers itself).
            CloudRestfulService cloud = new CloudRestfulService(Settings("http://cloud.invalid", "dealer", "password", true, "nobody"));
            Assert.Equal(Status.NO_PROXY_CREDENTIALS, AccountTest(cloud));
        }

        [Fact]
        public void PanelStatusFollowsLicenceAndRelayConnection()
        {
            CloudRestfulService cloud = Cloud();
            string panel = NewPanel(), error = null;
            Assert.Equal(Status.ERROR, cloud.GetPanelCloudConnectionStatus(panel, ref error));
            cloud.RegisterCloudService(panel, "Front", "1001", "Receiver", false);
            Assert.Equal(Status.NO_LICENSE, cloud.GetPanelCloudConnectionStatus(panel, ref error));
            cloud.RegisterCloudService(panel, "Front", "1001", "Receiver", true);
            Assert.Equal(Status.PANEL_NOT_CONNECTED, cloud.GetPanelCloudConnectionStatus(panel, ref error));
            cloud.GetCloudServiceURL(CloudRestfulService.RELAY_PROTOCOL_RPS, panel);
            Assert.Equal(Status.OK, cloud.GetPanelCloudConnectionStatus(panel, ref error));
        }

        [Fact]
        public void RegisteringAPanelTakesALicence()
        {
            string panel = NewPanel();
            JSONPanelDetail detail = Cloud().RegisterCloudService(panel, "Front door", "1002", "Receiver 1", true);
            Assert.Equal(panel, detail.panelID);
            Assert.Equal("Front door", detail.friendlyName);
            Assert.Equal("true", detail.hasValidLicense);
            Assert.False(string.IsNullOrEmpty(detail.expirationDate));
        }

        [Fact]
        public void WithNoFreeLicenceRegisteringFailsUntilOneIsGivenBack()
        {
            CloudRestfulService cloud = Cloud();
            List<string> taken = new List<string>();
            CBSRestException refused = null;
            while (refused == null && taken.Count < 20)
            {
                string panel = NewPanel();
                try
                {
                    cloud.RegisterCloudService(panel, "Panel", "1003", "Receiver", true);
                    taken.Add(panel);
                }
                catch (CBSRestException ex)
                {
                    refused = ex;
                    Assert.Null(cloud.GetCloudPanelDetails(panel));
                }
            }
            // A panel holding a licence is not registered again, so the licences go back through CBSRESTful.
            taken.ForEach(panel => Cbs().SetPanelDetail(panel, "Panel", "1003", "Receiver", false));
            Assert.Equal(HttpStatusCode.PreconditionFailed, refused.StatusCode);
            Assert.Equal(CBSEnums.ConnectionStatus.NoFreeLicenseAvailable, refused.ConnectionStatus);
            Assert.Equal("true", cloud.RegisterCloudService(NewPanel(), "Panel", "1003", "Receiver", true).hasValidLicense);
        }

        [Fact]
        public void PanelDetailsAreReadBackAndAnUnknownPanelGivesNone()
        {
            CloudRestfulService cloud = Cloud();
            string panel = NewPanel();
            cloud.RegisterCloudService(panel, "Garage", "1004", "Receiver 2", false);
            JSONPanelDetail detail = cloud.GetCloudPanelDetails(panel);
            Assert.Equal(new[] { "Garage", "1004", "Receiver 2", "false" }, new[] { detail.friendlyName, detail.accountNumber, detail.destination, detail.hasValidLicense });
            Assert.Null(cloud.GetCloudPanelDetails(NewPanel()));
        }

        [Fact]
        public void RelayAddressIsGivenForRpsAndForMode2()
        {
            CloudRestfulService cloud = Cloud();
            string rps = NewPanel(), mode2 = NewPanel();
            cloud.RegisterCloudService(rps, "Panel", "1005", "Receiver", true);
            cloud.RegisterCloudService(mode2, "Panel", "1006", "Receiver", true);
            Assert.EndsWith("/RPS/" + rps, cloud.GetCloudServiceURL(CloudRestfulService.RELAY_PROTOCOL_RPS, rps));
            Assert.EndsWith("/Mode2/" + mode2, cloud.GetCloudServiceURL(CloudRestfulService.RELAY_PROTOCOL_MODE2, mode2));
        }

        [Fact]
        public void RelayForTheOtherProtocolConflictsUntilTheTokenIsRevoked()
        {
            CloudRestfulService cloud = Cloud();
            string panel = NewPanel();
            cloud.RegisterCloudService(panel, "Panel", "1007", "Receiver", true);
            Assert.NotEqual("", cloud.GetCloudServiceURL(CBSEnums.RelayProtocolRPS, panel));
            Assert.Equal("", cloud.GetCloudServiceURL(CBSEnums.RelayProtocolMode2, panel));
            CBSRestException conflict = Assert.Throws<CBSRestException>(() => Cbs().GetWebSocketURL(CBSEnums.RelayProtocolMode2, panel));
            Assert.Equal(CBSEnums.ConnectionStatus.RPSRSCConflict, conflict.ConnectionStatus);
            cloud.RevokeAuthenticationToken(panel);
            Assert.NotEqual("", cloud.GetCloudServiceURL(CBSEnums.RelayProtocolMode2, panel));
        }

        [Fact]
        public void PanelTokenIsGiven()
        {
            CloudRestfulService cloud = Cloud();
            string panel = NewPanel();
            cloud.RegisterCloudService(panel, "Panel", "1008", "Receiver", true);
            Assert.Matches("^[0-9a-f]{32}$", cloud.GetAuthenticationToken(panel).token);
            Assert.Equal(HttpStatusCode.NotFound, Assert.Throws<CBSRestException>(() => cloud.GetAuthenticationToken(NewPanel())).StatusCode);
        }

        [Fact]
        public void PanelTokenIsRevoked()
        {
            CloudRestfulService cloud = Cloud();
            string panel = NewPanel();
            cloud.RegisterCloudService(panel, "Panel", "1009", "Receiver", true);
            cloud.GetAuthenticationToken(panel);
            Assert.Equal(HttpStatusCode.NoContent, cloud.RevokeAuthenticationToken(panel));
        }

        [Fact]
        public void ProtocolSupportIsAsked()
        {
            Assert.Equal(CBSEnums.ProtocolSupportEnum.Supported, Cbs().IsProtocolSupported("1", "RPS"));
            Assert.Equal(CBSEnums.ProtocolSupportEnum.Unsupported, Cbs().IsProtocolSupported("9", "RPS"));
        }

        [Fact]
        public void PanelsAreListedPageByPage()
        {
            CloudRestfulService cloud = Cloud();
            List<string> registered = new List<string> { NewPanel(), NewPanel(), NewPanel() };
            registered.ForEach(panel => cloud.RegisterCloudService(panel, "Panel", "1010", "Receiver", false));
            List<string> listed = new List<string>();
            CBSRESTful cbs = Cbs();
            JSONListOfPanels page;
            int last;
            do
            {
                page = cbs.GetAllPanels(listed.Count, 2, out last);
                Assert.InRange(page.panels.Count, 1, 2);
                page.panels.ForEach(p => listed.Add(p.panelID));
            }
            while (page.properties.hasNext);
            Assert.Subset(new HashSet<string>(listed), new HashSet<string>(registered));
        }

        [Fact]
        public void LastErrorTellsWhyTheProtocolIsNotSupported()
        {
            CBSRESTful cbs = Cbs();
            Assert.Equal(CBSEnums.ProtocolSupportEnum.Deprecated, cbs.IsProtocolSupported("0", "RPS"));
            Assert.Equal("Support for this protocol 0 and client RPS has been deprecated.", cbs.GetLastError());
        }

        [Fact]
        public void CertificateToggleAllowsBadCertificatesOnlyWhenAsked()
        {
            CloudRestfulService cloud = Cloud();
            cloud.ToggleValidatingCerts(true);
            Assert.True(ServicePointManager.ServerCertificateValidationCallback(null, null, null, System.Net.Security.SslPolicyErrors.RemoteCertificateChainErrors));
            cloud.ToggleValidatingCerts(false);
            Assert.Null(ServicePointManager.ServerCertificateValidationCallback);
        }
    }
}
