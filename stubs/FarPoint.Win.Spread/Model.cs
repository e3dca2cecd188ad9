// Stand-in for FarPoint Spread for Windows Forms: sheets, cells, rows, columns, styles and models.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;

namespace FarPoint.Win
{
    public enum VisualStyles { Auto, On, Off, Inherit, False }
    public enum ComplexBorderSideStyle { None, ThinLine, DoubleLine = 6, SlantedDashDot = 13 }
    public enum BevelBorderType { Raised = 1 }
    public interface IBorder { }
    public interface ISerializeSupport { }
    [Serializable] public class ComplexBorderSide
    {
        internal ComplexBorderSideStyle Style; internal Color Color = Color.Black;
        public ComplexBorderSide(ComplexBorderSideStyle style) { Style = style; }
        public ComplexBorderSide(ComplexBorderSideStyle style, Color color) { Style = style; Color = color; }
        /// <summary>
        /// This stub ignores the width argument, and the side is always a thin line in the given
        /// color. In Spread, the width sets how thick the drawn side is.
        /// </summary>
        public ComplexBorderSide(Color color, int width) { Style = ComplexBorderSideStyle.ThinLine; Color = color; }
    }
    [Serializable] public class ComplexBorder : IBorder
    {
        internal ComplexBorderSide Left, Top, Right, Bottom;
        public ComplexBorder(ComplexBorderSide all) { Left = Top = Right = Bottom = all; }
        public ComplexBorder(ComplexBorderSide left, ComplexBorderSide top, ComplexBorderSide right, ComplexBorderSide bottom) { Left = left; Top = top; Right = right; Bottom = bottom; }
    }
    [Serializable] public class BevelBorder : IBorder
    {
        /// <summary>
        /// This stub drops every argument, so the border keeps no type, colors, width or sides. In
        /// Spread, a bevel border is drawn raised or lowered in the highlight and shadow colors, at
        /// the given width, on only the chosen sides.
        /// </summary>
        public BevelBorder(BevelBorderType type, Color highlight, Color shadow, int width, bool left, bool top, bool right, bool bottom) { }
    }
    public static class Serializer
    {
        // A copy of an object through its serialized form, wrapped as XML under the given name.
        public static string GetObjectXml(object o, string name)
        {
            // This stub stores the object's binary-serialized bytes as Base64 text inside a single
            // element named by the second argument. Spread's serializer instead writes the
            // object's settings as XML through ISerializeSupport, so XML from one is not read by
            // the other.
            var ms = new System.IO.MemoryStream();
            new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(ms, o);
            return new System.Xml.Linq.XElement(name, Convert.ToBase64String(ms.ToArray())).ToString();
        }
        public static object LoadObjectXml(Type t, string xml, string name)
        {
            // This stub only reads the single Base64 element that GetObjectXml above writes. It
            // returns null when the element name differs or when the stored object is not of the
            // requested type, instead of reading Spread's XML layout of settings.
            var e = System.Xml.Linq.XElement.Parse(xml);
            if (e.Name.LocalName != name) return null;
            var o = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(new System.IO.MemoryStream(Convert.FromBase64String(e.Value)));
            return t.IsInstanceOfType(o) ? o : null;
        }
    }
}

namespace FarPoint.Win.Spread
{
    public enum CellHorizontalAlignment { General, Left, Center, Right }
    public enum CellVerticalAlignment { General, Top, Center, Bottom }
    public enum GridLineType { None, Flat, Lowered, FlatSolid, BothFlat, Solid, Dashed, Dotted, Thin }
    [Flags] public enum GridLines { Horizontal = 1, Vertical = 2, Both = 3 }
    public enum HeaderAutoText { Blank, Numbers, Letters, DisplayedHeaders }
    public enum NoteStyle { NoDisplay }

    [Serializable] public class GridLine
    {
        internal GridLineType Type; internal Color Color = Color.Silver;
        public GridLine(GridLineType type) { Type = type; }
        public GridLine(GridLineType type, Color color) { Type = type; Color = color; }
    }

