/*
 * Reads order headers and their body lines from the database into the typHd and typBd structs that
 * the form keeps as its history, and totals the amounts. Read_D21_HTU_HD builds a SQL string, runs
 * it through FK01.gcnnMain, maps the first row with SetToStructHd and then calls Read_D22_HTU_BD.
 * The body readers map each line with SetToStructBd while adding its amounts into the header's
 * running sums. SetToStructHd zeroes those sums and creates the Bd list, so it must run on a
 * header before any body reader is given that header. The body readers then derive the slip tax
 * and the slip total from TAX_PROC_FL.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Globalization;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_DR21_001 : FRM_COM01_001
    {
        /// <summary>
        /// Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. a'b
        /// becomes a''b; null yields an empty string. Every string spliced into the queries below
        /// goes through it.
        /// </summary>
        private static string EscapeSqlLiteral(string value)
        {
            return value == null ? "" : value.Replace("'", "''");
        }

        /// <summary>
        /// Reads the logged body lines of one header log entry, chosen by HDATA_NO, MNT_YMD and
        /// KAISYA_CD from P_OneHd and sorted by LINE_NO, and fills P_OneHd.Bd and its sums. Returns
        /// 0 on success, 15 when the adapter reports Com01Err.Inv (with no message), and -255 on
        /// any other failure with PO_ErrMsg set. P_OneHd must already have passed through
        /// SetToStructHd, because the sums are added to rather than reset, and Bd must exist.
        /// </summary>
        private int Read_DR22_HTU_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            // -255 stays the result on every path that does not reach the end of the try,
            // including a caught exception.
            int functionReturnValue = -255;

            Com01Def.Com01Err lngRtn;
            System.Text.StringBuilder strSQL = new System.Text.StringBuilder();
            DataSet dts = null;
            typBd OneBd = new typBd();

            try
            {
                // Cleared first so the caller sees a message only from this call.
                PO_ErrMsg = "";

                strSQL.Length = 0;        //初期化

                strSQL.AppendLine("SELECT ");
                strSQL.AppendLine(" HBL.*, ");
                // The LEFT JOINs keep each log line even when a master row is missing; ISNULL then
                // gives 0 or an empty string, so SetToStructBd always finds JLINE_NO and the *_RM
                // columns.
                strSQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ");
                strSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
                strSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
                strSQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
                strSQL.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ");
                strSQL.AppendLine("FROM ");
                strSQL.AppendLine(" DR22_HTU_BD_LOG AS HBL ");
                // Only order-body lines with GYO_SYU_FL 0 are joined to supply JLINE_NO.
                strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
                strSQL.AppendLine("   JB.JDATA_NO = HBL.JDATA_NO AND ");
                strSQL.AppendLine("   JB.JMEI_SEQ = HBL.JMEI_SEQ AND ");
                strSQL.AppendLine("   JB.GYO_SYU_FL = 0 AND ");
                strSQL.AppendLine("   JB.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                strSQL.AppendLine("   DK.DENKU_CD = HBL.DENKU_CD AND ");
                strSQL.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
                strSQL.AppendLine("   SK.SOUKO_CD = HBL.SOUKO_CD AND ");
                strSQL.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                // The product-type name is joined on the log line's own HIN_SYU_CD;
                // Read_D22_HTU_BD finds it through the order-body line instead.
                strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
                strSQL.AppendLine("   HS.HIN_SYU_CD = HBL.HIN_SYU_CD AND ");
                strSQL.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
                strSQL.AppendLine("  (HBL.KAZEI_CD = KH.KAZEI) ");
                strSQL.AppendLine("WHERE ");
                strSQL.AppendLine(" HBL.HDATA_NO = " + P_OneHd.HDATA_NO.ToString() + " AND ");
                // MNT_YMD is the second-precision text made by SetToStructHd, so it ties these
                // lines to one header log entry.
                strSQL.AppendLine(" HBL.MNT_YMD = '" + EscapeSqlLiteral(P_OneHd.MNT_YMD) + "' AND ");
                strSQL.AppendLine(" HBL.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ");
                strSQL.AppendLine("ORDER BY ");
                strSQL.AppendLine(" HBL.LINE_NO ");

                dts = new DataSet();
                // ExecuteAdapter fills dts; any non-zero result counts as a failure.
                lngRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString(), ref dts, "");
                if (lngRtn != 0)
                {
                    // Com01Err.Inv returns 15 and leaves PO_ErrMsg empty, unlike the other
                    // failure.
                    if (lngRtn == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "発注履歴データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                // 金額の合計を求める。
                for (int I = 0; I <= dts.Tables[0].Rows.Count - 1; I++)
                {
                    // Lines numbered at or above FK01.gunyTAX_LAST_LINE_NO only add their
                    // IKKATUZEI to the header and are not listed; all other lines are mapped,
                    // summed and listed. Example: two lines with KIN 1000 and 2000 and ZEI 100 and
                    // 200 give KIN_Sum 3000 and ZEI_Sum 300.
                    if (Conversions.ToInteger(dts.Tables[0].Rows[I]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
                    {
                        P_OneHd.IKKATUZEI_Sum = decimal.Add(P_OneHd.IKKATUZEI_Sum, Conversions.ToDecimal(dts.Tables[0].Rows[I]["IKKATUZEI"]));
                        // 一括税は外税を含まない。
                    }
                    else
                    {
                        DataRow dr = dts.Tables[0].Rows[I];
                        // OneBd is reused for every row; Add stores a copy of the struct, so later
                        // rows do not change lines already added.
                        SetToStructBd(ref dr, ref OneBd);

                        P_OneHd.ZEIOFF_Sum = decimal.Add(P_OneHd.ZEIOFF_Sum, OneBd.ZEIOFF);
                        P_OneHd.ZEI_Sum = decimal.Add(P_OneHd.ZEI_Sum, OneBd.ZEI);
                        P_OneHd.KIN_Sum = decimal.Add(P_OneHd.KIN_Sum, OneBd.KIN);

                        P_OneHd.Bd.Add(OneBd);
                    }
                }

                // 伝票印字用税計を計算する。
                switch (P_OneHd.TAX_PROC_FL)
                {
                    // DenKomi and DenSoto put the summed line tax on the slip and every other mode
                    // puts 0; with ZEI_Sum 300 that is 300 or 0.
                    case FKDef.genmTaxProcFl.DenKomi:  // 伝票込み
                    case FKDef.genmTaxProcFl.DenSoto:
                        { 
                            P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
                            break;
                        }

                    default:
                        {
                            P_OneHd.ZEI_Denpyo = 0; 
                            break;
                        }
                }

                // 伝票印字用合計金額を計算する。
                switch (P_OneHd.TAX_PROC_FL)
                {
                    // With KIN_Sum 3000 and ZEI_Denpyo 300, DenSoto gives 3300, while DenKomi and
                    // the other modes keep 3000.
                    case FKDef.genmTaxProcFl.DenSoto:
                        { 
                            P_OneHd.GokeiKin = decimal.Add(P_OneHd.KIN_Sum, P_OneHd.ZEI_Denpyo);    //　消費税別に伝票印字する場合には、合計を税込にする。
                            break;
                        }
                    default:
                        { 
                            P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
                            break;
                        }
                }

                // Reached only when the query and every row conversion succeeded.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // Sets and then clears the Visual Basic Err state, so the error goes no further
                // than this handler.
                ProjectData.SetProjectError(ex);
                // Frame 0 is this method, so the message names this class and method after the
                // exception text.
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType + "\r\n" + sf.GetMethod().Name.ToString();
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    // The DataSet is disposed on every exit, the early returns included; an
                    // exception from Dispose is swallowed so it cannot replace the result.
                    if (dts != null)
            {
                        dts.Dispose();
                        dts = null;
                    }
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Reads the current header for PI_HDataNo in the logged-in company, loads its body with
        /// Read_D22_HTU_BD and appends it to m_Rireki, so it follows any log entries already there.
        /// Returns 0, 15 for Com01Err.Inv, or -255 with PO_ErrMsg set.
        /// </summary>
        private int Read_D21_HTU_HD(int PI_HDataNo, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            Com01Def.Com01Err lngRtn;
            System.Text.StringBuilder strSQL = new System.Text.StringBuilder();
            DataSet dts = null;
            typHd OneHd = new typHd();

            try
            {
                PO_ErrMsg = "";

                strSQL.Length = 0;        //初期化

                strSQL.AppendLine("SELECT ");
                strSQL.AppendLine(" HH.*, ");
                // SetToStructHd reads a LOG_FL column, so current rows supply this constant, which
                // ShowRireki shows through LogKbnNm.
                strSQL.AppendLine(" 0 AS LOG_FL, ");     // ログじゃないので'0'を設定します。
                strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
                strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
                strSQL.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ");
                strSQL.AppendLine(" ISNULL(GE.GENBA_NM1, '') AS GENBA_NM1, ");
                strSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
                strSQL.AppendLine("FROM ");
                strSQL.AppendLine(" D21_HTU_HD AS HH ");
                // M29_TANTO is joined twice: TN for the person in TAN_CD, TN2 for INPMAN, whose
                // name comes back as INPMAN_RM.
                strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
                strSQL.AppendLine("   TN.TAN_CD = HH.TAN_CD AND ");
                strSQL.AppendLine("   TN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
                strSQL.AppendLine("   JG.JIGYOU_CD = HH.JIGYOU_CD AND ");
                strSQL.AppendLine("   JG.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
                strSQL.AppendLine("   TN2.TAN_CD = HH.INPMAN AND ");
                strSQL.AppendLine("   TN2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ");
                strSQL.AppendLine("   TK.TOKSK_CD = HH.TOKSK_CD AND  ");
                strSQL.AppendLine("   TK.KAISYA_CD =  '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ");
                strSQL.AppendLine("   GE.TOKSK_CD = HH.TOKSK_CD AND  ");
                strSQL.AppendLine("   GE.GENBA_CD = HH.GENBA_CD AND  ");
                strSQL.AppendLine("   GE.KAISYA_CD =  '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine("WHERE ");
                strSQL.AppendLine(" HH.HDATA_NO = " + PI_HDataNo.ToString() + " AND ");
                strSQL.AppendLine(" HH.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");

                dts = new DataSet();
                lngRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString(), ref dts, "");
                if (lngRtn != 0)
                {
                    if (lngRtn == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "発注データヘッダの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                // Only the first row is used; an empty result makes Rows[0] throw, and the catch
                // turns that into PO_ErrMsg with -255.
                DataRow dr = dts.Tables[0].Rows[0];
                // SetToStructHd must come first because it resets the sums and creates the Bd that
                // Read_D22_HTU_BD adds into. If that body read fails, the method returns -255 with
                // the body's message and the header is never added to m_Rireki.
                SetToStructHd(ref dr, ref OneHd);

                // ボディデータ読み込み
                if (Read_D22_HTU_BD(ref OneHd, ref PO_ErrMsg) < 0) return functionReturnValue;

                // 発注履歴に加える
                m_Rireki.Add(OneHd);

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType + "\r\n" + sf.GetMethod().Name.ToString();
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    if (dts != null)
            {
                        dts.Dispose();
                        dts = null;
                    }
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Same steps as Read_DR22_HTU_BD_LOG but over the current body table, matched only on
        /// HDATA_NO and KAISYA_CD, so every current line of the order is read.
        /// </summary>
        private int Read_D22_HTU_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            Com01Def.Com01Err lngRtn;
            System.Text.StringBuilder strSQL = new System.Text.StringBuilder();
            DataSet dts = null;
            typBd OneBd = new typBd();

            try
            {
                PO_ErrMsg = "";

                strSQL.Length = 0;        //初期化

                strSQL.AppendLine("SELECT ");
                strSQL.AppendLine(" HB.*, ");
                strSQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ");
                strSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
                strSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
                strSQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
                strSQL.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ");
                strSQL.AppendLine("FROM ");
                strSQL.AppendLine(" D22_HTU_BD AS HB ");
                strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
                strSQL.AppendLine("   JB.JDATA_NO = HB.JDATA_NO AND ");
                strSQL.AppendLine("   JB.JMEI_SEQ = HB.JMEI_SEQ AND ");
                strSQL.AppendLine("   JB.GYO_SYU_FL = 0 AND ");
                strSQL.AppendLine("   JB.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                strSQL.AppendLine("   DK.DENKU_CD = HB.DENKU_CD AND ");
                strSQL.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
                strSQL.AppendLine("   SK.SOUKO_CD = HB.SOUKO_CD AND ");
                strSQL.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
                // The product-type name comes through the joined order-body line, so it is empty
                // when no order-body line with GYO_SYU_FL 0 matches.
                strSQL.AppendLine("   HS.HIN_SYU_CD = JB.HIN_SYU_CD AND ");
                strSQL.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + " '");
                strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
                strSQL.AppendLine("  (HB.KAZEI_CD = KH.KAZEI) ");
                strSQL.AppendLine("WHERE ");
                strSQL.AppendLine(" HB.HDATA_NO = " + P_OneHd.HDATA_NO.ToString() + " AND ");
                strSQL.AppendLine(" HB.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ");
                strSQL.AppendLine("ORDER BY ");
                strSQL.AppendLine(" HB.LINE_NO ");

                dts = new DataSet();
                lngRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString(), ref dts, "");
                if (lngRtn != 0)
                {
                    if (lngRtn == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "発注データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                // 金額の合計を求める。
                for (int I = 0; I <= dts.Tables[0].Rows.Count - 1; I++)
                {
                    // Same split as the log reader: tax-only lines feed IKKATUZEI_Sum, and the
                    // other lines are mapped, summed and listed in LINE_NO order.
                    if (Conversions.ToInteger(dts.Tables[0].Rows[I]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
                    {
                        P_OneHd.IKKATUZEI_Sum = decimal.Add(P_OneHd.IKKATUZEI_Sum, Conversions.ToDecimal(dts.Tables[0].Rows[I]["IKKATUZEI"]));
                        // 一括税は外税を含まない。
                    }
                    else
                    {
                        DataRow dr = dts.Tables[0].Rows[I];
                        SetToStructBd(ref dr, ref OneBd);

                        P_OneHd.ZEIOFF_Sum = decimal.Add(P_OneHd.ZEIOFF_Sum, OneBd.ZEIOFF);
                        P_OneHd.ZEI_Sum = decimal.Add(P_OneHd.ZEI_Sum, OneBd.ZEI);
                        P_OneHd.KIN_Sum = decimal.Add(P_OneHd.KIN_Sum, OneBd.KIN);

                        P_OneHd.Bd.Add(OneBd);
                    }
                }

                // 伝票印字用税計を計算する。
                switch (P_OneHd.TAX_PROC_FL)
                {
                    case FKDef.genmTaxProcFl.DenKomi:  // 伝票込み
                    case FKDef.genmTaxProcFl.DenSoto:
                        {
                            P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
                            break;
                        }
                    default:
                        {
                            P_OneHd.ZEI_Denpyo = 0;
                            break;
                        }
                }

                // 伝票印字用合計金額を計算する。
                switch (P_OneHd.TAX_PROC_FL)
                {
                    case FKDef.genmTaxProcFl.DenSoto:
                        {
                            P_OneHd.GokeiKin = decimal.Add(P_OneHd.KIN_Sum, P_OneHd.ZEI_Denpyo);    //　消費税別に伝票印字する場合には、合計を税込にする。
                            break;
                        }
                    default:
                        {
                            P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
                            break;
                        }
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType + "\r\n" + sf.GetMethod().Name.ToString();
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    if (dts != null)
            {
                        dts.Dispose();
                        dts = null;
                    }
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Copies one header row into PO_Struct, trimming text columns and casting flag columns to
        /// their FKDef enums. The row must carry LOG_FL and the joined TAN_RM, JIGYOU_RM, TOKSK_RM,
        /// GENBA_NM1 and INPMAN_RM columns that both header queries select. Because typHd is a
        /// struct, passing it by ref makes these writes land in the caller's variable.
        /// </summary>
        private void SetToStructHd(ref System.Data.DataRow PI_dr, ref typHd PO_Struct)
        {
            PO_Struct.KAISYA_CD = Conversions.ToString(PI_dr["KAISYA_CD"]).Trim();
            PO_Struct.HDATA_NO = Conversions.ToInteger(PI_dr["HDATA_NO"]);
            PO_Struct.HTU_NO = Conversions.ToString(PI_dr["HTU_NO"]).Trim();
            PO_Struct.SETL_YMD = Conversions.ToString(PI_dr["SETL_YMD"]).Trim();
            PO_Struct.DEN_YMD = Conversions.ToString(PI_dr["DEN_YMD"]).Trim();
            PO_Struct.NOUKI_YMD = Conversions.ToString(PI_dr["NOUKI_YMD"]).Trim();
            PO_Struct.SIRSK_CD = Conversions.ToString(PI_dr["SIRSK_CD"]).Trim();
            PO_Struct.SIRSK_NM1 = Conversions.ToString(PI_dr["SIRSK_NM1"]).Trim();
            PO_Struct.SIRSK_NM2 = Conversions.ToString(PI_dr["SIRSK_NM2"]).Trim();
            PO_Struct.GOTANTOU = Conversions.ToString(PI_dr["GOTANTOU"]).Trim();
            // Flags are read as integers and cast to the enums; a C# enum cast accepts any
            // integer, named or not.
            PO_Struct.GENKAKE_FL = (FKDef.genmGenKakeFl)Conversions.ToInteger(PI_dr["GENKAKE_FL"]);
            PO_Struct.TAX_PROC_FL = (FKDef.genmTaxProcFl)Conversions.ToInteger(PI_dr["TAX_PROC_FL"]);

            PO_Struct.TAN_CD = Conversions.ToString(PI_dr["TAN_CD"]).Trim();
            PO_Struct.TAN_RM = Conversions.ToString(PI_dr["TAN_RM"]).Trim();
            PO_Struct.BUKA_CD = Conversions.ToString(PI_dr["BUKA_CD"]).Trim();
            PO_Struct.JIGYOU_CD = Conversions.ToString(PI_dr["JIGYOU_CD"]).Trim();
            PO_Struct.JIGYOU_RM = Conversions.ToString(PI_dr["JIGYOU_RM"]).Trim();

            PO_Struct.TOKSK_CD = Conversions.ToString(PI_dr["TOKSK_CD"]).Trim();
            PO_Struct.TOKSK_RM = Conversions.ToString(PI_dr["TOKSK_RM"]).Trim();
            PO_Struct.GENBA_CD = Conversions.ToString(PI_dr["GENBA_CD"]).Trim();
            PO_Struct.GENBA_NM1 = Conversions.ToString(PI_dr["GENBA_NM1"]).Trim();
            PO_Struct.POST_NO = Conversions.ToString(PI_dr["POST_NO"]).Trim();
            PO_Struct.ADR1 = Conversions.ToString(PI_dr["ADR1"]).Trim();
            PO_Struct.ADR2 = Conversions.ToString(PI_dr["ADR2"]).Trim();
            PO_Struct.TELNO = Conversions.ToString(PI_dr["TELNO"]).Trim();

            PO_Struct.HTU_STATE = (FKDef.genmHtuState)Conversions.ToInteger(PI_dr["HTU_STATE"]);
            PO_Struct.TEKI_CD = Conversions.ToString(PI_dr["TEKI_CD"]).Trim();
            PO_Struct.TEKI_NM = Conversions.ToString(PI_dr["TEKI_NM"]).Trim();

            PO_Struct.MEMO = Conversions.ToString(PI_dr["MEMO"]).Trim();

            PO_Struct.FILE_PATH = Conversions.ToString(PI_dr["FILE_PATH"]).Trim();

            PO_Struct.DENHA_FL = Conversions.ToInteger(PI_dr["DENHA_FL"]);

            PO_Struct.LOG_FL = (FKDef.genmLogKbn)Conversions.ToInteger(PI_dr["LOG_FL"]);

            PO_Struct.MNT_PG_ID = Conversions.ToString(PI_dr["MNT_PG_ID"]).Trim();
            PO_Struct.MNT_PC_NM = Conversions.ToString(PI_dr["MNT_PC_NM"]).Trim();
            // Stored as invariant text to the second, and the log body query matches on exactly
            // this text.
            PO_Struct.MNT_YMD = Conversions.ToDate(PI_dr["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo);
            PO_Struct.INPMAN = Conversions.ToString(PI_dr["INPMAN"]).Trim();
            PO_Struct.INPMAN_RM = Conversions.ToString(PI_dr["INPMAN_RM"]).Trim();
            PO_Struct.CNTER = Conversions.ToInteger(PI_dr["CNTER"]);

            // Sums start at zero and Bd starts empty so the body readers can add into them.
            PO_Struct.ZEIOFF_Sum = 0;
            PO_Struct.ZEI_Sum = 0;
            PO_Struct.IKKATUZEI_Sum = 0;
            PO_Struct.ZEI_Denpyo = 0;
            PO_Struct.KIN_Sum = 0;
            PO_Struct.GokeiKin = 0;

            PO_Struct.Bd = new List<FRM_DR21_001.typBd>();
            PO_Struct.Bd.Clear();
        }
        /// <summary>
        /// Copies one body row into PO_Struct. It needs JLINE_NO and the DENKU_RM, SOUKO_RM,
        /// HIN_SYU_RM and KAZEI_RM columns that the body queries' joins produce. Codes are trimmed;
        /// HIN_NM1, KIKAKU and BIKOU keep their stored spacing.
        /// </summary>
        private void SetToStructBd(ref System.Data.DataRow PI_dr, ref typBd PO_Struct)
        {
            PO_Struct.LINE_NO = Conversions.ToInteger(PI_dr["LINE_NO"]);
            PO_Struct.JYU_NO = Conversions.ToString(PI_dr["JYU_NO"]).Trim();
            PO_Struct.JLINE_NO = Conversions.ToInteger(PI_dr["JLINE_NO"]);

            PO_Struct.DENKU_CD = Conversions.ToString(PI_dr["DENKU_CD"]).Trim();
            PO_Struct.DENKU_RM = Conversions.ToString(PI_dr["DENKU_RM"]).Trim();
            PO_Struct.NYUUKA_FL = (FKDef.genmNyuukaFl)Conversions.ToInteger(PI_dr["NYUUKA_FL"]);
            // A display word is set for the three known states; any other value leaves
            // NYUUKA_FL_NM as it was.
            switch (PO_Struct.NYUUKA_FL)
            {
                case FKDef.genmNyuukaFl.All: PO_Struct.NYUUKA_FL_NM = "完納";
                    break;
                case FKDef.genmNyuukaFl.Itibu: PO_Struct.NYUUKA_FL_NM = "一部";
                    break;
                case FKDef.genmNyuukaFl.Mi: PO_Struct.NYUUKA_FL_NM = "未納";
                    break;
            }
            PO_Struct.HIN_CD = Conversions.ToString(PI_dr["HIN_CD"]).Trim();
            PO_Struct.HIN_NM1 = Conversions.ToString(PI_dr["HIN_NM1"]);
            PO_Struct.KIKAKU = Conversions.ToString(PI_dr["KIKAKU"]);
            PO_Struct.SOUKO_CD = Conversions.ToString(PI_dr["SOUKO_CD"]).Trim();
            PO_Struct.SOUKO_RM = Conversions.ToString(PI_dr["SOUKO_RM"]).Trim();
            PO_Struct.NOUKI_YMD = Conversions.ToString(PI_dr["NOUKI_YMD"]).Trim();
            PO_Struct.SUR = Conversions.ToDecimal(PI_dr["SUR"]);
            PO_Struct.TANI_NM = Conversions.ToString(PI_dr["TANI_NM"]).Trim();
            PO_Struct.TANKA = Conversions.ToDecimal(PI_dr["TANKA"]);
            PO_Struct.KIN = Conversions.ToDecimal(PI_dr["KIN"]);
            PO_Struct.HIN_SYU_CD = Conversions.ToString(PI_dr["HIN_SYU_CD"]).Trim();
            PO_Struct.HIN_SYU_RM = Conversions.ToString(PI_dr["HIN_SYU_RM"]).Trim();
            PO_Struct.BIKOU = Conversions.ToString(PI_dr["BIKOU"]);
            PO_Struct.CHECK_MK = Conversions.ToInteger(PI_dr["CHECK_MK"]);

            PO_Struct.KAZEI_CD = Conversions.ToString(PI_dr["KAZEI_CD"]).Trim();
            PO_Struct.KAZEI_RM = Conversions.ToString(PI_dr["KAZEI_RM"]).Trim();
            PO_Struct.ZEIOFF = Conversions.ToDecimal(PI_dr["ZEIOFF"]);
            PO_Struct.ZEI = Conversions.ToDecimal(PI_dr["ZEI"]);
            PO_Struct.IKKATUZEI = Conversions.ToDecimal(PI_dr["IKKATUZEI"]);
        }
    }
}
