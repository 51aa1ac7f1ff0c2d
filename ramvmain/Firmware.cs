// 004 FirmwareUpdate: the firmware update wizard, opened as the main application opens it, with the
// stand-in panel link (FirmwareManagerTypeLib.CommUtility) for the connected panel.
using System;
using System.Linq;
using System.Windows.Forms;
using FirmwareManagerTypeLib;
using FirmwareUpdate;

namespace ramvmain
{
    internal static class Firmware
    {
        public const string Usage = "<panel-guid> [<panel state name=value> ...]";

        // firmware <panel-guid> [name=value ...]: shows the wizard for the account's panel and runs
        // until none of its windows is left on screen.
        public static int Run(string[] args)
        {
            if (args.Length < 1)
            {
                Console.WriteLine("firmware " + Usage);
                return 2;
            }
            CFirmwareUpdate firmware = new CFirmwareUpdate();
            firmware.SetAutoConnectSupport(true);
            firmware.SetPanelGUID(args[0]);
            firmware.SetConnectionType(0);
            firmware.ShowWizard(new CommUtility(args.Skip(1)));
            Timer shown = new Timer { Interval = 500 };
            shown.Tick += (s, e) =>
            {
                if (!Application.OpenForms.Cast<Form>().Any(f => f.Visible))
                {
                    Application.ExitThread();
                }
            };
            shown.Start();
            Application.Run();
            return 0;
        }
    }
}
