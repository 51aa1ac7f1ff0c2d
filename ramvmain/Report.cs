// 002 NETRPSReport: the report jobs. As the main application does, it creates the reporter by its
// ProgId, hands it a callback object, sets the panel and calls a Start function, which shows its
// report window modally and returns 0 or the error number. A grid the host would hand over is read
// from a file (one row a line, cells separated by tabs).
using System;
using Microsoft.VisualBasic;
using NET_RpsTLB;

namespace ramvmain
{
    internal static class Report
    {
        public const string Usage = "panel <panel-guid> | accountnotes <panel-guid> | systemnotes | compare <panel-guid> <grid file> | list <title> <grid file>";

        /// <summary>The host's callback object: prints what the reporter reports (33 a report
        /// viewed, 34 printed or exported).</summary>
        public class Callback
        {
            public int CallBack(short code, string unused, string text, string panelGuid, string name)
            {
                Console.WriteLine("callback {0}: {1} ({2} {3})", code, text, panelGuid, name);
                return 0;
            }

            public int CallBack(short code, string unused, string text, string panelGuid, string panelType, string name)
            {
                return CallBack(code, unused, text, panelGuid, panelType + ", " + name);
            }
        }

        public static int Run(string[] args)
        {
            IReports reporter = (IReports)Interaction.CreateObject("clsReporter_NET.clsReporter");
            object callback = new Callback();
            reporter.CallBack(ref callback);
            object result;
            switch (args.Length > 0 ? args[0] : "")
            {
                case "panel" when args.Length == 2:
                    reporter.PanelGUID = args[1];
                    result = reporter.StartPanelReport();
                    break;
                case "accountnotes" when args.Length == 2:
                    reporter.PanelGUID = args[1];
                    result = reporter.StartAccountNoteReport();
                    break;
                case "systemnotes" when args.Length == 1:
                    result = reporter.StartSystemNoteReport();
                    break;
                case "compare" when args.Length == 3:
                    reporter.PanelGUID = args[1];
                    result = reporter.StartCompareReport(vsFlexArray.FromFile(args[2]));
                    break;
                case "list" when args.Length == 3:
                    result = reporter.StartListReport(vsFlexArray.FromFile(args[2]), args[1]);
                    break;
                default:
                    Console.WriteLine("ramvmain report " + Usage);
                    return 1;
            }
            Console.WriteLine("result: {0}", result);
            return Convert.ToInt32(result) == 0 ? 0 : 1;
        }
    }
}
