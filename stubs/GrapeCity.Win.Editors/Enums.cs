// Stands in for GrapeCity InputMan (GrapeCity.Win.Editors): the option enums the forms set.
namespace GrapeCity.Win.Editors
{
    public enum CrLfMode { NoControl, Default, Add, False, Cut, Disable, Enable, Insert, Replace, None, Reject, Both_To_Environment, ForMultiLineControlOnly }
    public enum TabCharMode { NoControl, Default, False, Cut, Disable, Enable, Insert, Replace, None, Reject, Focus, Control }
    public enum FlatStyleEx { Standard, Single, Static, Flat, Popup, None, Dull, Office2003, UltraFlat, WithBorderColor, Custom }
    public enum EllipsisMode { None, EllipsisEnd, EndEllipsis, All, Always, Auto, AutoFormatting, Char, Character, Data, Hide, Normal, OutsideRight }
    public enum LengthUnit { Char, Byte, ByteCount, Character, Element }
    public enum AllowSpace { None, Default, Narrow, Wide, Both, Disable, Disabled, Inherit, No, NotAllow }
    public enum HighlightText { None, Field, All, Date, Whole }
    public enum ButtonVisibility { NotShown, ShowAlways }
    public enum ValueSignControl { NoControl, Positive, Negative, Both, Any, Normal, Plus }
    public enum ReadingStringOutputMode { Katakana, Hiragana, Ideograph, Append }
    public enum LineStyle { None, Single, Solid, SolidWide, Raised, Dotted }
    public enum YearDigitType { Full, Y4Digit }
    public enum MonthPattern { Number, Leading2Digit }
    public enum CalendarType { MonthCalendar, YearMonth, GregorianCalendar, FiscalYear }
    public enum ValueProcessOption
    {
        Keep, Inherit, Clear, ClearValue, ClearAndNotify, SetNull, ChangeToNull, Empty, AutoClear, AllowNull, ConvertEmptyValue,
        Restore, Revert, RevertValue, Undo, UndoValue, Recovery, ValueReset, Reset, RestoreValueOnFocusLeave,
        Set, SetMaximumMinimum, UseMaxMinLimit, Limit, MostNearlyValue, Correct, UseMinValue, SpecifiedValue, StaticValue,
        Select, IgnoreAndSelectAll, StayFocus, MovePrev, RaiseEvent, Error, Reject, UnifyAndRaiseError, BackColor
    }
}
