// Stand-in for a panel's PIF (panel information file) assembly, loaded by name from the
// program's folder: reads the panel's DAT file, one line a parameter, "key=value|value|...".
using System.Collections.Generic;
using System.IO;
using NET_RpsTLB;

namespace NET_PEGDLL
{
    public class PIFDefinition : IPifDef
    {
        private readonly Dictionary<string, string[]> values = new Dictionary<string, string[]>();

        public int PanelType { get; set; }

        /// <summary>0, or 53 when the file is missing.</summary>
        public int LoadPIF(string file)
        {
            file = file.Replace('\\', Path.DirectorySeparatorChar);
            if (!File.Exists(file))
            {
                return 53;
            }
            values.Clear();
            foreach (string line in File.ReadAllLines(file))
            {
                int eq = line.IndexOf('=');
                if (eq > 0)
                {
                    values[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Split('|');
                }
            }
            return 0;
        }

        public string[] GetValues(string key) => values.TryGetValue(key, out string[] v) ? v : null;
    }
}
