namespace Ixdalin.CertMakerComponent.CustomControl.Messages
{
    /// <summary>Sent when the date page is committed: the wizard builds and saves the profile.</summary>
    public class BuildCertificateMessage
    {
    }
}
