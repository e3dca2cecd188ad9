/*
 * Builds, as one SQL string, the list of customers in the current company that have no payment
 * header dated in the chosen month, each with its office, department and sales rep. The outer
 * query reads the customer master with left joins to payment headers and bodies, rep and
 * department, an inner join to the office, and filter values from MDL_LU19_Main.m_Joken and
 * CompanyContext. A NOT IN subquery with the same optional filters collects the customer codes
 * that do have payments in that month. EscapeSqlLiteral doubles quotes in filter values, and the
 * structs and enums below carry report conditions, working rows and column positions.
 */
using System;
using System.Text;
using System.Windows.Forms;
using System.Data.Common;
using System.Data.SqlClient;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;
using MiteRio;
namespace MiteRio;

static partial class ReceivableReportQueries
{
    /// <summary>
    /// 入金のない取引先の抽出SQL作成
    /// </summary>
    public static string SubMakeSqlNYUNASHI(ref string PO_ErrMsg)
    {
        StringBuilder strSQLBldr = new StringBuilder();

        strSQLBldr.Length = 0;
        // DISTINCT is needed because the left joins to payment headers and bodies give one row per
        // matching body row; none of their columns is selected, so repeats of the same customer
        // collapse to one row.
        strSQLBldr.AppendLine("SELECT DISTINCT ");
        strSQLBldr.AppendLine("JIG.JIGYOU_CD,JIG.JIGYOU_RM,BK.BUKA_CD,BK.BUKA_RM,TK.EIG_TNT_CD,TN.TAN_RM, ");
        strSQLBldr.AppendLine("TK.TOKSK_CD,TK.TOKSK_RM ");
        strSQLBldr.AppendLine("FROM M32_TOKSK AS TK ");
        // 入金ヘッダ
        strSQLBldr.AppendLine("LEFT JOIN D71_NYUKN_HD AS NYH ON ");
        // Customers match payment headers on NYH.SEQSK_CD; the company test in this join checks
        // TK, not NYH.
        strSQLBldr.AppendLine("TK.TOKSK_CD = NYH.SEQSK_CD AND TK.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // 入金明細
        strSQLBldr.AppendLine("LEFT JOIN D72_NYUKN_BD AS NYB ON ");
        // Bodies join to their header by DATA_NO; a header with no body row still keeps the
        // customer row.
        strSQLBldr.AppendLine("NYB.DATA_NO = NYH.DATA_NO AND NYB.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // 担当者
        strSQLBldr.AppendLine("LEFT JOIN M29_TANTO AS TN ON ");
        strSQLBldr.AppendLine("TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // 部課
        strSQLBldr.AppendLine("LEFT JOIN M28_BUKA AS BK ON ");
        strSQLBldr.AppendLine("BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // 事業所
        strSQLBldr.AppendLine("INNER JOIN M20_JIGYOUSYO AS JIG ON ");
        // Inner join: a customer whose office code has no office row for the company drops out of
        // the list, while a missing rep or department only leaves its names NULL.
        strSQLBldr.AppendLine("JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");


        // NYH.SIME_TYPE is compared in WHERE even though NYH is left-joined. A customer with no
        // header row has NULL there, and that NULL is accepted explicitly so the customer is kept.
        strSQLBldr.AppendLine("WHERE ");
        // 会社
        strSQLBldr.AppendLine(" TK.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' AND ");
        // 入金締タイプ
        strSQLBldr.AppendLine(" (NYH.SIME_TYPE IS NULL OR NYH.SIME_TYPE <> '2') AND");
        // 事業所コード
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.JigyouCd, "", false) != 0)
        {
            // Each optional condition ends in AND and relies on a fixed condition being appended
            // after it; keep optional filters ahead of the fixed TK.SIME_TYPE line or the WHERE
            // clause ends in a dangling AND.
            strSQLBldr.AppendLine("  JIG.JIGYOU_CD = '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.JigyouCd) + "' AND ");
        }
        // 部課コード
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.BukaCd, "", false) != 0)
        {
            // Operators.CompareString treats null like an empty string, so a null code skips its
            // filter just as an empty one does.
            strSQLBldr.AppendLine("  TN.BUKA_CD = '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.BukaCd) + "' AND ");
        }
        // 担当者コード
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.TanCd, "", false) != 0)
        {
            strSQLBldr.AppendLine(" TK.EIG_TNT_CD = '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.TanCd) + "' AND");
        }
        // 入金先ｸﾞﾙｰﾌﾟ区分
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.NyukinGrpKbn, "", false) != 0)
        {
            strSQLBldr.AppendLine(" TK.NYUKIN_GRP_KBN = '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.NyukinGrpKbn) + "' AND");
        }
        // 取引先FROM
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.SeqskCdFr, "", false) != 0)
        {
            // The range runs on TK.SEQSK_CD here, and the subquery below ranges on TK.SEQSK_CD too.
            // Both are string comparisons, so the order is that of the codes' characters.
            strSQLBldr.AppendLine(" TK.SEQSK_CD >= '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.SeqskCdFr) + "' AND");
        }
        // 取引先TO
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.SeqskCdTo, "", false) != 0)
        {
            strSQLBldr.AppendLine(" TK.SEQSK_CD <= '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.SeqskCdTo) + "' AND");
        }
        // ﾏｽﾀ締ﾀｲﾌﾟ
        strSQLBldr.AppendLine(" TK.SIME_TYPE <> '2' AND");

        // 入金が存在しない取引先
        strSQLBldr.AppendLine("TK.TOKSK_CD NOT IN (SELECT  DISTINCT ");
        // Inside the parentheses TK, TN, JIG, NYH and NYB name the subquery's own joins, not the
        // outer row, so the subquery is not correlated and yields one plain set of customer codes.
        strSQLBldr.AppendLine("NYH.SEQSK_CD ");
        strSQLBldr.AppendLine("FROM D71_NYUKN_HD AS NYH  ");
        // 入金明細
        strSQLBldr.AppendLine("LEFT JOIN D72_NYUKN_BD AS NYB ON ");
        strSQLBldr.AppendLine("NYB.DATA_NO = NYH.DATA_NO AND NYB.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // マスタ取引先
        strSQLBldr.AppendLine("INNER JOIN M32_TOKSK AS TK ON  ");
        strSQLBldr.AppendLine("TK.TOKSK_CD = NYH.SEQSK_CD AND TK.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // マスタ担当者
        strSQLBldr.AppendLine("LEFT JOIN M29_TANTO AS TN ON ");
        strSQLBldr.AppendLine("TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // マスタ部課
        strSQLBldr.AppendLine("LEFT JOIN M28_BUKA AS BK ON ");
        strSQLBldr.AppendLine("BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // マスタ事業所
        strSQLBldr.AppendLine("INNER JOIN M20_JIGYOUSYO AS JIG ON ");
        strSQLBldr.AppendLine("JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD = '" + CompanyContext.gstrKaiCd + "' ");
        // The optional filters below repeat the outer ones, so the excluded codes come from the
        // same office, department, rep, group and code range as the listed customers.
        strSQLBldr.AppendLine("WHERE ");

        // 事業所コード
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.JigyouCd, "", false) != 0)
        {
            strSQLBldr.AppendLine("  JIG.JIGYOU_CD = '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.JigyouCd) + "' AND ");
        }
        // 部課コード
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.BukaCd, "", false) != 0)
        {
            strSQLBldr.AppendLine("  TN.BUKA_CD = '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.BukaCd) + "' AND ");
        }
        // 担当者コード
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.TanCd, "", false) != 0)
        {
            strSQLBldr.AppendLine(" TK.EIG_TNT_CD = '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.TanCd) + "' AND");
        }
        // 入金先ｸﾞﾙｰﾌﾟ区分
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.NyukinGrpKbn, "", false) != 0)
        {
            strSQLBldr.AppendLine(" TK.NYUKIN_GRP_KBN = '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.NyukinGrpKbn) + "' AND");
        }
        // 取引先FROM
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.SeqskCdFr, "", false) != 0)
        {
            strSQLBldr.AppendLine(" TK.SEQSK_CD >= '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.SeqskCdFr) + "' AND");
        }
        // 取引先TO
        if (Operators.CompareString(MDL_LU19_Main.m_Joken.SeqskCdTo, "", false) != 0)
        {
            strSQLBldr.AppendLine(" TK.SEQSK_CD <= '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.SeqskCdTo) + "' AND");
        }
        // ﾏｽﾀ締ﾀｲﾌﾟ
        strSQLBldr.AppendLine(" TK.SIME_TYPE <> '2' AND");
        // 取引締タイプ
        strSQLBldr.AppendLine(" NYH.SIME_TYPE <> '2' AND");
        // 会社
        strSQLBldr.AppendLine(" NYH.KAISYA_CD ='" + CompanyContext.gstrKaiCd + "' AND");
        // 伝票日付(予定月)
        strSQLBldr.AppendLine(" DEN_YMD >= '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.YoteiTuki) + "01' AND " + " DEN_YMD <= '" + EscapeSqlLiteral(MDL_LU19_Main.m_Joken.YoteiTuki) + "99' ");
        // The month range just above pads YoteiTuki with 01 and 99: a value YYYYMM gives DEN_YMD
        // from 'YYYYMM01' to 'YYYYMM99', and as a string comparison every two-digit day of that
        // month falls inside. That range is the only condition without a trailing AND, so it must
        // stay last. Grouping changes only how often a SEQSK_CD comes back, not which codes NOT IN
        // sees.
        strSQLBldr.AppendLine("GROUP BY JIG.JIGYOU_CD,JIG.JIGYOU_RM,BK.BUKA_CD,BK.BUKA_RM,TK.EIG_TNT_CD,TN.TAN_RM,DEN_YMD,NYH.SEQSK_CD,TK.TOKSK_RM  ");
        // Closes the NOT IN subquery; the outer ORDER BY follows it.
        strSQLBldr.AppendLine(") ");
        // order by
        strSQLBldr.AppendLine("ORDER BY JIG.JIGYOU_CD,BK.BUKA_CD,TK.EIG_TNT_CD ");
        // Only the text is returned; running it is left to the caller.
        return strSQLBldr.ToString();

    }

    /// <summary>
    /// SQL文字列リテラル用のエスケープ
    /// </summary>
    private static string EscapeSqlLiteral(string value)
    {
        // Doubles each single quote so the value stays inside its quoted literal, e.g. A'B becomes
        // A''B. Null passes through, and concatenating null adds nothing, so a null YoteiTuki
        // gives the bounds '01' and '99'.
        return value == null ? null : value.Replace("'", "''");
    }

    /// <summary>
    /// Holds the selection conditions for the receivable reports; Initialize resets every field
    /// except YoteiTuki, ZenYoteiGessyo and ZenYoteiMatu, which keep whatever they held.
    /// </summary>
    public struct Joken
    {
        /// <summary>
        /// 予定表　年月
        /// </summary>
        public string YoteiYmd;
        /// <summary>
        /// 前予定月初
        /// </summary>
        public string ZenYoteiGessyo;
        /// <summary>
        /// 前予定月末
        /// </summary>
        public string ZenYoteiMatu;
        /// <summary>
        /// 帳票種類
        /// </summary>
        public ReportKind Tyohyo;
        /// <summary>
        /// 担当者コード
        /// </summary>
        public string TanCd;
        /// <summary>
        /// 事業所コード
        /// </summary>
        public string JigyouCd;
        /// <summary>
        /// 部課コード
        /// </summary>
        public string BukaCd;
        /// <summary>
        /// 入金先グループ区分
        /// </summary>
        public string NyukinGrpKbn;
        /// <summary>
        /// 入力月
        /// </summary>
        public string Nyu;
        /// <summary>
        /// 予定月
        /// </summary>
        public string YoteiTuki;
        /// <summary>
        /// 除外有0
        /// </summary>
        public bool Jogai_YouKaisyu0;
        /// <summary>
        /// 除外0
        /// </summary>
        public bool Jogai_Kaisyu0;
        /// <summary>
        /// 除外(全)
        /// </summary>
        public bool Jogai_All0;
        /// <summary>
        /// 取引先コードFROM
        /// </summary>
        public string SeqskCdFr;
        /// <summary>
        /// 取引先コードTo
        /// </summary>
        public string SeqskCdTo;
        /// <summary>
        /// 速報PreviewOn
        /// </summary>
        public bool SokudenPreviewOn;
        /// <summary>
        /// ﾊﾟﾗﾒｰﾀｰ初期化
        /// </summary>
        public void Initialize()
        {
            this.YoteiYmd = "";
            // Defaults to the first report kind, Yotei.
            this.Tyohyo = ReceivableReportQueries.ReportKind.Yotei;
            this.TanCd = "";
            // The office default depends on the company setting: the login office when it is
            // LoginJigyou, otherwise empty, and an empty code is the value the SQL builder above
            // skips as no office filter.
            if (CompanyContext.gunyKNSK_INIT_JIGYOU == FKDef.genmKnskInitJigyou.LoginJigyou)
            {
                this.JigyouCd = CompanyContext.gstrInpJigyou;
            }
            else
            {
                this.JigyouCd = "";
            }
            this.BukaCd = "";
            this.NyukinGrpKbn = "";
            this.Nyu = "";

            this.Jogai_YouKaisyu0 = false;
            this.Jogai_Kaisyu0 = false;
            this.Jogai_All0 = false;
            this.SeqskCdFr = "";
            this.SeqskCdTo = "";
            // The only flag that starts true; the three exclusion flags start false.
            this.SokudenPreviewOn = true;
        }
    }

    /// <summary>
    /// 処理用構造体
    /// </summary>
    public struct typResult
    {
        /// <summary>
        /// システム締日チェック引数
        /// </summary>
        public CompanyContext.gtypSimeYmdChkArgs SimeYmdChkArgs;
        /// <summary>
        /// 初期化
        /// </summary>
        public void Initialize()
        {
            // Initialization is passed entirely to the nested check arguments, the struct's only
            // field.
            this.SimeYmdChkArgs.Initialize();
        }
    }

    /// <summary>
    /// 回収予定表テーブル用構造体
    /// </summary>
    private struct typKaisyuYotei
    {
        /// <summary>
        /// 会社コード
        /// </summary>
        public string KAISYA_CD;
        /// <summary>
        /// 取引先コード
        /// </summary>
        public string SEQSK_CD;
        /// <summary>
        /// データ№
        /// </summary>
        public int DATA_NO;
        /// <summary>
        /// 締日
        /// </summary>
        public string SIME_YMD;
        /// <summary>
        /// 予定日
        /// </summary>
        public string KAISYU_YMD;
        /// <summary>
        /// 回収種別
        /// </summary>
        public FKDef.genmKaisyuSyuFl KAISYU_SYU_FL;
        /// <summary>
        /// 回収金額
        /// </summary>
        public decimal KAISYU_KIN;
        /// <summary>
        /// 初期化
        /// </summary>
        public void Initialize()
        {
            // Resets to empty strings, zero and the Nasi collection kind, so a reused row carries
            // nothing over from the previous one.
            this.KAISYA_CD = "";
            this.SEQSK_CD = "";
            this.DATA_NO = 0;
            this.SIME_YMD = "";
            this.KAISYU_YMD = "";
            this.KAISYU_SYU_FL = FKDef.genmKaisyuSyuFl.Nasi;
            this.KAISYU_KIN = 0;
        }
    }

    /// <summary>
    /// 回収予定表　期間(指定月)
    /// </summary>
    public enum KikanTuki
    {
        /// <summary>
        /// Declared order gives mae2=0, mae1=1, tou=2, yoku=3; any code using the numbers depends
        /// on this order.
        /// </summary>
        mae2, mae1, tou, yoku
    }

    /// <summary>
    /// 帳票種類
    /// </summary>
    public enum ReportKind
    {
        /// <summary>
        /// Yotei is 0, Jisseki 1, Zenkai 2.
        /// </summary>
        Yotei
        , Jisseki
        , Zenkai

    }

    /// <summary>
    /// 現金列：予定_1
    /// </summary>
    public enum genmKinCol
    {
        /// <summary>
        /// All and ZEN are pinned to 0 and 1, and the rest count on from there, NYU=2 through
        /// Sonota=9, so ListEnd=10 equals the number of members before it. Inserting a member
        /// shifts every later value, ListEnd included.
        /// </summary>
        All = 0,
        ZEN = 1,
        NYU,
        GAI,
        Furikomi,
        Genkin,
        Tegata,
        Factoring,
        Sousai,
        Sonota,
        ListEnd
    }
    /// <summary>
    /// 現金列：実績_1
    /// </summary>
    public enum genmKinCol_JI
    {
        /// <summary>
        /// Numbered from 0, YOT=0 through Zan=7, so ListEnd=8 equals the count of members before
        /// it; adding a member before ListEnd moves it and every later value.
        /// </summary>
        YOT,
        Genkin,
        Kogitte,
        Furi,
        Tegata,
        Sonota,
        Jisseki,
        Zan,
        ListEnd

    }
}
