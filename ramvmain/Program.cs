// The start of the program. The main application that hosts the parts is not in the code; this
// creates each part's real classes as that application would and sets one job going. A part's
// commands are in a file of their own beside this one.
using System;
using System.Collections.Generic;
using System.Linq;

namespace ramvmain
{
    internal static partial class Program
    {
        private class Command
        {
            public string Name;
            public string Usage;
            public Func<string[], int> Run;
        }

        // One line a command: its name, its arguments, and the part's entry that runs it.
        private static readonly List<Command> Commands = new List<Command>
        {
            new Command { Name = "cellular", Usage = Cellular.Usage, Run = Cellular.Run },
            new Command { Name = "certificate", Usage = CertMaker.Usage, Run = CertMaker.Run },
            new Command { Name = "cloud", Usage = Cloud.Usage, Run = Cloud.Run },
            new Command { Name = "firmware", Usage = Firmware.Usage, Run = Firmware.Run },
            new Command { Name = "connect", Usage = "<udp|tcp|tls|cbs> <host> <port> <hex bytes>", Run = PanelLink.Connect },
            new Command { Name = "ping", Usage = "<panel host or IP>", Run = PanelLink.Ping },
            new Command { Name = "usbport", Usage = "", Run = PanelLink.UsbPort },
            new Command { Name = "timezone", Usage = "[<offset minutes> <sign 1|0>]", Run = CustomUI.TimeZone },
            new Command { Name = "pointtype", Usage = "<type hex> <response hex> <style 0|1>", Run = CustomUI.PointType },
            new Command { Name = "report", Usage = Report.Usage, Run = Report.Run },
        };

        [STAThread]
        private static int Main(string[] args)
        {
            Command command = args.Length > 0 ? Commands.FirstOrDefault(c => c.Name == args[0]) : null;
            if (command == null)
            {
                // 006 RPSElevation starts the program with -Elevated only.
                Console.WriteLine("ramvmain <command> <arguments>; the commands:");
                foreach (Command c in Commands)
                {
                    Console.WriteLine("  {0} {1}", c.Name, c.Usage);
                }
                return args.Length == 0 || args[0] == "-Elevated" ? 0 : 1;
            }
            return command.Run(args.Skip(1).ToArray());
        }
    }
}
