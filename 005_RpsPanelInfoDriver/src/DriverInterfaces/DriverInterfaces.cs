// The panel-info driver contract that 001's Builder calls and 005's PanelInfoDriver implements,
// with the models it hands over (mapped by property name with ServiceStack's ConvertTo and JSON).
using System;
using System.Collections.Generic;
using DalleLixInfo.DriverInterfaces.Enumerations;
using DalleLixInfo.DriverInterfaces.Model;
using Ixdalin.Core.Enumerations;

namespace DalleLixInfo.DriverInterfaces.Enumerations
{
    public enum EntityTypes
    {
        Areas,
        Doors,
        Outputs
    }
}

namespace DalleLixInfo.DriverInterfaces.Exceptions
{
    /// <summary>A panel, dealer or other record the caller asked for is not in the database.</summary>
    public class NotFoundException : Exception
    {
        public NotFoundException(string message) : base(message)
        {
        }
    }
}

namespace DalleLixInfo.DriverInterfaces.Interfaces
{
    public interface IPanelInfoDriver
    {
        List<Product> GetSupportedProducts();
        bool ValidateAsCertMaker(string username, string password);
        List<PanelEntity> GetPanelEntities(object panelId, List<EntityTypes> entityTypes);
        List<PanelSummary> GetPanelSummariesForRemoteSecurityControl();
        PanelSummary GetPanelSummary(object panelId);
        List<PanelUser> GetPanelUsersEligibleForRemoteSecurityApplication(object panelId);

        // Each connection info comes as JSON encrypted with the driver's RijndaelCryptographer.
        string GetUdpConnectionInfo(object panelId);
        string GetDiffieHellmanConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser);
        string GetTcpTlsConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser);
        string GetWylessConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser);
        string GetCloudConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser);

        DealerData GetDealerInfo();
        void SaveDealerInfo(DealerData dealer);
    }

    /// <summary>The dealer whose name, phone number and logo (image file bytes) each profile carries.</summary>
    public class DealerData
    {
        public string Name { get; set; }
        public string PhoneNumber { get; set; }
        public byte[] Logo { get; set; }
    }
}

namespace DalleLixInfo.DriverInterfaces.Model
{
    public class Product
    {
        public int ProductId { get; set; }
        public bool SupportsWyless { get; set; }
    }

    public class PanelSummary
    {
        public string PanelId { get; set; }
        public ProductIds ProductId { get; set; }
        public string PanelName { get; set; }
        public bool SupportsWyless { get; set; }
        public bool SupportsCloud { get; set; }
        public bool SupportsRemoteUserAccessEnabling { get; set; }
    }

    public class PanelEntity
    {
        public int EntityId { get; set; }
        public string EntityName { get; set; }
        public EntityTypes EntityType { get; set; }
    }

    public class PanelUser
    {
        public string Name { get; set; }
        public int UserIndex { get; set; }
        public bool RemoteAccessEnabled { get; set; }
    }

    public class UdpConnectionInfo
    {
        public string IpAddress { get; set; }
        public int Port { get; set; }
        public string DataLockCode { get; set; }
        public string ConnectionPasscode { get; set; }
    }

    public class DiffieHellmanConnectionInfo
    {
        public string IpAddress { get; set; }
        public int Port { get; set; }
        public string ConnectionPasscode { get; set; }
        public Mode2ConnectionUsers Mode2ConnectionUser { get; set; }
    }

    public class TcpTlsConnectionInfo
    {
        public string IpAddress { get; set; }
        public int Port { get; set; }
        public string ConnectionPasscode { get; set; }
        public Mode2ConnectionUsers Mode2ConnectionUser { get; set; }
    }

    /// <summary>The panel reached through the cellular (Wyless) gateway: the proxy's address and the panel.</summary>
    public class WylessConnectionInfo
    {
        public string IpAddress { get; set; }
        public int Port { get; set; }
        public string ConnectionPasscode { get; set; }
        public Mode2ConnectionUsers Mode2ConnectionUser { get; set; }
        public object PanelId { get; set; }
    }

    public class CloudConnectionInfo
    {
        public string PanelCloudId { get; set; }
        public string PanelCloudToken { get; set; }
        public string ConnectionPasscode { get; set; }
        public Mode2ConnectionUsers Mode2ConnectionUser { get; set; }
        public string CloudUriOverride { get; set; }
    }
}

namespace Ixdalin.Core.Enumerations
{
    /// <summary>
    /// The panel products, by the product ID the RPS database keeps for a panel. The IDs from 120 up
    /// are the ones the driver supports for remote access (its list 120 ... 168).
    /// </summary>
    public enum ProductIds
    {
        D9412 = 120,
        D7412G = 121,
        D9412A = 122,
        D9412PlusA = 123,
        D9412V4 = 131,
        D7212GV4 = 132,
        D7212G = 160,
        D9127 = 163,
        D9124 = 164,
        D9127V2 = 165,
        B6512 = 166,
        B5512 = 167,
        B4512 = 168
    }

    /// <summary>Who a profile's "mode 2" connection is for; each has its own passcode in the panel.</summary>
    public enum Mode2ConnectionUsers
    {
        RemoteSecurityControl,
        Automation,
        RemoteApplication
    }
}
