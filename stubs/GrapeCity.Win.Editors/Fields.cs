// Stands in for GrapeCity InputMan (GrapeCity.Win.Editors.Fields): the date and number fields that make the edit and display formats.
using System;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Linq;

namespace GrapeCity.Win.Editors.Fields
{
    public abstract class DateField
    {
        public string Name { get; set; }
        internal abstract string Render(DateTime d);
        internal virtual string Pattern => null;
    }
    public class DateYearField : DateField
    {
        public DateYearField() { }
        /// <summary>
        /// The digits argument is ignored in this stub, so the field always renders a four-digit
        /// year, unlike InputMan, where a short year digit type gives a two-digit year.
        /// </summary>
        public DateYearField(YearDigitType digits) { }
        internal override string Render(DateTime d) => d.ToString("yyyy");
        internal override string Pattern => "yyyy";
    }
    public class DateEraYearField : DateField
    {
        internal override string Render(DateTime d) => new JapaneseCalendar().GetYear(d).ToString("00");
    }
    public class DateMonthField : DateField
    {
        public DateMonthField() { }
        public DateMonthField(MonthPattern pattern) { }
        internal override string Render(DateTime d) => d.ToString("MM");
        internal override string Pattern => "MM";
    }
    public class DateDayField : DateField
    {
        internal override string Render(DateTime d) => d.ToString("dd");
        internal override string Pattern => "dd";
    }
    public class DateHourField : DateField
    {
        public bool MidnightAs24 { get; set; }
        internal override string Render(DateTime d) => MidnightAs24 && d.Hour == 0 ? "24" : d.ToString("HH");
        internal override string Pattern => "HH";
    }
    public class DateMinuteField : DateField
    {
        internal override string Render(DateTime d) => d.ToString("mm");
        internal override string Pattern => "mm";
    }
    public class DateSecondField : DateField
    {
        internal override string Render(DateTime d) => d.ToString("ss");
        internal override string Pattern => "ss";
    }
    public class DateLiteralField : DateField
    {
        public string Text { get; set; } = "";
        internal override string Render(DateTime d) => Text;
        internal override string Pattern => "'" + Text.Replace("'", "\\'") + "'";
    }

    public abstract class DateDisplayField
    {
        public string Name { get; set; }
        public bool ShowLeadingZero { get; set; }
        internal abstract string Render(DateTime d);
        internal string Num(int n, int width) => ShowLeadingZero ? n.ToString(new string('0', width)) : n.ToString();
    }
    public class DateYearDisplayField : DateDisplayField
    {
        public DateYearDisplayField() { }
        /// <summary>
        /// The digits argument is ignored in this stub, so only showLeadingZero takes effect and
        /// the year is always rendered in full, unlike InputMan, where a short year digit type
        /// displays two digits.
        /// </summary>
        public DateYearDisplayField(bool showLeadingZero, YearDigitType digits = YearDigitType.Full) { ShowLeadingZero = showLeadingZero; }
        internal override string Render(DateTime d) => Num(d.Year, 4);
    }
    public class DateEraYearDisplayField : DateDisplayField
    {
        internal override string Render(DateTime d) => Num(new JapaneseCalendar().GetYear(d), 2);
    }
    public class DateMonthDisplayField : DateDisplayField
    {
        public DateMonthDisplayField() { }
        public DateMonthDisplayField(bool showLeadingZero, MonthPattern pattern = MonthPattern.Number) { ShowLeadingZero = showLeadingZero; }
        internal override string Render(DateTime d) => Num(d.Month, 2);
    }
    public class DateDayDisplayField : DateDisplayField
    {
        public DateDayDisplayField() { }
        public DateDayDisplayField(bool showLeadingZero) { ShowLeadingZero = showLeadingZero; }
        internal override string Render(DateTime d) => Num(d.Day, 2);
    }
    public class DateHourDisplayField : DateDisplayField
    {
        public bool MidnightAs24 { get; set; }
        internal override string Render(DateTime d) => Num(MidnightAs24 && d.Hour == 0 ? 24 : d.Hour, 2);
    }
    public class DateMinuteDisplayField : DateDisplayField
    {
        internal override string Render(DateTime d) => Num(d.Minute, 2);
    }
    public class DateSecondDisplayField : DateDisplayField
    {
        internal override string Render(DateTime d) => Num(d.Second, 2);
    }
    public class DateLiteralDisplayField : DateDisplayField
    {
        public DateLiteralDisplayField() { }
        public DateLiteralDisplayField(string text) { Text = text; }
        public string Text { get; set; } = "";
        internal override string Render(DateTime d) => Text;
    }