    // A bag of named settings; unset entries fall back to the owner's chain.
    [Serializable] public class Bag
    {
        internal Dictionary<string, object> entries = new Dictionary<string, object>();
        internal virtual object Raw(string n) { return entries.TryGetValue(n, out var v) ? v : null; }
        internal virtual void Store(string n, object v) { entries[n] = v; }
        internal T Setting<T>(string n, T d = default(T)) { var v = Raw(n); return v is T t ? t : d; }
    }

    [Serializable] public class StyleBase : GrapeCity.Spreadsheet.Win.BaseStyleInfo
    {
        public CellHorizontalAlignment HorizontalAlignment { get => Setting<CellHorizontalAlignment>("HorizontalAlignment"); set => Store("HorizontalAlignment", value); }
        public CellVerticalAlignment VerticalAlignment { get => Setting<CellVerticalAlignment>("VerticalAlignment"); set => Store("VerticalAlignment", value); }
        public ICellType CellType { get => Setting<ICellType>("CellType"); set => Store("CellType", value); }
        public Color NoteIndicatorColor { get => Setting<Color>("NoteIndicatorColor"); set => Store("NoteIndicatorColor", value); }
        public VisualStyles VisualStyles { get => Setting<VisualStyles>("VisualStyles"); set => Store("VisualStyles", value); }
        public string StyleName { get => Setting<string>("StyleName"); set => Store("StyleName", value); }
        public object Tag { get => Raw("Tag"); set => Store("Tag", value); }
    }

    [Serializable] public class StyleInfo : StyleBase
    {
        public string Parent { get => Setting<string>("Parent"); set => Store("Parent", value); }
        public IRenderer Renderer { get => Setting<IRenderer>("Renderer"); set => Store("Renderer", value); }
    }

    [Serializable] public class NamedStyle : StyleInfo
    {
        internal string Name;
        public NamedStyle() { }
        public NamedStyle(string name) { Name = name; }
    }

    [Serializable] public class NamedStyleCollection : List<NamedStyle>
    {
        public new void Add(NamedStyle s) { RemoveAll(x => x.Name == s.Name); base.Add(s); }
        public void AddRange(NamedStyle[] a) { foreach (var s in a) Add(s); }
        public NamedStyle Find(string name) { return base.Find(x => x.Name == name); }
    }

    [Serializable] public class SheetSkin
    {
        internal string Name; internal object[] Args;
        public SheetSkin(string name, params object[] args) { Name = name; Args = args; }
    }

    // One row or column of an area.
    [Serializable] public class Line : StyleBase
    {
        internal Area a; internal bool row; internal int i; internal Line to;
        internal Line(Area a, bool row, int i) { this.a = a; this.row = row; this.i = i; }
        internal override object Raw(string n) { return i < 0 ? base.Raw(n) : base.Raw(n) ?? (row ? (Line)a.Rows.Default : a.Columns.Default).Raw(n); }
        internal override void Store(string n, object v) { if (to == null) entries[n] = v; else for (int k = i; k <= to.i; k++) (row ? (Line)a.Rows.Get(k) : a.Columns.Get(k)).entries[n] = v; a.Changed(); }
        public bool Visible { get => Setting("Visible", true); set => Store("Visible", value); }
        public bool Resizable { get => Setting("Resizable", true); set => Store("Resizable", value); }
        // A sheet's column label is the text of its last column header row, a row label that of its last row header column.
        public string Label
        {
            get => a is SheetView sv && i >= 0 ? Header(sv).Value is object v ? Convert.ToString(v) : null : Setting<string>("Label");
            set { if (a is SheetView sv && i >= 0) Header(sv).Value = value; else Store("Label", value); }
        }
        Cell Header(SheetView sv) => row ? sv.RowHeader.Cells.Get(i, sv.RowHeader.ColumnCount - 1) : sv.ColumnHeader.Cells.Get(sv.ColumnHeader.RowCount - 1, i);
        public string DataField { get => Setting<string>("DataField"); set => Store("DataField", value); }
        public bool AllowAutoSort { get => Setting<bool>("AllowAutoSort"); set => Store("AllowAutoSort", value); }
        internal float Size => Setting<float>(row ? "Height" : "Width", row ? 20f : 60f);
        public float GetPreferredWidth() { return a.Preferred(i, false); }
        public float GetPreferredHeight() { return a.Preferred(i, true); }
    }
    [Serializable] public class Row : Line
    {
        internal Row(Area a, int i) : base(a, true, i) { }
        public float Height { get => Size; set => Store("Height", value); }
    }
    [Serializable] public class Column : Line
    {
        internal Column(Area a, int i) : base(a, false, i) { }
        public float Width { get => Size; set => Store("Width", value); }
    }

