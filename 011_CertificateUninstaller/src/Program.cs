using System;
using System.Diagnostics;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;

namespace CertificateUninstaller
{
    internal class Program
    {
        private static void Main(string[] args)
        { // No internal errors should be displayed, or any CA certificates removed, if an uninstall has already been performed

            X509Store store = null;
            X509Certificate2 cert = null;
            try
            {
                store = new X509Store(StoreName.Root, StoreLocation.LocalMachine);
                // ReadWrite is needed for Remove. Opening the LocalMachine root store can fail
                // without admin rights. That lands in the catch, and the file is then not deleted.
                store.Open(OpenFlags.ReadWrite);
                // A subject-name search matches partial names too, and validOnly: false includes
                // expired or untrusted certificates. With no match, nothing is removed.
                X509Certificate2Collection certCollection = store.Certificates.Find(X509FindType.FindBySubjectName, "Ixdalin ST Root CA", validOnly: false);
                X509Certificate2Enumerator x509Certificate2Enumerator = certCollection.GetEnumerator();
                while (x509Certificate2Enumerator.MoveNext())
                {
                    cert = x509Certificate2Enumerator.Current;
                    store.Remove(cert);
                }
                store.Close();

                // Delay running the delete command by 3 seconds to allow the calling application to close.
                // Otherwise the uninstall fails due to the calling application (typically a PowerShell script) being open when the uninstaller tries to delete it.
                ProcessStartInfo ps = new ProcessStartInfo();
                // choice /D Y /T 3 only waits. & runs Del anyway, and the quotes keep paths with
                // spaces intact.
                ps.Arguments = "/C choice /C Y /N /D Y /T 3 & Del \"" + Assembly.GetExecutingAssembly().Location + "\"";
                ps.WindowStyle = ProcessWindowStyle.Hidden;
                ps.CreateNoWindow = true;
                ps.FileName = "cmd.exe";
                Process.Start(ps);
            }
            catch (Exception)
            {
                // Do nothing (no need to do any more processing)
            }
            finally
            {
            }
        }
    }
}
