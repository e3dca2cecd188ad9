/*
 * Reads a purchase slip header and its body lines through ExecuteAdapter on FK01.gcnnMain, turning
 * each result row into typHd and typBd values with the SetToStruct helpers. Read_D31_SIR_HD loads
 * one header, calls Read_D32_SIR_BD with it by ref to attach the body lines and totals, then
 * appends it to m_Rireki. Read_DR32_SIR_BD_LOG does the same body work against the log table, also
 * keyed on the header's MNT_YMD. Both body readers group rows by MEI_SEQ and depend on the ORDER
 * BY in their query. Each method returns 0 on success, 15 when ExecuteAdapter reports Inv, and
 * -255 on any other failure, with text in PO_ErrMsg.
 */
using System;
using Microsoft.VisualBasic;
using System.Diagnostics;
using System.Windows.Forms;
using System.Data;
using System.Text;
using FarPoint.Win;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_DR31_001 : FRM_COM01_001
    {
        /// <summary>
        /// SQL文字列リテラル用に単一引用符をエスケープする
        /// </summary>
        /// <param name="value">値</param>
        /// <returns>エスケープ後の文字列</returns>
        private static string EscSqlStr(object value)
        {
            // Doubles every single quote so the value can sit inside a '...' literal, e.g. AB'C
            // becomes AB''C; a null value becomes an empty string through Convert.ToString.
            // Numbers in these queries are not passed through here; they go through
            // Conversions.ToString.
            return Convert.ToString(value).Replace("'", "''");
        }

        /// <summary>
        /// 指定の受注データヘッダのデータボディを読み込む
        /// </summary>
        /// <param name="P_OneHd">データヘッダ情報</param>
        /// <param name="PO_ErrMsg">エラーメッセージ</param>
        /// <returns>0:正常　0<>:異常</returns>
        private int Read_DR32_SIR_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            // Stays -255 unless the Inv path sets 15 or the end of the try sets 0, so every other
            // early return and a caught exception all report -255.
            int functionReturnValue = -255;
            Com01Def.Com01Err iRet = default;
            var SB = new System.Text.StringBuilder();
            DataSet ds = default;
            // One working line that collects the rows of the current MEI_SEQ; it is added to
            // P_OneHd.Bd only when the sequence changes or after the loop ends.
            typBd Bd = new typBd();
            // -255 means no detail line has been started yet, so nothing is flushed before the
            // first sequence or after the loop when no grouped row was seen.
            int MEI_SEQ = -255;

            try
            {
                PO_ErrMsg = "";
                SB.Length = 0;
                SB.AppendLine("SELECT ");
                SB.AppendLine(" SBL.*, ");
                // ISNULL keeps the lookup columns readable when a left join finds no match:
                // numeric lookups come back as 0 and names as ''.
                SB.AppendLine(" ISNULL(HB.LINE_NO, 0) AS HLINE_NO, ");
                SB.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ");
                SB.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
                SB.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
                SB.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
                SB.AppendLine(" ISNULL(D11.DEN_NO, 0) AS URI_DEN_NO, ");
                SB.AppendLine(" ISNULL(D53.KENSYU_NO, 0) AS KENSYU_NO, ");
                SB.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ");
                SB.AppendLine("FROM ");
                SB.AppendLine(" DR32_SIR_BD_LOG AS SBL ");
                // Every joined table except M01_KAZEI_HD is also filtered on the logged-in company
                // code FK01.gstrKaiCd, while the WHERE clause uses the header's own KAISYA_CD.
                SB.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ");
                SB.AppendLine("   HB.HDATA_NO = SBL.HDATA_NO AND ");
                SB.AppendLine("   HB.HMEI_SEQ = SBL.HMEI_SEQ AND ");
                SB.AppendLine("   HB.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
                SB.AppendLine("   JB.JDATA_NO = SBL.JDATA_NO AND ");
                SB.AppendLine("   JB.JMEI_SEQ = SBL.JMEI_SEQ AND ");
                // JLINE_NO comes only from the D07_JYU_BD row flagged KihonLine; the enum is cast
                // to short and written as a plain number.
                SB.AppendLine("   JB.GYO_SYU_FL = " + Conversions.ToString((short)FKDef.genmGyoSyuFl.KihonLine) + " AND ");
                SB.AppendLine("   JB.KAISYA_CD  = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                SB.AppendLine("   DK.DENKU_CD = SBL.DENKU_CD AND ");
                SB.AppendLine("   DK.KAISYA_CD  = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
                SB.AppendLine("   SK.SOUKO_CD = SBL.SOUKO_CD AND ");
                SB.AppendLine("   SK.KAISYA_CD  = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
                SB.AppendLine("   HS.HIN_SYU_CD = SBL.HIN_SYU_CD AND ");
                SB.AppendLine("   HS.KAISYA_CD  = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                // The tax join matches on the code alone with no company filter.
                SB.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
                SB.AppendLine("  (SBL.KAZEI_CD = KH.KAZEI) ");
                SB.AppendLine(" LEFT JOIN D11_URI_HD AS D11 ON ");
                SB.AppendLine("   D11.DATA_NO = SBL.URI_DATA_NO AND ");
                SB.AppendLine("   D11.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ");
                SB.AppendLine("   D53.KENSYU_DATA_NO = SBL.KENSYU_DATA_NO AND ");
                SB.AppendLine("   D53.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine("WHERE ");
                // Rows are picked by DATA_NO, MNT_YMD and KAISYA_CD taken from P_OneHd, so the
                // header must already be filled before this call.
                SB.AppendLine(" SBL.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ");
                SB.AppendLine(" SBL.MNT_YMD = '" + EscSqlStr(P_OneHd.MNT_YMD) + "' AND ");
                SB.AppendLine(" SBL.KAISYA_CD = '" + EscSqlStr(P_OneHd.KAISYA_CD) + "' ");
                SB.AppendLine("ORDER BY ");
                // The loop below depends on this order. Rows of one MEI_SEQ must be adjacent, and
                // GYO_SYU_FL ordering puts the normal row (0) before its KihonLine row (1) within a sequence.
                SB.AppendLine(" SBL.LINE_NO, SBL.MEI_SEQ, SBL.GYO_SYU_FL ");

                ds = new DataSet();
                iRet = FK01.gcnnMain.ExecuteAdapter(SB.ToString(), ref ds);
                if (iRet != Com01Def.Com01Err.Nrm)
                {
                    // Inv returns 15 and leaves PO_ErrMsg empty, while any other failure returns
                    // -255 with a message, so callers must use the code and not the message to
                    // tell them apart.
                    if (iRet == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "仕入履歴データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                // Each row takes one of three routes. Under the special DEN_NO every row becomes
                // its own line. Otherwise a row at or past gunyTAX_LAST_LINE_NO only feeds
                // IKKATUZEI_Sum and never becomes a line. Every other row is grouped by MEI_SEQ.
                for (int I = 0, lastRow = ds.Tables[0].Rows.Count - 1; I <= lastRow; I++)
                {
                    var R = ds.Tables[0].Rows[I];
                    // In this mode MEI_SEQ is never changed from -255, so the flush after the loop
                    // does not run and the totals block is skipped as well.
                    if (P_OneHd.DEN_NO == 999999999)
                    {
                        SetToStructBd(ref R, ref Bd);
                        // GokeiKin is added to, not reset first, so it builds on whatever value
                        // the header already holds.
                        P_OneHd.GokeiKin += Bd.IKKATUZEI;
                        P_OneHd.Bd.Add(Bd);
                    }
                    else if (Conversions.ToInteger(R["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
                    {
                        // 一括記入行
                        P_OneHd.IKKATUZEI_Sum += Conversions.ToDecimal(R["IKKATUZEI"]);
                    }
                    else if (Conversions.ToInteger(R["MEI_SEQ"]) != MEI_SEQ)
                    {
                        // 仕入明細SEQが変わった時
                        if (MEI_SEQ != -255)
                            P_OneHd.Bd.Add(Bd);   // 今まで作って来た行データを追加
                        MEI_SEQ = Conversions.ToInteger(R["MEI_SEQ"]);
                        // The first row of each sequence must be the normal row, because it
                        // supplies the line's own fields through SetToStructBd.
                        if (Conversions.ToInteger(R["GYO_SYU_FL"]) != Conversions.ToInteger(FKDef.genmGyoSyuFl.Normal))
                        {
                            // 行種類フラグが通常行ではない
                            PO_ErrMsg = "システムエラーです。" + "\r\n" + "\r\n" + "行種類フラグが「0：通常行」のレコードがありません。" + "\r\n" + "（仕入データボディ　仕入データNo[" + Conversions.ToString(Conversions.ToInteger(R["DATA_NO"])) + "]　仕入明細SEQ[" + Conversions.ToString(Conversions.ToInteger(R["MEI_SEQ"])) + "]）";
                            // Lines already added stay in P_OneHd.Bd, because the header is passed
                            // by ref and is not rolled back.
                            return functionReturnValue;
                        }

                        // データをセットして行を作る
                        SetToStructBd(ref R, ref Bd);
                    }
                    // 基本行の時
                    else if (Conversions.ToInteger(R["GYO_SYU_FL"]) == Conversions.ToInteger(FKDef.genmGyoSyuFl.KihonLine))
                    {
                        // 税抜金額行の作成
                        SetToStructBd2(ref R, ref Bd.KihonLine);
                    }
                    else
                    {
                        // システムエラー
                        PO_ErrMsg = "システムエラーです。" + "\r\n" + "\r\n" + "行種類フラグが不正なレコードが存在しています。" + "\r\n" + "（仕入データボディ　仕入データNo[" + Conversions.ToString(Conversions.ToInteger(R["DATA_NO"])) + "]　仕入明細SEQ[" + Conversions.ToString(Conversions.ToInteger(R["MEI_SEQ"])) + "]）";
                        // Reached when a row repeats the current MEI_SEQ with a flag other than
                        // KihonLine, e.g. a second Normal row for the same sequence.
                        return functionReturnValue;
                    }
                }
                // Adds the last sequence, which no later change of MEI_SEQ would flush.
                if (MEI_SEQ != -255)
                    P_OneHd.Bd.Add(Bd);   // 今まで作って来た行データを追加

                // Only the grouped mode gets totals; under the special DEN_NO, GokeiKin keeps the
                // IKKATUZEI sum built in the loop.
                if (P_OneHd.DEN_NO != 999999999)
                {
                    // 数量、金額、税額の合計を編集
                    for (int ii = 0, lastLine = P_OneHd.Bd.Count - 1; ii <= lastLine; ii++)
                    {
                        // Each line adds its own amounts plus those of its KihonLine. The sums use
                        // +=, so they start from the header's existing values; with lines of KIN
                        // 1000 and 700 and a header at 0, KIN_Sum ends at 1700.
                        P_OneHd.ZEIOFF_Sum += P_OneHd.Bd[ii].ZEIOFF + P_OneHd.Bd[ii].KihonLine.ZEIOFF;
                        P_OneHd.ZEI_Sum += P_OneHd.Bd[ii].ZEI + P_OneHd.Bd[ii].KihonLine.ZEI;
                        P_OneHd.KIN_Sum += P_OneHd.Bd[ii].KIN + P_OneHd.Bd[ii].KihonLine.KIN;
                    }

                    // 伝票毎消費税額を編集
                    switch (P_OneHd.TAX_PROC_FL)
                    {
                        // DenSoto, DenShiire and DenUri carry the summed tax as the slip tax.
                        // Every other rule leaves ZEI_Denpyo at 0.
                        case FKDef.genmTaxProcFl.DenSoto:
                        case FKDef.genmTaxProcFl.DenShiire:
                        case FKDef.genmTaxProcFl.DenUri:
                            {
                                P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
                                break;
                            }

                        default:
                            {
                                P_OneHd.ZEI_Denpyo = 0m;
                                break;
                            }
                    }

                    // 伝票毎合計金額を編集
                    switch (P_OneHd.TAX_PROC_FL)
                    {
                        // DenSoto adds ZEI_Denpyo to the amount, so with KIN_Sum 1700 and ZEI_Sum
                        // 170 GokeiKin becomes 1870.
                        case FKDef.genmTaxProcFl.DenSoto:
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
                                break;
                            }

                        default:
                            {
                                // Under DenShiire and DenUri, ZEI_Denpyo can be nonzero, yet
                                // GokeiKin is KIN_Sum alone, because only DenSoto adds the slip
                                // tax.
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
                                break;
                            }
                    }
                }

                // Reached only after every row has been handled without a flag error.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // Frame 0 of a new StackTrace is this method, so the message ends with this class
                // and method name after the exception text.
                var stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            finally
            {
                // The finally block also runs after the early returns, so the DataSet is disposed
                // on every path; any error from Dispose is ignored.
                try
                {
                    if (ds is object)
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception)
                {
                }
            }

            // Returns 0, 15 or -255 as set above.
            return functionReturnValue;
        }

        /// <summary>
        /// 指定の仕入データヘッダとデータボディを読み込む
        /// </summary>
        /// <param name="PI_DataNo">データNO</param>
        /// <param name="PO_ErrMsg">エラーメッセージ</param>
        /// <returns>0:正常　0<>:エラー</returns>
        private int Read_D31_SIR_HD(int PI_DataNo, ref string PO_ErrMsg)
        {
            // Uses the same return codes as the body readers: 0, 15 for Inv, -255 otherwise.
            int functionReturnValue = -255;
            Com01Def.Com01Err iRet = default;
            var SB = new System.Text.StringBuilder();
            DataSet ds = default;
            // A fresh header for each call; it reaches m_Rireki only if both reads succeed.
            var Hd = new typHd();
            try
            {
                PO_ErrMsg = "";
                SB.Length = 0;
                SB.AppendLine("SELECT ");
                SB.AppendLine(" SH.*, ");
                // LOG_FL is not read from the table; every row this query returns carries 0 in
                // that column.
                SB.AppendLine(" 0 AS LOG_FL, ");
                SB.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
                SB.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
                SB.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ");
                SB.AppendLine(" ISNULL(GE.GENBA_NM1, '') AS GENBA_NM1, ");
                // M29_TANTO is joined twice: TN by TAN_CD for TAN_RM and TN2 by INPMAN for
                // INPMAN_RM.
                SB.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
                SB.AppendLine("FROM ");
                SB.AppendLine(" D31_SIR_HD AS SH ");
                SB.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
                SB.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ");
                SB.AppendLine("   TN.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
                SB.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ");
                SB.AppendLine("   JG.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
                SB.AppendLine("   TN2.TAN_CD = SH.INPMAN AND ");
                SB.AppendLine("   TN2.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ");
                SB.AppendLine("   TK.TOKSK_CD = SH.TOKSK_CD AND  ");
                SB.AppendLine("   TK.KAISYA_CD =  '" + EscSqlStr(FK01.gstrKaiCd) + " '");
                SB.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ");
                SB.AppendLine("   GE.TOKSK_CD = SH.TOKSK_CD AND  ");
                SB.AppendLine("   GE.GENBA_CD = SH.GENBA_CD AND  ");
                SB.AppendLine("   GE.KAISYA_CD =  '" + EscSqlStr(FK01.gstrKaiCd) + " '");
                SB.AppendLine("WHERE ");
                // The row is chosen by PI_DataNo and the logged-in company code; the body read
                // then uses the KAISYA_CD stored on this row.
                SB.AppendLine(" SH.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ");
                SB.AppendLine(" SH.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");

                ds = new DataSet();
                iRet = FK01.gcnnMain.ExecuteAdapter(SB.ToString(), ref ds);
                if (iRet != Com01Def.Com01Err.Nrm)
                {
                    // Inv returns 15 with an empty message; other failures return -255 with a
                    // message.
                    if (iRet == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "仕入データヘッダの読み込みに失敗しました。";
                    return functionReturnValue;
                }
                // Only the first row is used. An empty result makes the Rows[0] indexer throw, and
                // the catch turns that into -255 with the exception text.
                var R = ds.Tables[0].Rows[0];
                SetToStructHd(ref R, ref Hd);

                // 指定の仕入データヘッダのデータボディを読み込む
                if (Read_D32_SIR_BD(ref Hd, ref PO_ErrMsg) < 0)
                    return functionReturnValue;
                // Hd was passed by ref, so it now carries the body lines and totals. Only a
                // negative body result stops before this point, so a body read that returns 15
                // still lets the header be appended.
                m_Rireki.Add(Hd);

                // Success after both the header read and the body read.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // Builds the message from the exception text plus this method's class and name,
                // taken from stack frame 0.
                var stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            finally
            {
                // The DataSet is disposed on every path, including the early returns; any error
                // during disposal is ignored.
                try
                {
                    if (ds is object)
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception)
                {
                }
            }

            return functionReturnValue;
        }

        /// <summary>
        /// 指定の仕入データヘッダのデータボディを読み込む
        /// </summary>
        /// <param name="P_OneHd">データヘッダ情報</param>
        /// <param name="PO_ErrMsg">エラーメッセージ</param>
        /// <returns>0:正常　0<>:異常</returns>
        private int Read_D32_SIR_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            // Same conventions as the log reader: -255 by default, 15 for Inv, 0 only at the end
            // of the try.
            int functionReturnValue = -255;
            Com01Def.Com01Err iRet = default;
            var SB = new System.Text.StringBuilder();
            DataSet ds = default;
            // Working line shared across the rows of one MEI_SEQ and added when the sequence
            // changes or after the loop.
            typBd Bd = new typBd();
            // A value of -255 means no line has been started yet.
            int MEI_SEQ = -255;

            try
            {
                PO_ErrMsg = "";
                SB.Length = 0;
                SB.AppendLine("SELECT ");
                SB.AppendLine(" SB.*, ");
                // Same lookup columns and ISNULL defaults as the log reader, so SetToStructBd sees
                // the same column set from either table.
                SB.AppendLine(" ISNULL(HB.LINE_NO, 0) AS HLINE_NO, ");
                SB.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ");
                SB.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
                SB.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
                SB.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
                SB.AppendLine(" ISNULL(D11.DEN_NO, 0) AS URI_DEN_NO, ");
                SB.AppendLine(" ISNULL(D53.KENSYU_NO, 0) AS KENSYU_NO, ");
                SB.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ");
                SB.AppendLine("FROM ");
                SB.AppendLine(" D32_SIR_BD AS SB ");
                SB.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ");
                SB.AppendLine("   HB.HDATA_NO = SB.HDATA_NO AND ");
                SB.AppendLine("   HB.HMEI_SEQ = SB.HMEI_SEQ AND ");
                SB.AppendLine("   HB.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
                SB.AppendLine("   JB.JDATA_NO = SB.JDATA_NO AND ");
                SB.AppendLine("   JB.JMEI_SEQ = SB.JMEI_SEQ AND ");
                SB.AppendLine("   JB.GYO_SYU_FL = " + Conversions.ToString((short)FKDef.genmGyoSyuFl.KihonLine) + " AND ");
                SB.AppendLine("   JB.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                SB.AppendLine("   DK.DENKU_CD = SB.DENKU_CD AND ");
                SB.AppendLine("   DK.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
                SB.AppendLine("   SK.SOUKO_CD = SB.SOUKO_CD AND ");
                SB.AppendLine("   SK.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
                SB.AppendLine("   HS.HIN_SYU_CD = SB.HIN_SYU_CD AND ");
                SB.AppendLine("   HS.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
                SB.AppendLine("  (SB.KAZEI_CD = KH.KAZEI) ");
                SB.AppendLine(" LEFT JOIN D11_URI_HD AS D11 ON ");
                SB.AppendLine("   D11.DATA_NO = SB.URI_DATA_NO AND ");
                SB.AppendLine("   D11.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ");
                SB.AppendLine("   D53.KENSYU_DATA_NO = SB.KENSYU_DATA_NO AND ");
                SB.AppendLine("   D53.KAISYA_CD = '" + EscSqlStr(FK01.gstrKaiCd) + "' ");
                SB.AppendLine("WHERE ");
                // Unlike the log reader there is no MNT_YMD filter. KAISYA_CD comes from the
                // header, so SetToStructHd must have filled it first.
                SB.AppendLine(" SB.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ");
                SB.AppendLine(" SB.KAISYA_CD = '" + EscSqlStr(P_OneHd.KAISYA_CD) + "' ");
                SB.AppendLine("ORDER BY ");
                // Same order as the history read. The grouping loop needs each MEI_SEQ's rows
                // adjacent with the normal row first.
                SB.AppendLine(" SB.LINE_NO, SB.MEI_SEQ, SB.GYO_SYU_FL ");

                ds = new DataSet();
                // Fills ds from the built SQL; only Nrm goes on to row processing.
                iRet = FK01.gcnnMain.ExecuteAdapter(SB.ToString(), ref ds);
                if (iRet != Com01Def.Com01Err.Nrm)
                {
                    // Inv gives 15 with no message; any other failure gives -255 and a message.
                    if (iRet == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "仕入データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                // Same three routes as in the log reader: the special DEN_NO keeps each row as its
                // own line, rows at or past gunyTAX_LAST_LINE_NO feed only IKKATUZEI_Sum, and all
                // other rows are grouped by MEI_SEQ.
                for (int I = 0, lastRow = ds.Tables[0].Rows.Count - 1; I <= lastRow; I++)
                {
                    var R = ds.Tables[0].Rows[I];
                    // MEI_SEQ stays -255 in this mode, so neither the flush after the loop nor the
                    // totals block runs.
                    if (P_OneHd.DEN_NO == 999999999)
                    {
                        SetToStructBd(ref R, ref Bd);
                        // Accumulates onto the existing GokeiKin without resetting it first.
                        P_OneHd.GokeiKin = P_OneHd.GokeiKin + Bd.IKKATUZEI;
                        P_OneHd.Bd.Add(Bd);
                    }
                    else if (Conversions.ToInteger(R["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
                    {
                        // 一括記入行
                        P_OneHd.IKKATUZEI_Sum = P_OneHd.IKKATUZEI_Sum + Conversions.ToDecimal(R["IKKATUZEI"]);
                    }
                    else if (Conversions.ToInteger(R["MEI_SEQ"]) != MEI_SEQ)
                    {
                        // 仕入明細SEQが変わった時
                        if (MEI_SEQ != -255)
                            P_OneHd.Bd.Add(Bd);   // 今まで作って来た行データを追加
                        // A new sequence has to open with a Normal row, because SetToStructBd
                        // fills the line's own fields from that row.
                        MEI_SEQ = Conversions.ToInteger(R["MEI_SEQ"]);
                        if (Conversions.ToInteger(R["GYO_SYU_FL"]) != Conversions.ToInteger(FKDef.genmGyoSyuFl.Normal))
                        {
                            // 行種類フラグが通常行ではない
                            PO_ErrMsg = "システムエラーです。" + "\r\n" + "\r\n" + "行種類フラグが「0：通常行」のレコードがありません。" + "\r\n" + "（仕入データボディ　仕入データNo[" + Conversions.ToString(Conversions.ToInteger(R["DATA_NO"])) + "]　仕入明細SEQ[" + Conversions.ToString(Conversions.ToInteger(R["MEI_SEQ"])) + "]）";
                            // Lines added before the error remain in P_OneHd.Bd, since the header
                            // is passed by ref.
                            return functionReturnValue;
                        }

                        // データをセットして行を作る
                        SetToStructBd(ref R, ref Bd);
                    }
                    // 基本行の時
                    else if (Conversions.ToInteger(R["GYO_SYU_FL"]) == Conversions.ToInteger(FKDef.genmGyoSyuFl.KihonLine))
                    {
                        // 税抜金額行の作成
                        SetToStructBd2(ref R, ref Bd.KihonLine);
                    }
                    else
                    {
                        // システムエラー
                        PO_ErrMsg = "システムエラーです。" + "\r\n" + "\r\n" + "行種類フラグが不正なレコードが存在しています。" + "\r\n" + "（仕入データボディ　仕入データNo[" + Conversions.ToString(Conversions.ToInteger(R["DATA_NO"])) + "]　仕入明細SEQ[" + Conversions.ToString(Conversions.ToInteger(R["MEI_SEQ"])) + "]）";
                        // Reached when a row repeats the current MEI_SEQ with a flag other than
                        // KihonLine.
                        return functionReturnValue;
                    }
                }
                // Flushes the final sequence, which no later MEI_SEQ change would add.
                if (MEI_SEQ != -255)
                    P_OneHd.Bd.Add(Bd);   // 今まで作って来た行データを追加

                // Totals are derived only in grouped mode.
                if (P_OneHd.DEN_NO != 999999999)
                {
                    // 数量、金額、税額の合計を編集
                    for (int ii = 0, lastLine = P_OneHd.Bd.Count - 1; ii <= lastLine; ii++)
                    {
                        // Each line adds its own amounts and its KihonLine amounts onto the
                        // header's existing sums; nothing zeroes them first.
                        P_OneHd.ZEIOFF_Sum = P_OneHd.ZEIOFF_Sum + P_OneHd.Bd[ii].ZEIOFF + P_OneHd.Bd[ii].KihonLine.ZEIOFF;
                        P_OneHd.ZEI_Sum = P_OneHd.ZEI_Sum + P_OneHd.Bd[ii].ZEI + P_OneHd.Bd[ii].KihonLine.ZEI;
                        P_OneHd.KIN_Sum = P_OneHd.KIN_Sum + P_OneHd.Bd[ii].KIN + P_OneHd.Bd[ii].KihonLine.KIN;
                    }

                    // 伝票毎消費税額を編集
                    switch (P_OneHd.TAX_PROC_FL)
                    {
                        // The summed tax becomes the slip tax only under DenSoto, DenShiire and
                        // DenUri. Other rules get 0.
                        case FKDef.genmTaxProcFl.DenSoto:
                        case FKDef.genmTaxProcFl.DenShiire:
                        case FKDef.genmTaxProcFl.DenUri:
                            {
                                // The slip tax equals the summed line tax, KihonLine tax included.
                                P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
                                break;
                            }

                        default:
                            {
                                P_OneHd.ZEI_Denpyo = 0m;
                                break;
                            }
                    }

                    // 伝票毎合計金額を編集
                    switch (P_OneHd.TAX_PROC_FL)
                    {
                        // Under DenSoto, GokeiKin is KIN_Sum plus ZEI_Denpyo.
                        case FKDef.genmTaxProcFl.DenSoto:
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
                                break;
                            }

                        default:
                            {
                                // For every rule other than DenSoto the total is KIN_Sum alone,
                                // even where ZEI_Denpyo was set.
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
                                break;
                            }
                    }
                }

                // Reached only after all rows have been handled.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // The message names this method's class and name from stack frame 0, after the
                // exception text.
                var stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            finally
            {
                // Runs after the early returns as well, so ds is released on every path; errors
                // from Dispose are swallowed.
                try
                {
                    if (ds is object)
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception)
                {
                }
            }

            // Returns 0, 15 or -255 as set above.
            return functionReturnValue;
        }
    }
}
