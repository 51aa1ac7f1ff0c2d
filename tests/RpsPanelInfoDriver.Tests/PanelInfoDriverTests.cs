using System;
using System.Collections.Generic;
using System.Linq;
using DalleLixInfo.DriverInterfaces.Crytography;
using DalleLixInfo.DriverInterfaces.Enumerations;
using DalleLixInfo.DriverInterfaces.Exceptions;
using DalleLixInfo.DriverInterfaces.Interfaces;
using DalleLixInfo.DriverInterfaces.Model;
using Ixdalin.Core.Enumerations;
using Rps.PanelInfoDriver.RpsModel;
using ServiceStack;
using BRATEZA.Tests;
using Xunit;

namespace RpsPanelInfoDriver.Tests
{
    // 005's jobs through Rps.PanelInfoDriver.PanelInfoDriver over the RPS database.
    [Collection("RPS database")]
    public class PanelInfoDriverTests
    {
        private readonly IPanelInfoDriver _driver = new Rps.PanelInfoDriver.PanelInfoDriver(new RpsRepository(Rows.ConnectionString));

        private static T Decrypt<T>(string info)
        {
            return new RijndaelCryptographer(new byte[32], new byte[16]).Decrypt(info).FromJson<T>();
        }

        [Fact]
        public void SupportedProductsAreTheDriversListOnly()
        {
            var products = _driver.GetSupportedProducts();

            Assert.Equal(new[] { 120, 121, 131, 167 }, products.Select(p => p.ProductId).OrderBy(id => id));
            Assert.False(products.Single(p => p.ProductId == (int)ProductIds.D7412G).SupportsWyless);
        }

        [Fact]
        public void ACertMakerNeedsTheFunctionsSecurityLevel()
        {
            Db.Run("INSERT INTO Operator (UserName, Password, SecurityLevel) VALUES ('chief', 'pw', 15), ('clerk', 'pw', 3)");

            Assert.True(_driver.ValidateAsCertMaker("chief", "pw"));
            Assert.False(_driver.ValidateAsCertMaker("chief", "wrong"));
            Assert.False(_driver.ValidateAsCertMaker("clerk", "pw"));

            Db.Run("INSERT INTO SecurityLevelSettings (FunctionID, MinLevel) VALUES (40, 3)");
            try
            {
                Assert.True(_driver.ValidateAsCertMaker("clerk", "pw"));
            }
            finally
            {
                Db.Run("DELETE FROM SecurityLevelSettings WHERE FunctionID = 40");
            }
        }

        [Fact]
        public void AreasDoorsAndOutputsComeFromThePanelsDatImage()
        {
            string panel = Rows.AddPanel(ProductIds.D9412, 0, Rows.Format2Image());

            var entities = _driver.GetPanelEntities(panel, new List<EntityTypes> { EntityTypes.Areas, EntityTypes.Doors, EntityTypes.Outputs });

            Assert.Equal(32 + 8 + 255, entities.Count);
            Assert.Equal(new[] { "Shop", "Office" }, entities.Where(e => e.EntityType == EntityTypes.Areas).Take(2).Select(e => e.EntityName));
            Assert.Equal("Front door", entities.First(e => e.EntityType == EntityTypes.Doors).EntityName);
            Assert.Equal(1, entities.First(e => e.EntityName == "Siren").EntityId);
        }

        [Fact]
        public void SummariesHoldThePanelsOfSupportedProducts()
        {
            string panel = Rows.AddPanel(ProductIds.D9412, 0, new byte[0], "Summary Street", remoteUsers: true);
            string unsupported = Rows.AddPanel(ProductIds.D9412A, 0, new byte[0]);

            var summary = _driver.GetPanelSummariesForRemoteSecurityControl().Single(s => s.PanelId == panel);

            Assert.Equal("Summary Street", summary.PanelName);
            Assert.Equal(ProductIds.D9412, summary.ProductId);
            Assert.True(summary.SupportsWyless && summary.SupportsCloud && summary.SupportsRemoteUserAccessEnabling);
            Assert.Equal("Summary Street", _driver.GetPanelSummary(panel).PanelName);
            Assert.DoesNotContain(_driver.GetPanelSummariesForRemoteSecurityControl(), s => s.PanelId == unsupported);
            Assert.Throws<NotFoundException>(() => _driver.GetPanelSummary(unsupported));
        }

