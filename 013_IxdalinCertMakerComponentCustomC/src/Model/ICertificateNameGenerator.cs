/*
 * Contract for producing a certificate name from no input; each implementation decides how names
 * are formed.
 */
namespace Ixdalin.CertMakerComponent.CustomControl.Model
{
    public interface ICertificateNameGenerator
    {
        string GenerateCertificateName();
    }
}