    [Serializable] public abstract class Lines<T> where T : Line
    {
        internal Area a; internal bool row; internal List<T> l = new List<T>();
        internal Lines(Area a, bool row) { this.a = a; this.row = row; Default = Make(-1); }
        internal T Make(int i) { return (T)(row ? (Line)new Row(a, i) : new Column(a, i)); }
        public T Default { get; }
        public int Count { get => row ? a.RowCount : a.ColumnCount; set { if (row) a.RowCount = value; else a.ColumnCount = value; } }
        internal void Fit(int n) { while (l.Count < n) l.Add(Make(l.Count)); if (l.Count > n) l.RemoveRange(n, l.Count - n); Renum(); }
        internal void Renum() { for (int k = 0; k < l.Count; k++) l[k].i = k; }
        public T Get(int i) { if (i < 0) return Default; if (i >= l.Count) Fit(Math.Max(i + 1, Count)); return l[i]; }
        public T this[int i] => Get(i);
        // A block of lines from i to i2: setting applies to each, reading takes the first.
        public T Get(int i, int i2) { var x = Make(Math.Min(i, i2)); x.entries = Get(x.i).entries; x.to = Get(Math.Max(i, i2)); return x; }
        public T this[int i, int i2] => Get(i, i2);
        public void Remove(int i, int n) { a.Insert(row, i, -n); }
        public void Add(int i, int n) { a.Insert(row, i, n); }
    }
    [Serializable] public class Rows : Lines<Row> { internal Rows(Area a) : base(a, true) { } }
    [Serializable] public class Columns : Lines<Column> { internal Columns(Area a) : base(a, false) { } }

    // The data of one cell.
    [Serializable] class CellData : StyleBase { }

    // A cell or a block of cells: setting applies to each, reading takes the first.
    [Serializable] public class Cell : StyleBase
    {
        internal Area a; internal int r, c, r2, c2;
        internal Cell(Area a, int r, int c, int r2, int c2) { this.a = a; this.r = r; this.c = c; this.r2 = r2; this.c2 = c2; }
        internal override object Raw(string n) { return a.Eff(r, c, n); }
        internal override void Store(string n, object v) { for (int i = r; i <= r2; i++) for (int j = c; j <= c2; j++) a.Data(i, j).entries[n] = v; a.Changed(); }
        public object Value { get => a.Value(r, c); set => Store("Value", value); }
        public string Text { get => a.Text(r, c); set => Store("Value", a.Parse(r, c, value)); }
        public string Note { get => Setting<string>("Note"); set => Store("Note", value); }
        public NoteStyle NoteStyle { get => Setting<NoteStyle>("NoteStyle"); set => Store("NoteStyle", value); }
        public int RowSpan { get => Setting("RowSpan", 1); set => Store("RowSpan", value); }
        public int ColumnSpan { get => Setting("ColumnSpan", 1); set => Store("ColumnSpan", value); }
        public IBorder Border { get => Setting<IBorder>("Border"); set => Store("Border", value); }
        public string ParseFormatString { get => Setting<string>("ParseFormatString"); set => Store("ParseFormatString", value); }
        public IFormatProvider ParseFormatInfo { get => Setting<IFormatProvider>("ParseFormatInfo"); set => Store("ParseFormatInfo", value); }
    }

    [Serializable] public class Cells
    {
        internal Area a;
        internal Cells(Area a) { this.a = a; }
        public Cell Get(int r, int c) { return new Cell(a, r, c, r, c); }
        public Cell Get(int r, int c, int r2, int c2) { return new Cell(a, Math.Min(r, r2), Math.Min(c, c2), Math.Max(r, r2), Math.Max(c, c2)); }
        public Cell this[int r, int c] => Get(r, c);
        public Cell this[int r, int c, int r2, int c2] => Get(r, c, r2, c2);
    }