        [Fact]
        public void EligibleUsersHaveAPasscodeAndAnAuthorityAndAreNotUserZero()
        {
            string panel = Rows.AddPanel(ProductIds.D9412, 0, Rows.Format2Image());

            var users = _driver.GetPanelUsersEligibleForRemoteSecurityApplication(panel);

            Assert.Equal(new[] { "2:Bea", "4:Dan" }, users.Select(u => u.UserIndex + ":" + u.Name));
        }

        [Fact]
        public void ConnectionInfoIsEncryptedJsonWithThePasscodeOfTheUserKind()
        {
            string panel = Rows.AddPanel(ProductIds.D9412, 0, Rows.Format2Image());
            Db.Run("INSERT INTO CloudWebServices (Url, Port) VALUES ('https://cloud.test', 8443)");
            try
            {
                var udp = Decrypt<UdpConnectionInfo>(_driver.GetUdpConnectionInfo(panel));
                var dh = Decrypt<DiffieHellmanConnectionInfo>(_driver.GetDiffieHellmanConnectionInfo(panel, Mode2ConnectionUsers.Automation));
                var tls = Decrypt<TcpTlsConnectionInfo>(_driver.GetTcpTlsConnectionInfo(panel, Mode2ConnectionUsers.RemoteApplication));
                var wyless = Decrypt<WylessConnectionInfo>(_driver.GetWylessConnectionInfo(panel, Mode2ConnectionUsers.RemoteSecurityControl));
                var cloud = Decrypt<CloudConnectionInfo>(_driver.GetCloudConnectionInfo(panel, Mode2ConnectionUsers.Automation));

                Assert.Equal("127.0.0.1:7700 A1B2 RPS1", udp.IpAddress + ":" + udp.Port + " " + udp.DataLockCode + " " + udp.ConnectionPasscode);
                Assert.Equal("AUTO2 Automation 7700", dh.ConnectionPasscode + " " + dh.Mode2ConnectionUser + " " + dh.Port);
                Assert.Equal("APP3 RemoteApplication", tls.ConnectionPasscode + " " + tls.Mode2ConnectionUser);
                Assert.Equal("127.0.0.1:7800 RPS1 " + panel, wyless.IpAddress + ":" + wyless.Port + " " + wyless.ConnectionPasscode + " " + wyless.PanelId);
                Assert.Equal("cloud-1 token-1 AUTO2 https://cloud.test:8443", cloud.PanelCloudId + " " + cloud.PanelCloudToken + " " + cloud.ConnectionPasscode + " " + cloud.CloudUriOverride);
            }
            finally
            {
                Db.Run("DELETE FROM CloudWebServices");
            }
        }

        [Fact]
        public void APasscodeTheFormatLacksEmptiesOrFailsTheConnectionInfo()
        {
            string panel = Rows.AddPanel(ProductIds.D7412G, 0, new byte[69339]);

            var dh = Decrypt<DiffieHellmanConnectionInfo>(_driver.GetDiffieHellmanConnectionInfo(panel, Mode2ConnectionUsers.Automation));

            Assert.Null(dh.IpAddress);
            Assert.Null(dh.ConnectionPasscode);
            Assert.Throws<NotSupportedException>(() => _driver.GetWylessConnectionInfo(panel, Mode2ConnectionUsers.Automation));
        }

        [Fact]
        public void TheDealerIsSavedAndReadBack()
        {
            Db.Run("DELETE FROM Dealer");
            Assert.Throws<NotFoundException>(() => _driver.GetDealerInfo());

            _driver.SaveDealerInfo(new DealerData { Name = "Alarm Co", PhoneNumber = "555-0100", Logo = new byte[] { 1, 2, 3 } });
            _driver.SaveDealerInfo(new DealerData { Name = "Alarm Co 2", PhoneNumber = "555-0101", Logo = new byte[] { 4, 5 } });

            var dealer = _driver.GetDealerInfo();
            Assert.Equal("Alarm Co 2 555-0101", dealer.Name + " " + dealer.PhoneNumber);
            Assert.Equal(new byte[] { 4, 5 }, dealer.Logo);
        }

        [Fact]
        public void AnUnknownPanelOrAProductWithoutADriverEndsInTheDriversException()
        {
            string noDriver = Rows.AddPanel(ProductIds.D9412A, 0, Rows.Format2Image());
            string unknown = Guid.NewGuid().ToString();

            Assert.Throws<NotFoundException>(() => _driver.GetUdpConnectionInfo(unknown));
            Assert.Throws<NotFoundException>(() => _driver.GetPanelUsersEligibleForRemoteSecurityApplication(unknown));
            Assert.Throws<NotSupportedException>(() => _driver.GetPanelUsersEligibleForRemoteSecurityApplication(noDriver));
        }
    }
}
