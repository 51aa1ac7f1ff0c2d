/*
 * Serves panel data from an RPS repository through IPanelInfoDriver: products, panel summaries,
 * entity names, eligible users, dealer data, operator validation and connection details per
 * transport. Methods that need the panel's data block first load PanelInfo from the repository.
 * They then pick a PIF driver with PifDriverFactory from ProductId and PifStructureVersion and
 * read fields through it. Connection-info methods fill a transport-specific DTO with panel details
 * and the passcode for the requested connection user. The DTO is serialized to JSON and returned
 * encrypted by one shared cryptographer.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DalleLixInfo.DriverInterfaces.Crytography;
using DalleLixInfo.DriverInterfaces.Enumerations;
using DalleLixInfo.DriverInterfaces.Exceptions;
using DalleLixInfo.DriverInterfaces.Interfaces;
using DalleLixInfo.DriverInterfaces.Model;
using ServiceStack;
using ServiceStack.Logging;
using ServiceStack.Text;
using Ixdalin.Core.Enumerations;
using Rps.PanelInfoDriver.Interfaces;
using Rps.PanelInfoDriver.PifDrivers;
using Rps.PanelInfoDriver.RpsModel;
using PanelUser = DalleLixInfo.DriverInterfaces.Model.PanelUser;

namespace Rps.PanelInfoDriver
{
    public class PanelInfoDriver : IPanelInfoDriver
    {
        private readonly IRpsRepository _rpsRepository;
        private static readonly ILog Logger = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

        /// <summary>
        /// Passed to the repository on every product and panel-summary query.
        /// </summary>
        private readonly List<int> _supportedProductIds = new List<int> {120, 121, 131, 132, 160, 163, 164, 165, 166, 167, 168};
        /// <summary>
        /// One cryptographer per driver instance encrypts the JSON of every connection-info result.
        /// </summary>
        private readonly RijndaelCryptographer _driverCryptographer = new RijndaelCryptographer(new byte[32] /* key placeholder */,
        new byte[16] /* IV placeholder */);

        public PanelInfoDriver(IRpsRepository rpsRepository)
        {
            _rpsRepository = rpsRepository;
            _rpsRepository.GetRpsVersion();
            // Defaults to the real factory, but the public setter lets callers swap in another
            // IPifDriverFactory after construction.
            PifDriverFactory = new PifDriverFactory();
        }

        public IPifDriverFactory PifDriverFactory { get; set; }

        public List<Product> GetSupportedProducts()
        {
            var products = _rpsRepository.GetProducts(_supportedProductIds);
            return products.ConvertAll(p => ConverterExtensions.ToDto(p));
        }

        public bool ValidateAsCertMaker(string username, string password)
        {
            // Reads security level setting 40, and a MinLevel of 0 is replaced by 0x0F. So
            // MinLevel 0 validates the operator at level 15, while MinLevel 5 validates at 5.
            var securityLevel = _rpsRepository.GetSecurityLevelSettings(40);

            var securityLevelNumber = securityLevel.MinLevel == 0 ? 0x0F : securityLevel.MinLevel;

            return _rpsRepository.ValidateOperator(username, password, securityLevelNumber);
        }

        public List<PanelEntity> GetPanelEntities(object panelId, List<EntityTypes> entityTypes)
        {
            var returnList = new List<PanelEntity>();

            var panel = GetPanelInfo(panelId);

            // The driver is resolved once per call, so an unsupported product throws
            // NotSupportedException before any entity is read.
            var pifDriver = PifDriverFactory.Resolve(panel.ProductId, panel.PifStructureVersion);

            foreach (var entityType in entityTypes)
            {
                // Despite its name, this list holds whichever entity type is being read. Types
                // other than Areas, Doors and Outputs leave it empty and add nothing.
                List<RpsEntity> areas = new List<RpsEntity>();

                switch (entityType)
                {
                    case EntityTypes.Areas:
                        areas =  pifDriver.GetAreasText(panel.DatAsBytes);
                        break;
                    case EntityTypes.Doors:
                        areas = pifDriver.GetDoorsText(panel.DatAsBytes);
                        break;
                    case EntityTypes.Outputs:
                        areas = pifDriver.GetOutputsText(panel.DatAsBytes);
                        break;
                }

                // Each entry is tagged with the requested type, so asking for the same type twice
                // adds its names twice.
                returnList.AddRange(areas.Select(a => new PanelEntity
                {
                    EntityId = a.EntityId,
                    EntityName = a.EntityName,
                    EntityType = entityType
                }));
            }

            return returnList;
        }

        public List<PanelSummary> GetPanelSummariesForRemoteSecurityControl()
        {
            var summaries = _rpsRepository.GetPanelSummaries(_supportedProductIds);
            return summaries.ConvertAll(s => ConverterExtensions.ToDto(s));
        }

        public PanelSummary GetPanelSummary(object panelId)
        {
            var summary = _rpsRepository.GetPanelSummary(panelId, _supportedProductIds);
            return ConverterExtensions.ToDto(summary);
        }
        
        public List<PanelUser> GetPanelUsersEligibleForRemoteSecurityApplication(object panelId)
        {
            var panelInfo = GetPanelInfo(panelId);

            if (string.IsNullOrEmpty(panelInfo.Id)) 
                throw new NotFoundException("Rps Driver. Panel Id: {0}".Fmt(panelId));

            var driver = PifDriverFactory.Resolve(panelInfo.ProductId, panelInfo.PifStructureVersion);

            // User index 0 is dropped, and the rest are ordered by index before the eligibility
            // filter runs.
            var panelUsers = driver.GetPanelUsers(panelInfo.DatAsBytes).Where(x => x.UserIndex != 0).OrderBy(x => x.UserIndex);

            var returnList = new List<PanelUser>();

            // A user qualifies only with a non-empty passcode and at least one non-zero authority
            // byte.
            foreach (var user in panelUsers.Where(u => !string.IsNullOrEmpty(u.Passcode) && u.Authorities.Any(a => a > 0)))
            {
                // Names are looked up only for users that pass the filter.
                var userName = driver.GetPanelUserName(panelInfo.DatAsBytes, user.UserIndex);

                returnList.Add(new PanelUser
                {
                    Name = userName,
                    UserIndex = user.UserIndex,
                    RemoteAccessEnabled = user.RemoteAccessEnabled
                });
            }

            return returnList;
        }

        public string GetUdpConnectionInfo(object panelId)
        {
            var panelInfo = GetPanelInfo(panelId);

            if (string.IsNullOrEmpty(panelInfo.Id)) 
                throw new NotFoundException("Rps Driver. Panel Id: {0}".Fmt(panelId));

            var driver = PifDriverFactory.Resolve(panelInfo.ProductId, panelInfo.PifStructureVersion);

            // ConvertTo copies the PanelInfo properties whose names match into the DTO.
            var connectionInfo = panelInfo.ConvertTo<UdpConnectionInfo>();

            try
            {
                connectionInfo.ConnectionPasscode = driver.GetRpsPasscode(panelInfo.DatAsBytes);
            }
            catch (NotSupportedException)
            {
                // If the driver cannot supply the passcode, the whole DTO is replaced with an
                // empty one. The caller then receives encrypted JSON of default values rather than
                // panel details without a passcode.
                connectionInfo = new UdpConnectionInfo();
            }

            // Encryption is the last step, and every connection-info method returns this string
            // rather than the DTO.
            return _driverCryptographer.Encrypt(connectionInfo.ToJson());
        }

        public string GetDiffieHellmanConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser)
        {
            var panelInfo = GetPanelInfo(panelId);

            if (string.IsNullOrEmpty(panelInfo.Id)) 
                throw new NotFoundException("Rps Driver. Panel Id: {0}".Fmt(panelId));

            var driver = PifDriverFactory.Resolve(panelInfo.ProductId, panelInfo.PifStructureVersion);

            var connectionInfo = panelInfo.ConvertTo<DiffieHellmanConnectionInfo>();

            // Set before the passcode lookup, but lost if that lookup throws and the DTO is reset
            // below.
            connectionInfo.Mode2ConnectionUser = connectionUser;

            try
            {
                // A connectionUser not listed leaves ConnectionPasscode as the conversion set it.
                // With a format 1 panel, Automation and RemoteApplication throw and end in the
                // empty DTO.
                switch (connectionUser)
                {
                    case Mode2ConnectionUsers.RemoteSecurityControl: connectionInfo.ConnectionPasscode = driver.GetRpsPasscode(panelInfo.DatAsBytes); break;
                    case Mode2ConnectionUsers.Automation:            connectionInfo.ConnectionPasscode = driver.GetAutomationPasscode(panelInfo.DatAsBytes); break;
                    case Mode2ConnectionUsers.RemoteApplication:     connectionInfo.ConnectionPasscode = driver.GetApplicationPasscode(panelInfo.DatAsBytes); break;
                }
            }
            catch (NotSupportedException)
            {
                connectionInfo = new DiffieHellmanConnectionInfo();
            }

            return _driverCryptographer.Encrypt(connectionInfo.ToJson());
        }

        /// <summary>
        /// Every method loads its PanelInfo through this one repository call.
        /// </summary>
        private PanelInfo GetPanelInfo(object panelId)
        {
            var panelInfo = _rpsRepository.GetPanelInfo(panelId);
            return panelInfo;
        }

        public string GetTcpTlsConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser)
        {
            var panelInfo = GetPanelInfo(panelId);

            if (panelInfo == null) 
                throw new NotFoundException("Rps Driver. Panel Id: {0}".Fmt(panelId));

            var driver = PifDriverFactory.Resolve(panelInfo.ProductId, panelInfo.PifStructureVersion);

            var connectionInfo = panelInfo.ConvertTo<TcpTlsConnectionInfo>();

            connectionInfo.Mode2ConnectionUser = connectionUser;

            try
            {
                switch (connectionUser)
                {
                    case Mode2ConnectionUsers.RemoteSecurityControl: connectionInfo.ConnectionPasscode = driver.GetRpsPasscode(panelInfo.DatAsBytes); break;
                    case Mode2ConnectionUsers.Automation:            connectionInfo.ConnectionPasscode = driver.GetAutomationPasscode(panelInfo.DatAsBytes); break;
                    case Mode2ConnectionUsers.RemoteApplication:     connectionInfo.ConnectionPasscode = driver.GetApplicationPasscode(panelInfo.DatAsBytes); break;
                }
            }
            catch (NotSupportedException)
            {
                // Same reset-on-NotSupportedException rule as the UDP and Diffie-Hellman paths.
                connectionInfo = new TcpTlsConnectionInfo();
            }

            return _driverCryptographer.Encrypt(connectionInfo.ToJson());
        }

        public string GetWylessConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser)
        {
            var panelInfo = GetPanelInfo(panelId);

            if (panelInfo == null) 
                throw new NotFoundException("Rps Driver. Panel Id: {0}".Fmt(panelId));

            // Built by hand rather than converted: only the proxy address and port come from the
            // panel, and PanelId is the caller's object as passed.
            var connectionInfo = new WylessConnectionInfo
            {
                IpAddress = panelInfo.ProxyIpAddress,
                Port = panelInfo.ProxyPort,
                Mode2ConnectionUser = connectionUser,
                PanelId = panelId
            };

            var driver = PifDriverFactory.Resolve(panelInfo.ProductId, panelInfo.PifStructureVersion);

            // There is no try/catch here, so a NotSupportedException from the driver reaches the
            // caller instead of producing an empty DTO. An example is the automation passcode of a
            // format 1 panel.
            switch (connectionUser)
            {
                case Mode2ConnectionUsers.RemoteSecurityControl: connectionInfo.ConnectionPasscode = driver.GetRpsPasscode(panelInfo.DatAsBytes); break;
                case Mode2ConnectionUsers.Automation:            connectionInfo.ConnectionPasscode = driver.GetAutomationPasscode(panelInfo.DatAsBytes); break;
                case Mode2ConnectionUsers.RemoteApplication:     connectionInfo.ConnectionPasscode = driver.GetApplicationPasscode(panelInfo.DatAsBytes); break;
            }

            return _driverCryptographer.Encrypt(connectionInfo.ToJson());
        }
        
        public string GetCloudConnectionInfo(object panelId, Mode2ConnectionUsers connectionUser)
        {
            var panelInfo = GetPanelInfo(panelId);

            if (panelInfo == null) 
                throw new NotFoundException("Rps Driver. Panel Id: {0}".Fmt(panelId));

            var connectionInfo = panelInfo.ConvertTo<CloudConnectionInfo>();

            connectionInfo.Mode2ConnectionUser = connectionUser;

            var driver = PifDriverFactory.Resolve(panelInfo.ProductId, panelInfo.PifStructureVersion);

            // As in the Wyless path, driver exceptions here are not caught.
            switch (connectionUser)
            {
                case Mode2ConnectionUsers.RemoteSecurityControl: connectionInfo.ConnectionPasscode = driver.GetRpsPasscode(panelInfo.DatAsBytes); break;
                case Mode2ConnectionUsers.Automation:            connectionInfo.ConnectionPasscode = driver.GetAutomationPasscode(panelInfo.DatAsBytes); break;
                case Mode2ConnectionUsers.RemoteApplication:     connectionInfo.ConnectionPasscode = driver.GetApplicationPasscode(panelInfo.DatAsBytes); break;
            }

           // The repository override is applied only when its Url is non-empty. A Port, if
           // present, is appended after a colon, so Url X with Port 8443 gives X:8443, and without
           // a Port just X.
           var urlOverride = _rpsRepository.GetCloudWebServices();
            if (urlOverride != null && !urlOverride.Url.IsNullOrEmpty())
            {
                connectionInfo.CloudUriOverride = "{0}{1}".Fmt(urlOverride.Url, !urlOverride.Port.HasValue ? string.Empty : ":{0}".Fmt(urlOverride.Port));
            }

            return _driverCryptographer.Encrypt(connectionInfo.ToJson());
        }

        public DealerData GetDealerInfo()
        {
            var rpsDealer = _rpsRepository.GetDealer();
            // ConvertTo maps dealer data by matching property names between the repository model
            // and the interface DTO, and SaveDealerInfo maps the other way.
            return rpsDealer.ConvertTo<DealerData>();
        }

        public void SaveDealerInfo(DealerData dealer)
        {
            var rpsDealer = dealer.ConvertTo<RpsDealer>();
            _rpsRepository.SaveDealer(rpsDealer);
        }
    }
}
