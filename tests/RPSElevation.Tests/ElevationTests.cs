using System;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace RPSElevation.Tests
{
    public class ElevationTests
    {
        private static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;

        // Runs RPSElevation.exe under Mono with a registry of its own; stdin stays open, as at a console.
        private static string Run(string registry)
        {
            var info = new ProcessStartInfo("mono", "\"" + Path.Combine(Here, "RPSElevation.exe") + "\"")
            {
                UseShellExecute = false,
                RedirectStandardInput = true,
                RedirectStandardOutput = true,
            };
            info.EnvironmentVariables["MONO_REGISTRY_PATH"] = registry;
            using (Process process = Process.Start(info))
            {
                string output = process.StandardOutput.ReadToEnd();
                Assert.True(process.WaitForExit(60000));
                Assert.Equal(0, process.ExitCode);
                return output;
            }
        }

        private static string NewFolder()
        {
            string folder = Path.Combine(Path.GetTempPath(), "elevation-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            return folder;
        }

        [Fact]
        public void InstallsTheDriversThenRunsTheMainApplicationAndReportsItsExit()
        {
            string install = NewFolder(), registry = NewFolder();
            string drivers = Path.Combine(install, "USBDrivers", "US1B", Environment.Is64BitOperatingSystem ? "x64" : "x86");
            Directory.CreateDirectory(drivers);
            File.Copy(Path.Combine(Here, "dpinst.exe"), Path.Combine(drivers, "dpinst.exe"));
            string bin = Path.Combine(install, "bin");
            Directory.CreateDirectory(bin);
            foreach (string file in Directory.GetFiles(Here, "*.dll"))
            {
                File.Copy(file, Path.Combine(bin, Path.GetFileName(file)));
            }
            File.Copy(Path.Combine(Here, "ramvmain.exe"), Path.Combine(bin, "ramvmain.exe"));
            string setup = Path.Combine(registry, "LocalMachine", "software", "ixdalin", "rps", "setup");
            Directory.CreateDirectory(setup);
            File.WriteAllText(Path.Combine(setup, "values.xml"),
                "<values><value name=\"InstallPath\" type=\"string\">" + install + "</value></values>");

            string output = Run(registry);

            // Under Mono the version is the kernel's: 006's own rule decides for this machine.
            Version os = Environment.OSVersion.Version;
            if (os.Major >= 6)
            {
                Assert.Contains("Installing USB drivers. Please wait..", output);
                Assert.Contains("dpinst stand-in: installing driver packages from " + drivers, output);
                Assert.Contains(os.Major == 6 && os.Minor == 1 ? "with switches '/S'" : "with switches '/SW'", output);
            }
            else
            {
                Assert.DoesNotContain("Installing USB drivers", output);
            }
            Assert.Contains("Applying initial settings to RPS. Please wait..", output);
            Assert.Contains("ramvmain <command> <arguments>", output);
            Assert.Contains("Exit code:    0", output);
        }

        [Fact]
        public void WithoutTheSetupKeyDoesNothing()
        {
            Assert.Equal("", Run(NewFolder()));
        }
    }
}
