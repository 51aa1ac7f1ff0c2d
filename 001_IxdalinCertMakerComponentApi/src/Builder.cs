/*
 * Builds encrypted security certificates for panels and reports which remote connections a panel
 * can use, doing all panel access through a panel info driver created on first use. Panel
 * summaries give the product id, a protocol provider maps that id to a network protocol, and the
 * driver returns each kind of connection info as an encrypted JSON string that
 * DecryptConnectionInfo turns back into a model object. MakeCertificate combines the request
 * parameters, panel summary, dealer info, connection info and panel entities into a
 * SecurityCertificate, and SerializeAndEncrypt turns that into the bytes returned by
 * CreateCertificate. The two cryptographers and the protocol provider can be swapped through
 * internal setters, and the built-in defaults are used otherwise. The driver and the supported
 * product list are cached in fields after first use, so a replacement PanelInfoDriverFactory only
 * matters if it is set before the first driver call.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using Ixdalin.CertMakerComponent.Api.AutoMapper;
using Ixdalin.CertMakerComponent.Api.Enumerations;
using Ixdalin.CertMakerComponent.Api.Exceptions;
using Ixdalin.CertMakerComponent.Api.Properties;
using Ixdalin.CertMakerComponent.Api.Validators;
using Ixdalin.Core.Enumerations;
using Ixdalin.RSC.Certificates;
using Ixdalin.RSC.CertificatesV2;
using DalleLixInfo.DriverInterfaces.Crytography;
using DalleLixInfo.DriverInterfaces.Exceptions;
using DalleLixInfo.DriverInterfaces.Interfaces;
using FluentValidation;
using ServiceStack;

namespace Ixdalin.CertMakerComponent.Api
{
    /// <summary>
    /// Keeps one lazily created driver per instance, so every public call on the same Builder talks
    /// to the same panel system and connection string.
    /// </summary>
    public class Builder : IBuilder
    {
        #region Fields
        /// <summary>
        /// Passed to PanelInfoDriverFactory.Make together with _connectionString when the driver is
        /// first needed.
        /// </summary>
        private readonly Enumerations.PanelSystems _panelSystems;
        private readonly string _connectionString;
        /// <summary>
        /// Copied into BuilderInfo.HostingSystem of every certificate this instance makes.
        /// </summary>
        private readonly string _hostingSystem;

        /// <summary>
        /// Null until the PanelInfoDriver property is first read, then reused for the life of the
        /// instance.
        /// </summary>
        private IPanelInfoDriver _panelInfoDriver;
        /// <summary>
        /// Override set through the NetworkProtocolStrategyProvider property; while null, the
        /// standard provider below is used.
        /// </summary>
        private INetworkProtocolStrategyProvider _networkProtocolStrategyProvider;
        private readonly INetworkProtocolStrategyProvider _standardNetworkProtocolStrategyProvider =
            new NetworkProtocolStrategyProvider();
        
        /// <summary>
        /// Override used to decrypt the connection info strings returned by the driver; while null,
        /// _standardDriverCryptographer is used.
        /// </summary>
        private ICryptographer _driverCryptographer;
        private readonly ICryptographer _standardDriverCryptographer = new RijndaelCryptographer(
                new byte[32],   // placeholder key
                new byte[16]);  // placeholder IV

        /// <summary>
        /// Override used to encrypt serialized certificates; while null,
        /// _standardStringCryptographer is used.
        /// </summary>
        private IStringCryptographer _certificateCryptographer;
        private readonly IStringCryptographer _standardStringCryptographer = new StringCryptographer("CERTIFICATE_PASSPHRASE_PLACEHOLDER");

        /// <summary>
        /// Loaded once from the assembly resources. GetDefaultDealerLogo returns it, and
        /// GetDealerInfo falls back to it when the dealer has no logo.
        /// </summary>
        private readonly Bitmap _defaultDealerLogo;
        private readonly CertificateParametersValidator _certificateParametersValidator;

        /// <summary>
        /// Cache filled by the first call to GetSupportedProductIds and never refreshed afterwards.
        /// </summary>
        private List<DalleLixInfo.DriverInterfaces.Model.Product> _supportedProducts;
        /// <summary>
        /// Version of the executing assembly, written as a string into BuilderInfo.BuilderVersion.
        /// </summary>
        private readonly Version _version;
        #endregion

        #region Constructors
        /// <summary>
        /// The constructor does not contact the panel system. The driver is created only on first
        /// use, so PanelInfoDriverFactory can still be replaced after construction.
        /// </summary>
        public Builder(Enumerations.PanelSystems panelSystems, string connectionString, string hostingSystem)
        {
            _panelSystems = panelSystems;
            _connectionString = connectionString;
            _hostingSystem = hostingSystem;
            _certificateParametersValidator = new CertificateParametersValidator();
            _defaultDealerLogo = Resources.defaultLogo;
            PanelInfoDriverFactory = new PanelInfoDriverFactory();
            _version = Assembly.GetExecutingAssembly().GetName().Version;
        }
        #endregion
        
        #region Properties
        /// <summary>
        /// Settable so a different factory can be supplied. Because the driver is cached on first
        /// use, replacing the factory after any driver call has no effect.
        /// </summary>
        public IPanelInfoDriverFactory PanelInfoDriverFactory { get; set; }

        private IPanelInfoDriver PanelInfoDriver
        {
            // The first read creates the driver through the factory, and every later read returns
            // the same cached instance.
            get { return _panelInfoDriver ?? (_panelInfoDriver = PanelInfoDriverFactory.Make(_panelSystems, _connectionString)); }
        }

        internal INetworkProtocolStrategyProvider NetworkProtocolStrategyProvider
        {
            // Assigning null through the setter makes the getter fall back to the standard
            // provider again.
            get { return _networkProtocolStrategyProvider ?? _standardNetworkProtocolStrategyProvider; }
            set { _networkProtocolStrategyProvider = value; }
        }

        /// <summary>
        /// Whatever is set here must match the cryptographer the certificate consumer uses to
        /// decrypt, since SerializeAndEncrypt uses it for every certificate.
        /// </summary>
        internal IStringCryptographer CertificateCryptographer
        {
            get { return _certificateCryptographer ?? _standardStringCryptographer; }
            set { _certificateCryptographer = value; }
        }

        /// <summary>
        /// Must match the encryption the driver applies to the connection info strings, or FromJson
        /// in DecryptConnectionInfo receives unreadable text.
        /// </summary>
        internal ICryptographer DriverCryptographer
        {
            get { return _driverCryptographer ?? _standardDriverCryptographer; }
            set { _driverCryptographer = value; }
        }
        #endregion

        #region Public Interface
        /// <summary>
        /// Only the summary lookup has NotFoundException translated to EntityNotFoundException. The
        /// calls inside GetConnections fetch the summary again on their own.
        /// </summary>
        public PanelDetail GetPanelDetail(object panelId, Mode2ConnectionUsers mode2ConnectionUser)
        {
            DalleLixInfo.DriverInterfaces.Model.PanelSummary info;
            try
            {
                info = PanelInfoDriver.GetPanelSummary(panelId);
                // For ProductIds B6512, B5512 and B4512, SupportsWyless is cleared on this summary
                // instance. The PanelDetail built below reads only PanelName and
                // SupportsRemoteUserAccessEnabling from it.
                switch ((ProductIds)info.ProductId)
                {
                    case ProductIds.B6512:
                    case ProductIds.B5512:
                    case ProductIds.B4512:
                        info.SupportsWyless = false;
                        break;
                }
            }
            catch (NotFoundException e)
            {
                throw new EntityNotFoundException("No panel with id {0}".Fmt(panelId), typeof(PanelSummary), e);
            }
            // Connections runs the network, Wyless and cloud checks, each of which queries the
            // driver and decrypts connection info separately.
            PanelDetail panelDetail = new PanelDetail
                                      {
                                          PanelName = info.PanelName,
                                          Connections = GetConnections(panelId, mode2ConnectionUser),
                                          SupportsRemoteEnableUserOnPanel = info.SupportsRemoteUserAccessEnabling
                                      };

            return panelDetail;
        }

        /// <summary>
        /// ValidateAndThrow runs outside the try block, so validation failures reach the caller as
        /// FluentValidation exceptions. Any failure inside the try, including
        /// EntityNotFoundException and InvalidOperationException from MakeCertificate, is wrapped
        /// in CreateCertificateException.
        /// </summary>
        public CertificateResponse CreateCertificate(object panelId, CertificateParameters certificateParameters)
        {
            _certificateParametersValidator.ValidateAndThrow(certificateParameters);

            try
            {
                var securityCertificate = MakeCertificate(panelId, certificateParameters);
                // The DTO carries the certificate's readable fields. Certificate is then set to
                // the encrypted JSON of the whole certificate, so both describe the same object.
                var response = securityCertificate.ToDto();
                response.Certificate = SerializeAndEncrypt(securityCertificate);
                return response;
            }
            catch (Exception e)
            {
                throw new CreateCertificateException("Error creating profile", e);
            }
        }

        /// <summary>
        /// Unlike GetPanelDetail, this method does not translate NotFoundException, so driver
        /// exceptions reach the caller unchanged.
        /// </summary>
        public List<User> GetPanelUsers(object panelId)
        {
            var panelUsers = PanelInfoDriver.GetPanelUsersEligibleForRemoteSecurityApplication(panelId);
            var dtos = panelUsers.ConvertAll(u => u.ToDto());
            return dtos;
        }
        #endregion
        #region Helpers
        /// <summary>
        /// The certificate is serialized to JSON with ServiceStack and then encrypted with
        /// CertificateCryptographer. Reading it back needs the same cryptographer followed by JSON
        /// deserialization.
        /// </summary>
        internal byte[] SerializeAndEncrypt(SecurityCertificate securityCertificate)
        {
            var serializedAndEncryptedString = securityCertificate.ToJson();
            return CertificateCryptographer.Encrypt(serializedAndEncryptedString);
        }

        /// <summary>
        /// Steps run in a fixed order: panel summary, base fields and dealer info, then the
        /// optional network, Wyless and cloud sections, then authorized users, then entities. A
        /// throw in any step before the entity block aborts the whole certificate.
        /// </summary>
        internal SecurityCertificate MakeCertificate(object panelId, CertificateParameters certificateParameters)
        {
            DalleLixInfo.DriverInterfaces.Model.PanelSummary panelSummary;
            try
            {
                panelSummary = PanelInfoDriver.GetPanelSummary(panelId);
            }
            catch (NotFoundException e)
            {
                throw new EntityNotFoundException("Panel with id {0} not found".Fmt(panelId), typeof (PanelSummary), e);
            }

            // CreatedAt is local time in a 24-hour, second-precision format with no time zone.
            // CertificateGuid is new on every call, so two certificates made from the same
            // parameters still differ.
            var securityCertificate = new SecurityCertificate
            {
                CertificateType = certificateParameters.CertificateType,
                BuilderInfo = new BuilderInfo
                {
                    BuilderVersion = _version.ToString(),
                    CreatedAt = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"),
                    HostingSystem = _hostingSystem,
                    MachineCreatedOn = Environment.MachineName,
                    WindowsLogin = Environment.UserName
                },
                ExpirationDate = certificateParameters.ExpirationDate,
                PanelName = panelSummary.PanelName,
                ProductId = panelSummary.ProductId,
                StartDate = certificateParameters.EffectiveDate,
                CertificateGuid = Guid.NewGuid(),
                DealerInfo = GetDealerInfo().ToCertificateDealer(),
                CertificateVersion = "V2"
            };

            // Only the network section may proceed with a null Mode2ConnectionUser, and only for
            // the Udp protocol. Diffie-Hellman and TcpTls throw inside GetNetworkConnection when
            // it is missing.
            if (certificateParameters.EnableNetworkConnection)
            {
                securityCertificate.NetworkConnection = GetNetworkConnection(panelId, securityCertificate.ProductId, certificateParameters.Mode2ConnectionUser);
            }

            if (certificateParameters.EnableWylessConnection)
            {
                // The driver's Wyless and cloud lookups need a concrete user. A missing one throws
                // here, and CreateCertificate surfaces that as a CreateCertificateException.
                if (!certificateParameters.Mode2ConnectionUser.HasValue)
                {
                    throw new InvalidOperationException("mode2ConnectionUser must be specified for Cellular");
                }
                var wylessInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.WylessConnectionInfo>(PanelInfoDriver.GetWylessConnectionInfo(panelId, certificateParameters.Mode2ConnectionUser.Value));
                securityCertificate.WylessConnection = wylessInfo.ToDto();
                // Allowed is set after mapping, so any value produced by the DTO conversion is
                // overwritten with true.
                securityCertificate.WylessConnection.Allowed = true;
            }

            if (certificateParameters.EnableCloudConnection)
            {
                if (!certificateParameters.Mode2ConnectionUser.HasValue)
                {
                    throw new InvalidOperationException("mode2ConnectionUser must be specified for Cloud");
                }
                var cloudInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.CloudConnectionInfo>(PanelInfoDriver.GetCloudConnectionInfo(panelId, certificateParameters.Mode2ConnectionUser.Value));
                securityCertificate.IntrusionCloudConnection = cloudInfo.ToDto();
                securityCertificate.IntrusionCloudConnection.Allowed = true;
            }

            // Each authorized user is converted by ServiceStack ConvertTo, which matches
            // properties by name onto UserInfo.
            securityCertificate.AuthorizedUsers = certificateParameters.AuthorizedPanelUsers.ConvertAll(u => u.ConvertTo<UserInfo>());

            //  Panel Entities: (Area, Door and Output info)
            try
            {
                // One driver call asks for areas, doors and outputs together. The result is then
                // split by EntityType, and entities with a null or empty name are dropped. For
                // example, Area 1 "Lobby", Area 2 "" and Door 4 "Main" give one area, one door and
                // no outputs.
                var entities = 
                    PanelInfoDriver.GetPanelEntities(panelId, new List<DalleLixInfo.DriverInterfaces.Enumerations.EntityTypes>
                                                              {
                                                                  DalleLixInfo.DriverInterfaces.Enumerations.EntityTypes.Areas,
                                                                  DalleLixInfo.DriverInterfaces.Enumerations.EntityTypes.Doors,
                                                                  DalleLixInfo.DriverInterfaces.Enumerations.EntityTypes.Outputs
                                                              });
                // When the driver returns null, the three lists keep whatever values
                // SecurityCertificate gives them by default.
                if (entities != null)
                {
                    securityCertificate.AreaInfoList = entities
                        .Where(e => e.EntityType == DalleLixInfo.DriverInterfaces.Enumerations.EntityTypes.Areas && 
                                    !string.IsNullOrEmpty(e.EntityName))
                        .Select(e => new AreaInfo
                                     {
                                         Number = e.EntityId,
                                         Text = e.EntityName
                                     }).ToList();
                    securityCertificate.DoorInfoList = entities
                        .Where(e => e.EntityType == DalleLixInfo.DriverInterfaces.Enumerations.EntityTypes.Doors && 
                                    !string.IsNullOrEmpty(e.EntityName))
                        .Select(e => new DoorInfo
                                     {
                                         Number = e.EntityId,
                                         Text = e.EntityName
                                     }).ToList();
                    securityCertificate.OutputInfoList = entities
                        .Where(e => e.EntityType == DalleLixInfo.DriverInterfaces.Enumerations.EntityTypes.Outputs && 
                                    !string.IsNullOrEmpty(e.EntityName))
                        .Select(e => new OutputInfo
                                     {
                                         Number = e.EntityId,
                                         Text = e.EntityName
                                     }).ToList();
                }
            }
            catch (Exception)
            {
                //  This means that the panel does not support the retrieval of entities. However, the Gui will still work for this panel. 
                //  ie. we can still manually enter id numbers
            }
            // Any exception from the entity lookup is swallowed, so the certificate is still
            // returned, just without entity lists.
            return securityCertificate;
        }

        /// <summary>
        /// The protocol comes from the product id. For a protocol without a case, the method
        /// returns a new NetworkConnection whose Allowed is never set to true.
        /// </summary>
        private NetworkConnection GetNetworkConnection(object panelId, ProductIds productId, Mode2ConnectionUsers? mode2ConnectionUser)
        {
            var connectionInfo = new NetworkConnection();
            switch (NetworkProtocolStrategyProvider.DetermineProtocol(productId))
            {
                case NetworkProtocolStrategies.Udp:
                    // The Udp lookup takes only the panel id, which is why a missing
                    // Mode2ConnectionUser is tolerated in this branch.
                    var udpConnectionInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.UdpConnectionInfo>(PanelInfoDriver.GetUdpConnectionInfo(panelId));
                    connectionInfo = udpConnectionInfo.ToDto();
                    connectionInfo.Allowed = true;
                    break;
                case NetworkProtocolStrategies.DiffieHellman:
                    if (!mode2ConnectionUser.HasValue)
                    {
                        throw new InvalidOperationException("mode2ConnectionUser must be specified for Diffie-Hellman");
                    }
                    var diffieHellmanConnectionInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.DiffieHellmanConnectionInfo>(PanelInfoDriver.GetDiffieHellmanConnectionInfo(panelId, mode2ConnectionUser.Value));
                    connectionInfo = diffieHellmanConnectionInfo.ToDto();
                    connectionInfo.Allowed = true;
                    break;
                case NetworkProtocolStrategies.TcpTls:
                    if (!mode2ConnectionUser.HasValue)
                    {
                        throw new InvalidOperationException("mode2ConnectionUser must be specified for TcpTls ");
                    }
                    var tcpTlsConnectionInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.TcpTlsConnectionInfo>(PanelInfoDriver.GetTcpTlsConnectionInfo(panelId, mode2ConnectionUser.Value));
                    connectionInfo = tcpTlsConnectionInfo.ToDto();
                    connectionInfo.Allowed = true;
                    break;
                default:
                    break;
            }
            return connectionInfo;
        }

        /// <summary>
        /// NotFoundException from the driver becomes EntityNotFoundException. The default logo is
        /// substituted only when the mapped Logo is null.
        /// </summary>
        public DealerInfo GetDealerInfo()
        {
            try
            {
                var dealerInfo = PanelInfoDriver.GetDealerInfo();
                var dto = dealerInfo.ToDto();

                // return the Cert Maker default logo if the dealer logo returned is null
                if (dto.Logo == null)
                {
                    dto.Logo = _defaultDealerLogo;
                }
                return dto;
            }
            catch (NotFoundException e)
            {
                throw new EntityNotFoundException("No Dealer info found", typeof (DealerInfo), e);
            }
        }

        /// <summary>
        /// Name and PhoneNumber must both be non-null and non-empty before anything is sent to the
        /// driver. The info is mapped to a DTO and then converted by property name into DealerData
        /// for saving.
        /// </summary>
        public void SaveDealer(DealerInfo dealerInfo)
        {
            if (dealerInfo.Name.IsNullOrEmpty() || dealerInfo.PhoneNumber.IsNullOrEmpty())
            {
                throw new ArgumentException("Dealer info must include at least Name and PhoneNumber");
            }
            var dto = dealerInfo.ToDto();
            PanelInfoDriver.SaveDealerInfo(
                dto.ConvertTo<DalleLixInfo.DriverInterfaces.Interfaces.DealerData>());
        }

        public Bitmap GetDefaultDealerLogo()
        {
            return _defaultDealerLogo;
        }

        /// <summary>
        /// No NotFoundException handling here; the driver's list is mapped to PanelSummary one item
        /// at a time.
        /// </summary>
        public List<PanelSummary> GetSummaries()
        {
            var summaries = PanelInfoDriver.GetPanelSummariesForRemoteSecurityControl();
            var dtOs = summaries.ConvertAll(s => s.ToPanelSummary());
            return dtOs;
        }

        /// <summary>
        /// Unlike GetPanelDetail, a missing panel gives null instead of an exception, so callers
        /// must handle a null result.
        /// </summary>
        public PanelSummary GetSummary(object panelId)
        {
            try
            {
                var summary = PanelInfoDriver.GetPanelSummary(panelId);
                var dto = summary.ToPanelSummary();
                return dto;
            }
            catch (NotFoundException)
            {
                return null;
            }
        }

        /// <summary>
        /// Return the network, wyless and cloud connection info.
        /// </summary>
        public Connections GetConnections(object panelId, Mode2ConnectionUsers mode2ConnectionUser)
        {
            // Each property triggers its own summary lookup and decrypted connection-info fetch,
            // so one call makes several separate driver round trips.
            var connections = new Connections
                              {
                                  NetworkSupport = DetermineNetworkSupport(panelId, mode2ConnectionUser),
                                  WylessSupport = DetermineWylessSupport(panelId, mode2ConnectionUser),
                                  CloudSupport = DetermineCloudSupport(panelId, mode2ConnectionUser)
                              };

            return connections;
        }

        /// <summary>
        /// IsSupportedByPanel starts as true for every protocol, including unknown ones. Problems
        /// are collected as error codes rather than thrown, and HasRequiredInfomation is true only
        /// when none were added.
        /// </summary>
        public ConnectionSupport DetermineNetworkSupport(object panelId, Mode2ConnectionUsers mode2ConnectionUser)
        {
            var errors = new ConnectionSupport{IsSupportedByPanel = true};
            var summary = GetSummary(panelId);
            var productId = summary.ProductId;
            var protocol = NetworkProtocolStrategyProvider.DetermineProtocol(productId);

            // The three protocol branches check the same address, port and passcode rules; only
            // Udp also checks DataLockCode.
            switch (protocol)
            {
                case NetworkProtocolStrategies.Udp:
                    var udpConnectionInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.UdpConnectionInfo>(PanelInfoDriver.GetUdpConnectionInfo(panelId));
                    if (string.IsNullOrWhiteSpace(udpConnectionInfo.IpAddress))
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkIpMissing);
                    }
                    // A port counts as valid only within 1 to 65535. For example, 0 or 70000 both
                    // add NetworkPortMissing.
                    if (udpConnectionInfo.Port < 1 || udpConnectionInfo.Port > 65535)
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkPortMissing);
                    }
                    // The data lock code is required only for the Udp protocol.
                    if (string.IsNullOrWhiteSpace(udpConnectionInfo.DataLockCode))
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkDataLockMissing);
                    }
                    // A blank passcode adds the missing code. Otherwise, a passcode equal to
                    // "DISABLED" in any letter case, such as "Disabled", adds
                    // RemoteConnectionDisabled instead.
                    if (string.IsNullOrWhiteSpace(udpConnectionInfo.ConnectionPasscode))
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkConnectionPasscodeMissing);
                    }
                    else if (udpConnectionInfo.ConnectionPasscode.ToUpper() == "DISABLED")
                    {
                        errors.MissingInformation.Add(ErrorCodes.RemoteConnectionDisabled);
                    }
                    errors.HasRequiredInfomation = !errors.MissingInformation.Any();
                    return errors;
                case NetworkProtocolStrategies.DiffieHellman:
                    // Unlike Udp, the Diffie-Hellman and TcpTls lookups are keyed by the
                    // Mode2ConnectionUser as well as the panel id.
                    var diffieHellmanConnectionInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.DiffieHellmanConnectionInfo>(PanelInfoDriver.GetDiffieHellmanConnectionInfo(panelId, mode2ConnectionUser));
                    if (string.IsNullOrWhiteSpace(diffieHellmanConnectionInfo.IpAddress))
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkIpMissing);
                    }
                    if (diffieHellmanConnectionInfo.Port < 1 || diffieHellmanConnectionInfo.Port > 65535)
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkPortMissing);
                    }
                    if (string.IsNullOrWhiteSpace(diffieHellmanConnectionInfo.ConnectionPasscode))
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkConnectionPasscodeMissing);
                    }
                    else if (diffieHellmanConnectionInfo.ConnectionPasscode.ToUpper() == "DISABLED")
                    {
                        errors.MissingInformation.Add(ErrorCodes.RemoteConnectionDisabled);
                    }
                    errors.HasRequiredInfomation = !errors.MissingInformation.Any();
                    return errors;
                case NetworkProtocolStrategies.TcpTls:
                    var tcpTlsConnectionInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.TcpTlsConnectionInfo>(PanelInfoDriver.GetTcpTlsConnectionInfo(panelId, mode2ConnectionUser));
                    if (string.IsNullOrWhiteSpace(tcpTlsConnectionInfo.IpAddress))
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkIpMissing);
                    }
                    if (tcpTlsConnectionInfo.Port < 1 || tcpTlsConnectionInfo.Port > 65535)
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkPortMissing);
                    }
                    if (string.IsNullOrWhiteSpace(tcpTlsConnectionInfo.ConnectionPasscode))
                    {
                        errors.MissingInformation.Add(ErrorCodes.NetworkConnectionPasscodeMissing);
                    }
                    else if (tcpTlsConnectionInfo.ConnectionPasscode.ToUpper() == "DISABLED")
                    {
                        errors.MissingInformation.Add(ErrorCodes.RemoteConnectionDisabled);
                    }
                    errors.HasRequiredInfomation = !errors.MissingInformation.Any();
                    return errors;
                default:
                    // The product maps to no known protocol, so it gets UnsupportedPanelType.
                    // HasRequiredInfomation is left at its default.
                    errors.MissingInformation.Add(ErrorCodes.UnsupportedPanelType);
                    return errors;
            }
        }

        /// <summary>
        /// Decrypts with DriverCryptographer and then deserializes the JSON into T with
        /// ServiceStack. This is the single decode path for all connection info kinds.
        /// </summary>
        private T DecryptConnectionInfo<T>(string encryptedInfo)
        {
            var decryptedInfo = DriverCryptographer.Decrypt(encryptedInfo);
            var result = decryptedInfo.FromJson<T>();
            return result;
        }

        /// <summary>
        /// When the summary does not report Wyless support, an empty ConnectionSupport is returned
        /// with IsSupportedByPanel at its default and no error codes. Otherwise the same address,
        /// port and passcode rules as the network checks apply.
        /// </summary>
        public ConnectionSupport DetermineWylessSupport(object panelId, Mode2ConnectionUsers mode2ConnectionUser)
        {
            var summary = GetSummary(panelId);
            var errors = new ConnectionSupport();
            if(!summary.SupportsWyless)
            {
                return errors;
            }
            errors.IsSupportedByPanel = true;
            var wylessConnectionInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.WylessConnectionInfo>(PanelInfoDriver.GetWylessConnectionInfo(panelId, mode2ConnectionUser));
            if (string.IsNullOrWhiteSpace(wylessConnectionInfo.IpAddress))
            {
                errors.MissingInformation.Add(ErrorCodes.WylessIpMissing);
            }
            if (wylessConnectionInfo.Port < 1 || wylessConnectionInfo.Port > 65535)
            {
                errors.MissingInformation.Add(ErrorCodes.WylessPortMissing);
            }
            if (string.IsNullOrWhiteSpace(wylessConnectionInfo.ConnectionPasscode))
            {
                errors.MissingInformation.Add(ErrorCodes.WylessConnectionPasscodeMissing);
            }
            else if (wylessConnectionInfo.ConnectionPasscode.ToUpper() == "DISABLED")
            {
                errors.MissingInformation.Add(ErrorCodes.RemoteConnectionDisabled);
            }
            errors.HasRequiredInfomation = !errors.MissingInformation.Any();
            return errors;
        }

        /// <summary>
        /// Same shape as the Wyless check, but the cloud connection requires PanelCloudId and
        /// PanelCloudToken instead of an address and port.
        /// </summary>
        public ConnectionSupport DetermineCloudSupport(object panelId, Mode2ConnectionUsers mode2ConnectionUser)
        {
            var summary = GetSummary(panelId);
            var errors = new ConnectionSupport();
            if(!summary.SupportsCloud)
            {
                return errors;
            }
            errors.IsSupportedByPanel = true;
            var cloudConnectionInfo = DecryptConnectionInfo<DalleLixInfo.DriverInterfaces.Model.CloudConnectionInfo>(PanelInfoDriver.GetCloudConnectionInfo(panelId, mode2ConnectionUser));
            if (string.IsNullOrWhiteSpace(cloudConnectionInfo.PanelCloudId))
            {
                errors.MissingInformation.Add(ErrorCodes.CloudPanelIdentifierMissing);
            }
            if (string.IsNullOrWhiteSpace(cloudConnectionInfo.PanelCloudToken))
            {
                errors.MissingInformation.Add(ErrorCodes.CloudTokenMissing);
            }
            if (string.IsNullOrWhiteSpace(cloudConnectionInfo.ConnectionPasscode))
            {
                errors.MissingInformation.Add(ErrorCodes.CloudConnectionPasscodeMissing);
            }
            else if (cloudConnectionInfo.ConnectionPasscode.ToUpper() == "DISABLED")
            {
                errors.MissingInformation.Add(ErrorCodes.RemoteConnectionDisabled);
            }
            errors.HasRequiredInfomation = !errors.MissingInformation.Any();
            return errors;
        }

        /// <summary>
        /// The first call loads products from the driver and clears SupportsWyless on the B6512,
        /// B5512 and B4512 entries. Later calls return the same cached list instance, so changes
        /// made by callers persist.
        /// </summary>
        public List<DalleLixInfo.DriverInterfaces.Model.Product> GetSupportedProductIds()
        {
            if (_supportedProducts == null)
            {
                _supportedProducts = PanelInfoDriver.GetSupportedProducts();
                var remove = _supportedProducts.Where(p => (p.ProductId == (int) ProductIds.B6512) ||
                                                           (p.ProductId == (int) ProductIds.B5512) ||
                                                           (p.ProductId == (int) ProductIds.B4512)).ToList();
                foreach (var product in remove)
                {
                    product.SupportsWyless = false;
                }
            }
            return _supportedProducts;
        }
        /// <summary>
        /// Builds a new DTO list on each call from the cached product list, so callers cannot
        /// change the cache through the result.
        /// </summary>
        public List<ProductInfo> GetSupportedProducts()
        {
            var products = GetSupportedProductIds();
            var result = products.ConvertAll(p => p.ToDto());
            return result;
        }
        #endregion
    }
}
