/*
 * Builds SQL Server queries from the form's search controls, loads the results on a background
 * worker, and lets the user pick a detail line or open the selected header in another program.
 * MakeSqlRead must run first: its detail query joins each D21 header with its D22 lines and lookup
 * names, and is the base for MakeSqlRead_Hd (one row per header) and MakeSqlRead_Bd (ordered
 * detail rows). bgwKnsk_DoWork runs the queries held in m_sHdSql and m_sBdSql into the shared m_ds
 * and links the two tables by company code and HDATA_NO, which lets the spreadsheet show detail
 * rows as child sheets under each header. SelectData copies the keys of the chosen child row into
 * FK03HtuMei.m_SansyoInfo and closes the form. DenpyoHyouji takes a program lock, starts the
 * external program and releases the lock if the start fails.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Text;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_FK03_HTU_MEI : Form
    {
        /// <summary>
        /// Builds the filtered detail query and returns 0, or -255 with PO_ErrMsg filled if an
        /// exception occurs. The query ends with its WHERE clause and has no ORDER BY, so the other
        /// two builders can wrap it as a derived table or append their own sort.
        /// </summary>
        private int MakeSqlRead(ref string PO_Sql, ref string PO_ErrMsg)
        {
            var sBld = new System.Text.StringBuilder();
            int iRet = -255;

            try
            {
                PO_Sql = "";
                PO_ErrMsg = "";

                sBld.Length = 0;
                sBld.AppendLine("SELECT ");
                sBld.AppendLine(" D21.KAISYA_CD, ");
                sBld.AppendLine(" D21.HDATA_NO, ");
                sBld.AppendLine(" D21.HTU_NO, ");
                // Turns an eight-character YYYYMMDD text column into YYYY/MM/DD for display. This
                // text still sorts in the same order as the raw value, which MakeSqlRead_Hd relies
                // on.
                sBld.AppendLine(" (SUBSTRING(D21.DEN_YMD, 1, 4) + '/' + ");
                sBld.AppendLine("  SUBSTRING(D21.DEN_YMD, 5, 2) + '/' + ");
                sBld.AppendLine("  SUBSTRING(D21.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ");
                sBld.AppendLine(" (SUBSTRING(D21.NOUKI_YMD, 1, 4) + '/' + ");
                sBld.AppendLine("  SUBSTRING(D21.NOUKI_YMD, 5, 2) + '/' + ");
                sBld.AppendLine("  SUBSTRING(D21.NOUKI_YMD, 7, 2)) AS NOUKI_YMD_Dsp, ");
                // Maps HTU_STATE 1, 2 and 0 to the three labels that match the three state check
                // boxes; any other value shows an empty name.
                sBld.AppendLine(" (CASE D21.HTU_STATE ");
                sBld.AppendLine("   WHEN 1 THEN '見積' ");
                sBld.AppendLine("   WHEN 2 THEN '発注' ");
                sBld.AppendLine("   WHEN 0 THEN '失注' ");
                sBld.AppendLine("   ELSE '' ");
                sBld.AppendLine("  END) AS HTU_STATE_NM, ");
                sBld.AppendLine(" D21.SIRSK_CD, ");
                sBld.AppendLine(" D21.SIRSK_NM1, ");
                sBld.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ");
                sBld.AppendLine(" ISNULL(GE.GENBA_NM1, '') AS GENBA_NM1, ");
                sBld.AppendLine(" ISNULL(M29_EIG.TAN_RM, '') AS TAN_RM, ");
                sBld.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ");
                sBld.AppendLine(" D22.HMEI_SEQ, ");
                sBld.AppendLine(" D22.LINE_NO, ");
                // NYUUKA_FL 1 and 2 get their own labels, and every other value, including NULL,
                // falls to the ELSE label.
                sBld.AppendLine(" (CASE D22.NYUUKA_FL ");
                sBld.AppendLine("   WHEN 1 THEN '全数' ");
                sBld.AppendLine("   WHEN 2 THEN '一部' ");
                sBld.AppendLine("   ELSE '未納' ");
                sBld.AppendLine("  END) AS NYUUKA_RM, ");
                sBld.AppendLine(" D22.HIN_CD, ");
                sBld.AppendLine(" D22.HIN_NM1, ");
                sBld.AppendLine(" D22.SUR, ");
                sBld.AppendLine(" D22.TANKA, ");
                sBld.AppendLine(" D22.KIN, ");
                sBld.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ");
                sBld.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ");
                sBld.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM ");
                sBld.AppendLine("FROM ");
                sBld.AppendLine(" D21_HTU_HD AS D21 ");
                // M29_TANTO is joined twice under different aliases: once for the header's TAN_CD
                // and once for its INPMAN. Each join feeds its own name column.
                sBld.AppendLine(" LEFT JOIN M29_TANTO AS M29_EIG ON ");
                sBld.AppendLine("  (D21.KAISYA_CD = M29_EIG.KAISYA_CD AND ");
                sBld.AppendLine("   D21.TAN_CD = M29_EIG.TAN_CD) ");
                sBld.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ");
                sBld.AppendLine("  (D21.KAISYA_CD = M29_INP.KAISYA_CD AND ");
                sBld.AppendLine("   D21.INPMAN = M29_INP.TAN_CD) ");

                // Unlike the other joins, these two master joins match the company against the
                // logged-in company code and not against D21.KAISYA_CD. The final WHERE condition
                // limits D21 to that same code anyway.
                sBld.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ");
                sBld.AppendLine("   TK.TOKSK_CD = D21.TOKSK_CD AND ");
                sBld.AppendLine("   TK.KAISYA_CD = '" + FK01.gstrKaiCd + "'");

                sBld.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ");
                sBld.AppendLine("   GE.TOKSK_CD = D21.TOKSK_CD AND ");
                sBld.AppendLine("   GE.GENBA_CD = D21.GENBA_CD AND ");
                sBld.AppendLine("   GE.KAISYA_CD = '" + FK01.gstrKaiCd + "'");

                // This is an INNER JOIN, so a header with no D22 lines never appears in the
                // results. Every filter below can also drop a header when none of its lines match.
                sBld.AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ");
                sBld.AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND ");
                sBld.AppendLine("   D21.HDATA_NO = D22.HDATA_NO) ");
                sBld.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ");
                sBld.AppendLine("  (D22.KAISYA_CD = C06.KAISYA_CD AND ");
                sBld.AppendLine("   D22.DENKU_CD = C06.DENKU_CD) ");
                sBld.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ");
                sBld.AppendLine("  (D22.KAISYA_CD = M50.KAISYA_CD AND ");
                sBld.AppendLine("   D22.SOUKO_CD = M50.SOUKO_CD) ");
                sBld.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ");
                sBld.AppendLine("  (D22.KAISYA_CD = M62.KAISYA_CD AND ");
                sBld.AppendLine("   D22.HIN_SYU_CD = M62.HIN_SYU_CD) ");
                sBld.AppendLine("WHERE ");
                // These DENKU_CD exclusions always apply. Every optional clause after them must
                // end in " AND " because the fixed company condition at the end closes the WHERE
                // clause.
                sBld.AppendLine(" D22.DENKU_CD NOT IN ('965', '975') AND ");
                sBld.AppendLine(" D22.DENKU_CD NOT IN ('090') AND ");
                if( txtSirskCd.Text.Trim() != "" )
                {
                    sBld.AppendLine(" D21.SIRSK_CD = '" + txtSirskCd.Text.Trim().Replace("'", "''") + "' AND ");
                }

                // The name filter is a case-insensitive substring match against either of the two
                // name columns. The N prefix keeps the Unicode text intact.
                if( Strings.Trim(txtSirskNm_Like.Text) != "" )
                {
                    sBld.AppendLine(" (LOWER(D21.SIRSK_NM1) LIKE LOWER(N'%" + Com06.Com06_ForSql(Strings.Trim(txtSirskNm_Like.Text), false) + "%')" +
                                    "  OR LOWER(D21.SIRSK_NM2) LIKE LOWER(N'%" + Com06.Com06_ForSql(Strings.Trim(txtSirskNm_Like.Text), false) + "%')) AND ");
                }
                if( txtHtuNo_Fr.Text != "" )
                {
                    // Order numbers are compared as text right-aligned to nine characters. For
                    // example, "123" becomes six spaces followed by "123", so it sorts correctly
                    // against stored values of the same width.
                    sBld.AppendLine(" D21.HTU_NO >= '" + Com06.Com06_ForSql(txtHtuNo_Fr.Text.Trim().PadLeft(9), false) + "' AND ");
                }
                if( txtHtuNo_To.Text != "" )
                {
                    // When there is an upper bound, blank order numbers are excluded. A blank
                    // value would otherwise pass the <= comparison, since it sorts before any
                    // padded number.
                    sBld.AppendLine(" LTRIM(D21.HTU_NO) <> '' AND ");
                    sBld.AppendLine(" D21.HTU_NO <= '" + Com06.Com06_ForSql(txtHtuNo_To.Text.Trim().PadLeft(9), false) + "' AND ");
                }

                // The state filter is added only when at least one box is cleared. Each checked
                // box adds its code to a comma-separated list; for example, with the first and
                // third boxes checked the list is "1, 0" and the clause becomes HTU_STATE IN (1,
                // 0).
                if( chkHtuState_Mit.Checked == false || chkHtuState_Htu.Checked == false || chkHtuState_Sit.Checked == false )
                {
                    string sHtuState = "";
                    if( chkHtuState_Mit.Checked )
                    {
                        if( sHtuState != "" )
                        {
                            sHtuState += ", ";
                        }
                        sHtuState += "1";
                    }
                    if( chkHtuState_Htu.Checked )
                    {
                        if( sHtuState != "" )
                        {
                            sHtuState += ", ";
                        }
                        sHtuState += "2";
                    }
                    if( chkHtuState_Sit.Checked )
                    {
                        if( sHtuState != "" )
                        {
                            sHtuState += ", ";
                        }
                        sHtuState += "0";
                    }
                    sBld.AppendLine(" D21.HTU_STATE IN (" + sHtuState + ") AND ");
                }
                if( txtJyuNo.Text != "" )
                {
                    sBld.AppendLine(" D22.JYU_NO = '" + Com06.Com06_ForSql(txtJyuNo.Text.Trim().PadLeft(9), false) + "' AND ");
                }
                // 納品状態
                if( radNyuukaFl_Mi.Checked )
                {
                    // In the "not delivered" mode, detail lines with DENKU_CD '090' and fully
                    // delivered lines (NYUUKA_FL 1) are both left out.
                    sBld.AppendLine(" D22.DENKU_CD <> '090' AND ");
                    sBld.AppendLine(" D22.NYUUKA_FL <> 1 AND ");
                }
                else if( radNyuukaFl_All.Checked )
                {
                    sBld.AppendLine(" D22.NYUUKA_FL = 1 AND ");
                }

                // The date bounds are compared as text, so they work only when the text boxes hold
                // the same YYYYMMDD form as the stored columns.
                if( Strings.Trim(txtHtuYmd_Fr.Text) != "" )
                {
                    sBld.AppendLine(" D21.DEN_YMD >= '" + txtHtuYmd_Fr.Text.Replace("'", "''") + "' AND ");
                }
                if( Strings.Trim(txtHtuYmd_To.Text) != "" )
                {
                    sBld.AppendLine(" D21.DEN_YMD <= '" + txtHtuYmd_To.Text.Replace("'", "''") + "' AND ");
                }
                if( Strings.Trim(txtNoukiYmd_Fr.Text) != "" )
                {
                    sBld.AppendLine(" D22.NOUKI_YMD >= '" + txtNoukiYmd_Fr.Text.Replace("'", "''") + "' AND ");
                }
                if( Strings.Trim(txtNoukiYmd_To.Text) != "" )
                {
                    // As with the order number, blank delivery dates are removed before the upper
                    // bound is applied.
                    sBld.AppendLine(" RTRIM(D22.NOUKI_YMD) <> '' AND ");
                    sBld.AppendLine(" D22.NOUKI_YMD <= '" + txtNoukiYmd_To.Text.Replace("'", "''") + "' AND ");
                }

                if( Strings.Trim(txtTokskCd.Text) != "" )
                {
                    sBld.AppendLine(" D21.TOKSK_CD = '" + Strings.Trim(txtTokskCd.Text).Replace("'", "''") + "' AND ");
                }
                if( Strings.Trim(txtGenbaCd.Text) != "" )
                {
                    sBld.AppendLine(" D21.GENBA_CD = '" + Strings.Trim(txtGenbaCd.Text).Replace("'", "''") + "' AND ");
                }

                // Index 0 of the combo is left out of the filter. Any later item supplies its code
                // through its Tag.
                if( cboJigyou.SelectedIndex > 0 )
                {

                    sBld.AppendLine(" D21.JIGYOU_CD = '" + Strings.Trim(Conversions.ToString(cboJigyou.SelectedItem.Tag)).Replace("'", "''") + "' AND ");

                }

                if( Strings.Trim(txtBukaCd.Text) != "" )
                {
                    sBld.AppendLine(" D21.BUKA_CD = '" + Strings.Trim(txtBukaCd.Text).Replace("'", "''") + "' AND ");
                }
                if( Strings.Trim(txtTanCd.Text) != "" )
                {
                    sBld.AppendLine(" D21.TAN_CD = '" + Strings.Trim(txtTanCd.Text).Replace("'", "''") + "' AND ");
                }
                if( Strings.Trim(txtTekiNm_Like.Text) != "" )
                {
                    sBld.AppendLine(" (LOWER(D21.TEKI_NM) LIKE LOWER(N'%" + Com06.Com06_ForSql(Strings.Trim(txtTekiNm_Like.Text), false) + "%')) AND ");
                }

                if( Strings.Trim(txtHinCd.Text) != "" )
                {
                    sBld.AppendLine(" D22.HIN_CD = '" + Strings.Trim(txtHinCd.Text).Replace("'", "''") + "' AND ");
                }
                if( Strings.Trim(txtHinNm_Like.Text) != "" )
                {
                    // Ideographic spaces (U+3000) are first turned into ASCII spaces, then the
                    // text is split into keywords. Each non-empty keyword adds its own AND clause
                    // that matches HIN_NM1 or KIKAKU. For example, "A B" requires both A and B,
                    // while runs of spaces only produce empty tokens, which are skipped.
                    string[] sKeyAry = Strings.Trim(Strings.Replace(txtHinNm_Like.Text, (( char )0x3000).ToString(), " ")).Split(' ');
                    for( int i = 0; i <= (sKeyAry.Length - 1); i++ )
                    {
                        string sKeyWord = sKeyAry[i];
                        if( Strings.Trim(sKeyWord) != "" )
                        {
                            // COLLATE Japanese_CI_AI makes the LIKE comparison ignore case and
                            // accents under Japanese collation, on top of the LOWER calls.
                            sBld.AppendLine(" ((LOWER(D22.HIN_NM1) LIKE LOWER(N'%" + Com06.Com06_ForSql(Strings.Trim(sKeyWord), false) + "%') COLLATE Japanese_CI_AI )  OR (LOWER(D22.KIKAKU) LIKE LOWER(N'%" + Com06.Com06_ForSql(Strings.Trim(sKeyWord), false) + "%') COLLATE Japanese_CI_AI )) AND ");
                        }
                    }
                }
                if( cboHinSyu.SelectedIndex > 0 )
                {
                    sBld.AppendLine(" D22.HIN_SYU_CD = '" + Strings.Trim(Conversions.ToString(cboHinSyu.SelectedItem.Tag)).Replace("'", "''") + "' AND ");
                }

                if( Strings.Trim(txtBikou_Like.Text) != "" )
                {
                    sBld.AppendLine(" (LOWER(D22.BIKOU) LIKE LOWER(N'%" + Com06.Com06_ForSql(Strings.Trim(txtBikou_Like.Text), false) + "%')) AND ");
                }

                // マーク
                if( radCheckMk_On.Checked )
                {
                    sBld.AppendLine(" D22.CHECK_MK = 1 AND ");
                }
                else if( radCheckMk_Off.Checked )
                {
                    sBld.AppendLine(" D22.CHECK_MK = 0 AND ");
                }

                if( Strings.Trim(txtInpmanCd.Text) != "" )
                {
                    sBld.AppendLine(" D21.INPMAN = '" + Strings.Trim(txtInpmanCd.Text).Replace("'", "''") + "' AND ");
                }

                // This fixed condition has no trailing AND and must stay last, so that it closes
                // the chain built above.
                sBld.AppendLine(" D21.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

                PO_Sql = sBld.ToString();
                iRet = 0;

            }
            catch( Exception ex )
            {
                // Saves the exception to the VB runtime's error state, builds a message with the
                // exception text and the declaring type and name of this method, then clears that
                // state again.
                ProjectData.SetProjectError(ex);
                var exST = new StackTrace(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + exST.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + exST.GetFrame(0).GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return iRet;
        }

        /// <summary>
        /// Wraps the detail query as a derived table named D21 and groups it on the header columns,
        /// which gives one row per header. Returns 0 on success, or -255 with PO_ErrMsg set.
        /// </summary>
        private int MakeSqlRead_Hd(string PI_BaseSql, ref string PO_HdSql, ref string PO_ErrMsg)
        {
            var sBld = new System.Text.StringBuilder();
            int iRet = -255;

            try
            {
                PO_HdSql = "";
                PO_ErrMsg = "";

                sBld.Length = 0;
                sBld.AppendLine("SELECT DISTINCT ");
                sBld.AppendLine(" D21.KAISYA_CD, ");
                sBld.AppendLine(" D21.HDATA_NO, ");
                sBld.AppendLine(" D21.HTU_NO, ");
                sBld.AppendLine(" D21.DEN_YMD_Dsp, ");
                sBld.AppendLine(" D21.NOUKI_YMD_Dsp, ");
                sBld.AppendLine(" D21.HTU_STATE_NM, ");
                sBld.AppendLine(" D21.SIRSK_CD, ");
                sBld.AppendLine(" D21.SIRSK_NM1, ");
                sBld.AppendLine(" D21.TOKSK_RM, ");
                sBld.AppendLine(" D21.GENBA_NM1, ");
                sBld.AppendLine(" D21.TAN_RM, ");
                sBld.AppendLine(" D21.INPMAN_RM ");
                sBld.AppendLine("FROM ");
                sBld.AppendLine(" ( ");

                // PI_BaseSql must be the output of MakeSqlRead. An ORDER BY inside it would not be
                // accepted inside a derived table.
                sBld.AppendLine(PI_BaseSql);

                sBld.AppendLine(" ) AS D21 ");
                sBld.AppendLine("GROUP BY ");
                sBld.AppendLine(" D21.KAISYA_CD, ");
                sBld.AppendLine(" D21.HDATA_NO, ");
                sBld.AppendLine(" D21.HTU_NO, ");
                sBld.AppendLine(" D21.DEN_YMD_Dsp, ");
                sBld.AppendLine(" D21.NOUKI_YMD_Dsp, ");
                sBld.AppendLine(" D21.HTU_STATE_NM, ");
                sBld.AppendLine(" D21.SIRSK_CD, ");
                sBld.AppendLine(" D21.SIRSK_NM1, ");
                sBld.AppendLine(" D21.TOKSK_RM, ");
                sBld.AppendLine(" D21.GENBA_NM1, ");
                sBld.AppendLine(" D21.TAN_RM, ");
                sBld.AppendLine(" D21.INPMAN_RM ");
                sBld.AppendLine("ORDER BY ");
                // The display date column is used for sorting because the raw DEN_YMD is not in
                // the derived table's columns. Because of the YYYY/MM/DD form, it orders the same
                // way. HDATA_NO comes last in each branch to break ties between equal order
                // numbers.
                if( radSortField_DenYmd.Checked )
                {
                    if( radSortOrder_Desc.Checked )
                    {
                        sBld.AppendLine(" D21.DEN_YMD_Dsp DESC, D21.HTU_NO DESC, D21.HDATA_NO DESC ");
                    }
                    else
                    {
                        sBld.AppendLine(" D21.DEN_YMD_Dsp ASC, D21.HTU_NO ASC, D21.HDATA_NO ASC ");
                    }
                }
                else if( radSortOrder_Desc.Checked )
                {
                    sBld.AppendLine(" D21.HTU_NO DESC, D21.HDATA_NO DESC ");
                }
                else
                {
                    sBld.AppendLine(" D21.HTU_NO ASC, D21.HDATA_NO ASC ");
                }

                PO_HdSql = sBld.ToString();
                iRet = 0;

            }
            catch( Exception ex )
            {
                ProjectData.SetProjectError(ex);
                var exST = new StackTrace(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + exST.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + exST.GetFrame(0).GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return iRet;
        }

        /// <summary>
        /// Appends an ORDER BY to the detail query. It sorts headers the same way as
        /// MakeSqlRead_Hd, so the lines come out grouped in the same order as their parent rows.
        /// Returns 0 on success, or -255 with PO_ErrMsg set.
        /// </summary>
        private int MakeSqlRead_Bd(string PI_BaseSql, ref string PO_BdSql, ref string PO_ErrMsg)
        {
            var sBld = new System.Text.StringBuilder();
            int iRet = -255;

            try
            {
                PO_BdSql = "";
                PO_ErrMsg = "";

                sBld.Length = 0;

                sBld.AppendLine(PI_BaseSql);

                sBld.AppendLine("ORDER BY ");
                if( radSortField_DenYmd.Checked )
                {
                    if( radSortOrder_Desc.Checked )
                    {
                        // Each branch ends with a comma because the line-level sort keys are
                        // always appended after it.
                        sBld.AppendLine(" D21.DEN_YMD DESC, D21.HTU_NO DESC, D21.HDATA_NO DESC, ");
                    }
                    else
                    {
                        sBld.AppendLine(" D21.DEN_YMD ASC, D21.HTU_NO ASC, D21.HDATA_NO ASC, ");
                    }
                }
                else if( radSortOrder_Desc.Checked )
                {
                    sBld.AppendLine(" D21.HTU_NO DESC, D21.HDATA_NO DESC, ");
                }
                else
                {
                    sBld.AppendLine(" D21.HTU_NO ASC, D21.HDATA_NO ASC, ");
                }
                // Within one header, the lines are ordered by LINE_NO and then by HMEI_SEQ.
                sBld.AppendLine(" D22.LINE_NO ASC, D22.HMEI_SEQ ASC ");

                PO_BdSql = sBld.ToString();
                iRet = 0;

            }
            catch( Exception ex )
            {
                ProjectData.SetProjectError(ex);
                var exST = new StackTrace(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + exST.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + exST.GetFrame(0).GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return iRet;
        }

        /// <summary>
        /// Only the child sheet under PI_ParentRow is set to row-selection mode; every other child
        /// sheet is set to read-only. This limits selection to the lines of a single header.
        /// </summary>
        private void Spd_SetChildSheetsOperationMode(int PI_ParentRow)
        {
            var oColSheetAry = spd1_Main.GetChildSheets();
            foreach( FarPoint.Win.Spread.SheetView oSheet in oColSheetAry )
            {
                if( oSheet.ParentRowIndex == PI_ParentRow )
                {
                    oSheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode;
                }
                else
                {
                    oSheet.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly;
                }
            }
        }

        /// <summary>
        /// Expands or collapses the parent rows of the main sheet, then moves the spreadsheet's
        /// active view either to the remembered child sheet or back to the main sheet, and gives
        /// the control focus.
        /// </summary>
        private void Spd_ExpandAllRow(bool PI_expand)
        {
            FarPoint.Win.Spread.SpreadView sprRootWB;
            FarPoint.Win.Spread.SheetView sprActiveSheet;

            // 親
            spd1_Main.ExpandRow(-1, PI_expand);

            // The child sheet can only be reactivated when expanding. After a collapse its view is
            // hidden, so the main sheet becomes active instead.
            if( PI_expand && !(m_shtActiveChild is null) )
            {
                // 子
                // 親シートをアクティブにして、子シートをアクティブにする。
                sprRootWB = spd1.GetRootWorkbook();
                // The child sheet's own spread view has to be made the active workbook before
                // SetActiveCell, so that the cell cursor shows on that nested sheet.
                sprRootWB.SetActiveWorkbook(sprRootWB.GetSpreadView(m_shtActiveChild, 0, 0));

                sprActiveSheet = m_shtActiveChild;
                // Setting the sheet's current active cell again puts the cursor back on the row
                // and column it already had.
                sprActiveSheet.SetActiveCell(sprActiveSheet.ActiveRowIndex, sprActiveSheet.ActiveColumnIndex);
                sprActiveSheet = null;

            }
            else
            {
                // 親
                sprRootWB = spd1.GetRootWorkbook();
                sprRootWB.SetActiveWorkbook(sprRootWB.GetSpreadView(spd1_Main, 0, 0));

                sprActiveSheet = spd1_Main;
                sprActiveSheet.SetActiveCell(sprActiveSheet.ActiveRowIndex, sprActiveSheet.ActiveColumnIndex);
                sprActiveSheet = null;
            }


            spd1.Focus();
        }

        /// <summary>
        /// 発注状態照会にデータを転送
        /// </summary>
        /// <remarks></remarks>
        private void SelectData()
        {
            string strErrMsg = "";

            try
            {
                // The shared selection is cleared first, so an early return leaves it empty.
                FK03HtuMei.m_SansyoInfo.SelData.Initialize();

                // Nothing is passed back unless data is loaded, a child sheet is active and has
                // rows, that sheet's parent row is still expanded and a row in it is active.
                if( m_ds is null || m_ds.Tables.Count == 0 || m_ds.Tables["D22"].Rows.Count == 0 ||
                    m_shtActiveChild is null || m_shtActiveChild.Rows.Count <= 0 || m_shtActiveChild.ParentRowIndex < 0 || !spd1_Main.IsRowExpanded(m_shtActiveChild.ParentRowIndex) || m_shtActiveChild.ActiveRowIndex < 0 )
                {
                    // 未選択
                    return;
                }

                // The keys are written into the shared structure and IsSelected is set before the
                // form closes, so the caller can read them after Close.
                SetToStruct(m_shtActiveChild.ActiveRowIndex, ref FK03HtuMei.m_SansyoInfo.SelData);
                FK03HtuMei.m_SansyoInfo.IsSelected = true;
                Close();

            }
            catch( Exception ex )
            {
                ProjectData.SetProjectError(ex);
                var exST = new StackTrace(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + exST.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + exST.GetFrame(0).GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                if( strErrMsg != "" )
                {
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// Copies the key fields from one row of the active child sheet into PO_Struct. The column
        /// indices 10 to 13 and 0 must match the layout of the child sheet.
        /// </summary>
        private void SetToStruct(int PI_ChildRow, ref FK03HtuMei.gtypFK03HtuMei PO_Struct)
        {
            PO_Struct.Initialize();
            PO_Struct.KAISYA_CD = SpdComm.GetCellValue_String(ref m_shtActiveChild, PI_ChildRow, 10).Trim();
            PO_Struct.HDATA_NO = SpdComm.GetCellValue_Integer(ref m_shtActiveChild, PI_ChildRow, 11);
            PO_Struct.HTU_NO = SpdComm.GetCellValue_String(ref m_shtActiveChild, PI_ChildRow, 12).Trim();
            PO_Struct.HMEI_SEQ = SpdComm.GetCellValue_Integer(ref m_shtActiveChild, PI_ChildRow, 13);
            PO_Struct.LINE_NO = SpdComm.GetCellValue_Integer(ref m_shtActiveChild, PI_ChildRow, 0);
        }

        /// <summary>
        /// 伝票表示
        /// </summary>
        /// <remarks></remarks>
        private void DenpyoHyouji()
        {
            string strErrMsg = "";
            int iRet = 0;
            string strHtuNo = "";
            string strExePath = "";
            string strArgs = "";
            string strUseTanmatu = "";
            string strUseTanmatuName = "";
            bool bLockFlg = false;
            bool bStartFlg = false;
            bool bKickFlg = false;
            IntPtr hWnd;

            try
            {
                // The form stays disabled while the launch runs. The finally block enables it
                // again on every path except the one where bgwKick was started.
                Enabled = false;

                // A return from here still runs the finally block, which enables the form again.
                if (m_ds is null || m_ds.Tables.Count == 0 || m_ds.Tables[0].Rows.Count == 0 ||
                    spd1_Main.ActiveRowIndex < 0)
                {
                    return;
                }

                var activeSheet = spd1_Main;
                // The order number is read as an integer from column 12 of the main sheet's active
                // row. The sheet reference goes through a local variable because the helper takes
                // it by ref, and it is written back afterwards.
                int iHtuNo = SpdComm.GetCellValue_Integer(ref activeSheet, spd1_Main.ActiveRowIndex, 12);
                spd1_Main = activeSheet;
                strHtuNo = Conversions.ToString(iHtuNo);

                Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_HTUDSP_EXENAME, ref strExePath);
                // The arguments are space-separated: company, input user, terminal, terminal name,
                // the literal 0, and the order number. A value that contains a space would
                // therefore shift the positions of the later arguments.
                strArgs = FK01.gstrKaiCd + " " + FK01.gstrInpMan + " " + FK01.gstrTanmatu + " " + FK01.gstrTanmatuName + " 0 " + strHtuNo;

                if( CheckHyojiPG(C_HTUDSP_PGID, "発注参照", "伝票表示", ref strErrMsg) != 0 )
                {
                    return;
                }

                hWnd = Handle;
                if( FK01.FK01_FncToTopGamen(ref hWnd, ref strErrMsg) < 0 )
                {
                    return;
                }

                string strPgId = C_HTUDSP_PGID;
                bool bOption = false;
                // Registers use of the target program ID. A nonzero result stops the launch. A
                // positive result means another terminal holds it, and that terminal's name is put
                // into m_sBgErrMsg.
                iRet = FK01.FK01_FncEntry_PGID(strPgId, ref strUseTanmatu, ref strUseTanmatuName, ref strErrMsg, ref bOption);
                if( iRet != 0 )
                {
                    if( iRet > 0 )
                    {
                        m_sBgErrMsg = "他の端末で 『" + strUseTanmatuName + "』 が起動されているため、\r\nこの端末で 『発注参照』 を起動することはできません。";
                    }
                    return;
                }
                // From this point the program ID is held. If the process does not start, the
                // finally block uses this flag to release it.
                bLockFlg = true;

                if( Process.Start(strExePath, strArgs) == null )
                {
                    strErrMsg = "『発注参照』の起動に失敗しました。";
                    return;
                }
                bStartFlg = true;

                // Once the worker is started, bKickFlg makes the finally block skip bringing the
                // form forward, enabling it and releasing the lock.
                bgwKick.RunWorkerAsync();
                bKickFlg = true;

            }
            catch( Exception ex )
            {
                ProjectData.SetProjectError(ex);
                var exST = new StackTrace(0);
                strErrMsg = ex.Message + "\r\n" + "\r\n" + exST.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + exST.GetFrame(0).GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                if( !bKickFlg )
                {
                    hWnd = Handle;
                    string strDummyMsg = "";
                    FK01.FK01_FncToTopGamen(ref hWnd, ref strDummyMsg);
                    Enabled = true;

                    if( strErrMsg != "" )
                    {
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    }

                    // The lock is released only when it was taken but the process did not start.
                    // After a successful start, the lock is left in place.
                    if( bLockFlg && !bStartFlg )
                    {
                        iRet = FK01.FK01_FncClear_PGID(C_HTUDSP_PGID, ref strErrMsg);
                        if( iRet != 0 )
                        {
                            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs on the worker thread. It fills m_ds with the header rows as table D21, adds the
        /// detail rows as table D22 and relates the two tables. e.Result starts as Err, and any
        /// failure message goes to m_sBgErrMsg.
        /// </summary>
        private void bgwKnsk_DoWork(object sender, DoWorkEventArgs e)
        {
            System.Data.DataSet dsHmei = null;

            try
            {
                e.Result = Com01Def.Com01Err.Err;

                m_sBgErrMsg = "";

                // Ok and Inv both go on to load the detail rows. Any other result leaves e.Result
                // as Err and stops here.
                switch( FK01.gcnnMain.ExecuteAdapter(m_sHdSql, ref m_ds, "D21") )
                {
                    case Com01Def.Com01Err.Ok:
                        {
                            e.Result = Com01Def.Com01Err.Ok;
                            break;
                        }

                    case Com01Def.Com01Err.Inv:
                        {
                            e.Result = Com01Def.Com01Err.Inv;
                            break;
                        }

                    default:
                        {
                            m_sBgErrMsg = "データの読み込みに失敗しました。";
                            return;
                        }
                }

                // The detail rows are loaded into a separate DataSet and then copied into m_ds, so
                // that m_ds gets a D22 table alongside D21.
                dsHmei = new System.Data.DataSet();

                switch( FK01.gcnnMain.ExecuteAdapter(m_sBdSql, ref dsHmei, "D22") )
                {
                    case Com01Def.Com01Err.Ok:
                    case Com01Def.Com01Err.Inv:

                        // Copy makes a new DataTable that belongs to no DataSet. The original
                        // still belongs to dsHmei, so it cannot be added to m_ds directly.
                        m_ds.Tables.Add(dsHmei.Tables["D22"].Copy());
                        // リレーション付加

                        System.Data.DataColumn[] pcols = { m_ds.Tables["D21"].Columns["KAISYA_CD"], m_ds.Tables["D21"].Columns["HDATA_NO"] };
                        System.Data.DataColumn[] ccols = { m_ds.Tables["D22"].Columns["KAISYA_CD"], m_ds.Tables["D22"].Columns["HDATA_NO"] };

                        // The relation links headers and lines on the two-column key. The
                        // spreadsheet uses it to build the child sheets. Both tables come from the
                        // same base query, so every D22 key has a matching D21 row and the
                        // relation's constraint holds.
                        m_ds.Relations.Add("D21-D22", pcols, ccols);
                        break;

                    default:
                        // If the detail load fails, only the message is set. e.Result keeps the
                        // value set by the header load.
                        m_sBgErrMsg = "データの読み込みに失敗しました。";
                        break;
                }

            }
            catch( Exception ex )
            {
                ProjectData.SetProjectError(ex);
                var exST = new StackTrace(0);
                m_sBgErrMsg = ex.Message + "\r\n" + "\r\n" + exST.GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + exST.GetFrame(0).GetMethod().Name;
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// This handler is empty, so progress reports from the worker do not change the UI.
        /// </summary>
        private void bgwKnsk_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
        }
    }
}
