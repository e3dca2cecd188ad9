// Stands in for the VBReport engine: its documents, viewer, error arguments and enumerations.
using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using AdvanceSoftware.VBReport7.Xlsx;

namespace AdvanceSoftware.VBReport7
{
    public enum ErrorNo
    {
        NoError = 0, FileNotFound, FileNotOpenError, FileOpenError, FileReadError, FileWriteError, FileCloseError, FileLocked,
        CreateFileError, CreateDirError, NoPermission, NoSupportedApplication, PrinterNotFound, PrnBufStartDocError,
        SPLStartDocError, AsyncPrinting, CannotBringFont, AllocationFailed, TermError
    }
    public enum BorderStyle { }
    public enum xlColor { }
    public enum xlsVersion { V2003 }

    public class ReportErrorEventArgs : EventArgs
    {
        public ReportErrorEventArgs(ErrorNo no) { ErrorNo = no; }
        public ErrorNo ErrorNo { get; }
    }

    // A finished report: the workbook as saved.
    public class Document
    {
        readonly string name, template;
        readonly byte[] data;
        internal Document(string name, byte[] data, string template) { this.name = name; this.data = data; this.template = template; }

        // With no path given it goes to an "output" folder beside the template; a path without extension gets ".xlsx".
        internal void Save(string path)
        {
            path = XlsxReport.Fix(string.IsNullOrEmpty(path) ? Path.Combine(Path.GetDirectoryName(XlsxReport.Fix(template)), "output", name) : path);
            if (Path.GetExtension(path) == "") path += ".xlsx";
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(path)));
            File.WriteAllBytes(path, data);
        }
    }

    // No renderer here for the screen or the printer: printing, preview and saving write the document's workbook.
    public class ViewerControl : Control
    {
        public Document Document { get; set; }
        public string SaveFileName { get; set; }
        public string SaveMessage { get; set; }
        public bool OverFit { get; set; }
        public int ViewZoom { get; set; }
        public bool ShowUseExcelPrint { get; set; }
        /// <summary>
        /// Empty body: this stub ignores both the dialog flag and the printer name, whereas the
        /// library's viewer uses them to choose the printer.
        /// </summary>
        public void SetPrinter(bool dialog, string printerName) { }
        public void Clear() { Document = null; }
        public void PrintOut() => SaveAs(SaveFileName, xlsVersion.V2003);
        public void SaveAs(string path, xlsVersion version) => (Document ?? throw new InvalidOperationException("ドキュメントがありません")).Save(path);
        // The on-screen preview has no renderer here: showing a document saves it where the code's output path points.
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); if (Document != null) PrintOut(); }
    }
}

namespace AdvanceSoftware.VBReport7.Xls
{
    public class XlsReport : XlsxReport { }
}

namespace AdvanceSoftware.VBReport
{
    public enum ErrorNo { NoError = VBReport7.ErrorNo.NoError, FileNotOpenError = VBReport7.ErrorNo.FileNotOpenError }
    public enum ReportMode { Normal, Speed, Print, Preview, Excel, Report, Write, AUTO, xgrFormatMode }
    public enum BorderStyle { xlEmpty = 0, Thin = 16777216, NORMAL = Thin, SolidThin = Thin, xgThin = Thin, xlThin = Thin, Hair, xlHairline = Hair, Medium }
    public enum xlColor { Black = 0x70000008, xlBlack = Black, LineColor = Black, clrLightGreen = 0x7000002A }
    public enum FontStyle { Bold = 1, FontBold = Bold, xgBold = Bold, xlBold = Bold, Italic }
    public enum HorizontalAlignment { xlHLeft = 19, TextLeft = xlHLeft, xlHCenter, Right, xlHRight = Right, TextRight = Right }
    public enum VerticalAlignment { Center = 1 }
    public enum BoxType { Box }

    public class ReportErrorEventArgs : VBReport7.ReportErrorEventArgs { public ReportErrorEventArgs(VBReport7.ErrorNo no) : base(no) { } }

    public class CellReport : XlsxReport
    {
        public CellReport() { }
        public CellReport(IContainer container) : base(container) { }
        public new event EventHandler<ReportErrorEventArgs> Error;
        protected override bool OnError() { Error?.Invoke(this, new ReportErrorEventArgs(ErrorNo)); return Error != null || base.OnError(); }
    }
}

namespace AdvanceSoftware.VBReport8
{
    public class ReportErrorEventArgs : VBReport7.ReportErrorEventArgs { public ReportErrorEventArgs(VBReport7.ErrorNo no) : base(no) { } }

    public class CellReport : XlsxReport
    {
        public CellReport() { }
        public CellReport(IContainer container) : base(container) { }
        public new event EventHandler<ReportErrorEventArgs> Error;
        protected override bool OnError() { Error?.Invoke(this, new ReportErrorEventArgs(ErrorNo)); return Error != null || base.OnError(); }
    }
}
