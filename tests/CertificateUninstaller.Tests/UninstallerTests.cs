using System;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Threading;
using Xunit;

namespace CertificateUninstaller.Tests
{
    public class UninstallerTests
    {
        private static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;

        // A self-signed certificate made by openssl on this machine.
        private static X509Certificate2 MakeCertificate(string folder, string subject)
        {
            string file = Path.Combine(folder, Guid.NewGuid().ToString("N") + ".der");
            var info = new ProcessStartInfo("openssl", "req -x509 -newkey rsa:2048 -nodes -days 2 -outform DER -keyout /dev/null" +
                " -subj \"/CN=" + subject + "\" -out \"" + file + "\"") { UseShellExecute = false, RedirectStandardError = true };
            using (Process process = Process.Start(info))
            {
                process.StandardError.ReadToEnd();
                process.WaitForExit();
            }
            return new X509Certificate2(File.ReadAllBytes(file));
        }

        private static bool InRootStore(X509Certificate2 certificate)
        {
            var store = new X509Store(StoreName.Root, StoreLocation.LocalMachine);
            store.Open(OpenFlags.ReadOnly);
            bool found = store.Certificates.Find(X509FindType.FindByThumbprint, certificate.Thumbprint, false).Count > 0;
            store.Close();
            return found;
        }

        [Fact]
        public void RemovesTheRootCertificatesAndDeletesItself()
        {
            string folder = Path.Combine(Path.GetTempPath(), "uninstaller-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            X509Certificate2 ours = MakeCertificate(folder, "Ixdalin ST Root CA");
            X509Certificate2 other = MakeCertificate(folder, "Another Root CA " + Guid.NewGuid().ToString("N"));
            var store = new X509Store(StoreName.Root, StoreLocation.LocalMachine);
            store.Open(OpenFlags.ReadWrite);
            store.Add(ours);
            store.Add(other);
            store.Close();
            // The program deletes itself, so it runs from a copy.
            string exe = Path.Combine(folder, "CertificateUninstaller.exe");
            File.Copy(Path.Combine(Here, "CertificateUninstaller.exe"), exe);

            using (Process process = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\"") { UseShellExecute = false }))
            {
                Assert.True(process.WaitForExit(30000));
            }

            Assert.False(InRootStore(ours));
            Assert.True(InRootStore(other));
            Assert.True(File.Exists(exe));
            for (int i = 0; i < 100 && File.Exists(exe); i++)
            {
                Thread.Sleep(100);
            }
            Assert.False(File.Exists(exe));
            store.Open(OpenFlags.ReadWrite);
            store.Remove(other);
            store.Close();
        }
    }
}
