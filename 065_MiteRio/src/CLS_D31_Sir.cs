/*
 * Declares nested types for this partial class: a totals struct keyed by ZEIRIT with a reset
 * method, two mode enums, and a private numbering struct.
 */
using FarPoint.Win.Spread.CellType;
using LornefenFyDB;
using Microsoft.VisualBasic;
using LornefenCom;
using LornefenBinding;
using GrapeCity.Win.Editors;


namespace MiteRio
{
	public partial class CLS_D31_Sir
	{


		public struct typTotalByZeirit_Sir
		{
			public decimal ZEIRIT;
			public string KAZEI_CD;
			public decimal ZEIOFF;
			public decimal ZEI;
			public decimal IKKATUZEI;
			public decimal HasuuZei;

			/// <summary>
			/// Sets every numeric field to zero and KAZEI_CD to an empty string, whereas
			/// default(typTotalByZeirit_Sir) would leave KAZEI_CD null.
			/// </summary>
			public void Initialize()
			{
				ZEIRIT = default(decimal);
				KAZEI_CD = "";
				ZEIOFF = default(decimal);
				ZEI = default(decimal);
				IKKATUZEI = default(decimal);
				HasuuZei = default(decimal);
			}
		}
		/// <summary>
		/// None has value 0, so an unassigned field of this enum reads as None.
		/// </summary>
		public enum enmAutoMakeKesaiYotei
		{
			None,
			DeleteOnly,
			ReMake
		}

		//工事指示内訳見積書作成指示タイプ
		public enum enmKouSiji
		{
			/// <summary>
			/// Skip is 0, so an unassigned enmKouSiji value is Skip rather than Del.
			/// </summary>
			Del = -1,
			Skip = 0,
			Add = 1,
			Upd = 2
		}


		//★採番種別構造体(独自)
		private struct typSaiban
		{
			public int DATA_NO;			//データ番号
			public FKDef.genmSaibanHou SAIBANHOU;       //採番方法
			public int DEN_NO;				//伝票番号
			public int MIN_NO;				//最小伝票番号
			public int MAX_NO;				//最大伝票番号
		}
	}
}
