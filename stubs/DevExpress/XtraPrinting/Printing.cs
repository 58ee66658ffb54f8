// Stand-in for DevExpress.XtraPrinting (+ .Preview) and DevExpress.Export: printing links and the
// printing system are plain (a printer is a device: nothing is sent, the preview is an empty window
// that does not block), while the grid and pivot exports write real files: .csv/.txt by hand,
// .xls/.xlsx through NPOI and .pdf through PDFsharp.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraPrinting.Preview;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.XSSF.UserModel;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace DevExpress.Export
{
    public enum ExportType { Default, DataAware, WYSIWYG }
}

namespace DevExpress.XtraPrinting.Preview
{
    /// <summary>The print preview window: a plain form here.</summary>
    public partial class PrintPreviewFormEx : XtraForm
    {
        public PrintPreviewFormEx() { Text = "Print Preview"; Width = 640; Height = 480; }
    }
}

namespace DevExpress.XtraPrinting
{
    public partial class XlsxExportOptions
    {
    }

    public partial class XlsxExportOptionsEx : XlsxExportOptions
    {
        public global::DevExpress.Export.ExportType ExportType { get; set; }
    }

    public partial class PrintingSystemBase : Component, ISupportInitialize
    {
        PrintPreviewFormEx preview;
        public PrintingSystemBase() { }
        public PrintingSystemBase(IContainer container) { container?.Add(this); }
        public List<object> Links { get; } = new List<object>();
        /// <summary>The preview window that ShowPreview shows (a new one once the last was closed).</summary>
        public PrintPreviewFormEx PreviewFormEx => preview == null || preview.IsDisposed ? preview = new PrintPreviewFormEx() : preview;
        public void BeginInit() { }
        public void EndInit() { }
    }

    public partial class PrintingSystem : PrintingSystemBase
    {
        public PrintingSystem() { }
        public PrintingSystem(IContainer container) : base(container) { }
    }

    /// <summary>A document source for the printing system; CreateDocument and Print do nothing, ShowPreview opens the plain preview.</summary>
    public partial class Link : Component
    {
        public Link() { }
        public Link(IContainer container) { container?.Add(this); }
        public PrintingSystemBase PrintingSystemBase { get; set; }
        public PrintingSystemBase PrintingSystem => PrintingSystemBase ?? (PrintingSystemBase = new PrintingSystem());
        public PaperKind PaperKind { get; set; } = PaperKind.A4;
        /// <summary>
        /// This stub builds nothing, unlike DevExpress, where CreateDocument generates the link's
        /// pages in its printing system.
        /// </summary>
        public void CreateDocument() { }
        public void ShowPreview() => PrintingSystem.PreviewFormEx.Show();
    }

    public partial class PrintableComponentLink : Link
    {
        public PrintableComponentLink() { }
        public PrintableComponentLink(IContainer container) : base(container) { }
        public IComponent Component { get; set; }
    }

    /// <summary>Rows to export: captions, then each row's cells (numbers and flags as values, the rest as shown text).</summary>
    internal sealed class ExportTable
    {
        internal string[] Headers = new string[0];
        internal readonly List<object[]> Rows = new List<object[]>();

        internal static object Cell(object value, FormatInfo format)
        {
            if (value == null || value is DBNull) return "";
            if ((format == null || format.FormatString.Length == 0) && (IsNumber(value) || value is bool)) return value;
            return format?.GetDisplayText(value) ?? value.ToString();
        }
        static bool IsNumber(object v) => v is byte || v is short || v is int || v is long || v is float || v is double || v is decimal;
        static string Text(object cell) => cell is IFormattable f ? f.ToString(null, CultureInfo.CurrentCulture) : cell?.ToString() ?? "";

        /// <summary>CSV (quoted where needed) or tab-separated text, UTF-8.</summary>
        internal void WriteText(string path, string separator)
        {
            string Field(object cell)
            {
                var s = Text(cell);
                if (separator != ",") return s.Replace(separator, " ").Replace("\r", " ").Replace("\n", " ");
                return s.IndexOfAny(new[] { ',', '"', '\r', '\n' }) < 0 ? s : "\"" + s.Replace("\"", "\"\"") + "\"";
            }
            var sb = new StringBuilder();
            foreach (var line in new[] { Headers.Cast<object>().ToArray() }.Concat(Rows))
                sb.Append(string.Join(separator, line.Select(Field))).Append("\r\n");
            File.WriteAllText(path, sb.ToString(), new UTF8Encoding(true));
        }

