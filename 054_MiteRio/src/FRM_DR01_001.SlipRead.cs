/*
 * Loads quotation data from the database into typHd and typBd structures and computes header
 * totals from the loaded detail lines. Read_D01_MIT_HD reads one header by quotation number, calls
 * Read_D02_MIT_BD to fill its body and totals, and then appends the result to the form's m_Rireki
 * list. Read_DR02_MIT_BD does the same body work against the history body table, keyed also by the
 * MNT_YMD stamp. Each reader builds its SQL by concatenation, quoting string values through
 * EscapeSqlLiteral, runs it through FK01.gcnnMain.ExecuteAdapter and returns 0 on success, 15 when
 * the adapter reports Inv, or -255 otherwise. The body readers group ordered rows into one typBd
 * per MMEI_SEQ before summing, so their ORDER BY is part of how they work.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_DR01_001 : FRM_COM01_001
    {
        /// <summary>
        /// Doubles every single quote so the value can sit inside a '...' SQL literal, and turns
        /// null into an empty string; for example AB'C becomes AB''C.
        /// </summary>
        private static string EscapeSqlLiteral(string value)
        {
            return value == null ? "" : value.Replace("'", "''");
        }

        /// <summary>
        /// Reads the history body rows of one quotation snapshot into P_OneHd.Bd and then fills the
        /// header's total fields from them. P_OneHd must already hold MDATA_NO, MNT_YMD and
        /// KAISYA_CD, which make up the WHERE clause.
        /// </summary>
        private int Read_DR02_MIT_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            // -255 is the failure value; it stays in place on every path that does not reach the
            // Inv or success assignment, including the early returns inside the row loop and the
            // catch block.
            int functionReturnValue = -255;

            var objDB_Err = default(Com01Def.Com01Err);
            var SB = new StringBuilder();
            DataSet objDS = null;
            typBd OneMeisai = default(typBd);
            // Sentinel meaning that no detail group has been started yet; it detects MMEI_SEQ
            // changes and decides whether a pending OneMeisai must be added to Bd.
            int wNowMmeiSEQ = -255;
            // Cleared first so a caller can tell a plain no-data result (15 with an empty message)
            // from a failure that filled in text.
            PO_ErrMsg = "";

            SB.Length = 0;
            // The ISNULL wrappers give every lookup column a value even when a LEFT JOIN finds no
            // master row, so unmatched codes read as an empty name or 0 rather than DBNull; a
            // Hin_TANI_JUR of 0 then makes that line add nothing to the weight total.
            SB.AppendLine("SELECT ");
            SB.AppendLine(" MBL.*, ");
            SB.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
            SB.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
            SB.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
            SB.AppendLine(" ISNULL(HS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ");
            SB.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ");
            SB.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ");
            SB.AppendLine(" ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM, ");
            SB.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
            SB.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");
            SB.AppendLine("FROM ");
            SB.AppendLine(" DR02_MIT_BD_LOG AS MBL ");
            // Each master join except the tax one is limited to the logged-in company
            // FK01.gstrKaiCd, while the WHERE clause uses the company stored in P_OneHd.
            SB.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
            SB.AppendLine("   DK.DENKU_CD = MBL.DENKU_CD AND ");
            SB.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
            SB.AppendLine("   SK.SOUKO_CD = MBL.SOUKO_CD AND ");
            SB.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
            SB.AppendLine("   HS.HIN_SYU_CD = MBL.HIN_SYU_CD AND ");
            SB.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            // M37_HAIHEN is joined twice: HAIHEN_FL 0 resolves HAIT_KBN and HAIHEN_FL 1 resolves
            // HENK_KBN, so each code gets its own name column.
            SB.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
            SB.AppendLine("   HAIHEN_1.HAIHEN_FL = 0 AND ");
            SB.AppendLine("   HAIHEN_1.HAIHEN_CD = MBL.HAIT_KBN AND ");
            SB.AppendLine("   HAIHEN_1.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
            SB.AppendLine("   HAIHEN_2.HAIHEN_FL = 1 AND ");
            SB.AppendLine("   HAIHEN_2.HAIHEN_CD = MBL.HENK_KBN AND ");
            SB.AppendLine("   HAIHEN_2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            // This join matches on the tax code alone, with no company condition.
            SB.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ");
            SB.AppendLine("  (MBL.KAZEI_CD = KZ.KAZEI) ");
            SB.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
            SB.AppendLine("   SR.SIRSK_CD = MBL.SIRSK_CD AND ");
            SB.AppendLine("   SR.KAISYA_CD= '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
            SB.AppendLine("   HN.HIN_CD = MBL.HIN_CD AND ");
            SB.AppendLine("   HN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine("WHERE ");
            // MDATA_NO is numeric and goes in unquoted; MNT_YMD picks one snapshot out of the
            // quotation's history rows.
            SB.AppendLine(" MBL.MDATA_NO = " + Conversions.ToString(P_OneHd.MDATA_NO) + " AND ");
            SB.AppendLine(" MBL.MNT_YMD = '" + EscapeSqlLiteral(P_OneHd.MNT_YMD) + "' AND ");
            SB.AppendLine(" MBL.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ");
            // The grouping loop depends on this order: rows of one MMEI_SEQ arrive together, the
            // first of them must be the normal line, and tax rows, whose LINE_NO is at or above
            // the tax threshold, come after every ordinary line.
            SB.AppendLine("ORDER BY ");
            SB.AppendLine(" MBL.LINE_NO, MBL.MMEI_SEQ, MBL.GYO_SYU_FL ");

            try
            {
                objDS = new DataSet();
                objDB_Err = FK01.gcnnMain.ExecuteAdapter(SB.ToString(), ref objDS);
                // 見積履歴データボディ読込SQL
                if (objDB_Err != Com01Def.Com01Err.Nml)
                {
                    // エラー
                    if (objDB_Err == Com01Def.Com01Err.Inv)
                        functionReturnValue = 15; // データがない
                    else
                        PO_ErrMsg = "見積履歴データボディの読み込みに失敗しました。";
                }
                else
                {
                    // Only the first table is read. An empty result leaves Bd untouched and still
                    // returns 0, with the totals recomputed from whatever the header fields
                    // already hold.
                    DataTable DT = objDS.Tables[0];

                    // 見積データ明細情報セットループ
                    {
                        // Each row is folded into a detail: a tax row only records the lump-sum
                        // tax, the first row of a new MMEI_SEQ starts a detail from its
                        // normal-line values, and a further row with the same MMEI_SEQ must be the
                        // basic line and fills that detail's KihonLine.
                        var lastRow = DT.Rows.Count - 1;
                        for (int i = 0; i <= lastRow; i++)
                        {
                            var Row = DT.Rows[i];
                            // 消費税行
                            if (Conversions.ToInteger(Row["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
                            {
                                // A tax row changes neither wNowMmeiSEQ nor OneMeisai; if several
                                // tax rows exist, the last one read wins.
                                P_OneHd.IKKATUZEI_TaxLine = Conversions.ToDecimal(Row["IKKATUZEI"]);
                            }
                            else if (Conversions.ToInteger(Row["MMEI_SEQ"]) != wNowMmeiSEQ)
                            {
                                // A finished detail is added only when the sequence changes, so
                                // each typBd enters Bd after all its rows are read; the last group
                                // is added after the loop.
                                if (wNowMmeiSEQ != -255)
                                {
                                    // 見積データボディ配列追加
                                    P_OneHd.Bd.Add(OneMeisai);
                                }

                                // 見積データボディ格納域初期化
                                wNowMmeiSEQ = Conversions.ToInteger(Row["MMEI_SEQ"]);
                                // The first row of each group must be the normal line; for
                                // example, if the first row seen for MMEI_SEQ 3 is the basic line,
                                // the read stops here.
                                if (Conversions.ToInteger(Row["GYO_SYU_FL"]) != (int)FKDef.genmGyoSyuFl.NormalLine)
                                {
                                    // 通常行なしでエラー
                                    PO_ErrMsg = "システムエラーです。\r\n\r\n行種類フラグが「0：通常行」のレコードがありません。\r\n（見積履歴データボディ　見積データNo[" + Conversions.ToString(Conversions.ToInteger(Row["MDATA_NO"])) + "]　見積明細SEQ[" + Conversions.ToString(Conversions.ToInteger(Row["MMEI_SEQ"])) + "]　更新日時[" + Conversions.ToString(Row["MNT_YMD"]) + "]）";
                                    // Returns -255 with the message set; details already added
                                    // stay in P_OneHd.Bd and no totals are computed.
                                    return functionReturnValue;
                                }

                                // 見積データ一行データセット
                                SetToStructBd(ref Row, ref OneMeisai);
                            }
                            else
                            {
                                // A later row of the same MMEI_SEQ; only the basic line type is
                                // accepted, and it is written into the KihonLine of the detail
                                // started above, so a second basic row would overwrite the first.
                                var wGyoSyuFl = (FKDef.genmGyoSyuFl)Conversions.ToInteger(Row["GYO_SYU_FL"]);

                                // 見積データ一行データセット
                                if (wGyoSyuFl == FKDef.genmGyoSyuFl.KihonLine)
                                {
                                    SetToStructBd2(ref Row, ref OneMeisai.KihonLine);
                                }
                                else
                                {
                                    // 行種類フラグ不正でエラー
                                    PO_ErrMsg = "システムエラーです。\r\n\r\n行種類フラグが不正なレコードが存在しています。\r\n（見積履歴データボディ　見積データNo[" + Conversions.ToString(Conversions.ToInteger(Row["MDATA_NO"])) + "]　見積明細SEQ[" + Conversions.ToString(Conversions.ToInteger(Row["MMEI_SEQ"])) + "]　更新日時[" + Conversions.ToString(Row["MNT_YMD"]) + "]）";
                                    // Any other line type ends the read with -255, leaving earlier
                                    // details in Bd just as the missing-normal-line exit does.
                                    return functionReturnValue;
                                }
                            }
                        }
                    }
                    // Adds the final group, which no later sequence change could flush; the
                    // sentinel check keeps an empty result, or one holding only tax rows, from
                    // adding an empty detail.
                    if (wNowMmeiSEQ != -255)
                    {
                        // 見積データボディ配列追加
                        P_OneHd.Bd.Add(OneMeisai);
                    }

                    // リソースの解放
                    DT = null;

                    // ★★★
                    // 集計処理
                    // ★★★
                    {
                        // Totals are added with += onto the header's existing fields and are not
                        // reset here, so they must start at zero and this method must run once per
                        // header, or the sums count twice.
                        var lastLine = P_OneHd.Bd.Count - 1;
                        for (int k = 0; k <= lastLine; k++)
                        {
                            string wDenkuCD = P_OneHd.Bd[k].DENKU_CD;
                            // A line whose DENKU_CD is CA1 to CA4, or whose LOSS_FL is not Normal,
                            // is left out of every total, weight included. The code comparison is
                            // exact and case-sensitive.
                            if (wDenkuCD != "CA1" && wDenkuCD != "CA2" && wDenkuCD != "CA3" && wDenkuCD != "CA4" && P_OneHd.Bd[k].LOSS_FL == FKDef.genmLossFl.Normal)
                            {
                                // 対象伝区以外 & 正常
                                // ★全明細
                                P_OneHd.ZEIOFF_Sum += P_OneHd.Bd[k].ZEIOFF + P_OneHd.Bd[k].KihonLine.ZEIOFF;       // 税抜外税
                                // Tax-excluded amount, tax, amount and cost each add the detail's
                                // own value plus its KihonLine value.
                                P_OneHd.ZEI_Sum += P_OneHd.Bd[k].ZEI + P_OneHd.Bd[k].KihonLine.ZEI;                // 消費税
                                // The four rental categories put the normal-line KIN into
                                // Rental_Sum; every other category goes to Other_Sum.
                                switch (P_OneHd.Bd[k].HIN_SYU_BNR)                                    // 商品種区分
                                {
                                    case FKDef.genmHinSyuBnr.Rent_Normal:           // リース
                                    case FKDef.genmHinSyuBnr.Rent_Khk:              // リース契約
                                    case FKDef.genmHinSyuBnr.Rent_Higime:           // 賃貸（日貸）
                                    case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew:    // 賃貸（月貸・日割）
                                        {
                                            // リース料合計金額
                                            P_OneHd.Rental_Sum += P_OneHd.Bd[k].KIN;
                                            break;
                                        }

                                    default:
                                        {
                                            // その他合計金額
                                            P_OneHd.Other_Sum += P_OneHd.Bd[k].KIN;
                                            break;
                                        }
                                }
                                // ★基本行
                                P_OneHd.Kihon_Sum += P_OneHd.Bd[k].KihonLine.KIN;
                                // ★合計
                                P_OneHd.KIN_Sum += P_OneHd.Bd[k].KIN + P_OneHd.Bd[k].KihonLine.KIN;          // 金額
                                // For each included detail, KIN_Sum grows by exactly what
                                // Rental_Sum or Other_Sum and Kihon_Sum grow by together; for
                                // example a rental line with KIN 800 and a basic line of 200 adds
                                // 800 to Rental_Sum, 200 to Kihon_Sum and 1000 to KIN_Sum. Cost
                                // follows the same two-part sum.
                                P_OneHd.GENKA_Sum += P_OneHd.Bd[k].GENKA + P_OneHd.Bd[k].KihonLine.GENKA;         // 原価
                                // Weight uses only the normal line, with no KihonLine part: unit
                                // weight times SUR, so a unit weight of 2.5 and SUR 4 add 10.
                                P_OneHd.Jur_Sum += P_OneHd.Bd[k].Hin_TANI_JUR * P_OneHd.Bd[k].SUR;  // 重量
                            }
                        }
                    }

                    // 集計情報セット
                    P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum;
                    // Guards the division below; a zero amount total, such as an empty body, gives
                    // a rate of 0 instead of a DivideByZeroException.
                    if (P_OneHd.KIN_Sum == 0m)
                    {
                        P_OneHd.ArariRit = 0;
                    }
                    else
                    {
                        // Margin rate in percent, rounded to 0 decimal places by
                        // COM07_RoundDecimal in UpDown mode and stored as an integer; for example
                        // KIN_Sum 1000 and GENKA_Sum 750 give ArariGak 250 and 250 * 100 / 1000 =
                        // 25. A negative margin gives a negative rate.
                        P_OneHd.ArariRit = Conversions.ToInteger(Com07.COM07_RoundDecimal(Convert.ToDouble(P_OneHd.ArariGak * 100m / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown));           // 粗利Ｒ
                    }
                    // The slip shows the summed tax only for DenNuki and DenSoto; every other
                    // TAX_PROC_FL value shows 0.
                    switch (P_OneHd.TAX_PROC_FL)            // 消費税額
                    {
                        case FKDef.genmTaxProcFl.DenNuki:       // 非加算
                        case FKDef.genmTaxProcFl.DenSoto:       //  外税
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
                    // Only DenSoto adds that tax to the grand total: KIN_Sum 1000 and ZEI_Sum 100
                    // give GokeiKin 1100 under DenSoto but 1000 under DenNuki, which still shows
                    // 100 as slip tax. IKKATUZEI_TaxLine enters neither figure.
                    switch (P_OneHd.TAX_PROC_FL)            // 合計税額
                    {
                        case FKDef.genmTaxProcFl.DenSoto:   // 外税
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
                                break;
                            }

                        default:
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
                                break;
                            }
                    }

                    // 正常終了
                    functionReturnValue = 0; // 関数値
                }
            }
            catch (Exception ex)
            {
                // Frame 0 of a new StackTrace is this method, so the message ends with its
                // reflected type and name, and the return value stays -255.
                var frm = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + frm.GetMethod().ReflectedType.ToString() + "\r\n" + frm.GetMethod().Name;
            }
            finally
            {
                try
                {
                    // Runs on every exit, including the early returns inside the loop; any
                    // exception from Dispose is swallowed so it cannot replace the result or
                    // message already set.
                    if (objDS != null)
                    {
                        objDS.Dispose();
                        objDS = null;
                    }
                }
                catch (Exception ex)
                {
                }
            }

            return functionReturnValue;
        }

        /// <summary>
        /// Reads one quotation header by number for the logged-in company, loads its body and
        /// totals through Read_D02_MIT_BD, and on success appends the filled header to m_Rireki.
        /// Returns 0, 15 when the header query reports Inv, or -255 with PO_ErrMsg set.
        /// </summary>
        private int Read_D01_MIT_HD(int PI_MDataNo, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            var objDB_Err = default(Com01Def.Com01Err);
            var SB = new StringBuilder();
            DataSet objDS = null;
            typHd wOneHd = default(typHd);
            PO_ErrMsg = "";

            SB.Length = 0;
            SB.AppendLine("SELECT ");
            SB.AppendLine(" MH.*, ");
            // Gives every returned row a LOG_FL column holding the constant 0 for the row mapping.
            SB.AppendLine(" 0 AS LOG_FL, ");
            SB.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
            SB.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
            SB.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
            SB.AppendLine("FROM ");
            SB.AppendLine(" D01_MIT_HD AS MH ");
            SB.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
            SB.AppendLine("   TN.TAN_CD = MH.TAN_CD AND ");
            SB.AppendLine("   TN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
            SB.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
            SB.AppendLine("   JG.JIGYOU_CD = MH.JIGYOU_CD AND ");
            SB.AppendLine("   JG.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
            // M29_TANTO is joined a second time on INPMAN so the input person's name comes back as
            // INPMAN_RM beside the person in charge's TAN_RM.
            SB.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
            SB.AppendLine("   TN2.TAN_CD = MH.INPMAN AND ");
            SB.AppendLine("   TN2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
            SB.AppendLine("WHERE ");
            SB.AppendLine(" MH.MDATA_NO = " + Conversions.ToString(PI_MDataNo) + " AND ");
            // The header is filtered by the logged-in company; the body read then filters by the
            // KAISYA_CD that SetToStructHd puts into wOneHd.
            SB.AppendLine(" MH.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");

            try
            {
                objDS = new DataSet();
                objDB_Err = FK01.gcnnMain.ExecuteAdapter(SB.ToString(), ref objDS);
                // 見積データヘッダ読込SQL
                if (objDB_Err != Com01Def.Com01Err.Nml)
                {
                    // エラー
                    if (objDB_Err == Com01Def.Com01Err.Inv)
                        functionReturnValue = 15; // データがない
                    else
                        PO_ErrMsg = "見積データヘッダの読み込みに失敗しました。";
                }
                else
                {
                    // 見積データ情報セット
                    {
                        // Only the first returned row is mapped.
                        var Row = objDS.Tables[0].Rows[0];
                        // The body read must follow this mapping, because Read_D02_MIT_BD takes
                        // its keys from wOneHd and adds its totals onto the fields set here. Only
                        // a negative body result stops the header: a result of 15 still lets it
                        // reach m_Rireki with no details.
                        SetToStructHd(ref Row, ref wOneHd);

                        // 見積データボディ情報読込
                        if (Read_D02_MIT_BD(ref wOneHd, ref PO_ErrMsg) < 0)
                            return functionReturnValue;
                    }

                    // ★★★
                    // 見積履歴配列追加
                    // ★★★
                    m_Rireki.Add(wOneHd);

                    // 正常終了
                    functionReturnValue = 0; // 関数値
                }
            }
            catch (Exception ex)
            {
                // Reported the same way as in the history reader; a failure here, including one
                // inside SetToStructHd, leaves m_Rireki unchanged because the add comes last.
                var frm = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + frm.GetMethod().ReflectedType.ToString() + "\r\n" + frm.GetMethod().Name;
            }
            finally
            {
                try
                {
                    // As in the other readers, disposal errors are swallowed so they cannot hide
                    // the result.
                    if (objDS != null)
                    {
                        objDS.Dispose();
                        objDS = null;
                    }
                }
                catch (Exception ex)
                {
                }
            }

            return functionReturnValue;
        }

        /// <summary>
        /// Reads the current body rows of one quotation into P_OneHd.Bd and computes the header
        /// totals, with the same grouping and summing steps as Read_DR02_MIT_BD but on D02_MIT_BD
        /// and without the MNT_YMD filter. P_OneHd must carry MDATA_NO and KAISYA_CD.
        /// </summary>
        private int Read_D02_MIT_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            var objDB_Err = default(Com01Def.Com01Err);
            var SB = new StringBuilder();
            DataSet objDS = null;
            typBd OneMeisai = default(typBd);
            // Sentinel for no detail group started yet, as in the history reader.
            int wNowMmeiSEQ = -255;
            // This also clears the message reference that Read_D01_MIT_HD passed in, so only this
            // method's outcome is reported back.
            PO_ErrMsg = "";

            SB.Length = 0;
            SB.AppendLine("SELECT ");
            SB.AppendLine(" MB.*, ");
            SB.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
            SB.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
            SB.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
            SB.AppendLine(" ISNULL(HS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ");
            SB.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ");
            SB.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ");
            SB.AppendLine(" ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM, ");
            SB.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
            SB.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");
            SB.AppendLine("FROM ");
            SB.AppendLine(" D02_MIT_BD AS MB ");
            SB.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
            SB.AppendLine("   DK.DENKU_CD = MB.DENKU_CD AND ");
            SB.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
            SB.AppendLine("   SK.SOUKO_CD = MB.SOUKO_CD AND ");
            SB.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
            SB.AppendLine("   HS.HIN_SYU_CD = MB.HIN_SYU_CD AND ");
            SB.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
            SB.AppendLine("   HAIHEN_1.HAIHEN_FL = 0 AND ");
            SB.AppendLine("   HAIHEN_1.HAIHEN_CD = MB.HAIT_KBN AND ");
            SB.AppendLine("   HAIHEN_1.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
            SB.AppendLine("   HAIHEN_2.HAIHEN_FL = 1 AND ");
            SB.AppendLine("   HAIHEN_2.HAIHEN_CD = MB.HENK_KBN AND ");
            SB.AppendLine("   HAIHEN_2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ");
            SB.AppendLine("  (MB.KAZEI_CD = KZ.KAZEI) ");
            SB.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
            SB.AppendLine("   SR.SIRSK_CD = MB.SIRSK_CD AND ");
            SB.AppendLine("   SR.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
            SB.AppendLine("   HN.HIN_CD = MB.HIN_CD AND ");
            SB.AppendLine("   HN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "'");
            SB.AppendLine("WHERE ");
            // With no MNT_YMD condition every body row of the quotation is read, which is what
            // separates this query from the history one.
            SB.AppendLine(" MB.MDATA_NO = " + Conversions.ToString(P_OneHd.MDATA_NO) + " AND ");
            SB.AppendLine(" MB.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ");
            // Required by the grouping loop: rows of one MMEI_SEQ together, the normal line first
            // in each group, tax rows after all ordinary lines.
            SB.AppendLine("ORDER BY ");
            SB.AppendLine(" MB.LINE_NO, MB.MMEI_SEQ, MB.GYO_SYU_FL ");

            try
            {
                objDS = new DataSet();
                objDB_Err = FK01.gcnnMain.ExecuteAdapter(SB.ToString(), ref objDS);
                // 見積データボディ読込SQL
                if (objDB_Err != Com01Def.Com01Err.Nml)
                {
                    // エラー
                    if (objDB_Err == Com01Def.Com01Err.Inv)
                        functionReturnValue = 15; // データがない
                    else
                        PO_ErrMsg = "見積データボディの読み込みに失敗しました。";
                }
                else
                {
                    // An empty result leaves Bd untouched, returns 0, and still lets the header be
                    // added by Read_D01_MIT_HD.
                    DataTable DT = objDS.Tables[0];

                    // 見積データ明細情報セットループ
                    {
                        var lastRow = DT.Rows.Count - 1;
                        for (int i = 0; i <= lastRow; i++)
                        {
                            var Row = DT.Rows[i];
                            // 消費税行
                            if (Conversions.ToInteger(Row["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
                            {
                                // Records the lump-sum tax only; the last tax row read wins.
                                P_OneHd.IKKATUZEI_TaxLine = Conversions.ToDecimal(Row["IKKATUZEI"]);
                            }
                            else if (Conversions.ToInteger(Row["MMEI_SEQ"]) != wNowMmeiSEQ)
                            {
                                // Flushes the previous group when MMEI_SEQ changes.
                                if (wNowMmeiSEQ != -255)
                                {
                                    // 見積データボディ配列追加
                                    P_OneHd.Bd.Add(OneMeisai);
                                }

                                // 見積データボディ格納域初期化
                                wNowMmeiSEQ = Conversions.ToInteger(Row["MMEI_SEQ"]);
                                // A group that does not begin with the normal line ends the read.
                                if (Conversions.ToInteger(Row["GYO_SYU_FL"]) != (int)FKDef.genmGyoSyuFl.NormalLine)
                                {
                                    // 通常行なしでエラー
                                    PO_ErrMsg = "システムエラーです。\r\n\r\n行種類フラグが「0：通常行」のレコードがありません。\r\n（見積データボディ　見積データNo[" + Conversions.ToString(Conversions.ToInteger(Row["MDATA_NO"])) + "]　見積明細SEQ[" + Conversions.ToString(Conversions.ToInteger(Row["MMEI_SEQ"])) + "]）";
                                    // Returns -255, which makes Read_D01_MIT_HD return without
                                    // adding the header, with this message passed back.
                                    return functionReturnValue;
                                }

                                // 見積データ一行データセット
                                SetToStructBd(ref Row, ref OneMeisai);
                            }
                            else
                            {
                                var wGyoSyuFl = (FKDef.genmGyoSyuFl)Conversions.ToInteger(Row["GYO_SYU_FL"]);

                                // 見積データ一行データセット
                                if (wGyoSyuFl == FKDef.genmGyoSyuFl.KihonLine)
                                {
                                    // Fills the basic line of the current detail; a repeated basic
                                    // row overwrites it.
                                    SetToStructBd2(ref Row, ref OneMeisai.KihonLine);
                                }
                                else
                                {
                                    // 行種類フラグ不正でエラー
                                    PO_ErrMsg = "システムエラーです。\r\n\r\n行種類フラグが不正なレコードが存在しています。\r\n（見積データボディ　見積データNo[" + Conversions.ToString(Conversions.ToInteger(Row["MDATA_NO"])) + "]　見積明細SEQ[" + Conversions.ToString(Conversions.ToInteger(Row["MMEI_SEQ"])) + "]）";
                                    // Unknown line types also end the read with -255, keeping
                                    // details already added in Bd.
                                    return functionReturnValue;
                                }
                            }
                        }
                    }
                    // Adds the last group; skipped when no ordinary row was seen.
                    if (wNowMmeiSEQ != -255)
                    {
                        // 見積データボディ配列追加
                        P_OneHd.Bd.Add(OneMeisai);
                    }

                    // リソースの解放
                    DT = null;

                    // ★★★
                    // 集計処理
                    // ★★★
                    {
                        // Sums are added onto the header's fields, so the header must come freshly
                        // mapped from SetToStructHd and be summed once.
                        var lastLine = P_OneHd.Bd.Count - 1;
                        for (int k = 0; k <= lastLine; k++)
                        {
                            string wDenkuCD = P_OneHd.Bd[k].DENKU_CD;
                            // Excludes CA1 to CA4 lines and non-Normal LOSS_FL lines from every
                            // total below.
                            if (wDenkuCD != "CA1" && wDenkuCD != "CA2" && wDenkuCD != "CA3" && wDenkuCD != "CA4" && P_OneHd.Bd[k].LOSS_FL == FKDef.genmLossFl.Normal)
                            {
                                // 対象伝区以外 & 正常
                                // ★全明細
                                P_OneHd.ZEIOFF_Sum += P_OneHd.Bd[k].ZEIOFF + P_OneHd.Bd[k].KihonLine.ZEIOFF;       // 税抜外税
                                P_OneHd.ZEI_Sum += P_OneHd.Bd[k].ZEI + P_OneHd.Bd[k].KihonLine.ZEI;                // 消費税
                                switch (P_OneHd.Bd[k].HIN_SYU_BNR)                                    // 商品種区分
                                {
                                    case FKDef.genmHinSyuBnr.Rent_Normal:           // リース
                                    case FKDef.genmHinSyuBnr.Rent_Khk:              // リース契約
                                    case FKDef.genmHinSyuBnr.Rent_Higime:           // 賃貸（日貸）
                                    case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew:    // 賃貸（月貸・日割）
                                        {
                                            // リース料合計金額
                                            P_OneHd.Rental_Sum += P_OneHd.Bd[k].KIN;
                                            break;
                                        }

                                    default:
                                        {
                                            // その他合計金額
                                            P_OneHd.Other_Sum += P_OneHd.Bd[k].KIN;
                                            break;
                                        }
                                }
                                // ★基本行
                                P_OneHd.Kihon_Sum += P_OneHd.Bd[k].KihonLine.KIN;
                                // ★合計
                                P_OneHd.KIN_Sum += P_OneHd.Bd[k].KIN + P_OneHd.Bd[k].KihonLine.KIN;          // 金額
                                P_OneHd.GENKA_Sum += P_OneHd.Bd[k].GENKA + P_OneHd.Bd[k].KihonLine.GENKA;         // 原価
                                // Weight counts only the normal line, unit weight times SUR.
                                P_OneHd.Jur_Sum += P_OneHd.Bd[k].Hin_TANI_JUR * P_OneHd.Bd[k].SUR;  // 重量
                            }
                        }
                    }

                    // 集計情報セット
                    P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum;
                    // Zero amount total gives a rate of 0 and avoids the division.
                    if (P_OneHd.KIN_Sum == 0m)
                    {
                        P_OneHd.ArariRit = 0;
                    }
                    else
                    {
                        // Same percentage rounding as in the history reader; KIN_Sum 2000 and
                        // GENKA_Sum 1500 give a rate of 25.
                        P_OneHd.ArariRit = Conversions.ToInteger(Com07.COM07_RoundDecimal(Convert.ToDouble(P_OneHd.ArariGak * 100m / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown));           // 粗利Ｒ
                    }
                    // Slip tax is the summed tax for DenNuki and DenSoto only, otherwise 0.
                    switch (P_OneHd.TAX_PROC_FL)            // 消費税額
                    {
                        case FKDef.genmTaxProcFl.DenNuki:       // 非加算
                        case FKDef.genmTaxProcFl.DenSoto:       //  外税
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
                    // Only DenSoto adds the slip tax into GokeiKin; other settings take the amount
                    // total as it is.
                    switch (P_OneHd.TAX_PROC_FL)            // 合計税額
                    {
                        case FKDef.genmTaxProcFl.DenSoto:   // 外税
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
                                break;
                            }

                        default:
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
                                break;
                            }
                    }

                    // 正常終了
                    functionReturnValue = 0; // 関数値
                }
            }
            catch (Exception ex)
            {
                // Leaves -255 and a message naming this method.
                var frm = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + frm.GetMethod().ReflectedType.ToString() + "\r\n" + frm.GetMethod().Name;
            }
            finally
            {
                try
                {
                    // Disposal runs on every exit and its errors are swallowed.
                    if (objDS != null)
                    {
                        objDS.Dispose();
                        objDS = null;
                    }
                }
                catch (Exception ex)
                {
                }
            }

            return functionReturnValue;
        }
    }
}
