using System;
using System.Diagnostics;
using Microsoft.Win32;
using System.IO;

namespace RPSElevation
{
    class Program
    {
        static void Main(string[] args)
        {

            RegistryKey myKey = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Ixdalin\RPS\Setup", true);
            if (myKey != null)
            {
                String installDir = (myKey.GetValue("InstallPath")).ToString();
                String USBInstalerPath;

                // Major version 6 or higher is Windows Vista and later, where the drivers and the
                // main application are run elevated.
                if (Environment.OSVersion.Version.Major >= 6)
                {
                    Console.WriteLine("Installing USB drivers. Please wait..");
                    if (File.Exists(@Environment.GetFolderPath(System.Environment.SpecialFolder.Windows) + "\\inf\\RBUS1CP.pnf"))
                    {
                        File.Delete(@Environment.GetFolderPath(System.Environment.SpecialFolder.Windows) + "\\inf\\RBUS1CP.pnf");
                    }
                    USBInstalerPath = installDir + "\\USBDrivers\\US1B";
                    // Picks the installer matching the bitness of the OS, not of this process.
                    if (Environment.Is64BitOperatingSystem)
                    {
                        USBInstalerPath += "\\x64";
                    }
                    else
                    {
                        USBInstalerPath += "\\x86";
                    }
                    USBInstalerPath += "\\dpinst.exe";

                    /* On Windows 7 the installer has to be installed in silent mode else it will fail.
                     */
                    if (Environment.OSVersion.Version.Major == 6 && Environment.OSVersion.Version.Minor == 1)
                    {
                        RunasElevated(USBInstalerPath, "/S");
                    }
                    else
                    {
                        RunasElevated(USBInstalerPath, "/SW");
                    }

                }

                Console.WriteLine("Applying initial settings to RPS. Please wait..");
                RunBrateZaMainApp ramvmain = new RunBrateZaMainApp();

                String BrateZaMainPath = @installDir + "\\bin\\ramvmain.exe";

                if (Environment.OSVersion.Version.Major >= 6)
                {
                    ramvmain.RunBrateZaMainAppElevated(BrateZaMainPath);
                }
                else
                {
                    ramvmain.RunBrateZaMainAppNonElevated(BrateZaMainPath);
                }

                // Blocks the main thread so the process stays alive until the Exited handler ends
                // it. Pressing Enter first quits without waiting for the application.
                Console.ReadLine();
            }
        }

        public static void RunasElevated(String fileName, String args)
        {
            Process myProc = new Process();
            try
            {
                myProc.StartInfo.FileName = fileName;
                // The runas verb works only with UseShellExecute set to true, and it shows the
                // elevation prompt where UAC is on.
                myProc.StartInfo.Verb = "runas";
                myProc.StartInfo.UseShellExecute = true;
                myProc.StartInfo.Arguments = args;
                myProc.Start();
                // Waits so the drivers are installed before the main application is started.
                myProc.WaitForExit();
            }
            catch (Exception e)
            {
                // A declined elevation prompt or a missing installer lands here, and Main still
                // goes on to apply initial settings.
                Console.WriteLine("An error occurred during USB installation \"{0}\":\n" + e.Message, fileName);
            }
        }

        /* Class definition for BrateZaMain run as an elevated process.
         */
        class RunBrateZaMainApp
        {
            Process bratezaProcess = new Process();

            public void RunBrateZaMainAppElevated(String fileName)
            {
                try
                {
                    bratezaProcess.StartInfo.FileName = fileName;
                    bratezaProcess.StartInfo.Verb = "runas";
                    bratezaProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
                    bratezaProcess.StartInfo.UseShellExecute = true;
                    bratezaProcess.StartInfo.Arguments = "-Elevated";
                    // Exited is raised only when this is true, so it is set before Start.
                    bratezaProcess.EnableRaisingEvents = true;
                    bratezaProcess.Exited += new EventHandler(bratezaProcesss_Exited);
                    bratezaProcess.Start();
                }
                catch (Exception e)
                {
                    Console.WriteLine("An error occurred trying to run the BrateZaMain application \"{0}\":\n" + e.Message, fileName);
                }
            }

            public void RunBrateZaMainAppNonElevated(String fileName)
            {
                try
                {
                    bratezaProcess.StartInfo.FileName = fileName;
                    bratezaProcess.EnableRaisingEvents = true;
                    bratezaProcess.StartInfo.Arguments = "-Elevated";
                    bratezaProcess.Exited += new EventHandler(bratezaProcesss_Exited);
                    bratezaProcess.Start();
                }
                catch (Exception e)
                {
                    Console.WriteLine("An error occurred trying to run the BrateZaMain application \"{0}\":\n" + e.Message, fileName);
                }
            }

            /// <summary>
            /// Runs on a thread-pool thread, not on the main thread.
            /// </summary>
            void bratezaProcesss_Exited(object sender, EventArgs e)
            {
                Console.WriteLine(
                    "Exit time:    {0}\r\nExit code:    {1}",
                    bratezaProcess.ExitTime, bratezaProcess.ExitCode);
                // Ends the whole program, including the Console.ReadLine wait in Main. The exit
                // code is always 0, whatever the application returned.
                Environment.Exit(0);
            }
        }
    }
}