    public class DateTimeFieldCollection : Collection<DateField>
    {
        public void AddRange(DateField[] fields) { foreach (var f in fields) Add(f); }
        public void AddRange(string pattern) { foreach (var t in Tokens(pattern)) Add(t == "yyyy" ? new DateYearField() : t == "MM" ? new DateMonthField() : t == "dd" ? new DateDayField() : t == "HH" ? new DateHourField() : t == "mm" ? new DateMinuteField() : t == "ss" ? (DateField)new DateSecondField() : new DateLiteralField { Text = t }); }
        internal static string[] Tokens(string p) => System.Text.RegularExpressions.Regex.Matches(p, "yyyy|MM|dd|HH|mm|ss|[^yMdHms]+").Cast<System.Text.RegularExpressions.Match>().Select(m => m.Value).ToArray();
        internal string Render(DateTime d) => string.Concat(this.Select(f => f.Render(d)));
        internal string Pattern => this.All(f => f.Pattern != null) ? string.Concat(this.Select(f => f.Pattern)) : null;
    }
    public class DateTimeDisplayFieldCollection : System.Collections.CollectionBase
    {
        public DateDisplayField this[int index] => (DateDisplayField)List[index];
        public int Add(DateDisplayField field) => List.Add(field);
        public void AddRange(DateDisplayField[] fields) { foreach (var f in fields) Add(f); }
        public void AddRange(string[] patterns) { foreach (var p in patterns) AddRange(p); }
        public void AddRange(string pattern) { foreach (var t in DateTimeFieldCollection.Tokens(pattern)) Add(t == "yyyy" ? new DateYearDisplayField() : t == "MM" ? new DateMonthDisplayField { ShowLeadingZero = true } : t == "dd" ? new DateDayDisplayField { ShowLeadingZero = true } : t == "HH" ? new DateHourDisplayField { ShowLeadingZero = true } : t == "mm" ? new DateMinuteDisplayField { ShowLeadingZero = true } : t == "ss" ? (DateDisplayField)new DateSecondDisplayField { ShowLeadingZero = true } : new DateLiteralDisplayField(t)); }
        internal string Render(DateTime d) => string.Concat(InnerList.Cast<DateDisplayField>().Select(f => f.Render(d)));
    }

    public class NumberIntegerPartField
    {
        public int MaxDigits { get; set; } = 9;
        public int MinDigits { get; set; } = 1;
        public char GroupSeparator { get; set; }
        public int[] GroupSizes { get; set; } = { 3 };
    }
    public class NumberDecimalPartField
    {
        public int MaxDigits { get; set; }
        public int MinDigits { get; set; }
    }
    public class NumberFields
    {
        public NumberIntegerPartField IntegerPart { get; } = new NumberIntegerPartField();
        public NumberDecimalPartField DecimalPart { get; } = new NumberDecimalPartField();
        internal string Render(decimal v)
        {
            var s = Math.Abs(v).ToString("F" + DecimalPart.MaxDigits, CultureInfo.InvariantCulture);
            var parts = s.Split('.');
            var ip = parts[0].PadLeft(IntegerPart.MinDigits, '0');
            if (IntegerPart.GroupSeparator != '\0') ip = Group(ip, IntegerPart.GroupSeparator, IntegerPart.GroupSizes?.FirstOrDefault() ?? 3);
            var dp = parts.Length > 1 ? parts[1].TrimEnd('0').PadRight(DecimalPart.MinDigits, '0') : "";
            return (v < 0 ? "-" : "") + ip + (dp.Length > 0 ? "." + dp : "");
        }
        internal static string Group(string digits, char sep, int size)
        {
            if (size <= 0) return digits;
            for (int i = digits.Length - size; i > 0; i -= size) digits = digits.Insert(i, sep.ToString());
            return digits;
        }
    }

    public abstract class NumberDisplayField
    {
        public string Name { get; set; }
        internal abstract string Render(decimal v, int decimals);
    }
    public class NumberSignDisplayField : NumberDisplayField
    {
        public NumberSignDisplayField() : this("", "-") { }
        public NumberSignDisplayField(string positivePrefix, string negativePrefix) { PositivePrefix = positivePrefix; NegativePrefix = negativePrefix; }
        public string PositivePrefix { get; set; }
        public string NegativePrefix { get; set; }
        internal override string Render(decimal v, int decimals) => v < 0 ? NegativePrefix : PositivePrefix;
    }
    public class NumberIntegerPartDisplayField : NumberDisplayField
    {
        public char GroupSeparator { get; set; } = ',';
        public int[] GroupSizes { get; set; } = { 3 };
        public int MinDigits { get; set; } = 1;
        internal override string Render(decimal v, int decimals)
        {
            var ip = Math.Truncate(Math.Abs(decimal.Round(v, decimals, MidpointRounding.AwayFromZero))).ToString(CultureInfo.InvariantCulture).PadLeft(MinDigits, '0');
            return GroupSeparator == '\0' ? ip : NumberFields.Group(ip, GroupSeparator, GroupSizes?.FirstOrDefault() ?? 3);
        }
    }
    public class NumberDecimalSeparatorDisplayField : NumberDisplayField
    {
        internal override string Render(decimal v, int decimals) => decimals > 0 ? "." : "";
    }
    public class NumberDecimalPartDisplayField : NumberDisplayField
    {
        public int MaxDigits { get; set; }
        public int MinDigits { get; set; }
        internal override string Render(decimal v, int decimals)
        {
            var s = Math.Abs(decimal.Round(v, MaxDigits, MidpointRounding.AwayFromZero)).ToString("F" + MaxDigits, CultureInfo.InvariantCulture);
            var i = s.IndexOf('.');
            return i < 0 ? "" : s.Substring(i + 1).TrimEnd('0').PadRight(MinDigits, '0');
        }
    }
    public class NumberDisplayFieldCollection : Collection<NumberDisplayField>
    {
        public NumberDisplayField this[string name] => this.FirstOrDefault(f => f.Name == name);
        public void AddRange(NumberDisplayField[] fields) { foreach (var f in fields) Add(f); }
        internal string Render(decimal v)
        {
            var dec = this.OfType<NumberDecimalPartDisplayField>().FirstOrDefault();
            var dp = dec == null ? "" : dec.Render(v, 0);
            return string.Concat(this.Select(f => f is NumberDecimalSeparatorDisplayField ? (dp.Length > 0 ? "." : "") : f.Render(v, dec?.MaxDigits ?? 0)));
        }
    }
}
