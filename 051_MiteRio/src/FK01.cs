/*
 * Declares plain data structs nested in the partial class FK01, with no behaviour of their own: a
 * window-placement record laid out in the field order of the Win32 WINDOWPLACEMENT structure, a
 * tax-type record, a group of string settings for numeric editors, and an operation-log record.
 */
namespace MiteRio
{
    public sealed partial class FK01
    {
        public struct WINDOWPLACEMENT
        {
            /// <summary>
            /// Win32 calls that take WINDOWPLACEMENT expect this to hold the structure's size in
            /// bytes before the call.
            /// </summary>
            public int Length;
            public int flags;
            public int showCmd;
            public FK01.POINTAPI ptMinPosition;
            public FK01.POINTAPI ptMaxPosition;
            public FK01.RECT rcNormalPosition;
        }

        public struct gtypKazei
        {
            public string KAZEI;
            public int ZEIBUN;
            public string ZEIMEI;
            public string ZEIRYK;
            public string ZEIKRYK;
            public int HUKBN;
            public int SIKBN;
            public string SEKOU;
            /// <summary>
            /// Both rates are decimal, so they are stored without binary floating-point rounding.
            /// </summary>
            public decimal ZEIRIT;
            public decimal TIHOURT;
        }


        public struct gtypNumEditorFormatDigit
        {
            public string Tanka;
            public string IriSur;
            public string CaseSur;
            public string Sur;
            public string Jur;
            public string Nagasa;
            public string Kin;
        }

        public struct gtypOpelog
        {
            /// <summary>
            /// Every field here is a string, including the date, so any formatting is left to the
            /// code that fills it.
            /// </summary>
            public string OPE_DATE;
            public string TAN_CD;
            public string TAN_RM;
            public string MENU_NM;
            public string OPE_KBN;
            public string OPE_DETAIL;
            public string CLIENT_NAME;
            public string COM_NAME;
            public string KAISYA_CD;
            public string PG_ID;
            public string TANID;
        }
    }
}
