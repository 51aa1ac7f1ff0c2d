// Stand-in for CrystalDecisions.Windows.Forms (SAP Crystal Reports for .NET): the report viewer
// control. It shows the pages its report source formats, one at a time, with page navigation,
// zoom and text search. Its children are, in this order: 0 the PageView (a tab control whose page
// shows the report page), 1 a splitter, 2 the viewer's toolbar, 3 the group tree, 4 the tool panel,
// 5 the status bar (current page, page count, zoom). Pages show their logos and boxes.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    public enum ToolPanelViewType { None, GroupTree, ParameterPanel }

    public class CrystalReportViewer : UserControl
    {
        private readonly PageView pageView = new PageView();
        private readonly ToolStrip toolbar = new ToolStrip { Dock = DockStyle.Top };
        private readonly TreeView groupTree = new TreeView { Dock = DockStyle.Left, Visible = false };
        private readonly Panel toolPanel = new Panel { Dock = DockStyle.Left, Visible = false };
        private readonly StatusBar statusBar = new StatusBar { ShowPanels = true };
        private object reportSource;

        public CrystalReportViewer()
        {
            toolbar.Items.Add("|<", null, (s, e) => ShowFirstPage());
            toolbar.Items.Add("<", null, (s, e) => ShowPreviousPage());
            toolbar.Items.Add(">", null, (s, e) => ShowNextPage());
            toolbar.Items.Add(">|", null, (s, e) => ShowLastPage());
            for (int i = 0; i < 3; i++)
            {
                statusBar.Panels.Add(new StatusBarPanel { AutoSize = StatusBarPanelAutoSize.Contents });
            }
            pageView.PageChanged += UpdateStatus;
            Controls.AddRange(new Control[] { pageView, new Splitter { Dock = DockStyle.Left, Visible = false }, toolbar, groupTree, toolPanel, statusBar });
        }

        /// <summary>A ReportDocument: setting it formats and shows its first page (formatted again
        /// when the viewer is shown).</summary>
        public object ReportSource
        {
            get => reportSource;
            set
            {
                reportSource = value;
                RefreshReport();
            }
        }

        public int ActiveViewIndex { get; set; }
        public bool DisplayToolbar { get => toolbar.Visible; set => toolbar.Visible = value; }
        public bool DisplayGroupTree { get => groupTree.Visible; set => groupTree.Visible = value; }
        public bool EnableDrillDown { get; set; }
        public string SelectionFormula { get; set; }
        public string ViewTimeSelectionFormula { get; set; }
        public bool ShowGroupTreeButton { get; set; }
        public bool ShowRefreshButton { get; set; }
        public ToolPanelViewType ToolPanelView { get => toolPanel.Visible ? ToolPanelViewType.GroupTree : ToolPanelViewType.None; set => toolPanel.Visible = value != ToolPanelViewType.None; }
        public int ToolPanelWidth { get => toolPanel.Width; set => toolPanel.Width = value; }

        public void RefreshReport()
        {
            pageView.SetPages(FormatPages());
            statusBar.Panels[1].Text = "Total Page No.: " + pageView.GetLastPageNumber();
        }

        private List<List<PageLine>> FormatPages() => (reportSource as ReportDocument)?.FormatPages() ?? new List<List<PageLine>>();

        /// <summary>Shown, the viewer formats the report again: as it stands then, with what was
        /// changed in its objects after it was set as the source.</summary>
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (Visible)
            {
                pageView.SetPages(FormatPages());
            }
        }

        public void ShowFirstPage() => pageView.ShowPage(1);
        public void ShowPreviousPage() => pageView.ShowPage(pageView.CurrentPage - 1);
        public void ShowNextPage() => pageView.ShowPage(pageView.CurrentPage + 1);
        public void ShowLastPage() => pageView.ShowPage(pageView.GetLastPageNumber());
        public void ShowNthPage(int pageNumber) => pageView.ShowPage(pageNumber);

        /// <summary>Zoom in percent of the page's size.</summary>
        public void Zoom(int zoomLevel) => pageView.SetZoom(zoomLevel);

        /// <summary>Shows the next line, from the last one found, that holds the text; false when
        /// no further line holds it (the next search starts again at the first page).</summary>
        public bool SearchForText(string text) => pageView.Search(text);

        /// <summary>Prints the report on the machine's default printer.</summary>
        public void PrintReport() => (reportSource as ReportDocument)?.PrintToPrinter(1, false, 0, 0);

        private void UpdateStatus(object sender, EventArgs e)
        {
            statusBar.Panels[0].Text = "Current Page No.: " + pageView.CurrentPage;
            statusBar.Panels[2].Text = "Zoom Factor: " + pageView.ZoomPercent + "%";
        }
    }

    /// <summary>Shows one page of the report in the first page of its tab control.</summary>
    public class PageView : Control
    {
        private readonly Paper paper = new Paper();
        private List<List<PageLine>> pages = new List<List<PageLine>>();
        private int foundPage = -1, foundLine = -1;
        private string foundText;

        internal event EventHandler PageChanged;

        public PageView()
        {
            Dock = DockStyle.Fill;
            var scroller = new Panel { Dock = DockStyle.Fill, AutoScroll = true, BackColor = SystemColors.AppWorkspace };
            scroller.Controls.Add(paper);
            var tab = new TabPage("Main Report");
            tab.Controls.Add(scroller);
            var tabs = new TabControl { Dock = DockStyle.Fill };
            tabs.TabPages.Add(tab);
            Controls.Add(tabs);
        }

        internal int CurrentPage { get; private set; }
        internal int ZoomPercent { get; private set; } = 100;

        public int GetLastPageNumber() => pages.Count;

        internal void SetPages(List<List<PageLine>> formatted)
        {
            pages = formatted;
            foundPage = foundLine = -1;
            ShowPage(1);
        }

        internal void ShowPage(int pageNumber)
        {
            CurrentPage = pages.Count == 0 ? 0 : Math.Max(1, Math.Min(pageNumber, pages.Count));
            Redraw();
        }

        internal void SetZoom(int percent)
        {
            ZoomPercent = Math.Max(10, percent);
            Redraw();
        }

        internal bool Search(string text)
        {
            if (text != foundText)
            {
                foundText = text;
                foundPage = Math.Max(CurrentPage - 1, 0);
                foundLine = -1;
            }
            for (int p = Math.Max(foundPage, 0); p < pages.Count; p++)
            {
                int start = p == foundPage ? foundLine + 1 : 0;
                int line = pages[p].FindIndex(start, l => l.Text.IndexOf(text, StringComparison.CurrentCultureIgnoreCase) >= 0);
                if (line >= 0)
                {
                    foundPage = p;
                    foundLine = line;
                    ShowPage(p + 1);
                    return true;
                }
            }
            foundPage = foundLine = -1;
            Redraw();
            return false;
        }

        private void Redraw()
        {
            List<PageLine> lines = CurrentPage > 0 ? pages[CurrentPage - 1] : new List<PageLine>();
            paper.Show(lines, ZoomPercent, CurrentPage - 1 == foundPage ? foundLine : -1);
            PageChanged?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>A sheet of paper (8.5 by 11 inches at 100%, wider for wide lines) with the
        /// page's lines in a fixed-width font; the line found by the last search is marked.</summary>
        private class Paper : Control
        {
            private List<PageLine> lines = new List<PageLine>();
            private int marked = -1;
            private Font font, bold;

            public Paper()
            {
                DoubleBuffered = true;
                BackColor = Color.White;
                Location = new Point(10, 10);
            }

            public void Show(List<PageLine> pageLines, int zoom, int markedLine)
            {
                lines = pageLines;
                marked = markedLine;
                font?.Dispose();
                bold?.Dispose();
                font = new Font(FontFamily.GenericMonospace, 10f * zoom / 100f);
                bold = new Font(font, FontStyle.Bold);
                int width = lines.Select(l => TextRenderer.MeasureText(l.Text, bold).Width).DefaultIfEmpty(0).Max();
                float inch = 96f * zoom / 100f;
                Size = new Size((int)Math.Max(8.5f * inch, width + inch), (int)Math.Max(11f * inch, lines.Count * font.Height + inch));
                Invalidate();
            }

            protected override void OnPaint(PaintEventArgs e)
            {
                if (font == null)
                {
                    return;
                }
                PagePainter.Paint(e.Graphics, lines, font, bold, font.Height * 2, font.Height * 2, marked);
            }
        }
    }
}
