// Stands in for the VBReport engine: the report component that fills an xlsx template page by page through EPPlus.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using OfficeOpenXml;
using OfficeOpenXml.Style;

namespace AdvanceSoftware.VBReport7.Xlsx
{
    public class XlsxReport : Component
    {
        internal ExcelPackage pkg;
        internal string docName;
        internal ExcelWorksheet design, sheet;
        internal int pageOffset, firstDesignRow = 1, lastDesignRow;
        internal Dictionary<string, ExcelCellAddress> marks;
        internal readonly Dictionary<ExcelWorksheet, string> names = new Dictionary<ExcelWorksheet, string>();
        internal string[] templateSheets;
        readonly Dictionary<string, Document> docs = new Dictionary<string, Document>();
        int copied = -1;

        public XlsxReport() { Report = new ReportPart(this); Page = new PagePart(this); }
        public XlsxReport(IContainer container) : this() { container.Add(this); }

        public string FileName { get; set; }
        public string TemporaryPath { get; set; }
        public bool OverFit { get; set; }
        public PdfSettings Pdf { get; } = new PdfSettings();
        public ReportPart Report { get; }
        public PagePart Page { get; }
        public ErrorNo ErrorNo { get; private set; }
        public string ErrorMessage { get; private set; } = "";
        public event EventHandler<ReportErrorEventArgs> Error;

        protected virtual bool OnError() { Error?.Invoke(this, new ReportErrorEventArgs(ErrorNo)); return Error != null; }

        internal void Fail(ErrorNo no, string msg)
        {
            ErrorNo = no; ErrorMessage = msg;
            if (!OnError()) throw new InvalidOperationException(msg + "(" + no + ")");
        }

        internal static string Fix(string p) => Path.DirectorySeparatorChar == '/' && p != null ? p.Replace('\\', '/') : p;

        public Document GetDocument(string name) => docs.TryGetValue(name ?? "", out var d) ? d : null;

        // Marker cells ("**name") are found on the page's design sheet; x and y move from there.
        public CellRange Cell(string name, int x = 0, int y = 0)
        {
            if (sheet == null) return new CellRange(null);
            if (!name.StartsWith("**"))
            {
                var a = new ExcelAddress(name);
                return new CellRange(sheet.Cells[a.Start.Row + pageOffset + y, a.Start.Column + x, a.End.Row + pageOffset + y, a.End.Column + x]);
            }
            if (!marks.TryGetValue(name, out var m)) throw new ArgumentException("セルが見つかりません: " + name);
            return new CellRange(sheet.Cells[m.Row + pageOffset + y, m.Column + x]);
        }

        // Columns and rows count from 0 within the current page.
        public CellRange Pos(int c1, int row1, int c2, int row2) =>
            new CellRange(sheet?.Cells[row1 + 1 + pageOffset, c1 + 1, row2 + 1 + pageOffset, c2 + 1]);

        public void ColumnCopy(int col) { copied = col; }

        public void ColumnPaste(int col)
        {
            if (sheet?.Dimension == null || copied < 0) return;
            sheet.Cells[1, copied + 1, sheet.Dimension.End.Row, copied + 1].Copy(sheet.Cells[1, col + 1]);
            sheet.Column(col + 1).Width = sheet.Column(copied + 1).Width;
        }

        internal void Begin(string sheetName)
        {
            FinishPage();
            if (pkg == null) { Fail(ErrorNo.FileNotOpenError, "ファイルが開かれていません"); return; }
            design = pkg.Workbook.Worksheets[sheetName] ?? throw new ArgumentException("シートが見つかりません: " + sheetName);
            sheet = pkg.Workbook.Worksheets.Add("~" + (names.Count + 1), design);
            names[sheet] = sheetName;
            pageOffset = 0; firstDesignRow = 1; lastDesignRow = design.Dimension?.End.Row ?? 1;
            marks = new Dictionary<string, ExcelCellAddress>();
            if (design.Dimension != null)
                foreach (var c in design.Cells[design.Dimension.Address])
                    if (c.Value is string s && s.StartsWith("**") && !marks.ContainsKey(s)) marks[s] = new ExcelCellAddress(c.Start.Row, c.Start.Column);
        }

