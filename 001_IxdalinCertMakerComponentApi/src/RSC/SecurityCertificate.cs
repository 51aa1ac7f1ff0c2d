// The remote access profile ("security certificate") that the Remote Security Control app reads:
// Builder fills it, serialises it to JSON and encrypts it. The V2 namespace holds what the
// profile's second version added: the cellular and cloud connections and the panel's entity names.
using System;
using System.Collections.Generic;
using Ixdalin.Core.Enumerations;
using Ixdalin.RSC.CertificatesV2;

namespace Ixdalin.RSC.Certificates
{
    public class SecurityCertificate
    {
        public string CertificateVersion { get; set; }
        public Guid CertificateGuid { get; set; }
        public string CertificateType { get; set; }
        public BuilderInfo BuilderInfo { get; set; }
        public DateTime StartDate { get; set; }
        public DateTime ExpirationDate { get; set; }
        public string PanelName { get; set; }
        public ProductIds ProductId { get; set; }
        public CertificateDealer DealerInfo { get; set; }
        public NetworkConnection NetworkConnection { get; set; }
        public WylessConnection WylessConnection { get; set; }
        public CloudConnection IntrusionCloudConnection { get; set; }
        public List<UserInfo> AuthorizedUsers { get; set; }
        public List<AreaInfo> AreaInfoList { get; set; }
        public List<DoorInfo> DoorInfoList { get; set; }
        public List<OutputInfo> OutputInfoList { get; set; }
    }

    /// <summary>Who made the profile, where and when.</summary>
    public class BuilderInfo
    {
        public string BuilderVersion { get; set; }
        public string CreatedAt { get; set; }
        public string HostingSystem { get; set; }
        public string MachineCreatedOn { get; set; }
        public string WindowsLogin { get; set; }
    }

    /// <summary>The dealer shown in the app; Logo is a PNG image in Base64.</summary>
    public class CertificateDealer
    {
        public string Name { get; set; }
        public string PhoneNumber { get; set; }
        public string Logo { get; set; }
    }

    public class NetworkConnection
    {
        public bool Allowed { get; set; }
        public string IpAddress { get; set; }
        public int Port { get; set; }
        public string DataLockCode { get; set; }
        public string ConnectionPasscode { get; set; }
        public Mode2ConnectionUsers? Mode2ConnectionUser { get; set; }
    }

    public class UserInfo
    {
        public string UserName { get; set; }
        public int UserIndex { get; set; }
    }
}

namespace Ixdalin.RSC.CertificatesV2
{
    public class WylessConnection
    {
        public bool Allowed { get; set; }
        public string IpAddress { get; set; }
        public int Port { get; set; }
        public string ConnectionPasscode { get; set; }
        public Mode2ConnectionUsers Mode2ConnectionUser { get; set; }
        public string PanelId { get; set; }
    }

    public class CloudConnection
    {
        public bool Allowed { get; set; }
        public string PanelCloudId { get; set; }
        public string PanelCloudToken { get; set; }
        public string ConnectionPasscode { get; set; }
        public Mode2ConnectionUsers Mode2ConnectionUser { get; set; }
        public string CloudUriOverride { get; set; }
    }

    public class AreaInfo
    {
        public int Number { get; set; }
        public string Text { get; set; }
    }

    public class DoorInfo
    {
        public int Number { get; set; }
        public string Text { get; set; }
    }

    public class OutputInfo
    {
        public int Number { get; set; }
        public string Text { get; set; }
    }
}
