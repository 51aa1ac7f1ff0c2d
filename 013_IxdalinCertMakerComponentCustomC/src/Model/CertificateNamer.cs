using System.IO;
using System.Linq;
using Ixdalin.CertMakerComponent.Api;

namespace Ixdalin.CertMakerComponent.CustomControl.Model
{
    /// <summary>
    /// Names a profile file after whom it is for, so the e-mailed attachment starts with the user's
    /// name: "&lt;user&gt;_&lt;panel&gt;_&lt;first 8 digits of the profile's guid&gt;.rap", the user being
    /// "Multiple" for several users and left out for none. Characters a file name cannot hold become '_'.
    /// </summary>
    public class CertificateNamer : ICertificateNameGenerator
    {
        private readonly CertificateResponse _response;

        public CertificateNamer(CertificateResponse response)
        {
            _response = response;
        }

        public string GenerateCertificateName()
        {
            var users = _response.AuthorizedUsers;
            string user = users == null || users.Count == 0 ? null : users.Count == 1 ? users[0].UserName : "Multiple";
            string name = string.Join("_", new[] { user, _response.PanelName, _response.CertificateGuid.ToString("N").Substring(0, 8) }
                .Where(s => !string.IsNullOrEmpty(s))) + ".rap";
            return new string(name.Select(c => Path.GetInvalidFileNameChars().Contains(c) ? '_' : c).ToArray());
        }
    }
}
