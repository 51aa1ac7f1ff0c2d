using System.Collections.Generic;
using DalleLixInfo.DriverInterfaces.Crytography;
using DalleLixInfo.DriverInterfaces.Enumerations;
using DalleLixInfo.DriverInterfaces.Exceptions;
using DalleLixInfo.DriverInterfaces.Interfaces;
using DalleLixInfo.DriverInterfaces.Model;
using Builder = Ixdalin.CertMakerComponent.Api.Builder;
using IPanelInfoDriverFactory = Ixdalin.CertMakerComponent.Api.IPanelInfoDriverFactory;
using Ixdalin.CertMakerComponent.Api.Enumerations;
using Ixdalin.Core.Enumerations;
using ServiceStack;

namespace CertMakerComponent.CustomControl.Tests
{
    /// <summary>
    /// The panel data the builder reads, in place of the RPS database: one D9412 panel "Main Office"
    /// (UDP network link complete, cloud without its token) with three users.
    /// </summary>
    internal class Panel : IPanelInfoDriver, IPanelInfoDriverFactory
    {
        public const string Id = "5d1b7c8e-0000-4000-8000-000000000001";
        private static readonly ICryptographer Crypt = new RijndaelCryptographer(new byte[32], new byte[16]);

        public static Builder Builder()
        {
            return new Builder(PanelSystems.Rps, "unused", "RPS") { PanelInfoDriverFactory = new Panel() };
        }

        public IPanelInfoDriver Make(PanelSystems panelSystems, string connectionString) { return this; }

        public PanelSummary GetPanelSummary(object panelId)
        {
            if ((string)panelId != Id)
                throw new NotFoundException("No supported panel with id " + panelId);
            return new PanelSummary { PanelId = Id, ProductId = ProductIds.D9412, PanelName = "Main Office", SupportsCloud = true };
        }

        public List<PanelUser> GetPanelUsersEligibleForRemoteSecurityApplication(object panelId)
        {
            return new List<PanelUser>
            {
                new PanelUser { Name = "Carol", UserIndex = 7, RemoteAccessEnabled = true },
                new PanelUser { Name = "Alice", UserIndex = 1, RemoteAccessEnabled = false },
                new PanelUser { Name = "Bob", UserIndex = 2, RemoteAccessEnabled = true },
            };
        }

        public string GetUdpConnectionInfo(object panelId)
        {
            return Crypt.Encrypt(new UdpConnectionInfo { IpAddress = "10.0.0.5", Port = 7700, DataLockCode = "1234", ConnectionPasscode = "pass" }.ToJson());
        }

        public string GetCloudConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser)
        {
            return Crypt.Encrypt(new CloudConnectionInfo { PanelCloudId = "cloud-1", ConnectionPasscode = "pass" }.ToJson());
        }

        public DealerData GetDealerInfo() { return new DealerData { Name = "Dealer", PhoneNumber = "555" }; }

        public List<PanelEntity> GetPanelEntities(object panelId, List<EntityTypes> entityTypes) { return new List<PanelEntity>(); }

        public string GetDiffieHellmanConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser) { throw new System.NotSupportedException(); }
        public string GetTcpTlsConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser) { throw new System.NotSupportedException(); }
        public string GetWylessConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser) { throw new System.NotSupportedException(); }
        public List<Product> GetSupportedProducts() { throw new System.NotSupportedException(); }
        public bool ValidateAsCertMaker(string username, string password) { throw new System.NotSupportedException(); }
        public List<PanelSummary> GetPanelSummariesForRemoteSecurityControl() { throw new System.NotSupportedException(); }
        public void SaveDealerInfo(DealerData dealer) { throw new System.NotSupportedException(); }
    }
}
