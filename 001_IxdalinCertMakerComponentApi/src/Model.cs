// The builder's contract and the objects it hands to its callers (the host and 013's wizard).
using System;
using System.Collections.Generic;
using System.Drawing;
using Ixdalin.CertMakerComponent.Api.Enumerations;
using Ixdalin.Core.Enumerations;
using Ixdalin.RSC.Certificates;

namespace Ixdalin.CertMakerComponent.Api
{
    public interface IBuilder
    {
        PanelDetail GetPanelDetail(object panelId, Mode2ConnectionUsers mode2ConnectionUser);
        CertificateResponse CreateCertificate(object panelId, CertificateParameters certificateParameters);
        List<User> GetPanelUsers(object panelId);
        DealerInfo GetDealerInfo();
        void SaveDealer(DealerInfo dealerInfo);
        Bitmap GetDefaultDealerLogo();
        List<PanelSummary> GetSummaries();
        PanelSummary GetSummary(object panelId);
        Connections GetConnections(object panelId, Mode2ConnectionUsers mode2ConnectionUser);
        ConnectionSupport DetermineNetworkSupport(object panelId, Mode2ConnectionUsers mode2ConnectionUser);
        ConnectionSupport DetermineWylessSupport(object panelId, Mode2ConnectionUsers mode2ConnectionUser);
        ConnectionSupport DetermineCloudSupport(object panelId, Mode2ConnectionUsers mode2ConnectionUser);
        List<DalleLixInfo.DriverInterfaces.Model.Product> GetSupportedProductIds();
        List<ProductInfo> GetSupportedProducts();
    }

    public class PanelDetail
    {
        public string PanelName { get; set; }
        public Connections Connections { get; set; }
        public bool SupportsRemoteEnableUserOnPanel { get; set; }
    }

    public class Connections
    {
        public ConnectionSupport NetworkSupport { get; set; }
        public ConnectionSupport WylessSupport { get; set; }
        public ConnectionSupport CloudSupport { get; set; }
    }

    /// <summary>Whether the panel has a kind of connection, and what its settings lack for a profile.</summary>
    public class ConnectionSupport
    {
        public ConnectionSupport()
        {
            MissingInformation = new List<ErrorCodes>();
        }

        public bool IsSupportedByPanel { get; set; }
        public bool HasRequiredInfomation { get; set; }
        public List<ErrorCodes> MissingInformation { get; set; }
    }

    public class CertificateParameters
    {
        public CertificateParameters()
        {
            AuthorizedPanelUsers = new List<User>();
        }

        public string CertificateType { get; set; }
        public Mode2ConnectionUsers? Mode2ConnectionUser { get; set; }
        public DateTime EffectiveDate { get; set; }
        public DateTime ExpirationDate { get; set; }
        public bool EnableNetworkConnection { get; set; }
        public bool EnableWylessConnection { get; set; }
        public bool EnableCloudConnection { get; set; }
        public List<User> AuthorizedPanelUsers { get; set; }
    }

    /// <summary>The encrypted profile, with what names it.</summary>
    public class CertificateResponse
    {
        public byte[] Certificate { get; set; }
        public Guid CertificateGuid { get; set; }
        public string PanelName { get; set; }
        public List<UserInfo> AuthorizedUsers { get; set; }
    }

    public class User
    {
        public string UserName { get; set; }
        public int UserIndex { get; set; }
        public bool RemoteAccessEnabled { get; set; }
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

    public class DealerInfo
    {
        public string Name { get; set; }
        public string PhoneNumber { get; set; }
        public Bitmap Logo { get; set; }
    }

    public class ProductInfo
    {
        public ProductIds ProductId { get; set; }
        public bool SupportsWyless { get; set; }
    }
}

namespace Ixdalin.CertMakerComponent.Api.Enumerations
{
    public enum PanelSystems
    {
        Rps
    }

    /// <summary>What a connection's settings lack; 013 shows each by the resource of the same name.</summary>
    public enum ErrorCodes
    {
        NetworkIpMissing,
        NetworkPortMissing,
        NetworkDataLockMissing,
        NetworkConnectionPasscodeMissing,
        RemoteConnectionDisabled,
        WylessIpMissing,
        WylessPortMissing,
        WylessConnectionPasscodeMissing,
        CloudPanelIdentifierMissing,
        CloudTokenMissing,
        CloudConnectionPasscodeMissing,
        UnsupportedPanelType
    }

    public enum NetworkProtocolStrategies
    {
        None,
        Udp,
        DiffieHellman,
        TcpTls
    }
}

namespace Ixdalin.CertMakerComponent.Api.Exceptions
{
    /// <summary>A record the profile needs is missing; EntityType names which (DealerInfo, PanelSummary).</summary>
    public class EntityNotFoundException : Exception
    {
        public EntityNotFoundException(string message, Type entityType, Exception innerException)
            : base(message, innerException)
        {
            EntityType = entityType;
        }

        public Type EntityType { get; private set; }
    }

    public class CreateCertificateException : Exception
    {
        public CreateCertificateException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }

    /// <summary>The profile was made but its file could not be written.</summary>
    public class PersistCertificateException : Exception
    {
        public PersistCertificateException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
