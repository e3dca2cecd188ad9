// Stand-in for FarPoint Spread for Windows Forms: the grid control, its events and input map.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread.CellType;

namespace FarPoint.Win.Spread
{
    public enum OperationMode { Normal, ReadOnly, RowMode, SingleSelect, MultiSelect, ExtendedSelect }
    [Flags] public enum SelectionBlockOptions { None = 0, Cells = 1, Rows = 2, Columns = 4 }
    public enum TabStripPolicy { AsNeeded, Always, Never }
    public enum TabStripPlacement { Top, Bottom }
    public enum ScrollBarPolicy { AsNeeded, Always, Never }
    public enum VerticalPosition { Top, Center, Bottom, Nearest }
    public enum HorizontalPosition { Left, Center, Right, Nearest }
    public enum CursorType { LockedCell = 3 }
    public enum TextTipPolicy { Off, Floating, Fixed }
    public enum InputMapMode { WhenFocused, WhenAncestorOfFocused }
    public enum SpreadActions { None }

    public class CellClickEventArgs : EventArgs
    {
        public CellClickEventArgs(int row, int column, int x, int y, MouseButtons button, bool rowHeader, bool columnHeader = false) { Row = row; Column = column; X = x; Y = y; Button = button; RowHeader = rowHeader; ColumnHeader = columnHeader; }
        public int Row { get; }
        public int Column { get; }
        public int X { get; }
        public int Y { get; }
        public MouseButtons Button { get; }
        public bool RowHeader { get; }
        public bool ColumnHeader { get; }
        public bool Cancel { get; set; }
    }
    public class EnterCellEventArgs : EventArgs
    {
        public EnterCellEventArgs(int row, int column) { Row = row; Column = column; }
        public int Row { get; }
        public int Column { get; }
    }
    public class LeaveCellEventArgs : EventArgs { }
    public class EditorNotifyEventArgs : EventArgs
    {
        public EditorNotifyEventArgs(int row, int column) { Row = row; Column = column; }
        public int Row { get; }
        public int Column { get; }
    }
    public class TopChangeEventArgs : EventArgs { }
    public class LeftChangeEventArgs : EventArgs { }
    public class ColumnWidthChangedEventArgs : EventArgs
    {
        public ColumnWidthChangedEventArgs(int column) { ColumnList = new[] { new ColumnWidthChangeExtents(column) }; }
        public ColumnWidthChangeExtents[] ColumnList { get; }
    }
    public class ColumnWidthChangeExtents
    {
        public ColumnWidthChangeExtents(int column) { FirstColumn = LastColumn = column; }
        public int FirstColumn { get; }
        public int LastColumn { get; }
    }
    public class RowHeightChangedEventArgs : EventArgs { }
    public class TextTipFetchEventArgs : EventArgs
    {
        public int TipWidth { get; set; }
        public bool WrapText { get; set; }
    }
    public class SelectionChangedEventArgs : EventArgs { }
    public class AutoSortedColumnEventArgs : EventArgs { }

    public class Keystroke
    {
        internal Keys Key, Modifiers;
        public Keystroke(Keys key, Keys modifiers) { Key = key; Modifiers = modifiers; }
    }
    // Keys mapped to actions; a key mapped to None is ignored by the grid.
    public class InputMap
    {
        internal HashSet<Keys> killed = new HashSet<Keys>();
        /// <summary>
        /// Every Put disables its key in this stub, whatever action is passed, unlike Spread, where
        /// Put maps the keystroke to the action given. A key is stored with its modifiers OR-ed in,
        /// so Ctrl+C is a different entry from plain C.
        /// </summary>
        public void Put(Keystroke k, SpreadActions a) { killed.Add(k.Key | k.Modifiers); }
    }

