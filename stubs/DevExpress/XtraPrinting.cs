// Stand-in for DevExpress's printing and export classes (no registry serves DevExpress): the printing system
// holds the table a link takes from its control (the shown columns and rows) and writes it into real files:
// HTML, MHT, text, RTF, a small text-only PDF, and XLS/XLSX through NPOI.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.XSSF.UserModel;

namespace DevExpress.XtraPrinting
{
    /// <summary>The columns and rows a control shows, as an export writes them.</summary>
    internal partial class ShownTable
    {
        public List<string> Captions { get; } = new List<string>();
        public List<object[]> Rows { get; } = new List<object[]>();
        public static string Text(object value) { return value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.CurrentCulture); }
    }

    /// <summary>A control that can hand its shown table to an export.</summary>
    internal interface IShownTable
    {
        ShownTable GetShownTable();
    }

    internal enum ExportFormat { Html, Mht, Text, Rtf, Pdf, Xls, Xlsx }

    internal static class ExportWriter
    {
        public static void Write(ShownTable t, string path, ExportFormat format, string separator = "\t")
        {
            switch (format)
            {
                case ExportFormat.Html: File.WriteAllText(path, Html(t), Encoding.UTF8); break;
                case ExportFormat.Mht: File.WriteAllText(path, Mht(t), Encoding.ASCII); break;
                case ExportFormat.Text: File.WriteAllText(path, Delimited(t, separator), Encoding.UTF8); break;
                case ExportFormat.Rtf: File.WriteAllText(path, Rtf(t), Encoding.ASCII); break;
                case ExportFormat.Pdf: File.WriteAllBytes(path, Pdf(t)); break;
                case ExportFormat.Xls: Workbook(t, path, new HSSFWorkbook()); break;
                case ExportFormat.Xlsx: Workbook(t, path, new XSSFWorkbook()); break;
            }
        }

        static string Html(ShownTable t)
        {
            var sb = new StringBuilder();
            sb.Append("<html><head><meta http-equiv=\"Content-Type\" content=\"text/html; charset=utf-8\"></head><body>\r\n<table border=\"1\" cellspacing=\"0\" cellpadding=\"2\">\r\n<tr>");
            foreach (string c in t.Captions) sb.Append("<th>").Append(WebUtility.HtmlEncode(c)).Append("</th>");
            sb.Append("</tr>\r\n");
            foreach (object[] r in t.Rows)
            {
                sb.Append("<tr>");
                foreach (object v in r) sb.Append("<td>").Append(WebUtility.HtmlEncode(ShownTable.Text(v))).Append("</td>");
                sb.Append("</tr>\r\n");
            }
            sb.Append("</table>\r\n</body></html>\r\n");
            return sb.ToString();
        }

        static string Mht(ShownTable t)
        {
            const string boundary = "----=_NextPart_000_0000";
            string body = Convert.ToBase64String(Encoding.UTF8.GetBytes(Html(t)), Base64FormattingOptions.InsertLineBreaks);
            return "MIME-Version: 1.0\r\nContent-Type: multipart/related; boundary=\"" + boundary + "\"; type=\"text/html\"\r\n\r\n"
                + "--" + boundary + "\r\nContent-Type: text/html; charset=\"utf-8\"\r\nContent-Transfer-Encoding: base64\r\nContent-Location: file:///export.html\r\n\r\n"
                + body + "\r\n\r\n--" + boundary + "--\r\n";
        }

        static string Delimited(ShownTable t, string separator)
        {
            var sb = new StringBuilder();
            sb.Append(string.Join(separator, t.Captions)).Append("\r\n");
            foreach (object[] r in t.Rows) sb.Append(string.Join(separator, r.Select(ShownTable.Text))).Append("\r\n");
            return sb.ToString();
        }

        static string RtfText(string s)
        {
            var sb = new StringBuilder();
            foreach (char ch in s)
            {
                if (ch == '\\' || ch == '{' || ch == '}') sb.Append('\\').Append(ch);
                else if (ch > 127) sb.Append("\\u").Append((int)(short)ch).Append('?');
                else if (ch == '\n') sb.Append("\\line ");
                else if (ch != '\r') sb.Append(ch);
            }
            return sb.ToString();
        }

        static string Rtf(ShownTable t)
        {
            var sb = new StringBuilder("{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs18\r\n");
            int n = Math.Max(1, t.Captions.Count);
            int width = Math.Max(800, 9000 / n);
            Action<IEnumerable<string>, bool> row = (cells, bold) =>
            {
                sb.Append("\\trowd\\trgaph60");
                for (int i = 1; i <= n; i++) sb.Append("\\clbrdrt\\brdrs\\clbrdrl\\brdrs\\clbrdrb\\brdrs\\clbrdrr\\brdrs\\cellx").Append(i * width);
                sb.Append("\r\n");
                foreach (string c in cells) sb.Append("\\pard\\intbl").Append(bold ? "\\b " : " ").Append(RtfText(c)).Append(bold ? "\\b0" : "").Append("\\cell ");
                sb.Append("\\row\r\n");
            };
            row(t.Captions, true);
            foreach (object[] r in t.Rows) row(r.Select(ShownTable.Text), false);
            sb.Append("}\r\n");
            return sb.ToString();
        }

        static string PdfText(string s)
        {
            var sb = new StringBuilder();
            foreach (char ch in s)
            {
                if (ch == '\\' || ch == '(' || ch == ')') sb.Append('\\').Append(ch);
                else sb.Append(ch < 32 || ch > 126 ? '?' : ch);
            }
            return sb.ToString();
        }

        /// <summary>A text-only PDF: one line per row, the columns padded to their widest text, 60 lines a page.</summary>
        static byte[] Pdf(ShownTable t)
        {
            var lines = new List<string[]> { t.Captions.ToArray() };
            lines.AddRange(t.Rows.Select(r => r.Select(ShownTable.Text).ToArray()));
            int cols = t.Captions.Count;
            var widths = Enumerable.Range(0, cols).Select(i => lines.Max(l => i < l.Length ? l[i].Length : 0)).ToArray();
            var text = lines.Select(l => string.Join("  ", Enumerable.Range(0, cols).Select(i => (i < l.Length ? l[i] : "").PadRight(widths[i])))).ToList();
            var pages = new List<List<string>>();
            for (int i = 0; i < text.Count; i += 60) pages.Add(text.Skip(i).Take(60).ToList());
            if (pages.Count == 0) pages.Add(new List<string>());

            var objects = new List<string>();
            int pageCount = pages.Count;
            // 1 catalog, 2 pages, 3 font, then a page and its content for each page
            objects.Add("<< /Type /Catalog /Pages 2 0 R >>");
            objects.Add("<< /Type /Pages /Kids [" + string.Join(" ", Enumerable.Range(0, pageCount).Select(i => (4 + i * 2) + " 0 R")) + "] /Count " + pageCount + " >>");
            objects.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier >>");
            foreach (var page in pages)
            {
                var content = new StringBuilder("BT /F1 8 Tf 10 TL 30 810 Td\n");
                foreach (string l in page) content.Append('(').Append(PdfText(l)).Append(") Tj T*\n");
                content.Append("ET");
                int self = objects.Count + 1;
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (self + 1) + " 0 R >>");
                objects.Add("<< /Length " + Encoding.ASCII.GetByteCount(content.ToString()) + " >>\nstream\n" + content + "\nendstream");
            }

            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(Encoding.ASCII.GetByteCount(pdf.ToString()));
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objects[i]).Append("\nendobj\n");
            }
            int xref = Encoding.ASCII.GetByteCount(pdf.ToString());
            pdf.Append("xref\n0 ").Append(objects.Count + 1).Append("\n0000000000 65535 f \n");
            foreach (int o in offsets) pdf.Append(o.ToString("D10")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objects.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            return Encoding.ASCII.GetBytes(pdf.ToString());
        }

        static void Workbook(ShownTable t, string path, IWorkbook book)
        {
            ISheet sheet = book.CreateSheet("Sheet1");
            IRow head = sheet.CreateRow(0);
            for (int i = 0; i < t.Captions.Count; i++) head.CreateCell(i).SetCellValue(t.Captions[i]);
            for (int r = 0; r < t.Rows.Count; r++)
            {
                IRow row = sheet.CreateRow(r + 1);
                object[] values = t.Rows[r];
                for (int c = 0; c < values.Length; c++)
                {
                    object v = values[c];
                    ICell cell = row.CreateCell(c);
                    if (v is byte || v is short || v is int || v is long || v is float || v is double || v is decimal) cell.SetCellValue(Convert.ToDouble(v));
                    else if (v is bool b) cell.SetCellValue(b);
                    else cell.SetCellValue(ShownTable.Text(v));
                }
            }
            using (var fs = new FileStream(path, FileMode.Create, FileAccess.Write)) book.Write(fs);
        }
    }

    public partial class XlsExportOptions
    {
        public bool Suppress256ColumnsWarning { get; set; }
        public bool Suppress65536RowsWarning { get; set; }
    }

    /// <summary>Holds the document a link created and writes it to files.</summary>
    public partial class PrintingSystem : Component
    {
        internal ShownTable Document { get; set; } = new ShownTable();

        public void ExportToHtml(string filePath) { ExportWriter.Write(Document, filePath, ExportFormat.Html); }
        public void ExportToMht(string filePath) { ExportWriter.Write(Document, filePath, ExportFormat.Mht); }
        public void ExportToPdf(string filePath) { ExportWriter.Write(Document, filePath, ExportFormat.Pdf); }
        public void ExportToRtf(string filePath) { ExportWriter.Write(Document, filePath, ExportFormat.Rtf); }
        public void ExportToText(string filePath) { ExportWriter.Write(Document, filePath, ExportFormat.Text, ExportOptions.Text.Separator); }
        public void ExportToXls(string filePath) { ExportWriter.Write(Document, filePath, ExportFormat.Xls); }
        public void ExportToXlsx(string filePath) { ExportWriter.Write(Document, filePath, ExportFormat.Xlsx); }
    }
}

namespace DevExpress.XtraPrintingLinks
{
    using DevExpress.XtraPrinting;

    /// <summary>Links a control to a printing system: CreateDocument takes the control's shown table.</summary>
    public partial class PrintableComponentLink : Component
    {
        public PrintableComponentLink() : this(new PrintingSystem()) { }
        public PrintableComponentLink(PrintingSystem ps) { PrintingSystem = ps; }
        public PrintingSystem PrintingSystem { get; set; }
        public IComponent Component { get; set; }

        public void CreateDocument()
        {
            PrintingSystem.Document = (Component as IShownTable)?.GetShownTable() ?? new ShownTable();
        }
    }
}