    // A block of cells with its own rows and columns: the sheet's data area and its headers.
    [Serializable] public class Area : StyleBase
    {
        internal SheetView sheet;
        internal Dictionary<long, CellData> data = new Dictionary<long, CellData>();
        internal int rc, cc;
        public Rows Rows { get; }
        public Columns Columns { get; }
        public Cells Cells { get; }
        public StyleInfo DefaultStyle { get; set; } = new StyleInfo();
        public GridLine HorizontalGridLine { get; set; }
        public GridLine VerticalGridLine { get; set; }
        internal Area(SheetView s) { sheet = s ?? (SheetView)this; Rows = new Rows(this); Columns = new Columns(this); Cells = new Cells(this); }
        public virtual int RowCount { get => rc; set { rc = Math.Max(0, value); Rows.Fit(rc); Drop(); (this as SheetView)?.Models?.Selection.Clip(rc); } }
        public virtual int ColumnCount { get => cc; set { cc = Math.Max(0, value); Columns.Fit(cc); Drop(); } }
        // Cells beyond the row and column counts are dropped.
        void Drop()
        {
            var gone = new List<long>();
            foreach (var k in data.Keys) if ((int)(k >> 32) >= RowCount || (int)(uint)k >= ColumnCount) gone.Add(k);
            foreach (var k in gone) data.Remove(k);
            Changed();
        }
        internal virtual void Changed() { sheet.Changed(); }
        static long K(int r, int c) { return ((long)r << 32) | (uint)c; }
        internal CellData Data(int r, int c) { var k = K(r, c); if (!data.TryGetValue(k, out var d)) data[k] = d = new CellData(); return d; }
        internal object Eff(int r, int c, string n)
        {
            if (data.TryGetValue(K(r, c), out var d) && d.entries.TryGetValue(n, out var v)) return v;
            if (n == "Value" || n == "Tag" || n == "Note" || n == "RowSpan" || n == "ColumnSpan" || n == "Border" || n == "NoteStyle") return null;
            // The cell's own named style comes before its row's and column's settings.
            var sn = d != null && d.entries.TryGetValue("StyleName", out var s) ? s as string : null;
            var x = (sn == null ? null : sheet.Owner?.NamedStyles.Find(sn))?.Raw(n);
            if (x != null) return x;
            x = (r >= 0 && r < Rows.l.Count ? Rows.l[r].Raw(n) : null) ?? (c >= 0 && c < Columns.l.Count ? Columns.l[c].Raw(n) : null);
            return x ?? DefaultStyle.Raw(n);
        }
        internal object Value(int r, int c) { return Eff(r, c, "Value"); }
        internal string Text(int r, int c)
        {
            var v = Value(r, c);
            if (v == null || v is DBNull) return "";
            var ct = Eff(r, c, "CellType") as ICellType;
            return ct is BaseCellType b ? b.Format(v) : Convert.ToString(v);
        }
        internal object Parse(int r, int c, string t) { return Eff(r, c, "CellType") is BaseCellType b ? b.Parse(t) : t; }
        internal float Preferred(int i, bool row)
        {
            float m = 0;
            using (var g = Graphics.FromHwnd(IntPtr.Zero))
                for (int k = 0; k < (row ? ColumnCount : RowCount); k++)
                {
                    var z = g.MeasureString(row ? Text(i, k) : Text(k, i), (row ? Eff(i, k, "Font") : Eff(k, i, "Font")) as Font ?? System.Windows.Forms.Control.DefaultFont);
                    m = Math.Max(m, (row ? z.Height : z.Width) + 4);
                }
            return m;
        }
        // Inserts (n > 0) or removes (n < 0) rows or columns at i, moving the cells after them.
        internal void Insert(bool row, int i, int n)
        {
            data = Moved(data, row, i, n);
            // The header cells (and so the labels) of the rows or columns move with them.
            if (this is SheetView sv) { var h = row ? (Area)sv.RowHeader : sv.ColumnHeader; h.data = Moved(h.data, row, i, n); }
            if (row) { Rows.Fit(rc); if (n > 0) Rows.l.InsertRange(Math.Min(i, Rows.l.Count), MakeN(Rows, n)); else Rows.l.RemoveRange(i, Math.Min(-n, Rows.l.Count - i)); Rows.Renum(); rc = Math.Max(0, rc + n); Rows.Fit(rc); }
            else { Columns.Fit(cc); if (n > 0) Columns.l.InsertRange(Math.Min(i, Columns.l.Count), MakeN(Columns, n)); else Columns.l.RemoveRange(i, Math.Min(-n, Columns.l.Count - i)); Columns.Renum(); cc = Math.Max(0, cc + n); Columns.Fit(cc); }
            if (row) (this as SheetView)?.Models.Selection.Clip(rc);
            Changed();
        }
        static Dictionary<long, CellData> Moved(Dictionary<long, CellData> data, bool row, int i, int n)
        {
            var nd = new Dictionary<long, CellData>();
            foreach (var kv in data)
            {
                int r = (int)(kv.Key >> 32), c = (int)(uint)kv.Key, x = row ? r : c;
                if (n < 0 && x >= i && x < i - n) continue;
                if (x >= i) x += n;
                nd[row ? K(x, c) : K(r, x)] = kv.Value;
            }
            return nd;
        }
        // Reorders the rows by the values in column c.
        internal void SortRows(int c, bool asc)
        {
            var order = new List<int>(); for (int i = 0; i < RowCount; i++) order.Add(i);
            order.Sort((x, y) => { var vx = Value(x, c); var vy = Value(y, c); int d = vx is IComparable && vy != null && vx.GetType() == vy.GetType() ? ((IComparable)vx).CompareTo(vy) : string.CompareOrdinal(Convert.ToString(vx), Convert.ToString(vy)); return asc ? d : -d; });
            var nd = new Dictionary<long, CellData>(); var nl = new List<Row>(); var pos = new int[order.Count];
            for (int i = 0; i < order.Count; i++) { nl.Add(Rows.Get(order[i])); pos[order[i]] = i; }
            foreach (var kv in data) { int r = (int)(kv.Key >> 32); if (r < pos.Length) nd[K(pos[r], (int)(uint)kv.Key)] = kv.Value; }
            data = nd; Rows.l = nl; Rows.Renum(); Changed();
        }
        static List<T> MakeN<T>(Lines<T> ls, int n) where T : Line { var r = new List<T>(); for (int k = 0; k < n; k++) r.Add(ls.Make(0)); return r; }
    }