    public class SolidFocusIndicatorRenderer
    {
        internal Color Color; internal int Thickness;
        public SolidFocusIndicatorRenderer(Color color, int thickness) { Color = color; Thickness = thickness; }
    }
    public class FlatScrollBarRenderer
    {
        public Color BackColor { get; set; }
        public Color ArrowColor { get; set; }
        public Color TrackBarBackColor { get; set; }
        public Color BorderActiveColor { get; set; }
    }
    public class FpScrollBarButtonCollection
    {
        internal string Buttons;
        public FpScrollBarButtonCollection(string buttons) { Buttons = buttons; }
    }
    public class ScrollBarInfo
    {
        public string Name { get; set; }
        public FlatScrollBarRenderer Renderer { get; set; }
        public FpScrollBarButtonCollection Buttons { get; set; }
    }
    public class SheetTabInfo { public Color BackColor { get; set; } public Color ForeColor { get; set; } }
    public class TabStripInfo
    {
        public SheetTabInfo DefaultSheetTab { get; } = new SheetTabInfo();
        public SheetTabInfo ActiveSheetTab { get; } = new SheetTabInfo();
    }

    public class SheetViewCollection : System.Collections.CollectionBase
    {
        FpSpread o;
        internal SheetViewCollection(FpSpread o) { this.o = o; }
        public SheetView this[int i] => (SheetView)List[i];
        public SheetView Get(int i) { return this[i]; }
        public int Add(SheetView s) { s.owner = o; return List.Add(s); }
        public void AddRange(SheetView[] a) { foreach (var s in a) Add(s); }
        internal int IndexOf(SheetView s) { return List.IndexOf(s); }
        public new int Count { get => base.Count; set { while (base.Count > value) RemoveAt(base.Count - 1); while (base.Count < value) Add(new SheetView()); } }
        protected override void OnClearComplete() { o.ActiveSheetIndex = 0; }
        protected override void OnRemoveComplete(int i, object v) { if (o.ActiveSheetIndex >= Count) o.ActiveSheetIndex = Math.Max(0, Count - 1); }
        protected override void OnInsertComplete(int i, object v) { o.Invalidate(); }
    }

    // The view the events and input maps refer to.
    public class SpreadView
    {
        internal FpSpread o;
        internal SpreadView(FpSpread o) { this.o = o; }
        public InputMap GetInputMap(InputMapMode m, OperationMode om) { return o.GetInputMap(m, om); }
        internal SheetView sheet;
        public SpreadView GetSpreadView(SheetView s, int rowViewport, int columnViewport) { return new SpreadView(o) { sheet = s }; }
        public void SetActiveWorkbook(SpreadView v) { o.activeView = v; }
        public SolidFocusIndicatorRenderer FocusRenderer { get => o.FocusRenderer; set => o.FocusRenderer = value; }
    }

