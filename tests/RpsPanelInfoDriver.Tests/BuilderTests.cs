using System;
using System.Drawing;
using System.Linq;
using DalleLixInfo.DriverInterfaces.Crytography;
using FluentValidation;
using Ixdalin.CertMakerComponent.Api;
using Ixdalin.CertMakerComponent.Api.Enumerations;
using Ixdalin.CertMakerComponent.Api.Exceptions;
using Ixdalin.Core.Enumerations;
using Ixdalin.RSC.Certificates;
using ServiceStack;
using BRATEZA.Tests;
using Xunit;

namespace RpsPanelInfoDriver.Tests
{
    // 001's jobs through Ixdalin.CertMakerComponent.Api.Builder, as the host creates it for RPS.
    [Collection("RPS database")]
    public class BuilderTests
    {
        private readonly Builder _builder = new Builder(PanelSystems.Rps, Rows.ConnectionString, "RPS");

        private static CertificateParameters Parameters()
        {
            return new CertificateParameters
            {
                CertificateType = "RSC",
                Mode2ConnectionUser = Mode2ConnectionUsers.RemoteSecurityControl,
                EffectiveDate = new DateTime(2025, 1, 1),
                ExpirationDate = new DateTime(2035, 12, 31, 23, 59, 59),
                EnableNetworkConnection = true
            };
        }

        [Fact]
        public void PanelDetailTellsWhatEachConnectionLacks()
        {
            string panel = Rows.AddPanel(ProductIds.D9412, 0, Rows.Format2Image(), "Detail Street", proxyIp: null, cloudToken: null, remoteUsers: true);

            var detail = _builder.GetPanelDetail(panel, Mode2ConnectionUsers.RemoteSecurityControl);

            Assert.Equal("Detail Street", detail.PanelName);
            Assert.True(detail.SupportsRemoteEnableUserOnPanel);
            Assert.True(detail.Connections.NetworkSupport.IsSupportedByPanel && detail.Connections.NetworkSupport.HasRequiredInfomation);
            Assert.Equal(ErrorCodes.WylessIpMissing, Assert.Single(detail.Connections.WylessSupport.MissingInformation));
            Assert.Equal(ErrorCodes.CloudTokenMissing, Assert.Single(detail.Connections.CloudSupport.MissingInformation));
            var notFound = Assert.Throws<EntityNotFoundException>(() => _builder.GetPanelDetail(Guid.NewGuid(), Mode2ConnectionUsers.RemoteSecurityControl));
            Assert.Equal(typeof(PanelSummary), notFound.EntityType);
        }

        [Fact]
        public void PanelUsersAreTheEligibleOnesByName()
        {
            string panel = Rows.AddPanel(ProductIds.D9412, 0, Rows.Format2Image());

            Assert.Equal(new[] { "Bea", "Dan" }, _builder.GetPanelUsers(panel).Select(u => u.UserName));
        }

        [Fact]
        public void ConnectionSupportFollowsTheProductsProtocolAndConnections()
        {
            var dat = Rows.Format2Image();
            PifDriverTests.Put(dat, 4847, "Disabled");
            string dh = Rows.AddPanel(ProductIds.D9412V4, 0, dat);
            string udp = Rows.AddPanel(ProductIds.D9412, 0, dat, dataLock: null);
            string noCellular = Rows.AddPanel(ProductIds.D7412G, 0, new byte[69339]);

            Assert.Empty(_builder.DetermineNetworkSupport(dh, Mode2ConnectionUsers.RemoteSecurityControl).MissingInformation);
            Assert.Equal(ErrorCodes.RemoteConnectionDisabled, Assert.Single(_builder.DetermineNetworkSupport(dh, Mode2ConnectionUsers.Automation).MissingInformation));
            Assert.Equal(ErrorCodes.NetworkDataLockMissing, Assert.Single(_builder.DetermineNetworkSupport(udp, Mode2ConnectionUsers.Automation).MissingInformation));
            Assert.False(_builder.DetermineWylessSupport(noCellular, Mode2ConnectionUsers.RemoteSecurityControl).IsSupportedByPanel);
            Assert.False(_builder.DetermineCloudSupport(noCellular, Mode2ConnectionUsers.RemoteSecurityControl).IsSupportedByPanel);
        }

