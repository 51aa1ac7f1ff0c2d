// Stand-in for NET_PEGDLL, the panel programming engine (PEG). Load reads a PEG definition file
// (text, its format at the top of each file in Pegdefs/): the property pages of a panel type, each
// with its caption, its sub items and its parameters. LoadPropertyPage fills a page's parameters
// with the values that the PIF read from the panel's DAT file, one value a sub item.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using NET_RpsTLB;

namespace PEGDLL
{
    /// <summary>A list read from 1 to Count, as the engine's collections are.</summary>
    public class OneBased<T> : List<T>
    {
        public new T this[int index] => base[index - 1];
    }

    public class clsSubItem
    {
        public string Value { get; internal set; }
    }

    public class clsDSObject
    {
        public string DisplayValue { get; internal set; }
        /// <summary>The stored value; for a day-flags parameter, one Boolean a day of the year.</summary>
        public object Value { get; internal set; }
    }

    public class clsPEGParameter
    {
        public string Text { get; internal set; }
        internal string Key, Type;
        public OneBased<clsDSObject> DSObjects { get; } = new OneBased<clsDSObject>();
    }

    public class clsPropertyPage
    {
        public int ID { get; internal set; }
        public string Text { get; internal set; }
        public bool Pivoted { get; internal set; }
        public bool Loaded { get; internal set; }
        public OneBased<clsSubItem> SubItemText { get; } = new OneBased<clsSubItem>();
        public OneBased<clsPEGParameter> PEGParameters { get; } = new OneBased<clsPEGParameter>();
        public int ParameterCount => PEGParameters.Count;
    }

    public class PropertyPages
    {
        internal readonly Dictionary<string, clsPropertyPage> Pages = new Dictionary<string, clsPropertyPage>();

        /// <summary>The page with this ID, or null.</summary>
        public clsPropertyPage this[string key] => Pages.TryGetValue(key, out clsPropertyPage page) ? page : null;
    }

    public class clsPEG
    {
        public string PanelGUID { get; set; }
        public int LanguageID { get; set; }
        public IPifDef PIF { get; set; }
        public PropertyPages PropertyPages { get; } = new PropertyPages();

        /// <summary>Drops the pages; 0 when a PIF is set, else 91 (object not set).</summary>
        public int Reset_Renamed()
        {
            PropertyPages.Pages.Clear();
            return PIF == null ? 91 : 0;
        }

        /// <summary>Reads the pages of a PEG definition file; 0, or 53 when the file is missing.</summary>
        public int Load(string pegDefFile)
        {
            pegDefFile = pegDefFile.Replace('\\', Path.DirectorySeparatorChar);
            if (!File.Exists(pegDefFile))
            {
                return 53;
            }
            clsPropertyPage page = null;
            foreach (string line in File.ReadAllLines(pegDefFile).Where(l => l.Length > 0 && l[0] != ';'))
            {
                string[] f = line.Substring(line.IndexOf(' ') + 1).Split('|');
                if (line.StartsWith("PAGE "))
                {
                    page = new clsPropertyPage { ID = int.Parse(f[0]), Text = f[1], Pivoted = f[2] == "1" };
                    page.SubItemText.AddRange(f.Skip(3).Select(s => new clsSubItem { Value = s }));
                    PropertyPages.Pages[f[0]] = page;
                }
                else
                {
                    page.PEGParameters.Add(new clsPEGParameter { Key = f[0], Text = f[1], Type = f.Length > 2 ? f[2] : "" });
                }
            }
            return 0;
        }

        /// <summary>Gives each parameter of the page one value a sub item from the PIF (a missing
        /// value is empty); 0, or 5 when there is no such page.</summary>
        public int LoadPropertyPage(int id)
        {
            clsPropertyPage page = PropertyPages[id.ToString()];
            if (page == null || PIF == null)
            {
                return 5;
            }
            foreach (clsPEGParameter parameter in page.PEGParameters)
            {
                string[] values = PIF.GetValues(parameter.Key) ?? new string[0];
                parameter.DSObjects.Clear();
                for (int i = 0; i < Math.Max(page.SubItemText.Count, 1); i++)
                {
                    parameter.DSObjects.Add(DataObject(i < values.Length ? values[i] : "", parameter.Type));
                }
            }
            page.Loaded = true;
            return 0;
        }

        /// <summary>Type "" is text; "L:a;b;c" a choice stored as its index; "D" day flags stored as
        /// a string of 0 and 1, one a day of the year.</summary>
        private static clsDSObject DataObject(string value, string type)
        {
            if (type.StartsWith("L:"))
            {
                string[] choices = type.Substring(2).Split(';');
                return new clsDSObject { Value = value, DisplayValue = int.TryParse(value, out int i) && i >= 0 && i < choices.Length ? choices[i] : value };
            }
            if (type == "D")
            {
                return new clsDSObject { Value = value.PadRight(366, '0').Select(c => c == '1').ToArray(), DisplayValue = value };
            }
            return new clsDSObject { Value = value, DisplayValue = value };
        }

        public void Destroy()
        {
            PropertyPages.Pages.Clear();
            PIF = null;
        }
    }
}
