// Stands in for GrapeCity InputMan (GrapeCity.Win.Editors): side buttons, drop-down and list parts, shortcuts, IME reading and validators.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace GrapeCity.Win.Editors
{
    public class SideButtonBase : Component
    {
        public string Name { get; set; }
        bool on = true;
        public bool Enabled { get => on; set { on = value; Sync(); } }
        ButtonVisibility shown = ButtonVisibility.ShowAlways;
        public ButtonVisibility Visible { get => shown; set { shown = value; Sync(); } }
        internal EditBase Owner;
        internal Button View;
        internal virtual string Caption => "";
        internal virtual void Click(int step) { }
        internal void Sync() { if (View != null) { View.Enabled = on && Owner.Enabled; View.Visible = shown != ButtonVisibility.NotShown; } }
    }
    public class DropDownButton : SideButtonBase
    {
        internal override string Caption => "▼";
        internal override void Click(int step) { if (!Owner.ReadOnly) Owner.SwitchDropDown(); }
    }
    public class SpinButton : SideButtonBase
    {
        internal override string Caption => "↕";
        internal override void Click(int step) { if (!Owner.ReadOnly && Owner.Spin.AllowSpin) Owner.DoSpin(step); }
    }
    public class SideButtonCollection : Collection<SideButtonBase>
    {
        readonly EditBase owner;
        internal SideButtonCollection(EditBase owner) { this.owner = owner; }
        public void AddRange(SideButtonBase[] buttons) { foreach (var b in buttons) Add(b); }
        protected override void InsertItem(int index, SideButtonBase item)
        {
            base.InsertItem(index, item);
            item.Owner = owner;
            item.View = new Button { Text = item.Caption, Dock = DockStyle.Right, Width = 16, FlatStyle = System.Windows.Forms.FlatStyle.Flat, TabStop = false, Cursor = Cursors.Default, Font = new Font(FontFamily.GenericSansSerif, 6f) };
            item.View.MouseUp += (s, e) => item.Click(e.Y < item.View.Height / 2 ? 1 : -1);
            owner.Controls.Add(item.View);
            item.Sync();
        }
        protected override void RemoveItem(int index) { Detach(this[index]); base.RemoveItem(index); }
        protected override void ClearItems() { foreach (var b in this) Detach(b); base.ClearItems(); }
        void Detach(SideButtonBase b) { owner.Controls.Remove(b.View); b.View?.Dispose(); b.View = null; b.Owner = null; }
    }

    public class DropDown
    {
        public bool AllowDrop { get; set; } = true;
        public bool AllowResize { get; set; }
        public bool AutoWidth { get; set; } = true;
        public int Width { get; set; }
    }
    public class DropDownCalendar
    {
        public CalendarType CalendarType { get; set; }
    }
    public class Spin
    {
        public bool AllowSpin { get; set; } = true;
        public bool SpinOnKeys { get; set; } = true;
        public bool SpinOnWheel { get; set; } = true;
        public bool Wrap { get; set; }
        public int Increment { get; set; } = 1;
    }

    public class SubItem
    {
        public SubItem() { }
        public SubItem(object value, string format = null, ContentAlignment alignment = ContentAlignment.MiddleLeft, bool multiline = false, bool enabled = true) { Value = value; }
        public object Value { get; set; }
    }
    public class ListItem
    {
        public ListItem() { }
        public ListItem(params SubItem[] subItems) { SubItems.AddRange(subItems); }
        public List<SubItem> SubItems { get; } = new List<SubItem>();
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public string Text { get => Convert.ToString(SubItems.FirstOrDefault()?.Value); set { if (SubItems.Count == 0) SubItems.Add(new SubItem(value)); else SubItems[0].Value = value; } }
    }
    public class ListItemCollection : Collection<ListItem>
    {
        readonly GcComboBox owner;
        internal ListItemCollection(GcComboBox owner) { this.owner = owner; }
        public void AddRange(ListItem[] items) { foreach (var i in items) Add(i); }
        public void Add(string text) => Add(new ListItem(new SubItem(text)));
        internal int FindIndex(Predicate<ListItem> match) => ((List<ListItem>)Items).FindIndex(match);
        protected override void RemoveItem(int index) { base.RemoveItem(index); owner.ItemsChanged(); }
        protected override void ClearItems() { base.ClearItems(); owner.ItemsChanged(); }
    }
    public class ItemTemplate
    {
        public Color BackColor { get; set; }
    }
    public class ItemStyle
    {
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
    }
    public class ListHeader
    {
        public string Text { get; set; }
        public Color BackColor { get; set; }
    }
    public class ListHeaderPane
    {
        public bool Visible { get; set; } = true;
        public Color BackColor { get; set; }
        public int Height { get; set; }
    }
    public class ListColumn
    {
        public bool AutoWidth { get; set; }
        public int Width { get; set; } = 80;
        public bool Visible { get; set; } = true;
        public ListHeader Header { get; set; } = new ListHeader();
    }
    public class GridLines
    {
        public Line HorizontalLines { get; set; }
        public Line VerticalLines { get; set; }
    }
    public class AlternateTextItem
    {
        public string Text { get; set; }
    }
    public class AlternateText
    {
        public AlternateTextItem DisplayNull { get; } = new AlternateTextItem();
        public AlternateTextItem DisplayZero { get; } = new AlternateTextItem();
        public AlternateTextItem Null { get; } = new AlternateTextItem();
        public AlternateTextItem Zero { get; } = new AlternateTextItem();
    }
    public class StatusBarInfo
    {
        public string Text { get; set; }
    }
    public class Line
    {
        public Line() { }
        public Line(LineStyle style, Color color) { Style = style; Color = color; }
        public LineStyle Style { get; set; }
        public Color Color { get; set; }
    }

    public class ShortcutCollection
    {
        internal readonly List<(Keys key, object target, string action)> Items = new List<(Keys, object, string)>();
        public ShortcutCollection() { }
        public ShortcutCollection(Keys[] keys, object[] targets, string[] actions) { for (int i = 0; i < keys.Length; i++) Add(keys[i], targets[i], actions[i]); }
        public void Add(Keys key, object target, string action) => Items.Add((key, target, action));
    }
    public class GcShortcut : Component
    {
        readonly Dictionary<Control, ShortcutCollection> map = new Dictionary<Control, ShortcutCollection>();
        public GcShortcut() { }
        public GcShortcut(IContainer container) { container?.Add(this); }
        public void SetShortcuts(Control control, ShortcutCollection shortcuts)
        {
            if (!map.ContainsKey(control)) control.KeyDown += OnKeyDown;
            map[control] = shortcuts ?? new ShortcutCollection();
        }
        public ShortcutCollection GetShortcuts(Control control)
        {
            if (!map.ContainsKey(control)) SetShortcuts(control, null);
            return map[control];
        }
        void OnKeyDown(object sender, KeyEventArgs e)
        {
            var c = (Control)sender;
            foreach (var (key, target, action) in map[c].Items.Where(i => i.key == e.KeyData).ToList())
            {
                if (target is GcShortcut)
                {
                    var form = c.FindForm();
                    if (action == "NextControl" || action == "PreviousControl") form?.SelectNextControl(c, action == "NextControl", true, true, true);
                }
                else target?.GetType().GetMethod(action, Type.EmptyTypes)?.Invoke(target, null);
                e.Handled = e.SuppressKeyPress = true;
            }
        }
    }

    public class ReadingStringOutput
    {
        public ReadingStringOutput(Control target) : this(target, ReadingStringOutputMode.Katakana) { }
        public ReadingStringOutput(Control target, ReadingStringOutputMode mode) { Target = target; Mode = mode; }
        public Control Target { get; }
        public ReadingStringOutputMode Mode { get; }
    }
    public class GcIme : Component
    {
        readonly Dictionary<Control, ReadingStringOutput> map = new Dictionary<Control, ReadingStringOutput>();
        public void SetReadingStringOutput(Control control, ReadingStringOutput output)
        {
            if (!map.ContainsKey(control)) control.KeyPress += OnKeyPress;
            map[control] = output;
        }
        void OnKeyPress(object sender, KeyPressEventArgs e)
        {
            var o = map[(Control)sender];
            char c = e.KeyChar;
            // In this stub, only kana characters typed directly as key presses reach the target,
            // with hiragana and katakana swapped to suit the mode. The InputMan component takes
            // its reading string from the IME composition instead, so text converted to kanji
            // through the IME adds no reading here.
            if (o?.Target == null || e.Handled || !(c >= '\u3041' && c <= '\u30F6' || c >= '\uFF66' && c <= '\uFF9F')) return;
            if (o.Mode == ReadingStringOutputMode.Katakana && c >= '\u3041' && c <= '\u3096') c = (char)(c + 0x60);
            if (o.Mode == ReadingStringOutputMode.Hiragana && c >= '\u30A1' && c <= '\u30F6') c = (char)(c - 0x60);
            o.Target.Text += c;
        }
    }

    public abstract class ValidateAction
    {
        internal abstract void Execute(FieldsEditorControl control, object range);
    }
    public class ValueProcess : ValidateAction
    {
        public ValueProcessOption ValueProcessOption { get; set; }
        internal override void Execute(FieldsEditorControl control, object range)
        {
            switch (ValueProcessOption)
            {
                case ValueProcessOption.Clear: case ValueProcessOption.ClearValue: case ValueProcessOption.ClearAndNotify: case ValueProcessOption.SetNull:
                case ValueProcessOption.ChangeToNull: case ValueProcessOption.Empty: case ValueProcessOption.AutoClear:
                    control.BoxedValue = null; break;
                case ValueProcessOption.Restore: case ValueProcessOption.Revert: case ValueProcessOption.RevertValue: case ValueProcessOption.Undo:
                case ValueProcessOption.UndoValue: case ValueProcessOption.Recovery: case ValueProcessOption.ValueReset: case ValueProcessOption.Reset:
                case ValueProcessOption.RestoreValueOnFocusLeave:
                    control.BoxedValue = control.EntryValue; break;
                case ValueProcessOption.SetMaximumMinimum: case ValueProcessOption.UseMaxMinLimit: case ValueProcessOption.Limit:
                case ValueProcessOption.MostNearlyValue: case ValueProcessOption.Correct:
                    control.BoxedValue = ((IRange)range).Nearest(control.BoxedValue); break;
            }
        }
    }
    internal interface IRange { bool Contains(object v); object Nearest(object v); }

    public class Validator<T> : Component where T : FieldsEditorControl
    {
        public class ValidateItemCollection : List<object> { }
        public class ValidateActionCollection : List<ValidateAction> { }
        readonly Dictionary<T, (ValidateItemCollection items, ValidateActionCollection actions)> map = new Dictionary<T, (ValidateItemCollection, ValidateActionCollection)>();
        public ValidateItemCollection GetValidateItems(T control) => Entry(control).items;
        public ValidateActionCollection GetValidateActions(T control) => Entry(control).actions;
        (ValidateItemCollection items, ValidateActionCollection actions) Entry(T control)
        {
            if (!map.TryGetValue(control, out var e))
            {
                map[control] = e = (new ValidateItemCollection(), new ValidateActionCollection());
                control.Validating += (s, a) => Validate(control);
            }
            return e;
        }
        void Validate(T control)
        {
            var (items, actions) = map[control];
            foreach (IRange r in items.OfType<IRange>())
                if (control.BoxedValue != null && !r.Contains(control.BoxedValue))
                {
                    foreach (var a in actions) a.Execute(control, r);
                    return;
                }
        }
    }
    public class GcNumberValidator : Validator<GcNumber>
    {
        public class InvalidRange : IRange
        {
            public decimal MinValue { get; set; } = decimal.MinValue;
            public decimal MaxValue { get; set; } = decimal.MaxValue;
            bool IRange.Contains(object v) => (decimal)v >= MinValue && (decimal)v <= MaxValue;
            object IRange.Nearest(object v) => Math.Min(MaxValue, Math.Max(MinValue, (decimal)v));
        }
    }
    public class GcDateTimeValidator : Validator<GcDateTime>
    {
        public class InvalidRange : IRange
        {
            public DateTime MinValue { get; set; } = DateTime.MinValue;
            public DateTime MaxValue { get; set; } = DateTime.MaxValue;
            bool IRange.Contains(object v) => (DateTime)v >= MinValue && (DateTime)v <= MaxValue;
            object IRange.Nearest(object v) => (DateTime)v < MinValue ? MinValue : (DateTime)v > MaxValue ? MaxValue : v;
        }
    }
}