        internal void NextPage()
        {
            if (sheet == null) return;
            FinishPage(false);
            sheet.Row(lastDesignRow + pageOffset).PageBreak = true;
            pageOffset += lastDesignRow - firstDesignRow + 1;
            design.Cells[firstDesignRow, 1, lastDesignRow, Math.Max(1, design.Dimension?.End.Column ?? 1)].Copy(sheet.Cells[firstDesignRow + pageOffset, 1]);
            for (int r = firstDesignRow; r <= lastDesignRow; r++) sheet.Row(r + pageOffset).Height = design.Row(r).Height;
        }

        // Marker cells the code left unwritten, and their copies made by ColumnPaste, are emptied when their page is done.
        internal void FinishPage(bool close = true)
        {
            if (sheet == null) return;
            if (sheet.Dimension != null)
                foreach (var c in sheet.Cells[pageOffset == 0 ? 1 : firstDesignRow + pageOffset, 1, pageOffset == 0 ? sheet.Dimension.End.Row : lastDesignRow + pageOffset, sheet.Dimension.End.Column])
                    if (c.Value is string s && marks.ContainsKey(s)) c.Value = null;
            if (close) sheet = null;
        }

        internal void Open()
        {
            pkg?.Dispose(); pkg = null; names.Clear(); ErrorNo = 0; ErrorMessage = "";
            var path = Fix(FileName);
            if (!File.Exists(path)) { Fail(ErrorNo.FileNotFound, "ファイルが見つかりません: " + FileName); return; }
            try { pkg = new ExcelPackage(new FileInfo(path)); }
            catch (IOException e) { Fail(ErrorNo.FileOpenError, e.Message); return; }
            templateSheets = pkg.Workbook.Worksheets.Select(w => w.Name).ToArray();
        }

        internal void Close()
        {
            FinishPage();
            if (pkg == null) return;
            if (names.Count > 0)
            {
                foreach (var n in templateSheets) pkg.Workbook.Worksheets.Delete(n);
                foreach (var p in names)
                {
                    var n = p.Value; for (int i = 2; pkg.Workbook.Worksheets[n] != null; i++) n = p.Value + "(" + i + ")";
                    p.Key.Name = n;
                }
            }
            docs[docName ?? ""] = new Document(docName, pkg.GetAsByteArray(), FileName);
            pkg.Dispose(); pkg = null; names.Clear();
        }

        internal void Save(string path)
        {
            try { GetDocument(docName)?.Save(path); }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException) { Fail(ErrorNo.CreateFileError, e.Message); }
        }
    }
}

namespace AdvanceSoftware.VBReport7
{
    using AdvanceSoftware.VBReport7.Xlsx;

    /// <summary>
    /// EmbedFonts is only stored here: the stub makes no PDF, so no font is embedded, unlike
    /// VBReport, which embeds the listed fonts in the PDF it writes.
    /// </summary>
    public class PdfSettings { public string[] EmbedFonts { get; set; } }

    public class ReportPart
    {
        readonly XlsxReport report;
        internal ReportPart(XlsxReport report) { this.report = report; }
        public void Start(string name) => Start(0, name);
        public void Start(VBReport.ReportMode mode = 0, string name = "") { report.Close(); report.docName = name; }
        public void File() => report.Open();
        public void End() => report.Close();
        // No PDF renderer here: the finished workbook is written where the code asks for the PDF.
        public void SavePdf(string path) => report.Save(path);
    }

    public class PagePart
    {
        readonly XlsxReport report;
        internal PagePart(XlsxReport report) { this.report = report; }
        public void Start(string sheetName, string key) => report.Begin(sheetName);
        public void Next(bool copy) => report.NextPage();
        // The page is the design rows first..last (1-based); Next copies that block below the current page.
        public void Repeat(int first, int last = 0)
        {
            if (report.sheet == null) return;
            report.firstDesignRow = first; report.lastDesignRow = last > 0 ? last : report.design.Dimension?.End.Row ?? first;
        }
        public void End() => report.FinishPage();
        public string Name
        {
            get => report.sheet != null ? report.names[report.sheet] : "";
            set { if (report.sheet != null) report.names[report.sheet] = value; }
        }
    }

