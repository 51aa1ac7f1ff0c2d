using System;
using Ixdalin.CertMakerComponent.Api.Enumerations;
using Ixdalin.Core.Enumerations;
using DalleLixInfo.DriverInterfaces.Interfaces;
using Rps.PanelInfoDriver.RpsModel;

namespace Ixdalin.CertMakerComponent.Api
{
    public interface IPanelInfoDriverFactory
    {
        IPanelInfoDriver Make(PanelSystems panelSystems, string connectionString);
    }

    /// <summary>The driver of a panel system: for RPS, 005's driver over the RPS database.</summary>
    public class PanelInfoDriverFactory : IPanelInfoDriverFactory
    {
        public IPanelInfoDriver Make(PanelSystems panelSystems, string connectionString)
        {
            switch (panelSystems)
            {
                case PanelSystems.Rps:
                    return new Rps.PanelInfoDriver.PanelInfoDriver(new RpsRepository(connectionString));
                default:
                    throw new NotSupportedException("No panel info driver for " + panelSystems);
            }
        }
    }

    public interface INetworkProtocolStrategyProvider
    {
        NetworkProtocolStrategies DetermineProtocol(ProductIds productId);
    }

    /// <summary>
    /// How a product is reached over the network: the B series by TCP with TLS, the V4 and A panels
    /// by a Diffie-Hellman key exchange, the older G and D91xx panels by UDP with a data lock code.
    /// </summary>
    public class NetworkProtocolStrategyProvider : INetworkProtocolStrategyProvider
    {
        public NetworkProtocolStrategies DetermineProtocol(ProductIds productId)
        {
            switch (productId)
            {
                case ProductIds.B6512:
                case ProductIds.B5512:
                case ProductIds.B4512:
                    return NetworkProtocolStrategies.TcpTls;
                case ProductIds.D9412V4:
                case ProductIds.D7212GV4:
                case ProductIds.D9412A:
                case ProductIds.D9412PlusA:
                    return NetworkProtocolStrategies.DiffieHellman;
                case ProductIds.D9412:
                case ProductIds.D7412G:
                case ProductIds.D7212G:
                case ProductIds.D9127:
                case ProductIds.D9124:
                case ProductIds.D9127V2:
                    return NetworkProtocolStrategies.Udp;
                default:
                    return NetworkProtocolStrategies.None;
            }
        }
    }
}
