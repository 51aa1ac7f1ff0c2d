// The builder's mappings between the driver's models, its own objects and the profile's parts.
// Same-named properties are copied with ServiceStack's ConvertTo; the rest are written out.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using DalleLixInfo.DriverInterfaces.Interfaces;
using DalleLixInfo.DriverInterfaces.Model;
using Ixdalin.RSC.Certificates;
using Ixdalin.RSC.CertificatesV2;
using ServiceStack;

namespace Ixdalin.CertMakerComponent.Api.AutoMapper
{
    public static class MappingExtensions
    {
        public static User ToDto(this PanelUser user)
        {
            return new User { UserName = user.Name, UserIndex = user.UserIndex, RemoteAccessEnabled = user.RemoteAccessEnabled };
        }

        public static Api.PanelSummary ToPanelSummary(this DalleLixInfo.DriverInterfaces.Model.PanelSummary summary)
        {
            return summary.ConvertTo<Api.PanelSummary>();
        }

        public static ProductInfo ToDto(this Product product)
        {
            return product.ConvertTo<ProductInfo>();
        }

        public static DealerInfo ToDto(this DealerData dealer)
        {
            var logo = dealer.Logo == null || dealer.Logo.Length == 0 ? null : new Bitmap(new MemoryStream(dealer.Logo));
            return new DealerInfo { Name = dealer.Name, PhoneNumber = dealer.PhoneNumber, Logo = logo };
        }

        public static DealerData ToDto(this DealerInfo dealer)
        {
            return new DealerData { Name = dealer.Name, PhoneNumber = dealer.PhoneNumber, Logo = ToPng(dealer.Logo) };
        }

        public static CertificateDealer ToCertificateDealer(this DealerInfo dealer)
        {
            var logo = ToPng(dealer.Logo);
            return new CertificateDealer { Name = dealer.Name, PhoneNumber = dealer.PhoneNumber, Logo = logo == null ? null : Convert.ToBase64String(logo) };
        }

        public static CertificateResponse ToDto(this SecurityCertificate certificate)
        {
            return certificate.ConvertTo<CertificateResponse>();
        }

        public static NetworkConnection ToDto(this UdpConnectionInfo info)
        {
            return info.ConvertTo<NetworkConnection>();
        }

        public static NetworkConnection ToDto(this DiffieHellmanConnectionInfo info)
        {
            return info.ConvertTo<NetworkConnection>();
        }

        public static NetworkConnection ToDto(this TcpTlsConnectionInfo info)
        {
            return info.ConvertTo<NetworkConnection>();
        }

        public static WylessConnection ToDto(this WylessConnectionInfo info)
        {
            var dto = info.ConvertTo<WylessConnection>();
            dto.PanelId = info.PanelId == null ? null : info.PanelId.ToString();
            return dto;
        }

        public static CloudConnection ToDto(this CloudConnectionInfo info)
        {
            return info.ConvertTo<CloudConnection>();
        }

        private static byte[] ToPng(Image image)
        {
            if (image == null)
            {
                return null;
            }
            using (var stream = new MemoryStream())
            {
                image.Save(stream, ImageFormat.Png);
                return stream.ToArray();
            }
        }
    }
}
