/*
 * Fills the WF23_SIWAKE_URI work table with journal lines for sales slips, using one INSERT ...
 * SELECT statement per call so the database copies the rows without a client-side loop.
 * Insert_WF23_SIWAKE_URI_Kuro selects from the live header and body tables, filtered by the
 * MDL_F23_001 and FK01 globals. Insert_WF23_SIWAKE_URI_Aka selects one slip snapshot from the log
 * tables, keyed by slip number and maintenance timestamp. Both scope every table by
 * FK01.gstrKaiCd, splice the credit-account fragments from MakeSQL_Uri_KasiKmk and
 * MakeSQL_Uri_KasiHjo, run through FK01.gcnnMain.RunSql, and return 0 on success or -255 with a
 * message in PO_ErrMsg.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;

namespace MiteRio
{
	internal static partial class MDL_F23_001
	{
		/// <summary>
		/// Doubles each single quote so a value can sit inside a quoted SQL literal, for example
		/// O'Neil becomes O''Neil; null passes through as null.
		/// </summary>
		private static string EscapeSqlText(string value)
		{
			return value == null ? null : value.Replace("'", "''");
		}

		/// <summary>
		/// Copies every qualifying sales body line, joined to its header and masters, into
		/// WF23_SIWAKE_URI with DATA_KBN 0. The globals for output kind, extraction basis, dates,
		/// closing mode and transfer kind must be set before the call, because they decide the
		/// WHERE clause.
		/// </summary>
		private static int Insert_WF23_SIWAKE_URI_Kuro(ref string PO_ErrMsg)
		{
			// Stays -255 unless RunSql reports no error, so every failure path, including an
			// exception, returns -255.
			int Insert_WF23_SIWAKE_URI_Kuro = -255;
			PO_ErrMsg = "";
			Com01Def.Com01Err com01Err;
			try
			{
				System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder();
				stringBuilder.Length = 0;
				stringBuilder.AppendLine("INSERT INTO WF23_SIWAKE_URI (");
				stringBuilder.AppendLine(" DATA_KBN, ");
				stringBuilder.AppendLine(" DATA_NO, ");
				stringBuilder.AppendLine(" MEI_SEQ, ");
				stringBuilder.AppendLine(" LINE_NO, ");
				stringBuilder.AppendLine(" GYO_SYU_FL, ");
				stringBuilder.AppendLine(" DEN_YMD, ");
				stringBuilder.AppendLine(" DEN_NO, ");
				stringBuilder.AppendLine(" TOKSK_CD, ");
				stringBuilder.AppendLine(" TAX_PROC_FL, ");
				stringBuilder.AppendLine(" M32_TOKSK_RM, ");
				stringBuilder.AppendLine(" M32_BUGYO_TORISK, ");
				stringBuilder.AppendLine(" M28_BUGYO_BMN, ");
				stringBuilder.AppendLine(" TEKI_NM, ");
				stringBuilder.AppendLine(" KEIJO_FL, ");
				stringBuilder.AppendLine(" TENSO_FL, ");
				stringBuilder.AppendLine(" LOG_FL, ");
				stringBuilder.AppendLine(" MNT_YMD, ");
				stringBuilder.AppendLine(" DENKU_CD, ");
				stringBuilder.AppendLine(" DENKU_RM, ");
				stringBuilder.AppendLine(" ZEIDEN_FL, ");
				stringBuilder.AppendLine(" GENKAKE_FL, ");
				stringBuilder.AppendLine(" SUR_FUGO, ");
				stringBuilder.AppendLine(" TANKA_FUGO, ");
				stringBuilder.AppendLine(" KNG_FUGO, ");
				stringBuilder.AppendLine(" KAZEI_CD, ");
				stringBuilder.AppendLine(" ZEIRIT, ");
				stringBuilder.AppendLine(" BUGYO_I_ZEIKBN, ");
				stringBuilder.AppendLine(" KIN, ");
				stringBuilder.AppendLine(" ZEIOFF, ");
				stringBuilder.AppendLine(" ZEI, ");
				stringBuilder.AppendLine(" IKKATUZEI, ");
				stringBuilder.AppendLine(" KARI_KMK, ");
				stringBuilder.AppendLine(" KASI_KMK ");
				stringBuilder.AppendLine(" , KASI_HJO ");
				stringBuilder.AppendLine(") ");
				stringBuilder.AppendLine("SELECT ");
				// Rows from the live tables are written with DATA_KBN 0 and LOG_FL 0, while the
				// log-based insert takes both values from its arguments or the log row.
				stringBuilder.AppendLine(" 0 AS DATA_KBN, ");
				stringBuilder.AppendLine(" UH.DATA_NO, ");
				stringBuilder.AppendLine(" UB.MEI_SEQ, ");
				stringBuilder.AppendLine(" UB.LINE_NO, ");
				stringBuilder.AppendLine(" UB.GYO_SYU_FL, ");
				stringBuilder.AppendLine(" UH.DEN_YMD, ");
				stringBuilder.AppendLine(" UH.DEN_NO, ");
				stringBuilder.AppendLine(" UH.TOKSK_CD, ");
				stringBuilder.AppendLine(" UH.TAX_PROC_FL, ");
				stringBuilder.AppendLine(" TK.TOKSK_RM AS M32_TOKSK_RM, ");
				stringBuilder.AppendLine(" TK.BUGYO_TORISK AS M32_BUGYO_TORISK, ");
				stringBuilder.AppendLine(" BK.BUGYO_BMN AS M28_BUGYO_BMN, ");
				stringBuilder.AppendLine(" UH.TEKI_NM, ");
				stringBuilder.AppendLine(" UH.KEIJO_FL, ");
				stringBuilder.AppendLine(" UH.TENSO_FL, ");
				stringBuilder.AppendLine(" 0 AS LOG_FL, ");
				stringBuilder.AppendLine(" UH.MNT_YMD, ");
				stringBuilder.AppendLine(" UB.DENKU_CD, ");
				stringBuilder.AppendLine(" DK.DENKU_RM, ");
				stringBuilder.AppendLine(" DK.ZEIDEN_FL, ");
				stringBuilder.AppendLine(" DK.GENKAKE_FL, ");
				stringBuilder.AppendLine(" DK.SUR_FUGO, ");
				stringBuilder.AppendLine(" DK.TANKA_FUGO, ");
				stringBuilder.AppendLine(" DK.KNG_FUGO, ");
				stringBuilder.AppendLine(" UB.KAZEI_CD, ");
				stringBuilder.AppendLine(" UB.ZEIRIT, ");
				// KH is joined on the tax code alone, so a body line with no matching M01_KAZEI_HD
				// row still gets a single space here instead of NULL.
				stringBuilder.AppendLine(" ISNULL(KH.BUGYO_I_ZEIKBN, ' ') AS BUGYO_I_ZEIKBN, ");
				stringBuilder.AppendLine(" UB.KIN, ");
				stringBuilder.AppendLine(" UB.ZEIOFF, ");
				stringBuilder.AppendLine(" UB.ZEI, ");
				stringBuilder.AppendLine(" UB.IKKATUZEI, ");
				stringBuilder.AppendLine(" BSM.KARI_KMK, ");
				stringBuilder.AppendLine("/*  貸方科目 */");
				stringBuilder.AppendLine("/*  売上伝区のみ商品種別Mから取得 */");
				// For sales slip kinds 510 and 520 the credit account depends on the body's
				// HIN_SYU_CD: '061' uses the "kihon" fragment and any other code the "normal" one.
				// Every other slip kind takes KASI_KMK from C83_BUGYO.
				stringBuilder.AppendLine(" (CASE WHEN (UB.DENKU_CD = '510' OR UB.DENKU_CD = '520') THEN ");
				stringBuilder.AppendLine("   (CASE ");
				stringBuilder.AppendLine("    /*　種別＝基本料　*/ ");
				stringBuilder.AppendLine("    WHEN UB.HIN_SYU_CD = '061' THEN ");
				// The returned fragment is pasted in raw after THEN, so it has to be one complete
				// SQL expression.
				stringBuilder.AppendLine("      " + MDL_F23_001.MakeSQL_Uri_KasiKmk("kihon"));
				stringBuilder.AppendLine("    /*　種別＝その他　*/ ");
				stringBuilder.AppendLine("    ELSE");
				stringBuilder.AppendLine("      " + MDL_F23_001.MakeSQL_Uri_KasiKmk("normal"));
				stringBuilder.AppendLine("   END) ");
				stringBuilder.AppendLine(" ELSE BSM.KASI_KMK END ) AS KASI_KMK, ");
				stringBuilder.AppendLine("/*  貸方補助 */");
				stringBuilder.AppendLine("/*  売上伝区のみ商品種別Mから取得 */");
				stringBuilder.AppendLine(" (CASE WHEN (UB.DENKU_CD = '510' OR UB.DENKU_CD = '520') THEN ");
				stringBuilder.AppendLine("   (CASE ");
				stringBuilder.AppendLine("    /*　種別＝基本料　*/ ");
				stringBuilder.AppendLine("    WHEN UB.HIN_SYU_CD = '061' THEN ");
				stringBuilder.AppendLine("      " + MDL_F23_001.MakeSQL_Uri_KasiHjo("kihon"));
				stringBuilder.AppendLine("    /*　種別＝その他　*/ ");
				stringBuilder.AppendLine("    ELSE");
				stringBuilder.AppendLine("    " + MDL_F23_001.MakeSQL_Uri_KasiHjo("normal"));
				stringBuilder.AppendLine("   END) ");
				// Outside slip kinds 510 and 520, the credit sub-account is always an empty string
				// rather than a value from C83_BUGYO.
				stringBuilder.AppendLine(" ELSE ''");
				stringBuilder.AppendLine(" END ) AS KASI_HJO ");
				stringBuilder.AppendLine("FROM ");
				stringBuilder.AppendLine(" D11_URI_HD AS UH ");
				// Body lines are matched to headers by DATA_NO only; the company filter on UB sits
				// in the ON clause, so it limits which lines join without removing headers there.
				stringBuilder.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ");
				stringBuilder.AppendLine("  (UH.DATA_NO = UB.DATA_NO AND ");
				stringBuilder.AppendLine("   UB.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				stringBuilder.AppendLine("  (UB.DENKU_CD = DK.DENKU_CD AND ");
				stringBuilder.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				stringBuilder.AppendLine("  (UB.KAZEI_CD = KH.KAZEI) ");
				stringBuilder.AppendLine(" LEFT JOIN C83_BUGYO AS BSM ON ");
				stringBuilder.AppendLine("  (DK.DENKU_CD = BSM.DENKU_CD AND ");
				stringBuilder.AppendLine("   BSM.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ");
				stringBuilder.AppendLine("  (UH.TOKSK_CD = TK.TOKSK_CD AND ");
				stringBuilder.AppendLine("   TK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M28_BUKA AS BK ON ");
				stringBuilder.AppendLine("  (UH.BUKA_CD = BK.BUKA_CD AND ");
				stringBuilder.AppendLine("   BK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ");
				stringBuilder.AppendLine("  (HNS.HIN_SYU_CD = UB.HIN_SYU_CD AND ");
				stringBuilder.AppendLine("   HNS.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				// Looks up the line with GYO_SYU_FL = 0 for the same DATA_NO and MEI_SEQ. Because
				// it is a LEFT JOIN, a body line is kept even when no such line exists.
				stringBuilder.AppendLine(" LEFT JOIN D12_URI_BD AS UB_GyoSyu1 ON ");
				stringBuilder.AppendLine("  (UB_GyoSyu1.DATA_NO = UB.DATA_NO AND ");
				stringBuilder.AppendLine("   UB_GyoSyu1.MEI_SEQ = UB.MEI_SEQ AND ");
				stringBuilder.AppendLine("   UB_GyoSyu1.GYO_SYU_FL = 0 AND ");
				stringBuilder.AppendLine("   UB_GyoSyu1.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_GyoSyu1 ON ");
				stringBuilder.AppendLine("  (HNS_GyoSyu1.HIN_SYU_CD = UB_GyoSyu1.HIN_SYU_CD AND ");
				stringBuilder.AppendLine("   HNS_GyoSyu1.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine("WHERE ");
				// Testing DK.SIWAKE_FL here, and BSM.TENKI_KBN further down, drops every row where
				// those LEFT JOINs found nothing. That includes headers with no body lines, so in
				// effect DK and BSM act as inner joins.
				stringBuilder.AppendLine(" DK.SIWAKE_FL = 1 AND ");
				// Every fragment added to the WHERE clause ends in " AND ". The closing company
				// condition is the only one without it, so a new condition must follow the same
				// pattern.
				if (MDL_F23_001.g_nOutKbn == MDL_F23_001.genmOutKbn.Sumi)
				{
					stringBuilder.AppendLine(" UH.TENSO_FL = 1 AND ");
					stringBuilder.AppendLine(" UH.KEIJO_FL = 1 AND ");
				}
				else if (FK01.gunyAKAKUROTENKI_KBN == FKDef.genmAkakuroTenkiKbn.Ari)
				{
					// The outer parentheses are needed because AND binds tighter than OR. Without
					// them the second branch (TENSO_FL 2, KEIJO_FL 0) would escape all the other
					// conditions. For example, with this setting a header with TENSO_FL 2 and
					// KEIJO_FL 0 is selected, while the plain branch below would reject it.
					stringBuilder.AppendLine(" (");
					stringBuilder.AppendLine(" (");
					stringBuilder.AppendLine(" UH.TENSO_FL <> 1 AND ");
					stringBuilder.AppendLine(" UH.KEIJO_FL = 1 ");
					stringBuilder.AppendLine(" ) OR ( ");
					stringBuilder.AppendLine(" UH.TENSO_FL = 2 AND ");
					stringBuilder.AppendLine(" UH.KEIJO_FL = 0 ");
					stringBuilder.AppendLine(" )");
					stringBuilder.AppendLine(" ) AND ");
				}
				else
				{
					stringBuilder.AppendLine(" UH.TENSO_FL <> 1 AND ");
					stringBuilder.AppendLine(" UH.KEIJO_FL = 1 AND ");
				}
				// The period is filtered either on DEN_YMD, or on SIME_YMD together with the
				// closing settings. A bound that is blank after trimming adds no condition, so
				// both bounds blank means no date limit.
				if (MDL_F23_001.g_nSyutuKjn == MDL_F23_001.genmSyutuKjn.Den_YMD)
				{
					// Trim is called on the global directly, so a null value throws here and ends
					// in the catch block with -255.
					if (Operators.CompareString(MDL_F23_001.g_sDenYmdFr.Trim(), "", false) != 0)
					{
						stringBuilder.AppendLine(" UH.DEN_YMD >= '" + EscapeSqlText(MDL_F23_001.g_sDenYmdFr) + "' AND ");
					}
					if (Operators.CompareString(MDL_F23_001.g_sDenYmdTo.Trim(), "", false) != 0)
					{
						stringBuilder.AppendLine(" UH.DEN_YMD <= '" + EscapeSqlText(MDL_F23_001.g_sDenYmdTo) + "' AND ");
					}
				}
				else
				{
					// For "before", slips dated on or before g_sKessanYmd are taken whose SIME_YMD
					// is later than the Com06_DDto99 form of that date. For "after", both
					// g_sKessanYmd and g_sDenYmdFr must be non-blank, otherwise no date condition
					// is added. Any other value matches SIME_YMD alone.
					MDL_F23_001.genmKessan genmKessan = MDL_F23_001.g_nKessan;
					if (genmKessan != MDL_F23_001.genmKessan.before)
					{
						if (genmKessan == MDL_F23_001.genmKessan.after)
						{
							if (Operators.CompareString(MDL_F23_001.g_sKessanYmd.Trim(), "", false) != 0 && Operators.CompareString(MDL_F23_001.g_sDenYmdFr.Trim(), "", false) != 0)
							{
								// SIME_YMD is compared with the Com06_DDto99 form of the From
								// date, not with the raw input.
								stringBuilder.AppendLine(" UH.SIME_YMD = '" + EscapeSqlText(Com06.Com06_DDto99(MDL_F23_001.g_sDenYmdFr)) + "' AND ");
								stringBuilder.AppendLine(" UH.DEN_YMD > '" + EscapeSqlText(MDL_F23_001.g_sKessanYmd) + "' AND ");
							}
						}
						else if (Operators.CompareString(MDL_F23_001.g_sDenYmdFr.Trim(), "", false) != 0)
						{
							stringBuilder.AppendLine(" UH.SIME_YMD = '" + EscapeSqlText(Com06.Com06_DDto99(MDL_F23_001.g_sDenYmdFr)) + "' AND ");
						}
					}
					else if (Operators.CompareString(MDL_F23_001.g_sKessanYmd.Trim(), "", false) != 0)
					{
						// Applies only when g_sKessanYmd is non-blank; a blank closing date under
						// "before" leaves the period open.
						stringBuilder.AppendLine(" UH.DEN_YMD <= '" + EscapeSqlText(MDL_F23_001.g_sKessanYmd) + "' AND ");
						stringBuilder.AppendLine(" UH.SIME_YMD > '" + EscapeSqlText(Com06.Com06_DDto99(MDL_F23_001.g_sKessanYmd)) + "' AND ");
					}
				}
				// The enum is written as its integer value, unquoted, and compared with
				// C83_BUGYO.TENKI_KBN.
				stringBuilder.AppendLine(" BSM.TENKI_KBN = " + Conversions.ToString((int)MDL_F23_001.g_nUriTenkiKbn) + " AND ");
				stringBuilder.AppendLine(" UH.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				string sql = stringBuilder.ToString();
				int lngRECORDS = 0;
				// lngRECORDS receives the row count but is not read afterwards, so inserting zero
				// rows still counts as success.
				com01Err = FK01.gcnnMain.RunSql(sql, ref lngRECORDS);
				// A primary-key clash and a lock each get their own message. Any other non-zero
				// code gets the generic insert-failed message, and only code 0 sets the result to
				// success.
				if (com01Err == Com01Def.Com01Err.PrKeyErr)
				{
					PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。\r\n(奉行仕訳ワーク(売上))";
				}
				else if (com01Err == Com01Def.Com01Err.LockErr)
				{
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。\r\n(奉行仕訳ワーク(売上))";
				}
				else if (com01Err != 0)
				{
					PO_ErrMsg = "奉行仕訳ワーク(売上)の追加に失敗しました。";
				}
				else
				{
					Insert_WF23_SIWAKE_URI_Kuro = 0;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				// Frame 0 of a new stack trace is the method running this catch, so the message
				// ends with this class and method name after the exception text.
				System.Diagnostics.StackFrame frame = new System.Diagnostics.StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			return Insert_WF23_SIWAKE_URI_Kuro;
		}

		/// <summary>
		/// Inserts the journal lines of one logged slip snapshot, selected by PI_DataNo and
		/// PI_MntYmd, tagging each row with PI_DataKbn. It returns 0 on success or -255 with
		/// PO_ErrMsg set, exactly as the live-table insert does.
		/// </summary>
		private static int Insert_WF23_SIWAKE_URI_Aka(int PI_DataNo, string PI_MntYmd, MDL_F23_001.enmDataKbn PI_DataKbn, ref string PO_ErrMsg, string PI_MntYmd_Del = "")
		{
			int Insert_WF23_SIWAKE_URI_Aka = -255;
			PO_ErrMsg = "";
			Com01Def.Com01Err com01Err;
			try
			{
				System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder();
				stringBuilder.Length = 0;
				stringBuilder.AppendLine("INSERT INTO WF23_SIWAKE_URI (");
				stringBuilder.AppendLine(" DATA_KBN, ");
				stringBuilder.AppendLine(" DATA_NO, ");
				stringBuilder.AppendLine(" MEI_SEQ, ");
				stringBuilder.AppendLine(" LINE_NO, ");
				stringBuilder.AppendLine(" GYO_SYU_FL, ");
				stringBuilder.AppendLine(" DEN_YMD, ");
				stringBuilder.AppendLine(" DEN_NO, ");
				stringBuilder.AppendLine(" TOKSK_CD, ");
				stringBuilder.AppendLine(" TAX_PROC_FL, ");
				stringBuilder.AppendLine(" M32_TOKSK_RM, ");
				stringBuilder.AppendLine(" M32_BUGYO_TORISK, ");
				stringBuilder.AppendLine(" M28_BUGYO_BMN, ");
				stringBuilder.AppendLine(" TEKI_NM, ");
				stringBuilder.AppendLine(" KEIJO_FL, ");
				stringBuilder.AppendLine(" TENSO_FL, ");
				stringBuilder.AppendLine(" LOG_FL, ");
				stringBuilder.AppendLine(" MNT_YMD, ");
				stringBuilder.AppendLine(" DENKU_CD, ");
				stringBuilder.AppendLine(" DENKU_RM, ");
				stringBuilder.AppendLine(" ZEIDEN_FL, ");
				stringBuilder.AppendLine(" GENKAKE_FL, ");
				stringBuilder.AppendLine(" SUR_FUGO, ");
				stringBuilder.AppendLine(" TANKA_FUGO, ");
				stringBuilder.AppendLine(" KNG_FUGO, ");
				stringBuilder.AppendLine(" KAZEI_CD, ");
				stringBuilder.AppendLine(" ZEIRIT, ");
				stringBuilder.AppendLine(" BUGYO_I_ZEIKBN, ");
				stringBuilder.AppendLine(" KIN, ");
				stringBuilder.AppendLine(" ZEIOFF, ");
				stringBuilder.AppendLine(" ZEI, ");
				stringBuilder.AppendLine(" IKKATUZEI, ");
				stringBuilder.AppendLine(" KARI_KMK, ");
				stringBuilder.AppendLine(" KASI_KMK ");
				stringBuilder.AppendLine(" , KASI_HJO ");
				stringBuilder.AppendLine(") ");
				stringBuilder.AppendLine("SELECT ");
				// The enum's integer value is written directly as DATA_KBN for every inserted row.
				stringBuilder.AppendLine(" " + Conversions.ToString((int)PI_DataKbn) + " AS DATA_KBN, ");
				stringBuilder.AppendLine(" UHL.DATA_NO, ");
				stringBuilder.AppendLine(" UBL.MEI_SEQ, ");
				stringBuilder.AppendLine(" UBL.LINE_NO, ");
				stringBuilder.AppendLine(" UBL.GYO_SYU_FL, ");
				stringBuilder.AppendLine(" UHL.DEN_YMD, ");
				stringBuilder.AppendLine(" UHL.DEN_NO, ");
				stringBuilder.AppendLine(" UHL.TOKSK_CD, ");
				stringBuilder.AppendLine(" UHL.TAX_PROC_FL, ");
				stringBuilder.AppendLine(" TK.TOKSK_RM AS M32_TOKSK_RM, ");
				stringBuilder.AppendLine(" TK.BUGYO_TORISK AS M32_BUGYO_TORISK, ");
				stringBuilder.AppendLine(" BK.BUGYO_BMN AS M28_BUGYO_BMN, ");
				stringBuilder.AppendLine(" UHL.TEKI_NM, ");
				stringBuilder.AppendLine(" UHL.KEIJO_FL, ");
				// For Rireki_Del rows, TENSO_FL is forced to 2, LOG_FL to 4 and MNT_YMD to
				// PI_MntYmd_Del in place of the log row's own values. Every other kind copies
				// those three columns from the log header.
				if (PI_DataKbn != MDL_F23_001.enmDataKbn.Rireki_Del)
				{
					stringBuilder.AppendLine(" UHL.TENSO_FL, ");
					stringBuilder.AppendLine(" UHL.LOG_FL, ");
					stringBuilder.AppendLine(" UHL.MNT_YMD, ");
				}
				else
				{
					stringBuilder.AppendLine(" 2 AS TENSO_FL, ");
					stringBuilder.AppendLine(" 4 AS LOG_FL, ");
					stringBuilder.AppendLine(" '" + EscapeSqlText(PI_MntYmd_Del) + "' AS MNT_YMD, ");
				}
				stringBuilder.AppendLine(" UBL.DENKU_CD, ");
				stringBuilder.AppendLine(" DK.DENKU_RM, ");
				stringBuilder.AppendLine(" DK.ZEIDEN_FL, ");
				stringBuilder.AppendLine(" DK.GENKAKE_FL, ");
				stringBuilder.AppendLine(" DK.SUR_FUGO, ");
				stringBuilder.AppendLine(" DK.TANKA_FUGO, ");
				stringBuilder.AppendLine(" DK.KNG_FUGO, ");
				stringBuilder.AppendLine(" UBL.KAZEI_CD, ");
				stringBuilder.AppendLine(" UBL.ZEIRIT, ");
				stringBuilder.AppendLine(" ISNULL(KH.BUGYO_I_ZEIKBN, ' ') AS BUGYO_I_ZEIKBN, ");
				stringBuilder.AppendLine(" UBL.KIN, ");
				stringBuilder.AppendLine(" UBL.ZEIOFF, ");
				stringBuilder.AppendLine(" UBL.ZEI, ");
				stringBuilder.AppendLine(" UBL.IKKATUZEI, ");
				stringBuilder.AppendLine(" BSM.KARI_KMK, ");
				stringBuilder.AppendLine("/*  貸方科目 */");
				stringBuilder.AppendLine("/*  売上伝区のみ商品種別Mから取得 */");
				stringBuilder.AppendLine(" (CASE WHEN (UBL.DENKU_CD = '510' OR UBL.DENKU_CD = '520') THEN ");
				stringBuilder.AppendLine("   (CASE ");
				stringBuilder.AppendLine("    /*　種別＝基本料　*/ ");
				stringBuilder.AppendLine("    WHEN UBL.HIN_SYU_CD = '061' THEN ");
				stringBuilder.AppendLine("      " + MDL_F23_001.MakeSQL_Uri_KasiKmk("kihon"));
				stringBuilder.AppendLine("    /*　種別＝その他　*/ ");
				stringBuilder.AppendLine("    ELSE");
				stringBuilder.AppendLine("      " + MDL_F23_001.MakeSQL_Uri_KasiKmk("normal"));
				stringBuilder.AppendLine("   END) ");
				stringBuilder.AppendLine(" ELSE BSM.KASI_KMK END ) AS KASI_KMK, ");
				stringBuilder.AppendLine("/*  貸方補助 */");
				stringBuilder.AppendLine("/*  売上伝区のみ商品種別Mから取得 */");
				stringBuilder.AppendLine(" (CASE WHEN (UBL.DENKU_CD = '510' OR UBL.DENKU_CD = '520') THEN ");
				stringBuilder.AppendLine("   (CASE ");
				stringBuilder.AppendLine("    /*　種別＝基本料　*/ ");
				stringBuilder.AppendLine("    WHEN UBL.HIN_SYU_CD = '061' THEN ");
				stringBuilder.AppendLine("      " + MDL_F23_001.MakeSQL_Uri_KasiHjo("kihon"));
				stringBuilder.AppendLine("    /*　種別＝その他　*/ ");
				stringBuilder.AppendLine("    ELSE");
				stringBuilder.AppendLine("      " + MDL_F23_001.MakeSQL_Uri_KasiHjo("normal"));
				stringBuilder.AppendLine("   END) ");
				stringBuilder.AppendLine(" ELSE ''");
				stringBuilder.AppendLine(" END ) AS KASI_HJO ");
				stringBuilder.AppendLine("FROM ");
				stringBuilder.AppendLine(" DR11_URI_HD_LOG AS UHL ");
				// Header and body logs are paired on MNT_YMD as well as DATA_NO, so only body
				// lines saved with the same header snapshot join.
				stringBuilder.AppendLine(" LEFT JOIN DR12_URI_BD_LOG AS UBL ON ");
				stringBuilder.AppendLine("  (UHL.DATA_NO = UBL.DATA_NO AND ");
				stringBuilder.AppendLine("   UHL.MNT_YMD = UBL.MNT_YMD AND ");
				stringBuilder.AppendLine("   UBL.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				stringBuilder.AppendLine("  (UBL.DENKU_CD = DK.DENKU_CD AND ");
				stringBuilder.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				stringBuilder.AppendLine("  (UBL.KAZEI_CD = KH.KAZEI) ");
				stringBuilder.AppendLine(" LEFT JOIN C83_BUGYO AS BSM ON ");
				stringBuilder.AppendLine("  (DK.DENKU_CD = BSM.DENKU_CD AND ");
				stringBuilder.AppendLine("   BSM.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ");
				stringBuilder.AppendLine("  (UHL.TOKSK_CD = TK.TOKSK_CD AND ");
				stringBuilder.AppendLine("   TK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M28_BUKA AS BK ON ");
				stringBuilder.AppendLine("  (UHL.BUKA_CD = BK.BUKA_CD AND ");
				stringBuilder.AppendLine("   BK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ");
				stringBuilder.AppendLine("  (HNS.HIN_SYU_CD = UBL.HIN_SYU_CD AND ");
				stringBuilder.AppendLine("   HNS.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				// This join reads the live D12_URI_BD table, not the body log, matching on the log
				// line's DATA_NO and MEI_SEQ.
				stringBuilder.AppendLine(" LEFT JOIN D12_URI_BD AS UBL_GyoSyu1 ON ");
				stringBuilder.AppendLine("  (UBL_GyoSyu1.DATA_NO = UBL.DATA_NO AND ");
				stringBuilder.AppendLine("   UBL_GyoSyu1.MEI_SEQ = UBL.MEI_SEQ AND ");
				stringBuilder.AppendLine("   UBL_GyoSyu1.GYO_SYU_FL = 0 AND ");
				stringBuilder.AppendLine("   UBL_GyoSyu1.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_GyoSyu1 ON ");
				stringBuilder.AppendLine("  (HNS_GyoSyu1.HIN_SYU_CD = UBL_GyoSyu1.HIN_SYU_CD AND ");
				stringBuilder.AppendLine("   HNS_GyoSyu1.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "') ");
				stringBuilder.AppendLine("WHERE ");
				stringBuilder.AppendLine(" DK.SIWAKE_FL = 1 AND ");
				// PI_DataNo is an int and is inserted unquoted. Only the timestamp string needs
				// escaping.
				stringBuilder.AppendLine(" UHL.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ");
				stringBuilder.AppendLine(" UHL.MNT_YMD = '" + EscapeSqlText(PI_MntYmd) + "' AND ");
				stringBuilder.AppendLine(" BSM.TENKI_KBN = " + Conversions.ToString((int)MDL_F23_001.g_nUriTenkiKbn) + " AND ");
				stringBuilder.AppendLine(" UHL.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				string sql = stringBuilder.ToString();
				int lngRECORDS = 0;
				// Uses the same shared connection and the same result mapping as the live-table
				// insert, and the row count here is ignored as well.
				com01Err = FK01.gcnnMain.RunSql(sql, ref lngRECORDS);
				if (com01Err == Com01Def.Com01Err.PrKeyErr)
				{
					PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。\r\n(奉行仕訳ワーク(売上))";
				}
				else if (com01Err == Com01Def.Com01Err.LockErr)
				{
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。\r\n(奉行仕訳ワーク(売上))";
				}
				else if (com01Err != 0)
				{
					PO_ErrMsg = "奉行仕訳ワーク(売上)の追加に失敗しました。";
				}
				else
				{
					Insert_WF23_SIWAKE_URI_Aka = 0;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				System.Diagnostics.StackFrame frame = new System.Diagnostics.StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			// Returns -255 when RunSql reports any error or an exception is caught, and 0 only
			// after a clean run.
			return Insert_WF23_SIWAKE_URI_Aka;
		}
	}
}
