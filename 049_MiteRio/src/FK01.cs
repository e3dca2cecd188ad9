/*
 * Declares plain value structs nested in FK01 that group related data: Win32-style point,
 * rectangle and window-placement records, a tax-setting record, display-format strings for numeric
 * editors, and an operation-log record. They hold only fields, so callers fill and read them
 * directly, and as value types they are copied on assignment.
 */
using GrapeCity.Win.Editors;
using System;
using System.Data.SqlClient;
using System.Windows.Forms;
using FarPoint.Win;

namespace MiteRio
{
	public sealed partial class FK01
	{
		/// <summary>
		/// Field order x then y matches the Win32 POINT layout, which lets WINDOWPLACEMENT nest it.
		/// </summary>
		public struct POINTAPI
		{
			public int x;
			public int y;
		}
		
		/// <summary>
		/// Edges are absolute coordinates, so width is Right minus Left; Left 100 and Right 400
		/// give 300.
		/// </summary>
		public struct RECT
		{
			public int Left;
			public int Top;
			public int Right;
			public int Bottom;
		}
		
		/// <summary>
		/// Fields follow the Win32 WINDOWPLACEMENT order, and the Win32 calls expect Length to hold
		/// the structure's byte size.
		/// </summary>
		public struct WINDOWPLACEMENT
		{
			public int Length;
			public int flags;
			public int showCmd;
			public POINTAPI ptMinPosition;
			public POINTAPI ptMaxPosition;
			public RECT rcNormalPosition;
		}
		
		/// <summary>
		/// Rates are Decimal, which avoids binary rounding in tax arithmetic; KAZEI is a code
		/// string while ZEIBUN is numeric.
		/// </summary>
		public struct gtypKazei
		{
            public string KAZEI                  ;   //課税（'0:課税 1:非課税　2:不課税）
            public int ZEIBUN                   ;   //1:外税、2:内税、3:非     
            public string ZEIMEI                ;   //名称
            public string ZEIRYK                ;   //名称略
            public string ZEIKRYK               ;   //名称略
            public int HUKBN;
			public int SIKBN                    ;   //仕入区分
            public string SEKOU                 ;   //施工
            public Decimal ZEIRIT               ;   //本体消費税率
			public Decimal TIHOURT              ;   //地方消費税率
        }
        //コントロールに表示属性を設定
        public struct gtypNumEditorFormatDigit
        {
            /// <summary>
            /// Each field holds a format string for one kind of value, so digits can be set per
            /// kind.
            /// </summary>
            public string Tanka;        //単価
            public string IriSur;       //入数
            public string CaseSur;      //ケース数
            public string Sur;          //数量
            public string Jur;          //重量
            public string Nagasa;       //長さ
            public string Kin;          //金額
        }
        // ログ用
        public struct gtypOpelog
        {
            /// <summary>
            /// Every field is a string, the date included, so values are kept as text.
            /// </summary>
            public string OPE_DATE;     //作業年月日
            public string TAN_CD;       //ログインNO
            public string TAN_RM;       //担当名略称
            public string MENU_NM;      //メニュー名
            public string OPE_KBN;      //作業区分
            public string OPE_DETAIL;   //操作内容
            public string CLIENT_NAME;  //クライアント名
            public string COM_NAME;     //接続のコンピュータ名
            public string KAISYA_CD  ;  //会社ｺｰﾄﾞ   
            public string PG_ID;        //プログラムＩＤ
            public string TANID;        // 単数行セルのロケック時の職員ID
        }

    }
}
