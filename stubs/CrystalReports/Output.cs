// Stand-in for the output of SAP Crystal Reports for .NET: export of a report's formatted pages to
// a file (PDF, RTF, Excel, HTML, Word) in the plainest form each format allows, and printing them
// through the framework's printing (System.Drawing.Printing) on the machine's default printer.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    internal static class Exporter
    {
        private static readonly Encoding Ansi = Encoding.GetEncoding(1252);

        public static void Write(List<List<PageLine>> pages, ExportFormatType format, string fileName)
        {
            // The callers join Windows paths with "\"; here the separator is this system's.
            fileName = fileName.Replace('\\', Path.DirectorySeparatorChar);
            switch (format)
            {
                case ExportFormatType.PortableDocFormat: File.WriteAllBytes(fileName, Pdf(pages)); break;
                case ExportFormatType.RichText:
                case ExportFormatType.WordForWindows: File.WriteAllText(fileName, Rtf(pages), Ansi); break;
                case ExportFormatType.Excel: File.WriteAllBytes(fileName, Xls(pages)); break;
                case ExportFormatType.HTML32:
                case ExportFormatType.HTML40: File.WriteAllText(fileName, Html(pages), Encoding.UTF8); break;
                default: throw new ArgumentException("Export format not supported: " + format);
            }
        }

        /// <summary>PDF 1.4: a Courier text line per report line, boxes as rectangles.</summary>
        private static byte[] Pdf(List<List<PageLine>> pages)
        {
            var objects = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null,
                "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Courier-Bold /Encoding /WinAnsiEncoding >>" };
            var kids = new List<string>();
            int width = pages.SelectMany(p => p).Select(l => l.Text.Length).DefaultIfEmpty(0).Max();
            double size = Math.Min(10, 576 / (Math.Max(width, 1) * 0.6)), lead = 12;
            foreach (List<PageLine> page in pages)
            {
                var content = new StringBuilder();
                double y = 792 - 18 - lead;
                foreach (PageLine line in page)
                {
                    foreach (Drawing box in line.Drawings.Where(d => d.Image == null))
                    {
                        double w = box.Width > 0 ? box.Width / 120.0 * size * 0.6 : width * size * 0.6;
                        content.AppendFormat("{0:0.##} {1:0.##} {2:0.##} {3:0.##} re S\n", 18 + box.Left / 120.0 * size * 0.6, y + lead - box.Height / 240.0 * lead, w, box.Height / 240.0 * lead);
                    }
                    string text = line.Text.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)");
                    content.AppendFormat("BT /{0} {1:0.##} Tf 18 {2:0.##} Td ({3}) Tj ET\n", line.Bold ? "F2" : "F1", size, y + 2, text);
                    y -= lead;
                }
                objects.Add("<< /Length " + Ansi.GetByteCount(content.ToString()) + " >>\nstream\n" + content + "endstream");
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R /F2 4 0 R >> >> /Contents " + (objects.Count) + " 0 R >>");
                kids.Add(objects.Count + " 0 R");
            }
            objects[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids) + "] /Count " + kids.Count + " >>";
            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(Ansi.GetByteCount(pdf.ToString()));
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objects[i]).Append("\nendobj\n");
            }
            int xref = Ansi.GetByteCount(pdf.ToString());
            pdf.Append("xref\n0 ").Append(objects.Count + 1).Append("\n0000000000 65535 f \n");
            offsets.ForEach(o => pdf.AppendFormat("{0:D10} 00000 n \n", o));
            pdf.Append("trailer\n<< /Size ").Append(objects.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            return Ansi.GetBytes(pdf.ToString());
        }

        /// <summary>RTF (which Word reads too): a paragraph per line, a page break per page.</summary>
        private static string Rtf(List<List<PageLine>> pages)
        {
            var rtf = new StringBuilder(@"{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fmodern Courier New;}}\f0\fs18" + "\n");
            for (int p = 0; p < pages.Count; p++)
            {
                foreach (PageLine line in pages[p])
                {
                    var text = new StringBuilder();
                    foreach (char c in line.Text)
                    {
                        text.Append(c == '\\' || c == '{' || c == '}' ? "\\" + c : c > 127 ? "\\'" + Ansi.GetBytes(c.ToString())[0].ToString("x2") : c.ToString());
                    }
                    rtf.Append(line.Bold ? @"{\b " + text + "}" : text.ToString()).Append("\\par\n");
                }
                rtf.Append(p < pages.Count - 1 ? "\\page\n" : "");
            }
            return rtf.Append("}").ToString();
        }

        /// <summary>An Excel worksheet in the BIFF2 format: each line a row, its cells as text cells.</summary>
        private static byte[] Xls(List<List<PageLine>> pages)
        {
            var xls = new MemoryStream();
            var w = new BinaryWriter(xls);
            w.Write((ushort)0x0009); w.Write((ushort)4); w.Write((ushort)0x0002); w.Write((ushort)0x0010);
            int row = 0;
            foreach (PageLine line in pages.SelectMany(p => p))
            {
                for (int col = 0; col < line.Cells.Count; col++)
                {
                    byte[] text = Ansi.GetBytes(line.Cells[col].Length > 255 ? line.Cells[col].Substring(0, 255) : line.Cells[col]);
                    w.Write((ushort)0x0004); w.Write((ushort)(8 + text.Length));
                    w.Write((ushort)row); w.Write((ushort)col); w.Write(new byte[3]); w.Write((byte)text.Length); w.Write(text);
                }
                row++;
            }
            w.Write((ushort)0x000A); w.Write((ushort)0);
            return xls.ToArray();
        }

        /// <summary>HTML: each page a preformatted block, bold lines in bold, pictures inline.</summary>
        private static string Html(List<List<PageLine>> pages)
        {
            var html = new StringBuilder("<html><head><meta charset=\"utf-8\"></head><body>\n");
            foreach (List<PageLine> page in pages)
            {
                html.Append("<pre>\n");
                foreach (PageLine line in page)
                {
                    foreach (Drawing image in line.Drawings.Where(d => d.Image != null))
                    {
                        html.Append("<img height=\"").Append(image.Height / 15).Append("\" src=\"data:image;base64,").Append(Convert.ToBase64String(image.Image)).Append("\">");
                    }
                    string text = WebUtility.HtmlEncode(line.Text);
                    html.Append(line.Bold ? "<b>" + text + "</b>" : text).Append("\n");
                }
                html.Append("</pre><hr>\n");
            }
            return html.Append("</body></html>\n").ToString();
        }
    }

    /// <summary>Prints formatted pages through System.Drawing.Printing on the default printer.</summary>
    internal static class Printer
    {
        public static void Print(List<List<PageLine>> pages, string name, int copies, int first, int last)
        {
            int page = first > 0 ? first - 1 : 0, end = last > 0 ? Math.Min(last, pages.Count) : pages.Count;
            int widest = pages.SelectMany(p => p).Select(l => l.Text.Length).DefaultIfEmpty(0).Max();
            using (var document = new PrintDocument { DocumentName = name })
            using (var font = new Font(FontFamily.GenericMonospace, 9f))
            using (var bold = new Font(font, FontStyle.Bold))
            {
                document.PrinterSettings.Copies = (short)Math.Max(1, copies);
                document.PrintPage += (s, e) =>
                {
                    // Mono's printer graphics places text in points whatever its page unit, and lines
                    // and images in the page unit: all is drawn in points (the margins are in
                    // hundredths of an inch), scaled down where the widest line is wider than the
                    // margins (as export fits it); Mono keeps the graphics from page to page.
                    e.Graphics.PageUnit = GraphicsUnit.Point;
                    e.Graphics.ResetTransform();
                    float scale = Math.Min(1, e.MarginBounds.Width * 0.72f / (widest * PagePainter.CharWidth(e.Graphics, font)));
                    e.Graphics.ScaleTransform(scale, scale);
                    PagePainter.Paint(e.Graphics, pages[page], font, bold, e.MarginBounds.Left * 0.72f / scale, e.MarginBounds.Top * 0.72f / scale, -1);
                    e.HasMorePages = ++page < end;
                };
                document.Print();
            }
        }
    }

    /// <summary>Draws a page's lines in a fixed-width font, with its logos and boxes.</summary>
    internal static class PagePainter
    {
        public static float CharWidth(Graphics g, Font font) =>
            g.MeasureString(new string('M', 10), font, PointF.Empty, StringFormat.GenericTypographic).Width / 10;

        public static void Paint(Graphics g, List<PageLine> lines, Font font, Font bold, float x, float y, int marked)
        {
            float cw = CharWidth(g, font), lh = font.GetHeight(g);
            int width = lines.Select(l => l.Text.Length).DefaultIfEmpty(0).Max();
            for (int i = 0; i < lines.Count; i++, y += lh)
            {
                if (i == marked)
                {
                    g.FillRectangle(Brushes.Yellow, x, y, width * cw, lh);
                }
                foreach (Drawing d in lines[i].Drawings)
                {
                    var area = new RectangleF(x + d.Left / 120f * cw, y, d.Width > 0 ? d.Width / 120f * cw : width * cw, d.Height / 240f * lh);
                    if (d.Image == null)
                    {
                        g.DrawRectangle(Pens.Black, area.X, area.Y, area.Width, area.Height);
                        continue;
                    }
                    using (var image = Image.FromStream(new MemoryStream(d.Image)))
                    {
                        float scale = Math.Min(area.Width / image.Width, area.Height / image.Height);
                        g.DrawImage(image, area.X, area.Y, image.Width * scale, image.Height * scale);
                    }
                }
                g.DrawString(lines[i].Text, lines[i].Bold ? bold : font, Brushes.Black, x, y, StringFormat.GenericTypographic);
            }
        }
    }
}
