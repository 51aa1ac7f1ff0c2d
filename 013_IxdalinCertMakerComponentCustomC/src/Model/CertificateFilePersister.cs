using System;
using System.IO;
using Ixdalin.CertMakerComponent.Api.Exceptions;

namespace Ixdalin.CertMakerComponent.CustomControl.Model
{
    /// <summary>Writes a profile's bytes to a file of the given name in the given folder, replacing one there.</summary>
    public class CertificateFilePersister : ICertificatePersister
    {
        private readonly string _folder;

        public CertificateFilePersister(string folder)
        {
            _folder = folder;
        }

        public void SaveCertificate(byte[] certBytes, string name)
        {
            string path = Path.Combine(_folder, name);
            try
            {
                File.WriteAllBytes(path, certBytes);
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException)
            {
                throw new PersistCertificateException("Error saving profile " + path, e);
            }
        }
    }
}
