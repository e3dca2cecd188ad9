// Stand-in for FarPoint Spread for Windows Forms: cell types.
using System;
using System.Drawing;
using System.Globalization;

namespace FarPoint.Win
{
    public enum RenderStyle { Stretch }
    [Serializable] public class Picture
    {
        internal Image Image; internal RenderStyle Style;
        public Picture(Image image, RenderStyle style) { Image = image; Style = style; }
    }
}

namespace FarPoint.Win.SuperEdit
{
    public enum AcceptsArrowKeys { Default, Grid, Both }
}

namespace FarPoint.Win.Spread.CellType
{
    public enum LeadingZero { UseRegional, Yes, No }
    public enum DateTimeFormat { ShortDate, LongDate, ShortDateWithTime, TimeOnly, UserDefined }
    public enum DateTimeEditorValue { DateTime, String }
    public enum CharacterSet { Ascii, AllIME }
    public interface ICellType { }
    public interface IRenderer { }

    [Serializable] public class BaseCellType : ICellType, IRenderer
    {
        public FarPoint.Win.SuperEdit.AcceptsArrowKeys AcceptsArrowKeys { get; set; }
        public bool DropDownButton { get; set; }
        internal virtual string Format(object v) { return Convert.ToString(v); }
        internal virtual object Parse(string t) { return t; }
    }

    [Serializable] public class TextCellType : BaseCellType
    {
        public int MaxLength { get; set; } = 255;
        public char PasswordChar { get; set; }
        public bool Multiline { get; set; }
        public bool WordWrap { get; set; }
        public System.Windows.Forms.CharacterCasing CharacterCasing { get; set; }
        public CharacterSet CharacterSet { get; set; }
        public Picture BackgroundImage { get; set; }
        internal override object Parse(string t) { return t != null && t.Length > MaxLength ? t.Substring(0, MaxLength) : t; }
    }

    [Serializable] public class NumberCellType : BaseCellType
    {
        public int DecimalPlaces { get; set; } = 2;
        public bool ShowSeparator { get; set; }
        public string Separator { get; set; } = ",";
        public string DecimalSeparator { get; set; } = ".";
        public double MinimumValue { get; set; } = -99999999999999;
        public double MaximumValue { get; set; } = 99999999999999;
        public bool FixedPoint { get; set; } = true;
        /// <summary>
        /// NegativeRed and SpinButton are only stored: nothing in this stub draws negative numbers
        /// in red or shows a spin button, which FarPoint does when these are set.
        /// </summary>
        public bool NegativeRed { get; set; }
        public bool SpinButton { get; set; }
        public LeadingZero LeadingZero { get; set; }
        internal virtual string Prefix => "";
        internal override string Format(object v)
        {
            if (!decimal.TryParse(Convert.ToString(v), NumberStyles.Any, CultureInfo.CurrentCulture, out var d)) return Convert.ToString(v);
            var f = new NumberFormatInfo { NumberGroupSeparator = Separator ?? "", NumberDecimalSeparator = DecimalSeparator ?? ".", NumberDecimalDigits = DecimalPlaces };
            var s = d.ToString((ShowSeparator ? "N" : "F") + DecimalPlaces, f);
            return d < 0 ? "-" + Prefix + s.Substring(1) : Prefix + s;
        }
        internal override object Parse(string t)
        {
            if (string.IsNullOrEmpty(t)) return null;
            return decimal.TryParse(t.Replace(Prefix == "" ? "\0" : Prefix, ""), NumberStyles.Any, CultureInfo.CurrentCulture, out var d) ? (object)Math.Max((decimal)MinimumValue, Math.Min((decimal)MaximumValue, d)) : t;
        }
    }

    [Serializable] public class CurrencyCellType : NumberCellType
    {
        public bool ShowCurrencySymbol { get; set; } = true;
        internal override string Prefix => ShowCurrencySymbol ? CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol : "";
    }

    [Serializable] public class DateTimeCellType : BaseCellType
    {
        public DateTimeFormat DateTimeFormat { get; set; }
        public string UserDefinedFormat { get; set; }
        public DateTimeEditorValue EditorValue { get; set; }
        public object DateDefault { get; set; }
        public object TimeDefault { get; set; }
        public TimeSpan MaximumTime { get; set; }
        public bool SpinButton { get; set; }
        public Color CalendarSurroundingDaysColor { get; set; }
        public Calendar Calendar { get; set; }
        string Pattern
        {
            get
            {
                switch (DateTimeFormat)
                {
                    case DateTimeFormat.LongDate: return "D";
                    case DateTimeFormat.ShortDateWithTime: return "g";
                    case DateTimeFormat.TimeOnly: return "T";
                    case DateTimeFormat.UserDefined: return UserDefinedFormat ?? "d";
                    default: return "d";
                }
            }
        }
        internal override string Format(object v) { return v is DateTime d ? d.ToString(Pattern) : Convert.ToString(v); }
        internal override object Parse(string t)
        {
            if (string.IsNullOrEmpty(t)) return null;
            if (DateTime.TryParseExact(t, Pattern, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d) || DateTime.TryParse(t, out d))
                return EditorValue == DateTimeEditorValue.String ? (object)d.ToString(Pattern) : d;
            return t;
        }
    }

    [Serializable] public class CheckBoxCellType : BaseCellType
    {
        /// <summary>
        /// ThreeState is only stored: Parse gives just true or false, so the indeterminate third
        /// state that FarPoint offers when ThreeState is set never appears in this stub.
        /// </summary>
        public bool ThreeState { get; set; }
        internal override object Parse(string t) { return bool.TryParse(t, out var b) ? (object)b : t; }
    }

    [Serializable] public class ButtonCellType : BaseCellType
    {
        public string Text { get; set; }
        public Color ButtonColor { get; set; } = SystemColors.Control;
        public Color ButtonColor2 { get; set; }
        public Color TextColor { get; set; } = SystemColors.ControlText;
        public bool UseVisualStyleBackColor { get; set; }
    }
}
