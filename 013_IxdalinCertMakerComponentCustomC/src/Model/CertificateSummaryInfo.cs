using Ixdalin.CertMakerComponent.Api;

namespace Ixdalin.CertMakerComponent.CustomControl.Model
{
    /// <summary>What the summary page shows: the build's parameters and panel, or why it failed.</summary>
    public class CertificateSummaryInfo
    {
        public CertificateParameters CertificateParameters { get; set; }
        public string PanelAccountName { get; set; }
        public bool IsBuildError { get; set; }
        public string BuildErrorsMessage { get; set; }
    }
}