    [Serializable] public class ColumnHeaderArea : Area
    {
        internal ColumnHeaderArea(SheetView s) : base(s) { rc = 1; Rows.Fit(1); }
        public override int ColumnCount { get => sheet.ColumnCount; set => sheet.ColumnCount = value; }
        public HeaderAutoText AutoText { get => Setting<HeaderAutoText>("AutoText", HeaderAutoText.Letters); set => Store("AutoText", value); }
    }
    [Serializable] public class RowHeaderArea : Area
    {
        internal RowHeaderArea(SheetView s) : base(s) { cc = 1; Columns.Fit(1); }
        public override int RowCount { get => sheet.RowCount; set => sheet.RowCount = value; }
        public bool Visible { get => Setting("Visible", true); set => Store("Visible", value); }
    }

    [Serializable] public class NotesContainer
    {
        public string Name { get; set; }
        public int TopRow { get; set; }
        public int BottomRow { get; set; }
        public int LeftColumn { get; set; }
        public int RightColumn { get; set; }
        public bool FlipVertical { get; set; }
        public bool FlipHorizontal { get; set; }
        public bool IgnoreUpdateShapeLocation { get; set; }
        public List<object> ContainedObjects { get; } = new List<object>();
    }

    [Serializable] public class FilterBar
    {
        public StyleInfo DefaultStyle { get; set; } = new StyleInfo();
        public GridLine HorizontalGridLine { get; set; }
        public GridLine VerticalGridLine { get; set; }
    }

