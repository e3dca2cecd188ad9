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
        internal int off, r1 = 1, r2;
        internal Dictionary<string, ExcelCellAddress> marks;
        internal readonly Dictionary<ExcelWorksheet, string> names = new Dictionary<ExcelWorksheet, string>();
        internal string[] orig;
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
                return new CellRange(sheet.Cells[a.Start.Row + off + y, a.Start.Column + x, a.End.Row + off + y, a.End.Column + x]);
            }
            if (!marks.TryGetValue(name, out var m)) throw new ArgumentException("セルが見つかりません: " + name);
            return new CellRange(sheet.Cells[m.Row + off + y, m.Column + x]);
        }

        // Columns and rows count from 0 within the current page.
        public CellRange Pos(int c1, int row1, int c2, int row2) =>
            new CellRange(sheet?.Cells[row1 + 1 + off, c1 + 1, row2 + 1 + off, c2 + 1]);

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
            off = 0; r1 = 1; r2 = design.Dimension?.End.Row ?? 1;
            marks = new Dictionary<string, ExcelCellAddress>();
            if (design.Dimension != null)
                foreach (var c in design.Cells[design.Dimension.Address])
                    if (c.Value is string s && s.StartsWith("**") && !marks.ContainsKey(s)) marks[s] = new ExcelCellAddress(c.Start.Row, c.Start.Column);
        }

        internal void NextPage()
        {
            if (sheet == null) return;
            FinishPage(false);
            sheet.Row(r2 + off).PageBreak = true;
            off += r2 - r1 + 1;
            design.Cells[r1, 1, r2, Math.Max(1, design.Dimension?.End.Column ?? 1)].Copy(sheet.Cells[r1 + off, 1]);
            for (int r = r1; r <= r2; r++) sheet.Row(r + off).Height = design.Row(r).Height;
        }

        // Marker cells the code left unwritten, and their copies made by ColumnPaste, are emptied when their page is done.
        internal void FinishPage(bool close = true)
        {
            if (sheet == null) return;
            if (sheet.Dimension != null)
                foreach (var c in sheet.Cells[off == 0 ? 1 : r1 + off, 1, off == 0 ? sheet.Dimension.End.Row : r2 + off, sheet.Dimension.End.Column])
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
            orig = pkg.Workbook.Worksheets.Select(w => w.Name).ToArray();
        }

        internal void Close()
        {
            FinishPage();
            if (pkg == null) return;
            if (names.Count > 0)
            {
                foreach (var n in orig) pkg.Workbook.Worksheets.Delete(n);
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

    public class PdfSettings { public string[] EmbedFonts { get; set; } }

    public class ReportPart
    {
        readonly XlsxReport r;
        internal ReportPart(XlsxReport r) { this.r = r; }
        public void Start(string name) => Start(0, name);
        public void Start(VBReport.ReportMode mode = 0, string name = "") { r.Close(); r.docName = name; }
        public void File() => r.Open();
        public void End() => r.Close();
        // No PDF renderer here: the finished workbook is written where the code asks for the PDF.
        public void SavePdf(string path) => r.Save(path);
    }

    public class PagePart
    {
        readonly XlsxReport r;
        internal PagePart(XlsxReport r) { this.r = r; }
        public void Start(string sheetName, string key) => r.Begin(sheetName);
        public void Next(bool copy) => r.NextPage();
        // The page is the design rows first..last (1-based); Next copies that block below the current page.
        public void Repeat(int first, int last = 0)
        {
            if (r.sheet == null) return;
            r.r1 = first; r.r2 = last > 0 ? last : r.design.Dimension?.End.Row ?? first;
        }
        public void End() => r.FinishPage();
        public string Name
        {
            get => r.sheet != null ? r.names[r.sheet] : "";
            set { if (r.sheet != null) r.names[r.sheet] = value; }
        }
    }

    public class CellRange
    {
        readonly ExcelRange g;
        internal CellRange(ExcelRange g) { this.g = g; Attr = new CellAttr(g); }
        public object Value
        {
            get => g?.Value;
            set { if (g != null) g.Value = value is DBNull ? null : value; }
        }
        public CellAttr Attr { get; }
    }

    public class CellAttr
    {
        readonly ExcelRange g;
        internal CellAttr(ExcelRange g) { this.g = g; }
        void Do(Action<ExcelStyle> a) { if (g != null) a(g.Style); }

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
        public VBReport.VerticalAlignment VerticalAlignment { set => Do(s => s.VerticalAlignment = ExcelVerticalAlignment.Center); }
        public Color BackColor { set => Do(s => { s.Fill.PatternType = ExcelFillStyle.Solid; s.Fill.BackgroundColor.SetColor(value); }); }
        public Color FontColor { set => Do(s => s.Font.Color.SetColor(value)); }
        public Color ForeColor { set => FontColor = value; }
        public float FontPoint { set => Do(s => s.Font.Size = value); }
        public string FontName { set => Do(s => s.Font.Name = value); }
        public bool WrapText { set => Do(s => s.WrapText = value); }
        public bool MergeCells { set { if (g != null) g.Merge = value; } }

        public void LineTop(VBReport.BorderStyle style, VBReport.xlColor color) => Do(s => Line(s.Border.Top, style, color));
        public void LineBottom(VBReport.BorderStyle style, VBReport.xlColor color) => Do(s => Line(s.Border.Bottom, style, color));
        public void LineLeft(VBReport.BorderStyle style, VBReport.xlColor color) => Do(s => Line(s.Border.Left, style, color));
        public void LineRight(VBReport.BorderStyle style, VBReport.xlColor color) => Do(s => Line(s.Border.Right, style, color));
        public void Box(VBReport.BoxType type, VBReport.BorderStyle style, VBReport.xlColor color) { if (g != null) g.Style.Border.BorderAround(Kind(style), ToColor(color)); }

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