    public class FpSpread : Control, System.ComponentModel.ISupportInitialize
    {
        readonly Dictionary<string, InputMap> maps = new Dictionary<string, InputMap>();
        readonly TextBox editor = new TextBox { Visible = false, BorderStyle = System.Windows.Forms.BorderStyle.None };
        int top, left, ed = -1, ec = -1, ai;
        readonly SpreadView view;
        public FpSpread()
        {
            Sheets = new SheetViewCollection(this); view = new SpreadView(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.Selectable | ControlStyles.UserPaint, true);
            BackColor = SystemColors.AppWorkspace; Controls.Add(editor);
            editor.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Tab) { EndEdit(true, true); OnKeyDown(e); e.SuppressKeyPress = true; } else if (e.KeyCode == Keys.Escape) EndEdit(false, true); };
            editor.Leave += (s, e) => EndEdit(true, false);
        }
        public void BeginInit() { }
        public void EndInit() { }
        public SheetViewCollection Sheets { get; }
        public int ActiveSheetIndex { get => ai; set { if (value < 0 || value >= Sheets.Count && Sheets.Count > 0) return; ai = value; top = left = 0; Invalidate(); } }
        public SheetView ActiveSheet { get => ai < Sheets.Count ? Sheets[ai] : null; set { var i = Sheets.IndexOf(value); if (i >= 0) ActiveSheetIndex = i; } }
        public NamedStyleCollection NamedStyles { get; set; } = new NamedStyleCollection();
        public SolidFocusIndicatorRenderer FocusRenderer { get; set; }
        public ScrollBarInfo VerticalScrollBar { get; } = new ScrollBarInfo();
        public ScrollBarInfo HorizontalScrollBar { get; } = new ScrollBarInfo();
        public TabStripInfo TabStrip { get; } = new TabStripInfo();
        public ScrollBarPolicy VerticalScrollBarPolicy { get; set; }
        public ScrollBarPolicy HorizontalScrollBarPolicy { get; set; }
        public SelectionBlockOptions SelectionBlockOptions { get; set; } = SelectionBlockOptions.Cells;
        public TabStripPolicy TabStripPolicy { get; set; }
        public TabStripPlacement TabStripPlacement { get; set; }
        public float TabStripRatio { get; set; }
        public TextTipPolicy TextTipPolicy { get; set; }
        public VisualStyles VisualStyles { get; set; }
        public System.Windows.Forms.BorderStyle BorderStyle { get; set; } = System.Windows.Forms.BorderStyle.Fixed3D;
        public bool AutoClipboard { get; set; } = true;
        public bool AllowUserZoom { get; set; } = true;
        public bool RetainSelectionBlock { get; set; } = true;
        public void SetCursor(CursorType t, Cursor c) { if (t == CursorType.LockedCell) lockedCursor = c; }
        Cursor lockedCursor;

        public event EventHandler<CellClickEventArgs> CellClick, CellDoubleClick;
        public event EventHandler<EnterCellEventArgs> EnterCell;
        public event EventHandler<LeaveCellEventArgs> LeaveCell;
        public event EventHandler<TopChangeEventArgs> TopChange;
        public event EventHandler<LeftChangeEventArgs> LeftChange;
        public event EventHandler<ColumnWidthChangedEventArgs> ColumnWidthChanged;
        public event EventHandler<RowHeightChangedEventArgs> RowHeightChanged;
        public event EventHandler<EditorNotifyEventArgs> ButtonClicked;
        public event EventHandler<TextTipFetchEventArgs> TextTipFetch;
        public event EventHandler<SelectionChangedEventArgs> SelectionChanged;
        public event EventHandler<AutoSortedColumnEventArgs> AutoSortedColumn;

        public InputMap GetInputMap(InputMapMode m) { return GetInputMap(m, OperationMode.Normal); }
        public InputMap GetInputMap(InputMapMode m, OperationMode om)
        {
            var k = m + "/" + om;
            if (!maps.TryGetValue(k, out var im)) maps[k] = im = new InputMap();
            return im;
        }
        bool Killed(Keys k)
        {
            var om = ActiveSheet?.OperationMode ?? OperationMode.Normal;
            foreach (var m in new[] { InputMapMode.WhenFocused, InputMapMode.WhenAncestorOfFocused })
                if (maps.TryGetValue(m + "/" + om, out var im) && im.killed.Contains(k)) return true;
            return false;
        }
        internal SpreadView activeView;
        public SpreadView GetRootWorkbook() { return view; }

        // Layout: header sizes and the rectangle of a data cell in the current viewport. The frozen columns (rows) stay at the
        // left (top); the rest scroll, from the viewport's left column (top row), which is never a frozen one.
        SheetView Sheet => activeView?.sheet ?? ActiveSheet;
        int FrozenColumns => Math.Min(Sheet.FrozenColumnCount, Sheet.ColumnCount);
        int FrozenRows => Math.Min(Sheet.FrozenRowCount, Sheet.RowCount);
        int ViewportLeft => Math.Max(left, FrozenColumns);
        int ViewportTop => Math.Max(top, FrozenRows);
        int NextC(int c) => c + 1 < FrozenColumns ? c + 1 : Math.Max(c + 1, ViewportLeft);
        int NextR(int r) => r + 1 < FrozenRows ? r + 1 : Math.Max(r + 1, ViewportTop);
        static int Sum<X>(Lines<X> l, int a, int b) where X : Line { int n = 0; for (int i = Math.Min(a, b); i < Math.Max(a, b); i++) if (l.Get(i).Visible) n += (int)l.Get(i).Size; return b < a ? -n : n; }
        int HeaderH { get { var s = Sheet; int h = 0; for (int i = 0; i < s.ColumnHeader.RowCount; i++) h += (int)s.ColumnHeader.Rows.Get(i).Height; return h; } }
        int HeaderW { get { var s = Sheet; int w = 0; if (s.RowHeader.Visible) for (int i = 0; i < s.RowHeader.ColumnCount; i++) w += (int)s.RowHeader.Columns.Get(i).Width; return w; } }
        int ColX(int c) { var s = Sheet; return HeaderW + (c < FrozenColumns ? Sum(s.Columns, 0, c) : Sum(s.Columns, 0, FrozenColumns) + Sum(s.Columns, ViewportLeft, c)); }
        int RowY(int r) { var s = Sheet; return HeaderH + (r < FrozenRows ? Sum(s.Rows, 0, r) : Sum(s.Rows, 0, FrozenRows) + Sum(s.Rows, ViewportTop, r)); }
        Rectangle CellRect(int r, int c)
        {
            var s = Sheet; var cell = s.Cells.Get(r, c);
            int w = 0, h = 0;
            for (int j = c; j < Math.Min(s.ColumnCount, c + cell.ColumnSpan); j++) if (s.Columns.Get(j).Visible) w += (int)s.Columns.Get(j).Width;
            for (int i = r; i < Math.Min(s.RowCount, r + cell.RowSpan); i++) if (s.Rows.Get(i).Visible) h += (int)s.Rows.Get(i).Height;
            return new Rectangle(ColX(c), RowY(r), w, h);
        }
        public Rectangle GetCellRectangle(int rowViewport, int columnViewport, int row, int column) { return Sheet == null ? Rectangle.Empty : CellRect(row, column); }

        public void SetViewportTopRow(int rowViewport, int columnViewport, int row) { SetTop(row); }
        public void SetViewportLeftColumn(int rowViewport, int columnViewport, int column) { SetLeft(column); }
        public void SetActiveViewport(int sheet, int rowViewport, int columnViewport) { }
        void SetTop(int r) { r = Math.Max(FrozenRows, Math.Min(r, Sheet.RowCount - 1)); if (r == ViewportTop) return; top = r; Invalidate(); TopChange?.Invoke(this, new TopChangeEventArgs()); }
        void SetLeft(int c) { c = Math.Max(FrozenColumns, Math.Min(c, Sheet.ColumnCount - 1)); if (c == ViewportLeft) return; left = c; Invalidate(); LeftChange?.Invoke(this, new LeftChangeEventArgs()); }
        public void ShowActiveCell(VerticalPosition v, HorizontalPosition h)
        {
            var s = Sheet; if (s == null) return;
            int r = s.ActiveRowIndex, c = s.ActiveColumnIndex;
            if (v == VerticalPosition.Top || r >= FrozenRows && r < ViewportTop) SetTop(r);
            else while (ViewportTop < r && RowY(r + 1) > ClientSize.Height) SetTop(ViewportTop + 1);
            if (h == HorizontalPosition.Left || c >= FrozenColumns && c < ViewportLeft) SetLeft(c);
            else while (ViewportLeft < c && ColX(c + 1) > ClientSize.Width) SetLeft(ViewportLeft + 1);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var s = Sheet; if (s == null) return;
            var g = e.Graphics; var grid = s.HorizontalGridLine?.Color ?? Color.Silver;
            using (var pen = new Pen(grid))
            {
                int hh = HeaderH, hw = HeaderW;
                for (int r = NextR(-1); r < s.RowCount && RowY(r) < ClientSize.Height; r = NextR(r))
                {
                    if (!s.Rows.Get(r).Visible) continue;
                    for (int c = NextC(-1); c < s.ColumnCount && ColX(c) < ClientSize.Width; c = NextC(c))
                        if (s.Columns.Get(c).Visible && !Covered(s, r, c)) DrawCell(g, pen, s, r, c, CellRect(r, c), s.ar == r && s.ac == c, Selected(s, r, c));
                    if (hw > 0) DrawText(g, pen, s.RowHeader.Cells.Get(r, 0).Text is var t && t != "" ? t : s.Rows.Get(r).Label ?? (r + 1).ToString(), new Rectangle(0, RowY(r), hw, (int)s.Rows.Get(r).Height), SystemColors.Control, Color.Black, null, CellHorizontalAlignment.Center);
                }
                var ch = s.ColumnHeader; int y = 0;
                for (int hr = 0; hh > 0 && hr < ch.RowCount; y += (int)ch.Rows.Get(hr).Height, hr++)
                    for (int c = NextC(-1); c < s.ColumnCount && ColX(c) < ClientSize.Width; c = NextC(c))
                    {
                        if (!s.Columns.Get(c).Visible || Covered(ch, hr, c)) continue;
                        var cell = ch.Cells.Get(hr, c); var t = cell.Text;
                        if (t == "" && hr == ch.RowCount - 1) t = s.Columns.Get(c).Label ?? (ch.AutoText == HeaderAutoText.Blank ? "" : ch.AutoText == HeaderAutoText.Numbers ? (c + 1).ToString() : ((char)('A' + c % 26)).ToString());
                        int w = 0, h = 0;
                        for (int j = c; j < Math.Min(s.ColumnCount, c + cell.ColumnSpan); j++) if (s.Columns.Get(j).Visible) w += (int)s.Columns.Get(j).Width;
                        for (int i = hr; i < Math.Min(ch.RowCount, hr + cell.RowSpan); i++) h += (int)ch.Rows.Get(i).Height;
                        DrawText(g, pen, t, new Rectangle(ColX(c), y, w, h), Or(cell.BackColor, SystemColors.Control), Or(cell.ForeColor, Color.Black), cell.Font, CellHorizontalAlignment.Center);
                    }
            }
        }
        static Color Or(Color c, Color d) { return c.IsEmpty ? d : c; }
        static bool Covered(Area a, int r, int c)
        {
            foreach (var kv in a.data)
            {
                int r0 = (int)(kv.Key >> 32), c0 = (int)(uint)kv.Key;
                if ((r0 != r || c0 != c) && r0 <= r && c0 <= c && kv.Value.Setting("RowSpan", 1) + r0 > r && kv.Value.Setting("ColumnSpan", 1) + c0 > c) return true;
            }
            return false;
        }
        static bool Selected(SheetView s, int r, int c)
        {
            foreach (var x in s.Models.Selection.Ranges)
                if ((x.Row < 0 || r >= x.Row && r < x.Row + x.RowCount) && (x.Column < 0 || c >= x.Column && c < x.Column + x.ColumnCount)) return true;
            return false;
        }
        void DrawCell(Graphics g, Pen pen, SheetView s, int r, int c, Rectangle rc, bool active, bool selected)
        {
            var cell = s.Cells.Get(r, c); var ct = cell.CellType;
            var back = Or(cell.BackColor, Color.White); var fore = Or(cell.ForeColor, Color.Black);
            if (selected) { back = Or(s.SelectionBackColor, SystemColors.Highlight); fore = Or(s.SelectionForeColor, SystemColors.HighlightText); }
            var text = cell.Text;
            if (ct is TextCellType tc && tc.PasswordChar != '\0') text = new string(tc.PasswordChar, text.Length);
            if (ct is NumberCellType nc && nc.NegativeRed && text.StartsWith("-")) fore = Color.Red;
            if (ct is CheckBoxCellType) text = Equals(cell.Value, true) || "True".Equals(Convert.ToString(cell.Value), StringComparison.OrdinalIgnoreCase) || "1".Equals(Convert.ToString(cell.Value)) ? "[x]" : "[ ]";
            else if (ct is ButtonCellType b) { back = Or(b.ButtonColor, SystemColors.Control); fore = Or(b.TextColor, fore); if (cell.Value == null) text = b.Text; }
            var ha = cell.HorizontalAlignment;
            if (ha == CellHorizontalAlignment.General) ha = ct is NumberCellType || cell.Value is decimal || cell.Value is int || cell.Value is double || cell.Value is long ? CellHorizontalAlignment.Right : CellHorizontalAlignment.Left;
            DrawText(g, pen, text, rc, back, fore, cell.Font, ct is CheckBoxCellType || ct is ButtonCellType ? CellHorizontalAlignment.Center : ha);
            if (active) using (var fp = new Pen(FocusRenderer?.Color ?? Color.Blue, FocusRenderer?.Thickness ?? 1)) { var f = rc; f.Width--; f.Height--; g.DrawRectangle(fp, f); }
        }
        void DrawText(Graphics g, Pen pen, string t, Rectangle rc, Color back, Color fore, Font font, CellHorizontalAlignment ha)
        {
            if (rc.Width <= 0 || rc.Height <= 0) return;
            using (var b = new SolidBrush(back)) g.FillRectangle(b, rc);
            g.DrawRectangle(pen, rc.X, rc.Y, rc.Width - 1, rc.Height - 1);
            var f = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix | (ha == CellHorizontalAlignment.Right ? TextFormatFlags.Right : ha == CellHorizontalAlignment.Center ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Left);
            TextRenderer.DrawText(g, t, font ?? Font, Rectangle.Inflate(rc, -2, 0), fore, f);
        }

        // Hit test: the data cell or header cell under a point.
        bool HitTest(Point pt, out int row, out int col, out bool colHeader, out bool rowHeader)
        {
            var s = Sheet; row = col = -1; colHeader = pt.Y < HeaderH; rowHeader = pt.X < HeaderW;
            if (s == null) return false;
            for (int r = NextR(-1); r < s.RowCount; r = NextR(r)) if (s.Rows.Get(r).Visible && pt.Y >= RowY(r) && pt.Y < RowY(r) + s.Rows.Get(r).Height) { row = r; break; }
            for (int c = NextC(-1); c < s.ColumnCount; c = NextC(c)) if (s.Columns.Get(c).Visible && pt.X >= ColX(c) && pt.X < ColX(c) + s.Columns.Get(c).Width) { col = c; break; }
            if (colHeader) { int y = 0; for (int i = 0; i < s.ColumnHeader.RowCount; i++) { if (pt.Y < y + s.ColumnHeader.Rows.Get(i).Height) { row = i; break; } y += (int)s.ColumnHeader.Rows.Get(i).Height; } }
            if (rowHeader) col = 0;
            return (row >= 0 || colHeader) && (col >= 0 || rowHeader);
        }
        // Moves the active cell; in the row modes the row is selected, and a click in MultiSelect (or with Ctrl in
        // ExtendedSelect) adds the row to the selected ones or takes it out again.
        bool MoveTo(int r, int c, bool click = false)
        {
            var s = Sheet; if (s == null || r < 0 || c < 0 || r >= s.RowCount || c >= s.ColumnCount) return false;
            var om = s.OperationMode; bool moved = r != s.ar || c != s.ac;
            bool rows = om == OperationMode.RowMode || om == OperationMode.SingleSelect || om == OperationMode.MultiSelect || om == OperationMode.ExtendedSelect || s.SelectionUnit == Model.SelectionUnit.Row;
            if (!moved && !(rows && click)) return true;
            bool keep = click && (om == OperationMode.MultiSelect || om == OperationMode.ExtendedSelect && (ModifierKeys & Keys.Control) != 0);
            if (moved) LeaveCell?.Invoke(this, new LeaveCellEventArgs());
            if (keep) { s.ar = r; s.ac = c; } else s.SetActiveCell(r, c);
            if (rows && !(keep && s.Models.Selection.Unselect(r))) s.Models.Selection.Ranges.Add(new Model.CellRange(r, -1, 1, -1));
            ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest);
            if (moved) EnterCell?.Invoke(this, new EnterCellEventArgs(r, c));
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs());
            Invalidate();
            return true;
        }
        bool Editable(SheetView s, int r, int c) { return s.OperationMode == OperationMode.Normal && !(s.Protect && s.Cells.Get(r, c).Locked); }

        // Dragging a header border resizes that column or row; clicking a sortable column header sorts by it.
        int dragCol = -1, dragRow = -1, tipR = -1, tipC = -1; bool sortAsc;
        readonly ToolTip tip = new ToolTip();
        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            if (HitTest(e.Location, out int r, out int c, out bool ch, out bool rh))
            {
                var s = Sheet;
                for (int k = c; ch && k >= Math.Max(0, c - 1); k--) if ((k < FrozenColumns || k >= ViewportLeft) && Math.Abs(e.X - ColX(k) - s.Columns.Get(k).Width) <= 3 && s.Columns.Get(k).Resizable) { dragCol = k; return; }
                for (int k = r; rh && !ch && k >= Math.Max(0, r - 1); k--) if ((k < FrozenRows || k >= ViewportTop) && Math.Abs(e.Y - RowY(k) - s.Rows.Get(k).Height) <= 3 && s.Rows.Get(k).Resizable) { dragRow = k; return; }
                var a = new CellClickEventArgs(r, c, e.X, e.Y, e.Button, rh, ch);
                CellClick?.Invoke(this, a);
                if (a.Cancel) { base.OnMouseDown(e); return; }
                if (ch && !rh && c >= 0 && s.Columns.Get(c).AllowAutoSort) { sortAsc = !sortAsc; s.SortRows(c, sortAsc); AutoSortedColumn?.Invoke(this, new AutoSortedColumnEventArgs()); }
                else if (rh && !ch && MoveTo(r, s.ac) && (SelectionBlockOptions & SelectionBlockOptions.Rows) != 0) s.AddSelection(r, -1, 1, -1);
                else if (ch && !rh && c >= 0 && (SelectionBlockOptions & SelectionBlockOptions.Columns) != 0) s.AddSelection(-1, c, -1, 1);
                else if (!ch && !rh && MoveTo(r, c, true) && e.Button == MouseButtons.Left && e.Clicks == 1)
                {
                    var ct = s.Cells.Get(r, c).CellType;
                    if ((ct is ButtonCellType || ct is CheckBoxCellType) && Editable(s, r, c))
                    {
                        if (ct is CheckBoxCellType) { var v = s.Cells.Get(r, c).Value; s.Cells.Get(r, c).Value = !(Equals(v, true) || "True".Equals(Convert.ToString(v), StringComparison.OrdinalIgnoreCase) || "1".Equals(Convert.ToString(v))); }
                        ButtonClicked?.Invoke(this, new EditorNotifyEventArgs(r, c));
                    }
                }
            }
            base.OnMouseDown(e);
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (dragCol >= 0) ColumnWidthChanged?.Invoke(this, new ColumnWidthChangedEventArgs(dragCol));
            if (dragRow >= 0) RowHeightChanged?.Invoke(this, new RowHeightChangedEventArgs());
            dragCol = dragRow = -1;
            base.OnMouseUp(e);
        }
        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            if (HitTest(e.Location, out int r, out int c, out bool ch, out bool rh))
            {
                var a = new CellClickEventArgs(r, c, e.X, e.Y, e.Button, rh, ch);
                CellDoubleClick?.Invoke(this, a);
                if (!a.Cancel && !ch && !rh) BeginEdit(null);
            }
            base.OnMouseDoubleClick(e);
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            var s = Sheet;
            if (dragCol >= 0) s.Columns.Get(dragCol).Width = Math.Max(4, e.X - ColX(dragCol));
            else if (dragRow >= 0) s.Rows.Get(dragRow).Height = Math.Max(4, e.Y - RowY(dragRow));
            else if (HitTest(e.Location, out int r, out int c, out bool ch, out bool rh) && !ch && !rh)
            {
                Cursor = lockedCursor != null && s.Protect && s.Cells.Get(r, c).Locked ? lockedCursor : Cursors.Default;
                if ((r != tipR || c != tipC) && TextTipPolicy != TextTipPolicy.Off)
                {
                    tipR = r; tipC = c; tip.Hide(this);
                    var t = s.Cells.Get(r, c).Text; var rc = CellRect(r, c);
                    if (TextRenderer.MeasureText(t, s.Cells.Get(r, c).Font ?? Font).Width > rc.Width)
                    {
                        var a = new TextTipFetchEventArgs();
                        TextTipFetch?.Invoke(this, a);
                        if (a.WrapText && a.TipWidth > 0) t = string.Join("\n", Wrap(t, a.TipWidth));
                        tip.Show(t, this, rc.Left, rc.Bottom, 5000);
                    }
                }
            }
            base.OnMouseMove(e);
        }
        IEnumerable<string> Wrap(string t, int w)
        {
            var line = "";
            foreach (var ch in t) { if (TextRenderer.MeasureText(line + ch, Font).Width > w) { yield return line; line = ""; } line += ch; }
            yield return line;
        }
        protected override void OnMouseWheel(MouseEventArgs e) { if (Sheet != null) SetTop(ViewportTop - Math.Sign(e.Delta) * 3); base.OnMouseWheel(e); }
        protected override bool IsInputKey(Keys k) { return (k & Keys.KeyCode) is Keys.Up or Keys.Down or Keys.Left or Keys.Right or Keys.Tab or Keys.Enter || base.IsInputKey(k); }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            var s = Sheet; if (e.Handled || s == null || Killed(e.KeyData)) return;
            int r = s.ar, c = s.ac;
            switch (e.KeyCode)
            {
                case Keys.Up: MoveTo(r - 1, c); break;
                case Keys.Down: MoveTo(r + 1, c); break;
                case Keys.Left: MoveTo(r, c - 1); break;
                case Keys.Right: MoveTo(r, c + 1); break;
                case Keys.Enter: MoveTo(r + 1, c); break;
                case Keys.Tab: if (e.Shift) { if (!MoveTo(r, c - 1)) MoveTo(r - 1, s.ColumnCount - 1); } else if (!MoveTo(r, c + 1)) MoveTo(r + 1, 0); break;
                case Keys.PageDown: MoveTo(Math.Min(s.RowCount - 1, r + 10), c); break;
                case Keys.PageUp: MoveTo(Math.Max(0, r - 10), c); break;
                case Keys.F2: BeginEdit(null); break;
                case Keys.Delete: if (Editable(s, r, c)) s.Cells.Get(r, c).Value = null; break;
                default: return;
            }
            e.Handled = true;
        }
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (!e.Handled && !char.IsControl(e.KeyChar)) { BeginEdit(e.KeyChar.ToString()); e.Handled = true; }
        }
        void BeginEdit(string first)
        {
            var s = Sheet; if (s == null || s.RowCount == 0 || s.ColumnCount == 0 || !Editable(s, s.ar, s.ac)) return;
            var ct = s.Cells.Get(s.ar, s.ac).CellType;
            if (ct is ButtonCellType || ct is CheckBoxCellType) return;
            ed = s.ar; ec = s.ac;
            editor.Bounds = Rectangle.Inflate(CellRect(ed, ec), -1, -1);
            editor.MaxLength = ct is TextCellType t ? t.MaxLength : 32767;
            editor.PasswordChar = ct is TextCellType tp ? tp.PasswordChar : '\0';
            editor.CharacterCasing = ct is TextCellType tc ? tc.CharacterCasing : CharacterCasing.Normal;
            editor.Text = first ?? s.Cells.Get(ed, ec).Text;
            editor.Visible = true; editor.Focus(); editor.SelectionStart = editor.Text.Length;
        }
        void EndEdit(bool commit, bool refocus)
        {
            if (ed < 0) return;
            int r = ed, c = ec; ed = ec = -1;
            if (commit && Sheet != null) Sheet.Cells.Get(r, c).Text = editor.Text;
            editor.Visible = false; if (refocus) Focus();
        }
    }
}
