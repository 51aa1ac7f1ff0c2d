// 010 NetCustomUI: the time zone picker and the point type dialog, shown as the main application
// shows them; what the user chose is printed when the dialog ends.
using System;
using ConfigWizard;
using Net_CustomUI;

namespace ramvmain
{
    internal static class CustomUI
    {
        // timezone [<offset in minutes> <sign: 1 behind UTC, 0 ahead>]: the selector opens on that
        // offset, or on the local zone without one; it hides itself on Ok and Cancel, and Cancel
        // leaves the hours and minutes empty.
        public static int TimeZone(string[] args)
        {
            var selector = new TimezoneSelector { sHours = args.Length > 0 ? args[0] : null, sSign = args.Length > 1 ? args[1] : "0" };
            selector.ShowDialog();
            Console.WriteLine("hours {0} minutes {1} sign {2}", selector.m_HoursUTC, selector.m_MinsUTC, selector.sSign);
            return selector.m_HoursUTC == "" ? 1 : 0;
        }

        // pointtype <type> <response> <style>: type and response in hex (e.g. 0A, C), style 0 (Single
        // EOL) or 1 (Dual EOL); prints SUCCESS (0) or ERROR (1) and the values handed back.
        public static int PointType(string[] args)
        {
            if (args.Length < 3)
            {
                Console.WriteLine("pointtype <type> <response> <style>");
                return 2;
            }
            int type = Convert.ToInt32(args[0], 16), response = Convert.ToInt32(args[1], 16), style = int.Parse(args[2]);
            string title = "Point 1", helpFile = "RPS.chm";
            int typeTopic = 1, styleTopic = 2, responseTopic = 3;
            long result = new frmPointType_Response().DisplayPointType_Response(ref type, ref response, ref style, ref title,
                ref helpFile, ref typeTopic, ref styleTopic, ref responseTopic);
            Console.WriteLine("result {0} type {1:X2} response {2:X} style {3}", result, type, response, style);
            return (int)result;
        }
    }
}