        [Fact]
        public void TheProfileIsTheEncryptedCertificateOfThePanelsConnectionsUsersAndEntities()
        {
            _builder.SaveDealer(new DealerInfo { Name = "Alarm Co", PhoneNumber = "555-0100" });
            string panel = Rows.AddPanel(ProductIds.D9412, 0, Rows.Format2Image(), "Profile Street");
            var parameters = Parameters();
            parameters.EnableWylessConnection = parameters.EnableCloudConnection = true;
            parameters.AuthorizedPanelUsers = _builder.GetPanelUsers(panel).Take(1).ToList();

            var response = _builder.CreateCertificate(panel, parameters);

            var certificate = new StringCryptographer("CERTIFICATE_PASSPHRASE_PLACEHOLDER").Decrypt(response.Certificate).FromJson<SecurityCertificate>();
            Assert.Equal(response.CertificateGuid, certificate.CertificateGuid);
            Assert.Equal("Profile Street D9412 V2 RPS", certificate.PanelName + " " + certificate.ProductId + " " + certificate.CertificateVersion + " " + certificate.BuilderInfo.HostingSystem);
            Assert.Equal(parameters.ExpirationDate, certificate.ExpirationDate);
            Assert.True(certificate.NetworkConnection.Allowed && certificate.WylessConnection.Allowed && certificate.IntrusionCloudConnection.Allowed);
            Assert.Equal("RPS1 A1B2", certificate.NetworkConnection.ConnectionPasscode + " " + certificate.NetworkConnection.DataLockCode);
            Assert.Equal(panel, certificate.WylessConnection.PanelId);
            Assert.Equal("token-1", certificate.IntrusionCloudConnection.PanelCloudToken);
            Assert.Equal("2:Bea", string.Join(",", certificate.AuthorizedUsers.Select(u => u.UserIndex + ":" + u.UserName)));
            Assert.Equal(new[] { "Shop", "Office" }, certificate.AreaInfoList.Select(a => a.Text));
            Assert.Equal("1:Front door", string.Join(",", certificate.DoorInfoList.Select(d => d.Number + ":" + d.Text)));
            Assert.Equal("1:Siren", string.Join(",", certificate.OutputInfoList.Select(o => o.Number + ":" + o.Text)));
            Assert.Equal("Alarm Co", certificate.DealerInfo.Name);
            Assert.NotEmpty(certificate.DealerInfo.Logo); // the default logo, as the dealer has none
        }

        [Fact]
        public void ParametersThatFailValidationAreRefused()
        {
            var dates = Parameters();
            dates.ExpirationDate = dates.EffectiveDate;
            var connections = Parameters();
            connections.EnableNetworkConnection = false;
            var type = Parameters();
            type.CertificateType = "";

            foreach (var parameters in new[] { dates, connections, type })
                Assert.Throws<ValidationException>(() => _builder.CreateCertificate(Guid.NewGuid(), parameters));
        }

        [Fact]
        public void AProfileNeedsADealer()
        {
            string panel = Rows.AddPanel(ProductIds.D9412, 0, Rows.Format2Image());
            Db.Run("DELETE FROM Dealer");

            var e = Assert.Throws<CreateCertificateException>(() => _builder.CreateCertificate(panel, Parameters()));

            Assert.Equal(typeof(DealerInfo), Assert.IsType<EntityNotFoundException>(e.InnerException).EntityType);
        }

        [Fact]
        public void TheDealerIsSavedWithItsLogoAndNeedsANameAndPhone()
        {
            Assert.Throws<ArgumentException>(() => _builder.SaveDealer(new DealerInfo { Name = "Alarm Co" }));

            _builder.SaveDealer(new DealerInfo { Name = "Alarm Co", PhoneNumber = "555-0100", Logo = new Bitmap(20, 10) });

            var dealer = _builder.GetDealerInfo();
            Assert.Equal("Alarm Co 555-0100 20x10", dealer.Name + " " + dealer.PhoneNumber + " " + dealer.Logo.Width + "x" + dealer.Logo.Height);
        }

        [Fact]
        public void SummariesAndSupportedProductsComeThroughTheDriver()
        {
            string panel = Rows.AddPanel(ProductIds.D9412, 0, new byte[0], "Listed Street");

            Assert.Equal("Listed Street", _builder.GetSummaries().Single(s => s.PanelId == panel).PanelName);
            Assert.Null(_builder.GetSummary(Guid.NewGuid()));
            var products = _builder.GetSupportedProducts();
            Assert.False(products.Single(p => p.ProductId == ProductIds.B5512).SupportsWyless);
            Assert.True(products.Single(p => p.ProductId == ProductIds.D9412).SupportsWyless);
        }
    }
}
