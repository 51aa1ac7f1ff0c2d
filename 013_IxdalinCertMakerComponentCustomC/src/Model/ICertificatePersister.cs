/*
 * Contract for storing raw certificate bytes under a given name; where they are stored is up to
 * each implementation.
 */
namespace Ixdalin.CertMakerComponent.CustomControl.Model
{
    using System.Windows;

    public interface ICertificatePersister
    {
        void SaveCertificate(byte[] certBytes, string name);
    }
}
