// Stand-in for Microsoft.VisualBasic.Compatibility (the Visual Basic 6 upgrade library), which
// Mono does not have: the VB6 functions and file-system list boxes that 002's files call.
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    [StandardModule]
    public static class Support
    {
        private const float TwipsPerPixel = 15f;

        /// <summary>VB6's Format: in a date format "m" is the month and "n" the minute; a text
        /// that reads as a date is formatted as one.</summary>
        public static string Format(object expression, string style = "")
        {
            if (expression is string text && Information.IsDate(text))
            {
                expression = Conversions.ToDate(text);
            }
            if (expression is DateTime date)
            {
                return date.ToString(style.Replace('m', 'M').Replace('n', 'm'));
            }
            return Strings.Format(expression, style);
        }

        /// <summary>The program's file name without its extension.</summary>
        public static string GetEXEName()
        {
            return Path.GetFileNameWithoutExtension(Assembly.GetEntryAssembly()?.Location ?? Process.GetCurrentProcess().MainModule.FileName);
        }

        public static float TwipsToPixelsX(double x) => (float)(x / TwipsPerPixel);
        public static float TwipsToPixelsY(double y) => (float)(y / TwipsPerPixel);
        public static float PixelsToTwipsX(double x) => (float)(x * TwipsPerPixel);
        public static float PixelsToTwipsY(double y) => (float)(y * TwipsPerPixel);
    }

    /// <summary>Lists the drives; Drive is the chosen one.</summary>
    public class DriveListBox : ComboBox
    {
        public DriveListBox()
        {
            DropDownStyle = ComboBoxStyle.DropDownList;
            Items.AddRange(Directory.GetLogicalDrives());
        }

        public string Drive
        {
            get => Text;
            set => SelectedItem = Items.Cast<string>().FirstOrDefault(d => d.StartsWith(value, StringComparison.OrdinalIgnoreCase)) ?? SelectedItem;
        }
    }

    /// <summary>Lists the folders in Path; choosing one makes it the Path and raises Change.</summary>
    public class DirListBox : ListBox
    {
        private string path = Directory.GetCurrentDirectory();

        public event EventHandler Change;

        public DirListBox()
        {
            DoubleClick += (s, e) => { if (SelectedItem != null) Path = System.IO.Path.Combine(path, (string)SelectedItem); };
        }

        public string Path
        {
            get => path;
            set
            {
                path = System.IO.Path.GetFullPath(value.Replace('\\', System.IO.Path.DirectorySeparatorChar));
                Items.Clear();
                Items.Add("..");
                Items.AddRange(Directory.GetDirectories(path).Select(System.IO.Path.GetFileName).OrderBy(n => n).ToArray());
                Change?.Invoke(this, EventArgs.Empty);
            }
        }
    }

    /// <summary>Lists the files in Path that match Pattern; FileName is the chosen one.</summary>
    public class FileListBox : ListBox
    {
        private string path = Directory.GetCurrentDirectory(), pattern = "*.*";

        public string Path
        {
            get => path;
            set { path = value.Replace('\\', System.IO.Path.DirectorySeparatorChar); Fill(); }
        }

        public string Pattern
        {
            get => pattern;
            set { pattern = value; Fill(); }
        }

        public string FileName
        {
            get => (string)SelectedItem ?? "";
            set => SelectedItem = value;
        }

        private void Fill()
        {
            Items.Clear();
            if (Directory.Exists(path))
            {
                Items.AddRange(pattern.Split(';').SelectMany(p => Directory.GetFiles(path, p)).Select(System.IO.Path.GetFileName).Distinct().OrderBy(n => n).ToArray());
            }
        }
    }
}
