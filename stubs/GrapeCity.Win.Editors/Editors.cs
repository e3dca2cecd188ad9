// Stands in for GrapeCity InputMan (GrapeCity.Win.Editors): the edit controls, built on the WinForms TextBox.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using GrapeCity.Win.Editors.Fields;

namespace GrapeCity.Win.Editors
{
    public class TextChangingEventArgs : CancelEventArgs
    {
        public TextChangingEventArgs(string result) { Result = result; }
        public string Result { get; }
    }
    public class DropDownOpeningEventArgs : CancelEventArgs { }

    public class EditBase : TextBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public EditBase() { SideButtons = new SideButtonCollection(this); }
        public EditBase(IContainer container) : this() { container?.Add(this); }

        public ContentAlignment ContentAlignment
        {
            get => TextAlign == HorizontalAlignment.Right ? ContentAlignment.MiddleRight : TextAlign == HorizontalAlignment.Center ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft;
            set => TextAlign = (value & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0 ? HorizontalAlignment.Right
                : (value & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0 ? HorizontalAlignment.Center : HorizontalAlignment.Left;
        }
        public CrLfMode AcceptsCrLf { get; set; }
        public TabCharMode AcceptsTabChar { get; set; }
        public HighlightText HighlightText { get; set; }
        public FlatStyleEx FlatStyle
        {
            get => flat;
            set { flat = value; BorderStyle = value == FlatStyleEx.Standard ? BorderStyle.Fixed3D : value == FlatStyleEx.None ? BorderStyle.None : BorderStyle.FixedSingle; }
        }
        FlatStyleEx flat;
        /// <summary>
        /// Ellipsis is stored but never read in this stub, so overflowing text is simply cut off;
        /// InputMan uses this setting to show an ellipsis mark when the text does not fit.
        /// </summary>
        public EllipsisMode Ellipsis { get; set; }
        public AllowSpace AllowSpace { get; set; } = AllowSpace.Both;
        public LengthUnit MaxLengthUnit { get; set; }
        /// <summary>
        /// DisabledBackColor and DisabledForeColor are stored but never applied in this stub, so a
        /// disabled box takes the plain WinForms TextBox colours; InputMan paints a disabled
        /// control with these colours.
        /// </summary>
        public Color DisabledBackColor { get; set; }
        public Color DisabledForeColor { get; set; }
        public SideButtonCollection SideButtons { get; }
        public DropDown DropDown { get; } = new DropDown();
        public Spin Spin { get; } = new Spin();

        public event EventHandler<TextChangingEventArgs> TextChanging;
        public event EventHandler<DropDownOpeningEventArgs> DropDownOpening;
        public event EventHandler DropDownClosed;

        ToolStripDropDown popup;
        public bool DroppedDown
        {
            get => popup != null && popup.Visible;
            set { if (value && !DroppedDown) OpenDropDown(); else if (!value) CloseDropDown(); }
        }
        public void SwitchDropDown() => DroppedDown = !DroppedDown;
        public virtual void ShortcutClear() { if (!ReadOnly) Text = ""; }

        internal void OpenDropDown()
        {
            var e = new DropDownOpeningEventArgs();
            DropDownOpening?.Invoke(this, e);
            var content = e.Cancel || !DropDown.AllowDrop || ReadOnly ? null : CreateDropDownContent();
            if (content == null) return;
            popup = new ToolStripDropDown { AutoClose = true, Padding = Padding.Empty };
            popup.Items.Add(new ToolStripControlHost(content) { Margin = Padding.Empty, Padding = Padding.Empty });
            popup.Closed += (s, a) => { content.Dispose(); DropDownClosed?.Invoke(this, EventArgs.Empty); };
            popup.Show(this, new Point(0, Height));
        }
        internal virtual Control CreateDropDownContent() => null;
        // Mono leaves the keyboard with a drop-down shut by Close(), so F-keys no longer reach the form;
        // its own dismissal (as on a click outside) hands the keyboard back.
        internal void CloseDropDown()
        {
            if (popup == null || !popup.Visible) return;
            var dismiss = popup.GetType().GetMethod("Dismiss", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new[] { typeof(ToolStripDropDownCloseReason) }, null);
            if (dismiss != null) dismiss.Invoke(popup, new object[] { ToolStripDropDownCloseReason.CloseCalled }); else popup.Close();
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (!e.Handled && (e.KeyCode == Keys.F4 || e.Alt && e.KeyCode == Keys.Down)) { SwitchDropDown(); e.Handled = true; }
            else if (!e.Handled && Spin.SpinOnKeys && Spin.AllowSpin && !ReadOnly && (e.KeyCode == Keys.Up || e.KeyCode == Keys.Down)) { DoSpin(e.KeyCode == Keys.Up ? 1 : -1); e.Handled = true; }
            else if (!e.Handled && e.KeyCode == Keys.Delete && !ReadOnly && !RaiseTextChanging(SelectionLength > 0 ? base.Text.Remove(SelectionStart, SelectionLength) : SelectionStart < TextLength ? base.Text.Remove(SelectionStart, 1) : base.Text)) e.Handled = e.SuppressKeyPress = true;
            base.OnKeyDown(e);
        }
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            if (Spin.SpinOnWheel && Spin.AllowSpin && !ReadOnly && Focused) DoSpin(Math.Sign(e.Delta));
            base.OnMouseWheel(e);
        }
        internal virtual void DoSpin(int step) { }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (!e.Handled && !ReadOnly)
            {
                char c = e.KeyChar;
                if (c == '\r' || c == '\n') { if (!Multiline || AcceptsCrLf != CrLfMode.NoControl) e.Handled = true; }
                else if (c == '\t') e.Handled = AcceptsTabChar != TabCharMode.NoControl || !Multiline;
                else if (c == '\b') e.Handled = !RaiseTextChanging(SelectionLength > 0 ? base.Text.Remove(SelectionStart, SelectionLength) : SelectionStart > 0 ? base.Text.Remove(SelectionStart - 1, 1) : base.Text);
                else if (!char.IsControl(c))
                {
                    var m = FilterChar(c);
                    if (m == '\0') e.Handled = true;
                    else
                    {
                        e.KeyChar = m;
                        var result = base.Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, m.ToString());
                        e.Handled = !RaiseTextChanging(result) || MaxLength > 0 && MaxLength < 32767 && TextLengthOf(result) > MaxLength;
                    }
                }
            }
            base.OnKeyPress(e);
        }
        public string Format { get; set; } = "";
        internal virtual char FilterChar(char c)
        {
            bool none = AllowSpace == AllowSpace.None || AllowSpace == AllowSpace.Disable || AllowSpace == AllowSpace.Disabled || AllowSpace == AllowSpace.No || AllowSpace == AllowSpace.NotAllow;
            c = c == ' ' && (none || AllowSpace == AllowSpace.Wide) || c == '\u3000' && (none || AllowSpace == AllowSpace.Narrow) ? '\0' : c;
            if (c == '\0' || string.IsNullOrEmpty(Format) || c == ' ' || c == '\u3000') return c;
            if (Accepts(c)) return c;
            var other = char.IsUpper(c) ? char.ToLowerInvariant(c) : char.ToUpperInvariant(c);
            if (other != c && Accepts(other)) return other;
            if (c >= '\uFF01' && c <= '\uFF5E' && Accepts((char)(c - 0xFEE0))) return (char)(c - 0xFEE0);
            if (c >= '!' && c <= '~' && Accepts((char)(c + 0xFEE0))) return (char)(c + 0xFEE0);
            return '\0';
        }
        bool Accepts(char c)
        {
            bool half = c <= '\u007E' || c >= '\uFF61' && c <= '\uFF9F';
            foreach (var f in Format)
                switch (f)
                {
                    case 'A': if (c >= 'A' && c <= 'Z') return true; break;
                    case 'a': if (c >= 'a' && c <= 'z') return true; break;
                    case '9': if (c >= '0' && c <= '9') return true; break;
                    case '#': if (c >= '0' && c <= '9' || "+-,. ".IndexOf(c) >= 0) return true; break;
                    case '@': if (c > ' ' && c <= '~' && !char.IsLetterOrDigit(c)) return true; break;
                    case 'K': if (c >= '\uFF66' && c <= '\uFF9F') return true; break;
                    case 'N': if (c >= '\uFF61' && c <= '\uFF9F') return true; break;
                    case 'H': if (half) return true; break;
                    case '\\': return true;
                    default: if (f >= '\uFF01' && !half) return true; break;
                }
            return false;
        }

        int TextLengthOf(string s) => MaxLengthUnit == LengthUnit.Byte || MaxLengthUnit == LengthUnit.ByteCount ? s.Sum(ch => ch <= 0x7F || ch >= 0xFF61 && ch <= 0xFF9F ? 1 : 2) : s.Length;

        internal bool RaiseTextChanging(string result)
        {
            var e = new TextChangingEventArgs(result);
            TextChanging?.Invoke(this, e);
            return !e.Cancel;
        }
        protected override void WndProc(ref Message m)
        {
            const int WM_PASTE = 0x302;
            if (m.Msg == WM_PASTE && !ReadOnly && Clipboard.ContainsText())
            {
                var clip = Clipboard.GetText();
                if (AcceptsCrLf != CrLfMode.NoControl || !Multiline) clip = clip.Replace("\r", "").Replace("\n", "");
                var result = base.Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, clip);
                if (clip.Any(ch => FilterChar(ch) == '\0') || !RaiseTextChanging(result)) return;
            }
            base.WndProc(ref m);
        }
        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);
            if (HighlightText != HighlightText.None) { if (IsHandleCreated) BeginInvoke((Action)SelectAll); else SelectAll(); }
        }
        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            foreach (var b in SideButtons) b.Sync();
        }
    }

    public class GcTextBox : EditBase
    {
        public GcTextBox() { }
        public GcTextBox(IContainer container) : base(container) { }
        /// <summary>
        /// MaxLineCount is stored but never checked in this stub, so a multiline box accepts any
        /// number of lines; InputMan refuses input beyond this line count.
        /// </summary>
        public int MaxLineCount { get; set; }
        /// <summary>
        /// GridLine is stored but never drawn in this stub; InputMan uses it to draw ruled lines
        /// under the text of a multiline box.
        /// </summary>
        public Line GridLine { get; set; }
    }

    public abstract class FieldsEditorControl : EditBase
    {
        protected FieldsEditorControl() { }
        protected FieldsEditorControl(IContainer container) : base(container) { }
        public char PromptChar { get; set; } = '_';
        public string DisplayText => FormatValue(true);
        internal bool syncing;
        object entered;

        internal abstract object BoxedValue { get; set; }
        internal abstract string FormatValue(bool display);
        internal abstract object ParseText(string text);
        internal object EntryValue => entered;
        internal void ShowValue(bool display) { syncing = true; base.Text = FormatValue(display); syncing = false; }

        protected override void OnTextChanged(EventArgs e)
        {
            if (!syncing) SetParsed(ParseText(base.Text));
            base.OnTextChanged(e);
        }
        internal virtual void SetParsed(object v) => BoxedValueNoText(v);
        internal abstract void BoxedValueNoText(object v);
        public override string Text { get => base.Text; set { base.Text = value; if (!Focused) ShowValue(true); } }
        protected override void OnEnter(EventArgs e) { entered = BoxedValue; ShowValue(false); base.OnEnter(e); }
        protected override void OnLeave(EventArgs e) { base.OnLeave(e); ShowValue(true); }
        public override void ShortcutClear() { if (!ReadOnly) BoxedValue = null; }
    }

    public class GcNumber : FieldsEditorControl
    {
        public GcNumber() { ContentAlignment = ContentAlignment.MiddleRight; }
        public GcNumber(IContainer container) : base(container) { ContentAlignment = ContentAlignment.MiddleRight; }
        public NumberFields Fields { get; } = new NumberFields();
        public NumberDisplayFieldCollection DisplayFields { get; } = new NumberDisplayFieldCollection();
        public ValueSignControl ValueSign { get; set; }
        public AlternateText AlternateText { get; } = new AlternateText();
        public decimal MinValue { get; set; } = decimal.MinValue;
        public decimal MaxValue { get; set; } = decimal.MaxValue;
        decimal? current;
        public event EventHandler ValueChanged;
        public decimal? Value
        {
            get => current;
            set { SetValue(value); ShowValue(!Focused); }
        }
        void SetValue(decimal? v)
        {
            if (v.HasValue && ValueSign == ValueSignControl.Positive) v = Math.Abs(v.Value);
            if (v.HasValue && ValueSign == ValueSignControl.Negative) v = -Math.Abs(v.Value);
            if (v.HasValue) v = Math.Min(MaxValue, Math.Max(MinValue, v.Value));
            if (v == current) return;
            current = v;
            ValueChanged?.Invoke(this, EventArgs.Empty);
        }
        internal override object BoxedValue { get => Value; set => Value = value == null ? (decimal?)null : Convert.ToDecimal(value); }
        internal override void BoxedValueNoText(object v) => SetValue((decimal?)v);
        internal override string FormatValue(bool display) =>
            current == null ? (display ? AlternateText.DisplayNull : AlternateText.Null).Text ?? ""
            : current == 0 && (display ? AlternateText.DisplayZero : AlternateText.Zero).Text != null ? (display ? AlternateText.DisplayZero : AlternateText.Zero).Text
            : display && DisplayFields.Count > 0 ? DisplayFields.Render(current.Value) : Fields.Render(current.Value);
        internal override object ParseText(string text)
        {
            var t = new string(text.Where(ch => char.IsDigit(ch) || ch == '.' || ch == '-').ToArray());
            return decimal.TryParse(t, NumberStyles.Number, CultureInfo.InvariantCulture, out var d) ? d : (decimal?)null;
        }
        internal override char FilterChar(char c) => char.IsDigit(c) || c == '.' && Fields.DecimalPart.MaxDigits > 0 || c == '-' && ValueSign != ValueSignControl.Positive ? c : c >= '\uFF10' && c <= '\uFF19' ? (char)(c - 0xFEE0) : '\0';
        internal override void DoSpin(int step) => Value = (current ?? 0) + step * Spin.Increment;
        public void SwitchSign() { if (!ReadOnly && current.HasValue) Value = -current; }
        public void SetZero() { if (!ReadOnly) Value = 0; }
    }

    public class GcDateTime : FieldsEditorControl
    {
        public GcDateTime() { }
        public GcDateTime(IContainer container) : base(container) { }
        public DateTimeFieldCollection Fields { get; } = new DateTimeFieldCollection();
        public DateTimeDisplayFieldCollection DisplayFields { get; } = new DateTimeDisplayFieldCollection();
        public DropDownCalendar DropDownCalendar { get; } = new DropDownCalendar();
        DateTime? current;
        // The code reads Text in the input (Fields) format whether or not the box has focus.
        public override string Text { get => current == null ? base.Text : FormatValue(false); set => base.Text = value; }
        public event EventHandler ValueChanged;
        public DateTime? Value
        {
            get => current;
            set { SetValue(value); ShowValue(!Focused); }
        }
        void SetValue(DateTime? v)
        {
            if (v == current) return;
            current = v;
            ValueChanged?.Invoke(this, EventArgs.Empty);
        }
        internal override object BoxedValue { get => Value; set => Value = value == null ? (DateTime?)null : Convert.ToDateTime(value); }
        internal override void BoxedValueNoText(object v) => SetValue((DateTime?)v);
        internal override string FormatValue(bool display) =>
            current == null ? "" : display && DisplayFields.Count > 0 ? DisplayFields.Render(current.Value) : Fields.Count > 0 ? Fields.Render(current.Value) : current.Value.ToString("yyyy/MM/dd");
        internal override object ParseText(string text)
        {
            if (string.IsNullOrWhiteSpace(text)) return null;
            var p = Fields.Pattern;
            if (p != null && DateTime.TryParseExact(text, p, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out var d)) return d;
            if (DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
            var digits = new string(text.Where(char.IsDigit).ToArray());
            if (digits.Length == 8 && DateTime.TryParseExact(digits, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            // A year-and-month box (no day field) takes its six digits.
            if (digits.Length == 6 && p != null && !p.Contains("d") && DateTime.TryParseExact(digits, "yyyyMM", CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            return null;
        }
        internal override void SetParsed(object v) { if (v != null || string.IsNullOrWhiteSpace(base.Text)) SetValue((DateTime?)v); }
        protected override void OnLeave(EventArgs e)
        {
            var v = (DateTime?)ParseText(Text);
            if (v != current) SetValue(v);
            base.OnLeave(e);
        }
        internal override Control CreateDropDownContent()
        {
            var cal = new MonthCalendar { MaxSelectionCount = 1 };
            if (current.HasValue) cal.SetDate(current.Value);
            cal.DateSelected += (s, e) => { Value = e.Start.Date + (current?.TimeOfDay ?? TimeSpan.Zero); CloseDropDown(); };
            return cal;
        }
        internal override void DoSpin(int step) => Value = (current ?? DateTime.Today).AddDays(step);
        public void SetNow() { if (!ReadOnly) Value = DateTime.Now; }
    }

    public class GcComboBox : EditBase
    {
        public GcComboBox() { Items = new ListItemCollection(this); }
        public GcComboBox(IContainer container) : base(container) { Items = new ListItemCollection(this); }
        public ListItemCollection Items { get; }
        public ComboBoxStyle DropDownStyle { get => style; set => style = value; }
        ComboBoxStyle style = ComboBoxStyle.DropDown;
        /// <summary>
        /// The list header pane, item styles, item templates, grid lines and status bar are stored
        /// but never read in this stub; InputMan draws the drop-down list with these column
        /// headers, styles, lines and status bar.
        /// </summary>
        public ListHeaderPane ListHeaderPane { get; } = new ListHeaderPane();
        public ItemStyle ListDisabledItemStyle { get; } = new ItemStyle();
        public ItemStyle ListSelectedItemStyle { get; } = new ItemStyle();
        public ListColumn ListDefaultColumn { get; } = new ListColumn();
        public List<ItemTemplate> ListItemTemplates { get; } = new System.Collections.Generic.List<ItemTemplate>();
        public List<ListColumn> ListColumns { get; } = new List<ListColumn>();
        public StatusBarInfo StatusBar { get; } = new StatusBarInfo();
        object source;
        public object DataSource
        {
            get => source;
            set
            {
                source = value;
                Items.Clear(); ListColumns.Clear();
                var table = value as System.Data.DataTable ?? (value as System.Data.DataView)?.ToTable();
                if (table == null) return;
                foreach (System.Data.DataColumn c in table.Columns) ListColumns.Add(new ListColumn { Header = new ListHeader { Text = c.ColumnName } });
                foreach (System.Data.DataRow r in table.Rows) Items.Add(new ListItem(r.ItemArray.Select(v => new SubItem(v is DBNull ? null : v)).ToArray()));
            }
        }
        public GridLines ListGridLines { get; } = new GridLines();
        public bool AutoSelect { get; set; }
        public event EventHandler SelectedIndexChanged;
        int index = -1;
        public int SelectedIndex
        {
            get => index;
            set
            {
                if (value < -1 || value >= Items.Count) throw new ArgumentOutOfRangeException(nameof(value));
                if (value == index) return;
                index = value;
                selecting = true; Text = value < 0 ? "" : Items[value].Text; selecting = false;
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        bool selecting;
        public ListItem SelectedItem { get => index < 0 ? null : Items[index]; set => SelectedIndex = value == null ? -1 : Items.IndexOf(value); }
        public object Value => SelectedItem?.SubItems.FirstOrDefault()?.Value;
        protected override void OnTextChanged(EventArgs e)
        {
            if (!selecting && (index < 0 || Items[index].Text != Text))
            {
                int i = Items.FindIndex(it => it.Text == Text);
                if (i != index) { index = i; SelectedIndexChanged?.Invoke(this, EventArgs.Empty); }
            }
            base.OnTextChanged(e);
        }
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (style == ComboBoxStyle.DropDownList && !char.IsControl(e.KeyChar))
            {
                int i = Items.FindIndex(it => it.Text.StartsWith(e.KeyChar.ToString(), StringComparison.OrdinalIgnoreCase));
                if (i >= 0 && !ReadOnly) SelectedIndex = i;
                e.Handled = true;
            }
            base.OnKeyPress(e);
        }
        internal override void DoSpin(int step) { int i = index - step; if (i >= 0 && i < Items.Count) SelectedIndex = i; }
        internal void ItemsChanged() { if (index >= Items.Count) SelectedIndex = -1; }
        /// <summary>
        /// This stub shows the list as a plain ListBox with no header row. Each visible column's
        /// values are joined into one line with two spaces between them. InputMan instead shows a
        /// multi-column list with separate columns under their headers.
        /// </summary>
        internal override Control CreateDropDownContent()
        {
            if (Items.Count == 0) return null;
            var list = new ListBox { IntegralHeight = false, Font = Font, BorderStyle = BorderStyle.FixedSingle };
            var shown = Items.Where(it => it.Visible).ToList();
            list.Items.AddRange(shown.Select(it => (object)(ListColumns.Count == 0 ? it.Text : string.Join("  ", it.SubItems.Where((v, i) => i >= ListColumns.Count || ListColumns[i].Visible).Select(v => Convert.ToString(v.Value))))).ToArray());
            list.Width = DropDown.AutoWidth || DropDown.Width <= 0 ? Width : DropDown.Width;
            list.Height = Math.Min(shown.Count, 10) * list.ItemHeight + 4;
            list.SelectedIndex = index < 0 ? -1 : shown.IndexOf(Items[index]);
            list.Click += (s, e) => { if (list.SelectedIndex >= 0) SelectedItem = shown[list.SelectedIndex]; CloseDropDown(); };
            list.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter && list.SelectedIndex >= 0) { SelectedItem = shown[list.SelectedIndex]; CloseDropDown(); } };
            return list;
        }
        public void ApplyRecommendedValue()
        {
            int i = Text.Length == 0 ? -1 : Items.FindIndex(it => it.Text.StartsWith(Text));
            if (i >= 0 && !ReadOnly) SelectedIndex = i;
        }
        public override void ShortcutClear() { if (!ReadOnly) SelectedIndex = -1; }
    }
}
