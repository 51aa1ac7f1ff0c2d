namespace Ixdalin.CertMakerComponent.CustomControl.Model
{
    using System.Windows;
    using CertMakerComponent.Api.Model.PfxCreation;

    public interface ICertificatePersister
    {
        /// <summary>
        /// Implementations decide where and how the certificate bytes are stored under name.
        /// </summary>
        void SaveCertificate(byte[] certBytes, string name);
    }
}
