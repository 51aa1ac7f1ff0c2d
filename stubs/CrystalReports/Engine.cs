// Stand-in for CrystalDecisions.CrystalReports.Engine (SAP Crystal Reports for .NET). A report class
// reads its layout from the text layout embedded under its FullResourceName: an XML file of
// sections and report objects, with its subreports nested as further <Report> elements. The
// report formats its sections, and the rows of the DataTables bound to it and to its subreports,
// into pages of text lines, which the viewer shows page by page.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public enum ReportObjectKind { FieldObject, TextObject, LineObject, BoxObject, SubreportObject, BlobFieldObject }

    public class ObjectFormat
    {
        public bool EnableSuppress { get; set; }
    }

    public class SectionFormat
    {
        public bool EnableSuppress { get; set; }
    }

    public abstract class ReportObject
    {
        public string Name { get; internal set; }
        /// <summary>Position in twips; a text line is 240 twips high, a character 120 wide.</summary>
        public int Top { get; set; }
        public int Left { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public abstract ReportObjectKind Kind { get; }
        public ObjectFormat ObjectFormat { get; } = new ObjectFormat();
    }

    public class TextObject : ReportObject
    {
        public string Text { get; set; }
        public override ReportObjectKind Kind => ReportObjectKind.TextObject;
    }

    /// <summary>A database field (a column of the bound table) or a special field
    /// (PageNumber, TotalPageCount).</summary>
    public class FieldObject : ReportObject
    {
        internal string Field;
        public override ReportObjectKind Kind => ReportObjectKind.FieldObject;
    }

    public class BlobFieldObject : ReportObject
    {
        internal string Field;
        public override ReportObjectKind Kind => ReportObjectKind.BlobFieldObject;
    }

    public class BoxObject : ReportObject
    {
        public int Bottom { get; set; }
        public override ReportObjectKind Kind => ReportObjectKind.BoxObject;
    }

    public class SubreportObject : ReportObject
    {
        public string SubreportName { get; internal set; }
        public override ReportObjectKind Kind => ReportObjectKind.SubreportObject;
    }

    /// <summary>Items by position or by name (case-insensitive); an unknown name throws.</summary>
    public class NamedList<T> : IEnumerable where T : class
    {
        internal readonly List<T> Items = new List<T>();
        private readonly Func<T, string> name;

        internal NamedList(Func<T, string> name)
        {
            this.name = name;
        }

        public int Count => Items.Count;
        public T this[int index] => Items[index];
        public T this[string key] =>
            Items.FirstOrDefault(i => string.Equals(name(i), key, StringComparison.OrdinalIgnoreCase))
            ?? throw new ArgumentException("Invalid index: " + key);
        public IEnumerator GetEnumerator() => Items.GetEnumerator();
    }

    public class ReportObjects : NamedList<ReportObject>
    {
        internal ReportObjects() : base(o => o.Name) { }
    }

    public class Sections : NamedList<Section>
    {
        internal Sections() : base(s => s.Name) { }
    }

    public class Section
    {
        public string Name { get; internal set; }
        /// <summary>ReportHeader, PageHeader, Details, ReportFooter or PageFooter.</summary>
        internal string Kind;
        public int Height { get; set; }
        public SectionFormat SectionFormat { get; } = new SectionFormat();
        public ReportObjects ReportObjects { get; } = new ReportObjects();
    }

    public class ReportDefinition
    {
        public Sections Sections { get; } = new Sections();
        public ReportObjects ReportObjects { get; } = new ReportObjects();
    }

    public struct PageMargins
    {
        public int leftMargin, topMargin, rightMargin, bottomMargin;
    }

    public class PrintOptions
    {
        public PageMargins PageMargins { get; set; } = new PageMargins { leftMargin = 360, topMargin = 360, rightMargin = 360, bottomMargin = 360 };
        /// <summary>A letter page (15840 twips) less the margins.</summary>
        public int PageContentHeight => 15840 - PageMargins.topMargin - PageMargins.bottomMargin;
    }

    public class FormatEngine
    {
        private readonly ReportDocument report;

        internal FormatEngine(ReportDocument report)
        {
            this.report = report;
        }

        public int GetLastPageNumber(ReportPageRequestContext context) => report.FormatPages().Count;
    }

    /// <summary>One formatted line of a page: its text, its cells (the texts of its objects, or of
    /// a table row's columns) and what is drawn from it (logos and boxes, in twips from the line).</summary>
    internal class PageLine
    {
        public string Text;
        public bool Bold;
        public List<string> Cells = new List<string>();
        public List<Drawing> Drawings = new List<Drawing>();
    }

    /// <summary>An image (a bound picture's bytes) or, without one, a box.</summary>
    internal class Drawing
    {
        public byte[] Image;
        public int Left, Width, Height;
    }

    public class ReportDocument : Component
    {
        internal const int LineTwips = 240, CharTwips = 120;
        private ReportDefinition definition;
        private readonly Dictionary<string, ReportDocument> subreports = new Dictionary<string, ReportDocument>(StringComparer.OrdinalIgnoreCase);
        private string headingPrefix;
        private DataTable data;

        public ReportDefinition ReportDefinition
        {
            get
            {
                if (definition == null)
                {
                    Load(LoadLayout());
                }
                return definition;
            }
        }

        public PrintOptions PrintOptions { get; } = new PrintOptions();
        public ExportOptions ExportOptions { get; } = new ExportOptions();
        public FormatEngine FormatEngine => new FormatEngine(this);

        /// <summary>The layout of a report that is not a subreport; ReportClass reads its own.</summary>
        protected virtual XElement LoadLayout() => throw new InvalidOperationException("Load report failed.");

        private void Load(XElement report)
        {
            definition = new ReportDefinition();
            headingPrefix = (string)report.Attribute("HeadingPrefix");
            foreach (XElement e in report.Elements("Section"))
            {
                var section = new Section { Name = (string)e.Attribute("Name"), Kind = (string)e.Attribute("Kind") ?? "Details", Height = (int?)e.Attribute("Height") ?? 0 };
                foreach (string field in ((string)e.Attribute("Fields") ?? "").Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    section.ReportObjects.Items.Add(new FieldObject { Name = field, Field = field });
                }
                foreach (XElement o in e.Elements())
                {
                    ReportObject obj;
                    switch (o.Name.LocalName)
                    {
                        case "Text": obj = new TextObject { Text = (string)o.Attribute("Text") ?? "" }; break;
                        case "Field": obj = new FieldObject { Field = (string)o.Attribute("Field") }; break;
                        case "BlobField": obj = new BlobFieldObject { Field = (string)o.Attribute("Field") }; break;
                        case "Box": obj = new BoxObject { Bottom = (int?)o.Attribute("Bottom") ?? 0 }; break;
                        default: obj = new SubreportObject { SubreportName = (string)o.Attribute("Report") }; break;
                    }
                    obj.Name = (string)o.Attribute("Name");
                    obj.Top = (int?)o.Attribute("Top") ?? 0;
                    obj.Left = (int?)o.Attribute("Left") ?? 0;
                    obj.Height = (int?)o.Attribute("Height") ?? LineTwips;
                    obj.Width = (int?)o.Attribute("Width") ?? 0;
                    section.ReportObjects.Items.Add(obj);
                }
                definition.Sections.Items.Add(section);
                definition.ReportObjects.Items.AddRange(section.ReportObjects.Items);
            }
            foreach (XElement e in report.Elements("Report"))
            {
                var subreport = new ReportDocument();
                subreport.Load(e);
                subreports[(string)e.Attribute("Name")] = subreport;
            }
        }

        public ReportDocument OpenSubreport(string subreportName)
        {
            _ = ReportDefinition; // the layout, with its subreports, is read on first use
            return subreports.TryGetValue(subreportName, out ReportDocument subreport) ? subreport
                : throw new ArgumentException("Invalid subreport name: " + subreportName);
        }

        public void SetDataSource(DataTable dataTable)
        {
            data = dataTable;
        }

        /// <summary>The pages are formatted from the bound tables each time they are asked for, so
        /// there is nothing to read again.</summary>
        public void Refresh()
        {
        }

        public void Export() => Export(ExportOptions);

        /// <summary>Writes the formatted pages to the disk file of the options in their format.</summary>
        public void Export(ExportOptions options) =>
            ExportToDisk(options.ExportFormatType, ((DiskFileDestinationOptions)options.DestinationOptions).DiskFileName);

        public void ExportToDisk(ExportFormatType formatType, string fileName) => Exporter.Write(FormatPages(), formatType, fileName);

        /// <summary>Prints the pages (all when startPageN is 0) on the machine's default printer.</summary>
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN) =>
            Printer.Print(FormatPages(), GetType().Name, nCopies, startPageN, endPageN);

        /// <summary>Each page: its page header, its share of the report header, the details (once
        /// per row of the bound table, once when there is none; a subreport there prints as a
        /// table of its bound rows) and the report footer, then its page footer.</summary>
        internal List<List<PageLine>> FormatPages()
        {
            List<Section> shown = ReportDefinition.Sections.Items.Where(s => !s.SectionFormat.EnableSuppress).ToList();
            var body = new List<PageLine>();
            foreach (Section s in shown.Where(s => s.Kind == "ReportHeader"))
            {
                body.AddRange(FormatSection(s, FirstRow(), 1, 1));
            }
            foreach (DataRow row in data != null && data.Rows.Count > 0 ? data.Rows.Cast<DataRow>() : new DataRow[] { null })
            {
                foreach (Section s in shown.Where(s => s.Kind == "Details"))
                {
                    body.AddRange(FormatSection(s, row, 1, 1));
                }
            }
            foreach (Section s in shown.Where(s => s.Kind == "ReportFooter"))
            {
                body.AddRange(FormatSection(s, FirstRow(), 1, 1));
            }
            int pageLines = PrintOptions.PageContentHeight / LineTwips;
            int frame = PageFrame(1, 1, "PageHeader").Count + PageFrame(1, 1, "PageFooter").Count;
            int bodyLines = Math.Max(1, pageLines - frame);
            int count = Math.Max(1, (body.Count + bodyLines - 1) / bodyLines);
            var pages = new List<List<PageLine>>();
            for (int page = 1; page <= count; page++)
            {
                var lines = PageFrame(page, count, "PageHeader");
                lines.AddRange(body.Skip((page - 1) * bodyLines).Take(bodyLines));
                lines.AddRange(PageFrame(page, count, "PageFooter"));
                pages.Add(lines);
            }
            return pages;
        }

        private DataRow FirstRow() => data != null && data.Rows.Count > 0 ? data.Rows[0] : null;

        private List<PageLine> PageFrame(int page, int pages, string kind)
        {
            return ReportDefinition.Sections.Items.Where(s => !s.SectionFormat.EnableSuppress && s.Kind == kind)
                .SelectMany(s => FormatSection(s, FirstRow(), page, pages)).ToList();
        }

        /// <summary>The section's objects as lines of text, each at its line (Top) and column
        /// (Left); then the tables of its subreports. The section grows to hold its objects, to
        /// the bottom of the lowest (a box's Bottom, another's Top + Height).</summary>
        private List<PageLine> FormatSection(Section section, DataRow row, int page, int pages)
        {
            var lines = new List<PageLine>();
            List<ReportObject> shown = section.ReportObjects.Items.Where(o => !o.ObjectFormat.EnableSuppress).ToList();
            int count = shown.Where(o => !(o is SubreportObject))
                .Select(o => Math.Max(o.Top / LineTwips + 1, (((o as BoxObject)?.Bottom ?? o.Top + o.Height) + LineTwips - 1) / LineTwips)).DefaultIfEmpty(0).Max();
            count = Math.Max(count, section.Height / LineTwips);
            for (int line = 0; line < count; line++)
            {
                var pageLine = new PageLine();
                var text = new StringBuilder();
                foreach (ReportObject o in shown.Where(o => !(o is SubreportObject) && o.Top / LineTwips == line).OrderBy(o => o.Left))
                {
                    if (o is BoxObject box)
                    {
                        pageLine.Drawings.Add(new Drawing { Left = box.Left, Width = box.Width, Height = box.Bottom - box.Top });
                    }
                    else if (o is BlobFieldObject blob && row != null && row.Table.Columns.Contains(blob.Field) && row[blob.Field] is byte[] image)
                    {
                        pageLine.Drawings.Add(new Drawing { Image = image, Left = blob.Left, Width = blob.Width, Height = blob.Height });
                    }
                    string value = ObjectText(o, row, page, pages);
                    if (value.Length > 0)
                    {
                        text.Append(' ', Math.Max(text.Length > 0 ? 1 : 0, o.Left / CharTwips - text.Length)).Append(value);
                        pageLine.Cells.Add(value);
                    }
                }
                pageLine.Text = text.ToString();
                lines.Add(pageLine);
            }
            foreach (SubreportObject o in shown.OfType<SubreportObject>())
            {
                lines.AddRange(OpenSubreport(o.SubreportName).FormatTable());
            }
            return lines;
        }

        private static string ObjectText(ReportObject o, DataRow row, int page, int pages)
        {
            if (o is TextObject text)
            {
                return text.Text ?? "";
            }
            string field = (o as FieldObject)?.Field;
            switch (field)
            {
                case null: return "";
                case "PageNumber": return page.ToString();
                case "TotalPageCount": return pages.ToString();
                default: return row != null && row.Table.Columns.Contains(field) ? Convert.ToString(row[field]) : "";
            }
        }

        /// <summary>A subreport's bound rows as a table of its detail fields, each column as wide
        /// as its widest cell. A row with a cell that starts with the layout's HeadingPrefix is a
        /// heading: printed bold, without the prefix.</summary>
        private IEnumerable<PageLine> FormatTable()
        {
            List<string> fields = ReportDefinition.Sections.Items.Where(s => !s.SectionFormat.EnableSuppress && s.Kind == "Details")
                .SelectMany(s => s.ReportObjects.Items).Where(o => !o.ObjectFormat.EnableSuppress).OfType<FieldObject>().Select(f => f.Field).ToList();
            if (data == null || data.Rows.Count == 0 || fields.Count == 0)
            {
                return Enumerable.Empty<PageLine>();
            }
            var rows = new List<string[]>();
            var headings = new List<bool>();
            foreach (DataRow row in data.Rows)
            {
                string[] cells = fields.Select(f => data.Columns.Contains(f) ? Convert.ToString(row[f]) : "").ToArray();
                bool heading = !string.IsNullOrEmpty(headingPrefix) && cells.Any(c => c.StartsWith(headingPrefix, StringComparison.Ordinal));
                rows.Add(heading ? cells.Select(c => c.StartsWith(headingPrefix, StringComparison.Ordinal) ? c.Substring(headingPrefix.Length) : c).ToArray() : cells);
                headings.Add(heading);
            }
            int[] widths = fields.Select((f, i) => rows.Max(r => r[i].Length)).ToArray();
            return rows.Select((r, i) => new PageLine
            {
                Text = string.Join("  ", r.Select((c, j) => c.PadRight(widths[j]))).TrimEnd(),
                Bold = headings[i],
                Cells = r.ToList(),
            }).ToList();
        }
    }

    /// <summary>A report class generated for a layout: reads the layout embedded in the report
    /// class's assembly under FullResourceName.</summary>
    public class ReportClass : ReportDocument
    {
        private string resourceName, fullResourceName;

        public virtual string ResourceName
        {
            get => resourceName ?? GetType().Name + ".rpt";
            set => resourceName = value;
        }

        public virtual bool NewGenerator { get; set; }

        public virtual string FullResourceName
        {
            get => fullResourceName ?? GetType().Namespace + "." + ResourceName;
            set => fullResourceName = value;
        }

        protected override XElement LoadLayout()
        {
            using (Stream layout = GetType().Assembly.GetManifestResourceStream(FullResourceName))
            {
                return layout != null ? XElement.Load(layout) : throw new InvalidOperationException("Load report failed: " + FullResourceName);
            }
        }
    }
}
