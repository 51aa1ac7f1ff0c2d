// Stand-in for dpinst.exe, the Windows driver package installer that 006 RPSElevation runs from
// <InstallPath>\USBDrivers\US1B\<x64|x86>. There are no device drivers to install here: it names the
// driver packages (.inf files) of its folder and the switches it was given, and exits with 0.
using System;
using System.IO;

namespace dpinst
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            // The program starts it by a Windows path; Mono keeps its backslashes in the location.
            string folder = Path.GetDirectoryName(typeof(Program).Assembly.Location.Replace('\\', '/'));
            Console.WriteLine("dpinst stand-in: installing driver packages from {0} with switches '{1}'", folder, string.Join(" ", args));
            foreach (string inf in Directory.GetFiles(folder, "*.inf"))
            {
                Console.WriteLine("dpinst stand-in: {0}", Path.GetFileName(inf));
            }
            return 0;
        }
    }
}
