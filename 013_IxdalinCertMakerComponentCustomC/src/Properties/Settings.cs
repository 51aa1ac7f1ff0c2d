namespace Ixdalin.CertMakerComponent.CustomControl.Properties
{
    using System.Configuration;

    /// <summary>The user's folders for the wizard, set by WizardWindow on each opening.</summary>
    internal sealed partial class Settings
    {
        [UserScopedSetting]
        [DefaultSettingValue("")]
        public string IxdalinAppFolder
        {
            get { return (string)this["IxdalinAppFolder"]; }
            set { this["IxdalinAppFolder"] = value; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("")]
        public string CertificateFolder
        {
            get { return (string)this["CertificateFolder"]; }
            set { this["CertificateFolder"] = value; }
        }
    }
}
