// Stand-in for NET_RpsTLB, the type library of the main program (ramvmain.exe): the report
// interface the host calls the report part through, and the PIF interface that a panel's PIF
// assembly implements, and the grid the host hands to its reports. Only the members the parts call.
using System.Linq;

namespace NET_RpsTLB
{
    /// <summary>The host's report interface; the report part's clsReporter implements it.</summary>
    public abstract class IReports
    {
        public abstract void CallBack(ref object roObj);
        public abstract string PanelGUID { get; set; }
        public abstract object StartAccountNoteReport();
        public abstract object StartCompareReport(object voGrid);
        public abstract object StartListReport(object voGrid, string sListName);
        public abstract object StartPanelReport();
        public abstract object StartSystemNoteReport();
        public abstract object StartPRSCheckReport(string lblPanel);
    }

    /// <summary>The contents of one of the host's grids as it hands them to a report: Rows by Cols
    /// cells, row 0 the headings, column 0 the grid's fixed column.</summary>
    public class vsFlexArray
    {
        public int Rows, Cols;
        public int[] ColWidth;
        public string[,] TextMatrix;

        public string get_TextMatrix(int row, int col) => TextMatrix[row, col];

        /// <summary>A grid from a text file: one row a line, its cells separated by tabs.</summary>
        public static vsFlexArray FromFile(string path)
        {
            string[][] rows = System.IO.File.ReadAllLines(path).Where(l => l.Length > 0).Select(l => l.Split('\t')).ToArray();
            var grid = new vsFlexArray { Rows = rows.Length, Cols = rows.Select(r => r.Length).DefaultIfEmpty(0).Max() };
            grid.ColWidth = Enumerable.Repeat(1440, grid.Cols).ToArray();
            grid.TextMatrix = new string[grid.Rows, grid.Cols];
            for (int r = 0; r < grid.Rows; r++)
            {
                for (int c = 0; c < grid.Cols; c++)
                {
                    grid.TextMatrix[r, c] = c < rows[r].Length ? rows[r][c] : "";
                }
            }
            return grid;
        }
    }

    /// <summary>The host's string interface (created, not called).</summary>
    public class IString
    {
    }

    /// <summary>
    /// A panel information file (PIF): loads a panel's data file and hands out the values stored
    /// in it. Implemented by the PIF assembly named in the panel type's PIFDefinition.
    /// </summary>
    public interface IPifDef
    {
        /// <summary>Loads the panel's data file; 0 when loaded.</summary>
        int LoadPIF(string file);
        int PanelType { get; set; }
        /// <summary>The values stored under a key in the loaded data file, or null.</summary>
        string[] GetValues(string key);
    }
}
