// 013 CertMakerComponent.CustomControl over 001's Builder: the host makes the builder on its RPS
// database (the connection string 003 reads from the Setup values) and shows the profile wizard.
using System;
using System.IO;
using System.Runtime.CompilerServices;
using BRATEZA.GlobalSettings;
using Ixdalin.CertMakerComponent.Api;
using Ixdalin.CertMakerComponent.Api.Enumerations;
using Ixdalin.CertMakerComponent.CustomControl;
using Ixdalin.Core.Enumerations;

namespace ramvmain
{
    internal static class CertMaker
    {
        public const string Usage = "<panel-id> <certificate-type> [RemoteSecurityControl|Automation|RemoteApplication]";

        public static int Run(string[] args)
        {
            if (args.Length < 2)
            {
                Console.WriteLine("certificate " + Usage);
                return 1;
            }
            Mode2ConnectionUsers user = args.Length > 2
                ? (Mode2ConnectionUsers)Enum.Parse(typeof(Mode2ConnectionUsers), args[2])
                : Mode2ConnectionUsers.RemoteSecurityControl;
            var builder = new Builder(PanelSystems.Rps, CGlobalSettings.GetServerDBConnectString(), "RPS");
            try
            {
                return ShowWizard(builder, args[0], args[1], user);
            }
            catch (Exception e) when (e is FileNotFoundException || e is TypeLoadException)
            {
                // Mono has no WPF: the wizard window cannot be made here.
                Console.WriteLine("The profile wizard is a WPF window and WPF is not available: " + e.Message);
                return 2;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static int ShowWizard(IBuilder builder, string panelId, string certificateType, Mode2ConnectionUsers user)
        {
            new WizardWindow(builder, panelId, certificateType, user).ShowDialog();
            return 0;
        }
    }
}