    [Serializable] public class SheetView : Area, System.ComponentModel.ISupportInitialize, ISerializeSupport
    {
        [NonSerialized] internal FpSpread owner;
        internal FpSpread Owner => owner;
        public SheetView() : base(null) { Init(); }
        public SheetView(string name) : this() { SheetName = name; }
        void Init()
        {
            ColumnHeader = new ColumnHeaderArea(this); RowHeader = new RowHeaderArea(this); ColumnFooter = new ColumnHeaderArea(this);
            Models = new SheetModels(this); rc = 0; cc = 0;
            RowCount = 3; ColumnCount = 3;
        }
        internal override void Changed() { owner?.Invalidate(); }
        public void Reset() { data.Clear(); entries.Clear(); DefaultStyle = new StyleInfo(); Init(); }
        public void BeginInit() { }
        public void EndInit() { }
        public string SheetName { get => Setting<string>("SheetName") ?? "Sheet1"; set => Store("SheetName", value); }
        public ColumnHeaderArea ColumnHeader { get; private set; }
        public RowHeaderArea RowHeader { get; private set; }
        public ColumnHeaderArea ColumnFooter { get; private set; }
        public FilterBar FilterBar { get; } = new FilterBar();
        public NotesContainer NotesContainer { get; } = new NotesContainer();
        public SheetModels Models { get; private set; }
        public StyleInfo SheetCornerStyle { get; set; } = new StyleInfo();
        public StyleInfo ColumnFooterSheetCornerStyle { get; set; } = new StyleInfo();
        public StyleInfo FilterBarHeaderStyle { get; set; } = new StyleInfo();
        public GridLine SheetCornerHorizontalGridLine { get; set; }
        public GridLine SheetCornerVerticalGridLine { get; set; }
        public GridLine ColumnFooterSheetCornerHorizontalGridLine { get; set; }
        public GridLine ColumnFooterSheetCornerVerticalGridLine { get; set; }
        public GridLine FilterBarHeaderHorizontalGridLine { get; set; }
        public GridLine FilterBarHeaderVerticalGridLine { get; set; }
        public ReferenceStyle ReferenceStyle { get; set; }
        public SheetSkin ActiveSkin { get; set; }
        public bool Protect { get; set; } = true;
        public bool Visible { get; set; } = true;
        public bool AllowNoteEdit { get; set; }
        public int FrozenColumnCount { get; set; }
        public int FrozenRowCount { get; set; }
        public int FrozenTrailingRowCount { get; set; }
        public OperationMode OperationMode { get; set; }
        public Color SelectionBackColor { get; set; }
        public Color SelectionForeColor { get; set; }
        public Color GrayAreaBackColor { get; set; } = SystemColors.AppWorkspace;
        public SelectionUnit SelectionUnit { get => Models.Selection.SelectionUnit; set => Models.Selection.SelectionUnit = value; }
        public SelectionPolicy SelectionPolicy { get => Models.Selection.SelectionPolicy; set => Models.Selection.SelectionPolicy = value; }
        public NamedStyleCollection NamedStyles { get => owner?.NamedStyles; set { if (owner != null) owner.NamedStyles = value; } }
        internal int ar, ac;
        public int ActiveRowIndex { get => ar; set => SetActiveCell(value, ac); }
        public int ActiveColumnIndex { get => ac; set => SetActiveCell(ar, value); }
        public Cell ActiveCell => RowCount > 0 && ColumnCount > 0 ? Cells.Get(ar, ac) : null;
        public void SetActiveCell(int r, int c) { ar = r; ac = c; Models.Selection.ClearSelection(); Changed(); }
        public void AddRows(int i, int n) { Insert(true, i, n); }
        public void AddSelection(int r, int c, int rn, int cn) { Models.Selection.AddSelection(r, c, rn, cn); }
        public CellRange[] GetSelections() { return Models.Selection.Ranges.ToArray(); }
        public void SetValue(int r, int c, object v) { Cells.Get(r, c).Value = v; }
        public object GetValue(int r, int c) { return Value(r, c); }
        public void SetNoteBounds(int r, int c, int x, int y, int w, int h) { Cells.Get(r, c).Store("NoteBounds", new Rectangle(x, y, w, h)); }
        public void SetColumnMerge(int c, MergePolicy m) { Store("Merge" + c, m); }
        /// <summary>
        /// This stub gives every cell in the block the whole border, so lines also fall between the
        /// inner cells. In Spread, the outline border is drawn only along the outer edges of the
        /// range.
        /// </summary>
        public void SetOutlineBorder(CellRange r, IBorder b) { Cells.Get(r.Row, r.Column, r.Row + r.RowCount - 1, r.Column + r.ColumnCount - 1).Border = b; }
        /// <summary>
        /// This stub gives every cell in the block the whole border whenever the range spans more
        /// than one cell, so the outer edges get lines too. In Spread, the inside border is drawn
        /// only on the lines between cells within the range.
        /// </summary>
        public void SetInsideBorder(CellRange r, IBorder b) { if (r.RowCount > 1 || r.ColumnCount > 1) Cells.Get(r.Row, r.Column, r.Row + r.RowCount - 1, r.Column + r.ColumnCount - 1).Border = b; }
        public int SelectionCount => Models.Selection.Ranges.Count;
        // Swaps two blocks of cells; -1 takes every row or column.
        public void SwapRange(int r, int c, int r2, int c2, int rn, int cn, bool dataOnly)
        {
            if (c < 0) { c = c2 = 0; cn = ColumnCount; }
            if (r < 0) { r = r2 = 0; rn = RowCount; }
            for (int i = 0; i < rn; i++) for (int j = 0; j < cn; j++)
                {
                    var x = Data(r + i, c + j); var y = Data(r2 + i, c2 + j);
                    if (dataOnly) { var v = x.Raw("Value"); x.entries["Value"] = y.Raw("Value"); y.entries["Value"] = v; }
                    else { var t = x.entries; x.entries = y.entries; y.entries = t; }
                }
            Changed();
        }
        // Data binding copies the table's rows into the sheet: bound columns by DataField, or all when AutoGenerateColumns
        // (columns are generated when the source is set; BindDataColumn then binds one column to another field).
        [NonSerialized] object ds;
        public object DataSource { get => ds; set { ds = value; Bind(); } }
        public bool AutoGenerateColumns { get; set; } = true;
        public bool DataAutoCellTypes { get; set; } = true;
        public bool DataAutoSizeColumns { get; set; } = true;
        public void BindDataColumn(int c, string field) { Columns.Get(c).DataField = field; Bind(false); }
        void Bind(bool generate = true)
        {
            var set = ds as System.Data.DataSet;
            var dt = ds as System.Data.DataTable ?? (ds as System.Data.DataView)?.Table ?? (set != null && set.Tables.Count > 0 ? set.Tables[0] : null);
            if (dt == null) return;
            Bind(dt, dt.Rows.Count, generate);
            children.Clear();
            foreach (System.Data.DataRelation rel in dt.ChildRelations)
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    var ch = new SheetView(rel.ChildTable.TableName) { owner = owner, ParentRowIndex = i };
                    var rows = dt.Rows[i].GetChildRows(rel);
                    var t = rel.ChildTable.Clone(); foreach (var r in rows) t.ImportRow(r);
                    ch.DataSource = t; children.Add(ch);
                }
        }
        // Child sheets of a DataSet's relations, one for each parent row; expanded rows are remembered.
        internal List<SheetView> children = new List<SheetView>();
        HashSet<int> expanded = new HashSet<int>();
        public int ParentRowIndex { get; private set; } = -1;
        public SheetView[] GetChildSheets() { return children.ToArray(); }
        public void ExpandRow(int r, bool expand) { for (int i = r < 0 ? 0 : r; i <= (r < 0 ? RowCount - 1 : r); i++) if (expand) expanded.Add(i); else expanded.Remove(i); }
        public bool IsRowExpanded(int r) { return expanded.Contains(r); }
        void Bind(System.Data.DataTable dt, int n, bool generate = true)
        {
            if (AutoGenerateColumns && generate)
            {
                ColumnCount = dt.Columns.Count;
                for (int j = 0; j < dt.Columns.Count; j++) { Columns.Get(j).DataField = dt.Columns[j].ColumnName; if (Columns.Get(j).Label == null) Columns.Get(j).Label = dt.Columns[j].ColumnName; }
            }
            RowCount = n;
            for (int j = 0; j < ColumnCount; j++)
            {
                var f = Columns.Get(j).DataField;
                if (f != null && dt.Columns.Contains(f)) for (int i = 0; i < dt.Rows.Count; i++) Data(i, j).entries["Value"] = dt.Rows[i][f] is DBNull ? null : dt.Rows[i][f];
            }
            Changed();
        }
    }

    [Serializable] public class SheetModels
    {
        public SheetModels(SheetView s) { Selection = new DefaultSheetSelectionModel(s); }
        public DefaultSheetSelectionModel Selection { get; }
    }
}

