// Stand-in for Telerik UI for WinForms: grid exports (Telerik.WinControls.UI.Export) writing the shown columns and rows to SpreadsheetML, CSV, HTML or PDF.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace Telerik.WinControls.UI.Export
{
    public enum SummariesOption { DoNotExport, ExportAll, ExportOnlyTop, ExportOnlyBottom }
    public enum ExcelMaxRows { _65536, _1048576 }

    public abstract class GridViewExportBase
    {
        protected readonly RadGridView Grid;
        protected GridViewExportBase(RadGridView grid) { Grid = grid; }
        /// <summary>
        /// Stored but read by no export in this stub, so summary rows are never written, whereas
        /// Telerik's exports write them as this option says.
        /// </summary>
        public SummariesOption SummariesExportOption { get; set; }
        /// <summary>Header texts of the visible columns, then the text of each visible row.</summary>
        protected IEnumerable<string[]> Table()
        {
            var cols = Grid.Columns.Where(c => c.IsVisible).OrderBy(c => c.DisplayIndex).ToList();
            yield return cols.Select(c => c.HeaderText ?? "").ToArray();
            foreach (var r in Grid.ChildRows)
                yield return cols.Select(c => Grid.BaseRows[r.Index].Cells[c.Index].FormattedValue?.ToString() ?? "").ToArray();
        }
        public abstract void RunExport(string fileName);
    }

    public class ExportToExcelML : GridViewExportBase
    {
        public ExportToExcelML(RadGridView grid) : base(grid) { }
        public string SheetName { get; set; } = "Sheet1";
        /// <summary>
        /// Ignored here, where every cell is written as plain String data, whereas Telerik's export
        /// with this set carries the grid's colours and fonts into the file.
        /// </summary>
        public bool ExportVisualSettings { get; set; }
        public ExcelMaxRows SheetMaxRows { get; set; }
        public override void RunExport(string fileName)
        {
            XNamespace ss = "urn:schemas-microsoft-com:office:spreadsheet";
            int max = SheetMaxRows == ExcelMaxRows._65536 ? 65536 : 1048576;
            var rows = Table().Take(max).Select(r => new XElement(ss + "Row", r.Select(v =>
                new XElement(ss + "Cell", new XElement(ss + "Data", new XAttribute(ss + "Type", "String"), v)))));
            var doc = new XDocument(new XProcessingInstruction("mso-application", "progid=\"Excel.Sheet\""),
                new XElement(ss + "Workbook", new XAttribute(XNamespace.Xmlns + "ss", ss),
                    new XElement(ss + "Worksheet", new XAttribute(ss + "Name", SheetName ?? "Sheet1"), new XElement(ss + "Table", rows))));
            doc.Save(fileName);
        }
    }

    public class ExportToCSV : GridViewExportBase
    {
        public ExportToCSV(RadGridView grid) : base(grid) { }
        public override void RunExport(string fileName) =>
            File.WriteAllLines(fileName, Table().Select(r => string.Join(",", r.Select(v => "\"" + v.Replace("\"", "\"\"") + "\""))), Encoding.UTF8);
    }

    public class ExportToHTML : GridViewExportBase
    {
        public ExportToHTML(RadGridView grid) : base(grid) { }
        public override void RunExport(string fileName)
        {
            var sb = new StringBuilder("<html><body><table border=\"1\">");
            bool head = true;
            foreach (var r in Table())
            {
                string tag = head ? "th" : "td"; head = false;
                sb.Append("<tr>").Append(string.Concat(r.Select(v => "<" + tag + ">" + WebUtility.HtmlEncode(v) + "</" + tag + ">"))).Append("</tr>");
            }
            File.WriteAllText(fileName, sb.Append("</table></body></html>").ToString(), Encoding.UTF8);
        }
    }

    public class PdfExportSettings
    {
        /// <summary>
        /// Not written to the file in this stub, where only PageTitle appears as the first line,
        /// whereas in Telerik it becomes the PDF document's title.
        /// </summary>
        public string Title { get; set; }
        public double PageWidth { get; set; } = 210;
        public double PageHeight { get; set; } = 297;
    }

    /// <summary>Writes the table as lines of text in the standard Courier font, page after page (sizes in mm).</summary>
    public class ExportToPDF : GridViewExportBase
    {
        public ExportToPDF(RadGridView grid) : base(grid) { }
        public PdfExportSettings PdfExportSettings { get; } = new PdfExportSettings();
        public string PageTitle { get; set; }
        public bool FitToPageWidth { get; set; }
        public override void RunExport(string fileName)
        {
            var table = Table().ToList();
            var widths = Enumerable.Range(0, table[0].Length).Select(i => table.Max(r => r[i].Length)).ToArray();
            var lines = new List<string>();
            if (!string.IsNullOrEmpty(PageTitle)) { lines.Add(PageTitle); lines.Add(""); }
            lines.AddRange(table.Select(r => string.Join(" | ", r.Select((v, i) => v.PadRight(widths[i])))));
            double w = PdfExportSettings.PageWidth * 72 / 25.4, h = PdfExportSettings.PageHeight * 72 / 25.4;
            int longest = Math.Max(1, lines.Max(l => l.Length));
            double size = Math.Min(10, FitToPageWidth ? (w - 56) / (longest * 0.6) : 10);
            int perPage = Math.Max(1, (int)((h - 56) / (size * 1.2)));
            var pages = new List<string>();
            for (int i = 0; i < lines.Count; i += perPage)
            {
                var sb = new StringBuilder(string.Format(CultureInfo.InvariantCulture, "BT /F1 {0:0.##} Tf {1:0.##} TL 28 {2:0.##} Td", size, size * 1.2, h - 28 - size));
                foreach (var l in lines.Skip(i).Take(perPage))
                    sb.Append(" (").Append(l.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*");
                pages.Add(sb.Append(" ET").ToString());
            }
            // Objects: 1 catalog, 2 page tree, 3 font, then a page and its content for each page.
            var objs = new List<string>
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" + string.Join(" ", pages.Select((p, i) => (4 + 2 * i) + " 0 R")) + "] /Count " + pages.Count + " >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"
            };
            for (int i = 0; i < pages.Count; i++)
            {
                objs.Add(string.Format(CultureInfo.InvariantCulture, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0:0.##} {1:0.##}] /Resources << /Font << /F1 3 0 R >> >> /Contents {2} 0 R >>", w, h, 5 + 2 * i));
                var data = Encoding.GetEncoding(1252).GetBytes(pages[i]);
                objs.Add("<< /Length " + data.Length + " >>\nstream\n" + pages[i] + "\nendstream");
            }
            var enc = Encoding.GetEncoding(1252);
            using (var f = File.Create(fileName))
            {
                var offsets = new List<long>();
                void Write(string s) { var b = enc.GetBytes(s); f.Write(b, 0, b.Length); }
                Write("%PDF-1.4\n");
                for (int i = 0; i < objs.Count; i++) { offsets.Add(f.Position); Write((i + 1) + " 0 obj\n" + objs[i] + "\nendobj\n"); }
                long xref = f.Position;
                Write("xref\n0 " + (objs.Count + 1) + "\n0000000000 65535 f \n" + string.Concat(offsets.Select(o => o.ToString("D10") + " 00000 n \n")));
                Write("trailer\n<< /Size " + (objs.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            }
        }
    }
}
