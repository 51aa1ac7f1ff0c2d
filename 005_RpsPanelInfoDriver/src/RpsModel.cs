using System.Collections.Generic;
using DalleLixInfo.DriverInterfaces.Model;
using Ixdalin.Core.Enumerations;

namespace Rps.PanelInfoDriver.RpsModel
{
    public class RpsEntity
    {
        public int EntityId { get; set; }
        public string EntityName { get; set; }
    }

    public class RpsPanelUser
    {
        public int UserIndex { get; set; }
        public string Passcode { get; set; }
        public List<byte> Authorities { get; set; }
        public bool RemoteAccessEnabled { get; set; }
    }

    /// <summary>
    /// A panel's record and DAT image. The connection fields carry the names of the driver's
    /// connection info models, which are filled from it by ConvertTo.
    /// </summary>
    public class PanelInfo
    {
        public string Id { get; set; }
        public int ProductId { get; set; }
        public byte PifStructureVersion { get; set; }
        public byte[] DatAsBytes { get; set; }
        public string IpAddress { get; set; }
        public int Port { get; set; }
        public string DataLockCode { get; set; }
        public string ProxyIpAddress { get; set; }
        public int ProxyPort { get; set; }
        public string PanelCloudId { get; set; }
        public string PanelCloudToken { get; set; }
    }

    public class RpsDealer
    {
        public string Name { get; set; }
        public string PhoneNumber { get; set; }
        public byte[] Logo { get; set; }
    }

    public class RpsProduct
    {
        public int ProductId { get; set; }
        public bool SupportsWyless { get; set; }
    }

    public class RpsPanelSummary
    {
        public string PanelId { get; set; }
        public int ProductId { get; set; }
        public string PanelName { get; set; }
        public bool SupportsWyless { get; set; }
        public bool SupportsCloud { get; set; }
        public bool SupportsRemoteUserAccessEnabling { get; set; }
    }

    /// <summary>The lowest operator security level that a function needs (0 when not set).</summary>
    public class SecurityLevelSettings
    {
        public int MinLevel { get; set; }
    }

    /// <summary>Where the cloud web services are, when the RPS settings point them elsewhere.</summary>
    public class CloudWebServices
    {
        public string Url { get; set; }
        public int? Port { get; set; }
    }

    public static class ConverterExtensions
    {
        public static Product ToDto(this RpsProduct product)
        {
            return new Product { ProductId = product.ProductId, SupportsWyless = product.SupportsWyless };
        }

        public static PanelSummary ToDto(this RpsPanelSummary summary)
        {
            return new PanelSummary
            {
                PanelId = summary.PanelId,
                ProductId = (ProductIds)summary.ProductId,
                PanelName = summary.PanelName,
                SupportsWyless = summary.SupportsWyless,
                SupportsCloud = summary.SupportsCloud,
                SupportsRemoteUserAccessEnabling = summary.SupportsRemoteUserAccessEnabling
            };
        }
    }
}