namespace GrapeCity.Spreadsheet.Win
{
    // The newer namespace of the grid's style base, which some designer files cast to.
    [Serializable] public class BaseStyleInfo : FarPoint.Win.Spread.Bag
    {
        public Color BackColor { get => Setting<Color>("BackColor"); set => Store("BackColor", value); }
        public Color ForeColor { get => Setting<Color>("ForeColor"); set => Store("ForeColor", value); }
        public Font Font { get => Setting<Font>("Font"); set => Store("Font", value); }
        public bool Locked { get => Setting<bool>("Locked"); set => Store("Locked", value); }
    }
}

namespace FarPoint.Win.Spread.Model
{
    public enum ReferenceStyle { Default, A1, R1C1 }
    public enum SelectionUnit { Cell, Row }
    public enum SelectionPolicy { Single, MultiRange = 2 }
    public enum MergePolicy { Always = 1 }

    [Serializable] public class CellRange
    {
        public readonly int Row, RowCount; internal readonly int Column, ColumnCount;
        public CellRange(int r, int c, int rn, int cn) { Row = r; Column = c; RowCount = rn; ColumnCount = cn; }
    }
    public interface ISheetSelectionModel
    {
        SelectionUnit SelectionUnit { get; set; }
        SelectionPolicy SelectionPolicy { get; set; }
    }
    [Serializable] public class DefaultSheetSelectionModel : ISheetSelectionModel
    {
        [NonSerialized] SheetView s;
        internal List<CellRange> Ranges = new List<CellRange>();
        public DefaultSheetSelectionModel(SheetView s) { this.s = s; }
        public SelectionUnit SelectionUnit { get; set; }
        public SelectionPolicy SelectionPolicy { get; set; }
        public void ClearSelection() { Ranges.Clear(); s?.Changed(); }
        public void AddSelection(int r, int c, int rn, int cn) { if (SelectionPolicy == SelectionPolicy.Single) Ranges.Clear(); Ranges.Add(new CellRange(r, c, rn, cn)); s?.Changed(); }
        // Selections end at the last row.
        internal void Clip(int rows)
        {
            for (int k = Ranges.Count - 1; k >= 0; k--)
            {
                var x = Ranges[k];
                if (x.Row >= rows) Ranges.RemoveAt(k);
                else if (x.Row >= 0 && x.Row + x.RowCount > rows) Ranges[k] = new CellRange(x.Row, x.Column, rows - x.Row, x.ColumnCount);
            }
        }
        // Takes one row out of the selections (a second click in MultiSelect).
        internal bool Unselect(int r)
        {
            bool hit = false;
            foreach (var x in Ranges.ToArray())
                if (x.Row >= 0 && r >= x.Row && r < x.Row + x.RowCount)
                {
                    hit = true; Ranges.Remove(x);
                    if (r > x.Row) Ranges.Add(new CellRange(x.Row, x.Column, r - x.Row, x.ColumnCount));
                    if (r + 1 < x.Row + x.RowCount) Ranges.Add(new CellRange(r + 1, x.Column, x.Row + x.RowCount - r - 1, x.ColumnCount));
                }
            if (hit) s?.Changed();
            return hit;
        }
    }
}
