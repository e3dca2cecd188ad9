/*
 * Holds the output conditions as static fields that other code sets and reads, and builds two SQL
 * expressions for the sales credit account and its sub-account. Both builders pick the table alias
 * by the same test, so a query that uses both takes the account and the sub-account from the same
 * row.
 */
namespace MiteRio
{
	/// <summary>
	/// 奉行仕訳作成（F23）の出力条件と、売上の貸方科目・補助を商品種別マスタから取る式
	/// </summary>
	internal static partial class MDL_F23_001
	{
		/// <summary>仕訳ワークのデータ区分（現在の伝票は 0）</summary>
		internal enum enmDataKbn
		{
			/// <summary>削除された伝票の履歴</summary>
			Rireki_Del = 1
		}

		/// <summary>出力区分</summary>
		internal enum genmOutKbn
		{
			/// <summary>未転記分</summary>
			Mi = 0,
			/// <summary>転記済分</summary>
			Sumi = 1
		}

		/// <summary>抽出基準</summary>
		internal enum genmSyutuKjn
		{
			/// <summary>伝票日付</summary>
			Den_YMD = 0,
			/// <summary>締日</summary>
			Sime_YMD = 1
		}

		/// <summary>決算日での区切り</summary>
		internal enum genmKessan
		{
			Nasi = 0,
			/// <summary>決算日以前</summary>
			before = 1,
			/// <summary>決算日より後</summary>
			after = 2
		}

		/// <summary>
		/// Static enum fields start at 0, so until they are set they read as Mi, Den_YMD and Nasi.
		/// </summary>
		internal static genmOutKbn g_nOutKbn;
		internal static genmSyutuKjn g_nSyutuKjn;
		internal static genmKessan g_nKessan;
		/// <summary>売上の転記区分（C83_BUGYO.TENKI_KBN）</summary>
		internal static int g_nUriTenkiKbn;
		internal static string g_sDenYmdFr = "";
		internal static string g_sDenYmdTo = "";
		internal static string g_sKessanYmd = "";

		/// <summary>
		/// 売上伝区の貸方科目：基本料（kihon）は同じ明細の商品行（HNS_GyoSyu1）の、その他（normal）は行自身（HNS）の商品種別の奉行貸方科目。
		/// 商品種別がなければ伝区の貸方科目（BSM）。
		/// </summary>
		internal static string MakeSQL_Uri_KasiKmk(string PI_Kbn)
		{
			// "kihon" gives ISNULL(HNS_GyoSyu1.BUGYO_KASI_KMK, BSM.KASI_KMK); any other value,
			// null included, gives HNS. The calling query must define the chosen alias and BSM.
			return "ISNULL(" + (PI_Kbn == "kihon" ? "HNS_GyoSyu1" : "HNS") + ".BUGYO_KASI_KMK, BSM.KASI_KMK)";
		}

		/// <summary>売上伝区の貸方補助：MakeSQL_Uri_KasiKmk と同じ商品種別の奉行貸方補助。</summary>
		internal static string MakeSQL_Uri_KasiHjo(string PI_Kbn)
		{
			// Unlike the account, a missing sub-account falls back to an empty string rather than
			// to a BSM column.
			return "ISNULL(" + (PI_Kbn == "kihon" ? "HNS_GyoSyu1" : "HNS") + ".BUGYO_KASI_HJO, '')";
		}
	}
}