    public class CellRange
    {
        readonly ExcelRange range;
        internal CellRange(ExcelRange range) { this.range = range; Attr = new CellAttr(range); }
        public object Value
        {
            get => range?.Value;
            set { if (range != null) range.Value = value is DBNull ? null : value; }
        }
        public CellAttr Attr { get; }
    }

    public class CellAttr
    {
        readonly ExcelRange range;
        internal CellAttr(ExcelRange range) { this.range = range; }
        void Do(Action<ExcelStyle> a) { if (range != null) a(range.Style); }

        public string Format { set => Do(s => s.Numberformat.Format = value); }
        public VBReport.FontStyle FontStyle
        {
            set => Do(s => { s.Font.Bold = value == VBReport.FontStyle.Bold; s.Font.Italic = value == VBReport.FontStyle.Italic; });
        }
        public VBReport.HorizontalAlignment HorizontalAlignment
        {
            set => Do(s => s.HorizontalAlignment = value == VBReport.HorizontalAlignment.Right ? ExcelHorizontalAlignment.Right
                : value == VBReport.HorizontalAlignment.xlHCenter ? ExcelHorizontalAlignment.Center : ExcelHorizontalAlignment.Left);
        }
        /// <summary>
        /// The value passed is ignored and every range is centred vertically in this stub, whereas
        /// VBReport applies the vertical alignment that is given.
        /// </summary>
        public VBReport.VerticalAlignment VerticalAlignment { set => Do(s => s.VerticalAlignment = ExcelVerticalAlignment.Center); }
        public Color BackColor { set => Do(s => { s.Fill.PatternType = ExcelFillStyle.Solid; s.Fill.BackgroundColor.SetColor(value); }); }
        public Color FontColor { set => Do(s => s.Font.Color.SetColor(value)); }
        public Color ForeColor { set => FontColor = value; }
        public float FontPoint { set => Do(s => s.Font.Size = value); }
        public string FontName { set => Do(s => s.Font.Name = value); }
        public bool WrapText { set => Do(s => s.WrapText = value); }
        public bool MergeCells { set { if (range != null) range.Merge = value; } }

        public void LineTop(VBReport.BorderStyle style, VBReport.xlColor color) => Do(s => Line(s.Border.Top, style, color));
        public void LineBottom(VBReport.BorderStyle style, VBReport.xlColor color) => Do(s => Line(s.Border.Bottom, style, color));
        public void LineLeft(VBReport.BorderStyle style, VBReport.xlColor color) => Do(s => Line(s.Border.Left, style, color));
        public void LineRight(VBReport.BorderStyle style, VBReport.xlColor color) => Do(s => Line(s.Border.Right, style, color));
        public void Box(VBReport.BoxType type, VBReport.BorderStyle style, VBReport.xlColor color) { if (range != null) range.Style.Border.BorderAround(Kind(style), ToColor(color)); }

        static void Line(ExcelBorderItem b, VBReport.BorderStyle style, VBReport.xlColor color)
        {
            b.Style = Kind(style);
            if (b.Style != ExcelBorderStyle.None) b.Color.SetColor(ToColor(color));
        }

        static ExcelBorderStyle Kind(VBReport.BorderStyle s) =>
            s == VBReport.BorderStyle.xlEmpty ? ExcelBorderStyle.None : s == VBReport.BorderStyle.Hair ? ExcelBorderStyle.Hair
            : s == VBReport.BorderStyle.Medium ? ExcelBorderStyle.Medium : ExcelBorderStyle.Thin;

        // Colours are 0x70000000 plus an Excel palette index.
        static Color ToColor(VBReport.xlColor c) => c == VBReport.xlColor.clrLightGreen ? Color.FromArgb(204, 255, 204) : Color.Black;
    }
}