        internal void WriteXls(string path, bool xlsx)
        {
            IWorkbook book = xlsx ? (IWorkbook)new XSSFWorkbook() : new HSSFWorkbook();
            var sheet = book.CreateSheet("Sheet1");
            var bold = book.CreateCellStyle();
            var font = book.CreateFont();
            font.IsBold = true;
            bold.SetFont(font);
            var header = sheet.CreateRow(0);
            for (int c = 0; c < Headers.Length; c++)
            {
                var cell = header.CreateCell(c);
                cell.SetCellValue(Headers[c]);
                cell.CellStyle = bold;
            }
            for (int r = 0; r < Rows.Count; r++)
            {
                var row = sheet.CreateRow(r + 1);
                for (int c = 0; c < Rows[r].Length; c++)
                {
                    var v = Rows[r][c];
                    var cell = row.CreateCell(c);
                    if (v is bool b) cell.SetCellValue(b);
                    else if (IsNumber(v)) cell.SetCellValue(Convert.ToDouble(v));
                    else cell.SetCellValue(Text(v));
                }
            }
            using (var stream = File.Create(path)) book.Write(stream);
        }

        /// <summary>A plain table on landscape A4 pages, the captions repeated on each page.</summary>
        internal void WritePdf(string path, string title)
        {
            PdfFonts.Install();
            const double margin = 30, lineHeight = 12;
            var doc = new PdfDocument();
            var all = new[] { Headers.Cast<object>().ToArray() }.Concat(Rows).Select(r => r.Select(Text).ToArray()).ToList();
            int columns = Headers.Length;
            double pageWidth = 842, pageHeight = 595, usable = pageWidth - 2 * margin;
            // Each column as wide as its widest text; where they don't fit, a smaller font keeps every value whole.
            var measure = XGraphics.CreateMeasureContext(new XSize(pageWidth, pageHeight), XGraphicsUnit.Point, XPageDirection.Downwards);
            var bold7 = new XFont("Sans", 7, XFontStyleEx.Bold);
            var weights = Enumerable.Range(0, columns).Select(c => all.Max(r => c < r.Length ? measure.MeasureString(r[c], bold7).Width : 0) + 3).ToArray();
            double total = Math.Max(1, weights.Sum()), size = 7 * Math.Min(1, usable / total);
            var font = new XFont("Sans", size);
            var boldFont = new XFont("Sans", size, XFontStyleEx.Bold);
            var widths = weights.Select(w => usable * w / total).ToArray();
            XGraphics g = null;
            double y = pageHeight;
            for (int r = 1; r <= all.Count; r++)
            {
                if (y + lineHeight > pageHeight - margin || g == null)
                {
                    g?.Dispose();
                    var page = doc.AddPage();
                    page.Width = XUnit.FromPoint(pageWidth);
                    page.Height = XUnit.FromPoint(pageHeight);
                    g = XGraphics.FromPdfPage(page);
                    y = margin;
                    if (!string.IsNullOrEmpty(title)) { g.DrawString(title, boldFont, XBrushes.Black, margin, y + 9); y += lineHeight + 4; }
                    DrawRow(g, all[0], widths, margin, y, boldFont);
                    y += lineHeight;
                    g.DrawLine(XPens.Black, margin, y, pageWidth - margin, y);
                    y += 2;
                }
                if (r == all.Count) break;
                DrawRow(g, all[r], widths, margin, y, font);
                y += lineHeight;
            }
            g?.Dispose();
            doc.Save(path);
        }

        static void DrawRow(XGraphics g, string[] cells, double[] widths, double x, double y, XFont font)
        {
            for (int c = 0; c < widths.Length && c < cells.Length; c++)
            {
                g.DrawString(cells[c], font, XBrushes.Black, x + 1, y + 9);
                x += widths[c];
            }
        }
    }

    /// <summary>Gives PDFsharp a TrueType font from the machine (Arial on Windows, DejaVu Sans or any .ttf elsewhere).</summary>
    internal sealed class PdfFonts : IFontResolver
    {
        static readonly Dictionary<string, byte[]> faces = new Dictionary<string, byte[]>();
        internal static void Install()
        {
            if (GlobalFontSettings.FontResolver == null) GlobalFontSettings.FontResolver = new PdfFonts();
        }
        public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic) => new FontResolverInfo(bold ? "bold" : "regular");
        public byte[] GetFont(string faceName)
        {
            lock (faces)
            {
                if (!faces.TryGetValue(faceName, out var data))
                    faces[faceName] = data = File.ReadAllBytes(FindFile(faceName == "bold"));
                return data;
            }
        }
        static string FindFile(bool bold)
        {
            var windows = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "Fonts", bold ? "arialbd.ttf" : "arial.ttf");
            if (File.Exists(windows)) return windows;
            var all = new[] { "/usr/share/fonts", "/usr/local/share/fonts" }.Where(Directory.Exists)
                .SelectMany(d => Directory.GetFiles(d, "*.ttf", SearchOption.AllDirectories)).ToList();
            return all.FirstOrDefault(f => Path.GetFileName(f) == (bold ? "DejaVuSans-Bold.ttf" : "DejaVuSans.ttf"))
                ?? all.FirstOrDefault(f => Path.GetFileName(f) == "DejaVuSans.ttf")
                ?? all.FirstOrDefault() ?? throw new FileNotFoundException("No TrueType font found for the PDF export.");
        }
    }
}
