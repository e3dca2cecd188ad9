/*
 * Builds SQL SELECT text for receivable collection reports from the conditions in
 * MDL_LU19_Main.m_Joken and the company code CompanyContext.gstrKaiCd. SubMakeSqlJ0 and
 * SubMakeSql_ZENJI first call a condition builder that rewrites a shared static StringBuilder,
 * then append that buffer after WHERE, so the call must come before the append. Each optional
 * condition ends in AND, and a company-code predicate is added after them, which closes the chain
 * whether none or all are present. Text values become literals through SqlText, except in
 * SubMakeJokenSql0, which writes @-named parameters.
 */
using System;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
	internal static partial class ReceivableReportQueries
	{

		/// <summary>
		/// Output of SubMakeJokenSql0. It is cleared and rebuilt on each call, so it reflects only
		/// the latest m_Joken.
		/// </summary>
		public static System.Text.StringBuilder m_JokenSql = new System.Text.StringBuilder();
		/// <summary>
		/// Output of SubMakeJokenSql_ZENJI, appended by SubMakeSql_ZENJI and rebuilt on each call.
		/// </summary>
		public static System.Text.StringBuilder m_JokenSqlJI = new System.Text.StringBuilder();

		// SQL 文字列リテラル用に単一引用符を重ねる
		private static string SqlText(string value)
		{
			// Doubling each quote keeps a value inside its '...' literal, e.g. ab'c becomes ab''c.
			// A null passes through and concatenates as an empty string.
			return value == null ? null : value.Replace("'", "''");
		}

		//機　能： SQL文 条件生成メイン
		//
		//引　数： PO_ErrMsg  (OUT)エラー時のメッセージ格納用
		//
		//戻り値： SQL文  文字列
		public static string SubMakeSqlJ0(ref string PO_ErrMsg)
		{

			var strSQL = new System.Text.StringBuilder() {
				Length = 0
			};
			// Every selected column comes from the customer-keyed joins, so DISTINCT folds a
			// customer's several plan rows into one row.
			strSQL.AppendLine("SELECT DISTINCT");
			strSQL.AppendLine(" IsNUll(JIG.JIGYOU_CD,'') AS JIGYOU_CD,IsNull(JIG.JIGYOU_RM,'') AS JIGYOU_RM,TK.SEQSK_CD,TK2.TOKSK_RM, ");
			strSQL.AppendLine(" TK2.EIG_TNT_CD,TN.TAN_RM,TK2.SIME_YMD1,TK2.KAISYU_CD1,TK2.TEGATA_SITE ");
			strSQL.AppendLine("FROM ");
			strSQL.AppendLine(" R13_KAISYU_YOTEI AS TK");
			strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK2 ON TK.SEQSK_CD = TK2.TOKSK_CD AND TK2.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
			strSQL.AppendLine(" TN.TAN_CD = TK2.EIG_TNT_CD AND TN.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			strSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ");
			strSQL.AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ");
			strSQL.AppendLine(" JIG.JIGYOU_CD = TK2.JIGYOU_CD AND JIG.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			strSQL.AppendLine("WHERE ");
			// Must run before the append below, because it rebuilds m_JokenSql from the current
			// m_Joken.
			SubMakeJokenSql0(ref PO_ErrMsg);
			strSQL.Append(m_JokenSql);
			// Each fragment in m_JokenSql ends with AND, so this predicate is needed even when no
			// fragment was written.
			strSQL.AppendLine(" TK.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			strSQL.AppendLine(" ORDER BY TK2.EIG_TNT_CD, JIGYOU_CD, TK.SEQSK_CD ");

			return strSQL.ToString();

		}


		public static string SubMakeSqlJI(ref string PO_ErrMsg)
		{
			var strSQL = new System.Text.StringBuilder();
			strSQL.Length = 0;
			strSQL.AppendLine("SELECT ");

			// Only Jisseki adds the grouping columns. For Zenkai or any other kind, the select
			// list starts directly with the aggregates below, and no GROUP BY or ORDER BY is added
			// later.
			switch (MDL_LU19_Main.m_Joken.Tyohyo)
			{
				case ReportKind.Zenkai:
					break;

				case ReportKind.Jisseki:
					strSQL.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ");
					strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS GRP_RM, ");
					strSQL.AppendLine(" ISNULL(BK.BUKA_CD, '') AS BUKA_CD, ");
					strSQL.AppendLine(" ISNULL(BK.BUKA_RM, '') AS BUKA_RM, ");
					strSQL.AppendLine(" TK.JIGYOU_CD AS JIGYOU_CD, ");
					strSQL.AppendLine(" ISNULL(JIG.JIGYOU_RM, '') AS JIGYOU_RM, ");
					strSQL.AppendLine(" ISNULL(YOT.KAISYU_SYU_FL, 0) AS KAISYU_SYU_FL, ");
					strSQL.AppendLine(" ISNULL(YOT.KAISYU_YMD, '') AS KAISYU_YMD1, ");
					strSQL.AppendLine(" TK.TOKSK_CD AS SEQSK_CD, ");
					strSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ");
					strSQL.AppendLine(" '' AS KAISYU_YMD2, ");
					break;

				default:
					break;
			}

			strSQL.AppendLine(" ISNULL(SUM(YOT.SEIQ_ZAN),0) AS SEIQ_ZAN, ");
			strSQL.AppendLine(" 0 AS KIN, ");
			strSQL.AppendLine(" ISNULL(GAI.KAISYU_KIN,0) AS KAISYU_GAI,");
			strSQL.AppendLine(" '' AS TOTALKIN, ");
			// Splits the billed balance by KAISYU_SYU_FL: 1, 2 and 3 each feed one column, and
			// values below 1 or above 3 feed SONOTA, so flags 0 and 4 both land there. A NULL flag
			// matches no branch and counts only in SEIQ_ZAN.
			strSQL.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN 1 THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS FURIKOMI, ");
			strSQL.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN 2 THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS GENKIN, ");
			strSQL.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN 3 THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS TEGATA, ");
			strSQL.AppendLine(" ISNULL(SUM( CASE  WHEN YOT.KAISYU_SYU_FL < 1 THEN YOT.SEIQ_ZAN WHEN YOT.KAISYU_SYU_FL > 3 THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS SONOTA, ");
			strSQL.AppendLine(" '' AS DEN_YMD, ");
			strSQL.AppendLine(" '' AS SIME1, ");
			strSQL.AppendLine(" YOT.SIME_YMD AS SIME_YMD, ");
			strSQL.AppendLine("TK.TEGATA_SITE AS TEGATA_SITE ");

			strSQL.AppendLine("FROM ");
			// The customer master drives the query and plans are left joined. A customer that
			// passes the filters but has no plan in the month still appears, and ISNULL turns its
			// sums into 0.
			strSQL.AppendLine(" M32_TOKSK AS TK ");
			strSQL.AppendLine(" LEFT JOIN R13_KAISYU_YOTEI AS YOT ON ");
			// The month range sits in the ON clause, so it limits which plans join without
			// dropping customers. The bounds compare as strings: with YoteiTuki 202404, any
			// KAISYU_YMD from 20240401 to 20240431 lies between 20240401 and 20240499.
			if (Operators.CompareString(MDL_LU19_Main.m_Joken.YoteiTuki, "", false) != 0)
			{
				strSQL.AppendLine(" YOT.KAISYU_YMD >= '" + SqlText(MDL_LU19_Main.m_Joken.YoteiTuki) + "01' AND ");
				strSQL.AppendLine(" YOT.KAISYU_YMD <= '" + SqlText(MDL_LU19_Main.m_Joken.YoteiTuki) + "99' AND");
			}
			strSQL.AppendLine(" YOT.SEQSK_CD = TK.TOKSK_CD AND YOT.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
			strSQL.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			strSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ");
			strSQL.AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ");
			strSQL.AppendLine(" JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			// Sums KAISYU_KIN per customer for plans collected after the month but closed before
			// it. Grouping by SEQSK_CD adds at most one row per customer, so the join does not
			// multiply the summed plan rows.
			strSQL.AppendLine(" LEFT JOIN (SELECT SEQSK_CD,SUM(KAISYU_KIN) AS KAISYU_KIN "); //サイト跨ぎ入金
			strSQL.AppendLine(" FROM R13_KAISYU_YOTEI");
			strSQL.AppendLine(" WHERE KAISYU_YMD > '" + SqlText(MDL_LU19_Main.m_Joken.YoteiTuki) + "99' AND ");
			strSQL.AppendLine(" SIME_YMD < '" + SqlText(MDL_LU19_Main.m_Joken.YoteiTuki) + "01' AND ");
			strSQL.AppendLine(" KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "'");
			strSQL.AppendLine(" GROUP BY SEQSK_CD) AS GAI ON GAI.SEQSK_CD = TK.TOKSK_CD ");

			strSQL.AppendLine("WHERE ");
			{
				var joken = MDL_LU19_Main.m_Joken;
				// Fragments are appended without line breaks. Each one starts with a space, so
				// they stay separated from each other and from the company predicate.
				if (Operators.CompareString(joken.JigyouCd, "", false) != 0)
				{
					strSQL.Append(" TK.JIGYOU_CD = '" + SqlText(joken.JigyouCd) + "' AND");
				}
				if (Operators.CompareString(joken.TanCd, "", false) != 0)
				{
					strSQL.Append(" TK.EIG_TNT_CD = '" + SqlText(joken.TanCd) + "' AND");
				}
				if (Operators.CompareString(joken.NyukinGrpKbn, "", false) != 0)
				{
					strSQL.Append(" TK.NYUKIN_GRP_KBN = '" + SqlText(joken.NyukinGrpKbn) + "' AND");
				}
				if (Operators.CompareString(joken.SeqskCdFr, "", false) != 0)
				{
					strSQL.Append(" TK.TOKSK_CD >= '" + SqlText(joken.SeqskCdFr) + "' AND");
				}
				if (Operators.CompareString(joken.SeqskCdTo, "", false) != 0)
				{
					strSQL.Append(" TK.TOKSK_CD <= '" + SqlText(joken.SeqskCdTo) + "' AND");
				}
			}
			strSQL.AppendLine(" TK.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			switch (MDL_LU19_Main.m_Joken.Tyohyo)
			{

				case ReportKind.Zenkai:
					break;

				case ReportKind.Jisseki:
					// One customer yields a row for each combination of collection date, closing
					// date and collection flag. GAI.KAISYU_KIN is listed because it holds one
					// value per customer.
					strSQL.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, TK.TOKSK_CD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD, TK.TEGATA_SITE ,GAI.KAISYU_KIN,YOT.KAISYU_SYU_FL,");
					strSQL.AppendLine(" BK.BUKA_CD,BK.BUKA_RM,TK.JIGYOU_CD,JIG.JIGYOU_RM");
					strSQL.AppendLine("ORDER BY TK.JIGYOU_CD,BK.BUKA_CD,TK.EIG_TNT_CD,  TK.TOKSK_CD,YOT.KAISYU_YMD ");
					break;


				default:
					break;
			}

			return strSQL.ToString();
		}


		/// <summary>
		/// Plan rows drive this query through an INNER JOIN to the customer master. Only customers
		/// with plans that pass the conditions appear, and plans without a matching M32 row for the
		/// company are dropped.
		/// </summary>
		public static string SubMakeSql_ZENJI(ref string PO_ErrMsg)
		{

			var strSQL = new System.Text.StringBuilder();
			strSQL.Length = 0;
			strSQL.AppendLine("SELECT ");

			switch (MDL_LU19_Main.m_Joken.Tyohyo)
			{
				case ReportKind.Zenkai:
					break;


				case ReportKind.Jisseki:
					strSQL.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ");
					strSQL.AppendLine(" TN.TAN_RM AS GRP_RM, ");
					strSQL.AppendLine(" BK.BUKA_CD AS BUKA_CD, ");
					strSQL.AppendLine(" BK.BUKA_RM AS BUKA_RM, ");
					strSQL.AppendLine(" JIG.JIGYOU_CD AS JIGYOU_CD, ");
					strSQL.AppendLine(" JIG.JIGYOU_RM AS JIGYOU_RM, ");
					strSQL.AppendLine(" YOT.KAISYU_SYU_FL AS KAISYU_SYU_FL, ");
					strSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ");
					strSQL.AppendLine(" YOT.SEQSK_CD, ");
					strSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ");
					strSQL.AppendLine(" '' AS KAISYU_YMD2, ");
					break;

				default:

					break;
			}

			strSQL.AppendLine(" ISNULL(SUM(YOT.SEIQ_ZAN),0) AS SEIQ_ZAN, ");
			strSQL.AppendLine(" 0 AS KIN, ");
			strSQL.AppendLine(" ISNULL(GAI.KAISYU_KIN,0) AS KAISYU_GAI,");
			strSQL.AppendLine(" '' AS TOTALKIN, ");
			strSQL.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN 1 THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS FURIKOMI, ");
			strSQL.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN 2 THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS GENKIN, ");
			strSQL.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN 3 THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS TEGATA, ");
			strSQL.AppendLine(" ISNULL(SUM( CASE  WHEN YOT.KAISYU_SYU_FL < 1 THEN YOT.SEIQ_ZAN WHEN YOT.KAISYU_SYU_FL > 3 THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS SONOTA, ");
			strSQL.AppendLine(" '' AS DEN_YMD, ");
			strSQL.AppendLine(" '' AS SIME1, ");
			strSQL.AppendLine(" YOT.SIME_YMD AS SIME_YMD, ");
			strSQL.AppendLine("TK.TEGATA_SITE AS TEGATA_SITE ");

			strSQL.AppendLine("FROM ");
			strSQL.AppendLine(" R13_KAISYU_YOTEI AS YOT ");
			strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ");
			strSQL.AppendLine(" TK.TOKSK_CD = YOT.SEQSK_CD AND TK.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
			strSQL.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			strSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ");
			strSQL.AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ");
			strSQL.AppendLine(" JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");


			strSQL.AppendLine(" LEFT JOIN (SELECT SEQSK_CD,SUM(KAISYU_KIN) AS KAISYU_KIN");
			strSQL.AppendLine(" FROM R13_KAISYU_YOTEI");
			strSQL.AppendLine(" WHERE KAISYU_YMD > '" + SqlText(MDL_LU19_Main.m_Joken.YoteiTuki) + "99' AND ");
			strSQL.AppendLine(" SIME_YMD < '" + SqlText(MDL_LU19_Main.m_Joken.YoteiTuki) + "01'  ");
			strSQL.AppendLine(" AND KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			// GAI joins on the plan's customer code and uses the same month bounds as in
			// SubMakeSqlJI.
			strSQL.AppendLine(" GROUP BY SEQSK_CD) AS GAI ON GAI.SEQSK_CD = YOT.SEQSK_CD");
			strSQL.AppendLine("WHERE ");
			// Plans closed by the end of the month before YoteiTuki (ZenYoteiMatu).
			SubMakeJokenSql_ZENJI(ref PO_ErrMsg);
			// When m_JokenSqlJI is not empty it ends with AND, and the company predicate on the
			// next line completes the WHERE clause.
			strSQL.Append(m_JokenSqlJI);
			strSQL.AppendLine(" YOT.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			switch (MDL_LU19_Main.m_Joken.Tyohyo)
			{
				case ReportKind.Zenkai:
					break;

				case ReportKind.Jisseki:
					{
						strSQL.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD, TK.TEGATA_SITE ,GAI.KAISYU_KIN,YOT.KAISYU_SYU_FL,");
						strSQL.AppendLine(" BK.BUKA_CD,BK.BUKA_RM,JIG.JIGYOU_CD,JIG.JIGYOU_RM");
						// SIME_YMD DESC lists newer closing dates first within each customer.
						strSQL.AppendLine("ORDER BY JIG.JIGYOU_CD,BK.BUKA_CD,TK.EIG_TNT_CD,  YOT.SEQSK_CD ,YOT.SIME_YMD DESC ");

						break;
					}

				default:

					break;
			}

			return strSQL.ToString();

		}


		// 回収予定の抽出条件（末尾は AND、値は @YM @JIG @BUKA @TAN @GRP @FR @TO）を m_JokenSql に作る
		public static int SubMakeJokenSql0(ref string PO_ErrMsg)
		{
			// Clearing first keeps fragments from an earlier call out of the new conditions.
			m_JokenSql.Length = 0;
			var j = MDL_LU19_Main.m_Joken;
			// The aliases TK, TK2 and BK refer to joins in SubMakeSqlJ0, so this text is valid
			// only inside that query. The @YM bounds work like the literal 01 to 99 range in
			// SubMakeSqlJI.
			if (j.YoteiTuki != "") m_JokenSql.AppendLine(" TK.KAISYU_YMD >= @YM + '01' AND TK.KAISYU_YMD <= @YM + '99' AND");
			if (j.JigyouCd != "") m_JokenSql.AppendLine(" TK2.JIGYOU_CD = @JIG AND");
			if (j.BukaCd != "") m_JokenSql.AppendLine(" BK.BUKA_CD = @BUKA AND");
			if (j.TanCd != "") m_JokenSql.AppendLine(" TK2.EIG_TNT_CD = @TAN AND");
			if (j.NyukinGrpKbn != "") m_JokenSql.AppendLine(" TK2.NYUKIN_GRP_KBN = @GRP AND");
			if (j.SeqskCdFr != "") m_JokenSql.AppendLine(" TK.SEQSK_CD >= @FR AND");
			if (j.SeqskCdTo != "") m_JokenSql.AppendLine(" TK.SEQSK_CD <= @TO AND");
			// Returns 0 whenever it returns.
			return 0;
		}

		//機　能： ＳＱＬ文　条件生成
		//
		//引　数： PO_ErrMsg  (OUT)エラー時のメッセージ格納用
		//
		//戻り値： 0=正常　-1=ｴﾗｰ

		public static int SubMakeJokenSql_ZENJI(ref string PO_ErrMsg)
		{
			// Cleared so each call starts from an empty condition list.
			m_JokenSqlJI.Length = 0;
			var strDetail_Joken = new StringBuilder();
			short rtn = -255;

			// 年月
			{
				var joken = MDL_LU19_Main.m_Joken;
				if (Operators.CompareString(joken.YoteiTuki, "", false) != 0)
				{
					// The closing-date bound is kept in a separate builder and appended after the
					// other filters, so it is the last fragment. It compares against ZenYoteiMatu
					// but is written only when YoteiTuki is set.
					strDetail_Joken.AppendLine(" YOT.SIME_YMD <= '" + SqlText(MDL_LU19_Main.m_Joken.ZenYoteiMatu) + "' AND");
				}

				if (Operators.CompareString(joken.JigyouCd, "", false) != 0)
				{
					m_JokenSqlJI.AppendLine(" JIG.JIGYOU_CD = '" + SqlText(joken.JigyouCd) + "' AND");
				}
				if (Operators.CompareString(joken.BukaCd, "", false) != 0)
				{
					m_JokenSqlJI.AppendLine(" BK.BUKA_CD = '" + SqlText(joken.BukaCd) + "' AND");
				}
				if (Operators.CompareString(joken.TanCd, "", false) != 0)
				{
					m_JokenSqlJI.AppendLine(" TK.EIG_TNT_CD = '" + SqlText(joken.TanCd) + "' AND");
				}
				if (Operators.CompareString(joken.NyukinGrpKbn, "", false) != 0)
				{
					m_JokenSqlJI.AppendLine(" TK.NYUKIN_GRP_KBN = '" + SqlText(joken.NyukinGrpKbn) + "' AND");
				}
				if (Operators.CompareString(joken.SeqskCdFr, "", false) != 0)
				{
					// Uses Append rather than AppendLine. The leading space of the following
					// fragment or predicate still separates it.
					m_JokenSqlJI.Append(" YOT.SEQSK_CD >= '" + SqlText(joken.SeqskCdFr) + "' AND");
				}
				if (Operators.CompareString(joken.SeqskCdTo, "", false) != 0)
				{
					m_JokenSqlJI.Append(" YOT.SEQSK_CD <= '" + SqlText(joken.SeqskCdTo) + "' AND");
				}
			}
			m_JokenSqlJI.Append(strDetail_Joken);

			// The -255 start value is overwritten before any return, so the result is 0.
			rtn = 0;

			return rtn;

		}

		/// <summary>
		/// Sums deposits per customer and voucher date for the selected month, splitting body
		/// amounts by DENKU_CD into four columns plus SONOTA.
		/// </summary>
		public static string SubMakeSqlNYU(ref string PO_ErrMsg)
		{

			var strSQL = new System.Text.StringBuilder();
			strSQL.Length = 0;
			strSQL.AppendLine("SELECT  ");
			strSQL.AppendLine("JIG.JIGYOU_CD,JIG.JIGYOU_RM,BK.BUKA_CD,BK.BUKA_RM,TK.EIG_TNT_CD,TN.TAN_RM, ");
			strSQL.AppendLine("NYH.SEQSK_CD,TK.TOKSK_RM,DEN_YMD, ");
			strSQL.AppendLine("ISNULL(SUM( CASE NYB.DENKU_CD WHEN '612' THEN NYB.KIN ELSE 0 END),0) AS GENKIN,  ");
			strSQL.AppendLine("ISNULL(SUM( CASE NYB.DENKU_CD WHEN '613' THEN NYB.KIN ELSE 0 END),0) AS KOGITTE,  ");
			strSQL.AppendLine("ISNULL(SUM( CASE NYB.DENKU_CD WHEN '610' THEN NYB.KIN ELSE 0 END),0) AS FURI,  ");
			strSQL.AppendLine("ISNULL(SUM( CASE NYB.DENKU_CD WHEN '614' THEN NYB.KIN ELSE 0 END),0) AS TEGATA,  ");
			// SONOTA is the total minus the four listed codes, so body rows with any other code,
			// or a NULL code, are counted there. A total of 500 with 300 under the four codes
			// gives 200.
			strSQL.AppendLine("ISNULL(ISNULL(SUM( NYB.KIN),0) ");
			strSQL.AppendLine("-ISNULL(SUM( CASE NYB.DENKU_CD WHEN '612' THEN NYB.KIN ELSE 0 END),0) ");
			strSQL.AppendLine("-ISNULL(SUM( CASE NYB.DENKU_CD WHEN '613' THEN NYB.KIN ELSE 0 END),0) ");
			strSQL.AppendLine("-ISNULL(SUM( CASE NYB.DENKU_CD WHEN '610' THEN NYB.KIN ELSE 0 END),0) ");
			strSQL.AppendLine("-ISNULL(SUM( CASE NYB.DENKU_CD WHEN '614' THEN NYB.KIN ELSE 0 END),0),0) AS SONOTA, ");
			strSQL.AppendLine("ISNULL(SUM(NYB.KIN),0) AS KIN ");
			strSQL.AppendLine("FROM D71_NYUKN_HD AS NYH ");
			// Bodies are left joined, so a header without body rows still forms a group whose sums
			// are 0.
			strSQL.AppendLine("LEFT JOIN D72_NYUKN_BD AS NYB ON ");
			strSQL.AppendLine("NYB.DATA_NO = NYH.DATA_NO AND NYB.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			strSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON ");
			strSQL.AppendLine("TK.TOKSK_CD = NYH.SEQSK_CD AND TK.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			strSQL.AppendLine("LEFT JOIN M29_TANTO AS TN ON ");
			strSQL.AppendLine("TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			strSQL.AppendLine("LEFT JOIN M28_BUKA AS BK ON ");
			strSQL.AppendLine("BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			// As an INNER JOIN, this drops customers whose office code has no M20 row for the
			// company. The other builders use a LEFT JOIN here.
			strSQL.AppendLine("INNER JOIN M20_JIGYOUSYO AS JIG ON ");
			strSQL.AppendLine("JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' ");
			strSQL.AppendLine("WHERE ");
			{
				var joken = MDL_LU19_Main.m_Joken;
				if (Operators.CompareString(joken.JigyouCd, "", false) != 0)
				{
					strSQL.AppendLine("  JIG.JIGYOU_CD = '" + SqlText(joken.JigyouCd) + "' AND ");
				}
				if (Operators.CompareString(joken.BukaCd, "", false) != 0)
				{
					strSQL.AppendLine("  TN.BUKA_CD = '" + SqlText(joken.BukaCd) + "' AND ");
				}
				if (Operators.CompareString(joken.TanCd, "", false) != 0)
				{
					strSQL.AppendLine(" TK.EIG_TNT_CD = '" + SqlText(joken.TanCd) + "' AND");
				}
				if (Operators.CompareString(joken.NyukinGrpKbn, "", false) != 0)
				{
					strSQL.AppendLine(" TK.NYUKIN_GRP_KBN = '" + SqlText(joken.NyukinGrpKbn) + "' AND");
				}
				if (Operators.CompareString(joken.SeqskCdFr, "", false) != 0)
				{
					strSQL.AppendLine(" NYH.SEQSK_CD >= '" + SqlText(joken.SeqskCdFr) + "' AND");
				}
				if (Operators.CompareString(joken.SeqskCdTo, "", false) != 0)
				{
					strSQL.AppendLine(" NYH.SEQSK_CD <= '" + SqlText(joken.SeqskCdTo) + "' AND");
				}
			}
			// Rows whose SIME_TYPE is '2', on the customer or on the header, are excluded. Under
			// SQL comparison rules, rows where it is NULL are excluded too.
			strSQL.AppendLine(" TK.SIME_TYPE <> '2' AND");
			strSQL.AppendLine(" NYH.SIME_TYPE <> '2' AND");
			strSQL.AppendLine(" NYH.KAISYA_CD = '" + SqlText(CompanyContext.gstrKaiCd) + "' AND");
			// Unlike the optional filters, the month range is always added and is the final
			// predicate, so no trailing AND remains.
			strSQL.AppendLine(" DEN_YMD >= '" + SqlText(MDL_LU19_Main.m_Joken.YoteiTuki) + "01' AND  DEN_YMD <= '" + SqlText(MDL_LU19_Main.m_Joken.YoteiTuki) + "99' ");
			// Grouping includes DEN_YMD, so each customer gets one row per voucher date.
			strSQL.AppendLine("GROUP BY JIG.JIGYOU_CD,JIG.JIGYOU_RM,BK.BUKA_CD,BK.BUKA_RM,TK.EIG_TNT_CD,TN.TAN_RM,DEN_YMD,NYH.SEQSK_CD,TK.TOKSK_RM ");
			strSQL.AppendLine("ORDER BY JIG.JIGYOU_CD,BK.BUKA_CD,TK.EIG_TNT_CD,NYH.SEQSK_CD,DEN_YMD ");

			return strSQL.ToString();

		}

	}
}
