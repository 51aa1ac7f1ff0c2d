using System.Drawing;

namespace Ixdalin.CertMakerComponent.Api.Properties
{
    /// <summary>The builder's resources: the logo a profile carries when the dealer has none (defaultLogo.png beside this file).</summary>
    internal static class Resources
    {
        internal static Bitmap defaultLogo
        {
            get { return new Bitmap(typeof(Resources).Assembly.GetManifestResourceStream("Ixdalin.CertMakerComponent.Api.Properties.defaultLogo.png")); }
        }
    }
}
