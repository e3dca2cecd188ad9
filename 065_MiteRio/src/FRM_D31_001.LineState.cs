/*
 * Sets which cells of one multi-row line in the main sheet can be edited, and renumbers and
 * rewrites slip codes across all lines of that sheet. Both per-line methods first lock fields
 * FldCnt_Dsp-1 down to 1, then unlock a chosen set. The final state therefore depends only on the
 * line's current cell values, not on earlier calls. A field's cell is at the line's first row plus
 * the field's Dan offset, in its Retu column, as described by m_SpdInfo. Exceptions become a
 * message naming this class and method; the int methods then return -255 instead of 0.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Locks fields FldCnt_Dsp-1 down to 1 and leaves field 0 as it is. It then unlocks fields
        /// 1, 4, 6, 9, 11, 17, 18, 10, 21, 22 and 23 for every slip code and opens more according
        /// to the code. Returns 0, or -255 with PO_sErrMsg set when any step throws, including an
        /// OverflowException from the checked row sums.
        /// </summary>
        private int SpdSetCellState_OneLine_RelayHtu(int PI_FirstRow, ref string PO_sErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                FarPoint.Win.Spread.SheetView spd = spd1_Main;
                string sDenku = SpdComm.GetCellValue_String(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[(int)fldId.DENKU_CD].Dan), m_SpdInfo.Fld[(int)fldId.DENKU_CD].Retu);
                string sCode = SpdComm.GetCellValue_String(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[5].Dan), m_SpdInfo.Fld[5].Retu);
                // The stock-requirement cell holds an integer that is cast straight to
                // genmZaikoYouhi; only the Need value matters below, and only for field 8.
                int iZaikoYouhi = SpdComm.GetCellValue_Integer(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[(int)fldId.ZAIKO_YOUHI].Dan), m_SpdInfo.Fld[(int)fldId.ZAIKO_YOUHI].Retu);
                FKDef.genmZaikoYouhi eEigyoZaiko = (FKDef.genmZaikoYouhi)iZaikoYouhi;
                bool bFlag = SpdComm.GetCellValue_Boolean(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[61].Dan), m_SpdInfo.Fld[61].Retu);

                // 明細
                for (int I = checked(m_SpdInfo.FldCnt_Dsp - 1); I >= 1; I += -1)
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[I].Dan), m_SpdInfo.Fld[I].Retu, false);
                // 番線
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[1].Dan), m_SpdInfo.Fld[1].Retu, true);
                // 品名
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[4].Dan), m_SpdInfo.Fld[4].Retu, true);
                // 数量
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[6].Dan), m_SpdInfo.Fld[6].Retu, true);
                // 単価
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[9].Dan), m_SpdInfo.Fld[9].Retu, true);
                // 通貨
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[11].Dan), m_SpdInfo.Fld[11].Retu, true);
                // 為替レート
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[17].Dan), m_SpdInfo.Fld[17].Retu, true);
                // 配賦レート
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[18].Dan), m_SpdInfo.Fld[18].Retu, true);
                // 販売金額
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[10].Dan), m_SpdInfo.Fld[10].Retu, true);
                // 消費税コード
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[21].Dan), m_SpdInfo.Fld[21].Retu, true);
                // 得意なし品名
                spd1_Main.Cells[checked(PI_FirstRow + m_SpdInfo.Fld[22].Dan), m_SpdInfo.Fld[22].Retu].Locked = false;
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[22].Dan), m_SpdInfo.Fld[22].Retu, true);
                // 別紙番号
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[23].Dan), m_SpdInfo.Fld[23].Retu, true);

                // A null slip code is treated as "", which matches no case, so only the common
                // fields are open.
                switch (sDenku ?? "")
                {
                    // For these four codes field 3 opens. Field 8 is editable only when
                    // gunyUSE_SOUKO is Ari and the stock requirement is Need; otherwise it stays
                    // locked from the loop.
                    case "110":
                    case "120":
                    case "111":
                    case "121":
                        {
                            SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[3].Dan), m_SpdInfo.Fld[3].Retu, true);
                            // 倉庫コードは受払なしの品目につけられない
                            if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[8].Dan), m_SpdInfo.Fld[8].Retu, (eEigyoZaiko == FKDef.genmZaikoYouhi.Need));
                            break;
                        }
                    // 112 and 122 get the same field 8 rule, but field 3 stays locked; codes such
                    // as 113 add nothing.
                    case "112":
                    case "122":
                        {
                            if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[8].Dan), m_SpdInfo.Fld[8].Retu, (eEigyoZaiko == FKDef.genmZaikoYouhi.Need));
                            break;
                        }
                }

                // Writes the sheet reference back, since every SpdComm call takes it by ref.
                spd1_Main = spd;
                functionReturnValue = 0;

            }
            catch (Exception ex)
            {
                // Frame 0 of a new StackTrace is this method, so the message ends with this form's
                // type and this method's name, not the frame that threw.
                PO_sErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }

            return functionReturnValue;
        }

        /// <summary>
        /// Uses the same lock-then-unlock scheme, but the always-open set is fields 6, 9, 11, 10,
        /// 17, 18, 21, 22 and 23. Fields 1 and 5 open only while the trimmed URI_DEN cell is empty.
        /// Item categories of 101 and above open date and meter fields; lower ones open the
        /// warehouse fields. Returns 0 or -255.
        /// </summary>
        private int SpdSetCellState_OneLine_SirStart(int PI_FirstRow, ref string PO_sErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                FarPoint.Win.Spread.SheetView spd = spd1_Main;
                string sDenku = SpdComm.GetCellValue_String(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[(int)fldId.DENKU_CD].Dan), m_SpdInfo.Fld[(int)fldId.DENKU_CD].Retu);
                string sCode = SpdComm.GetCellValue_String(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[5].Dan), m_SpdInfo.Fld[5].Retu);
                int iZaikoYouhi = SpdComm.GetCellValue_Integer(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[(int)fldId.ZAIKO_YOUHI].Dan), m_SpdInfo.Fld[(int)fldId.ZAIKO_YOUHI].Retu);
                FKDef.genmZaikoYouhi eEigyoZaiko = (FKDef.genmZaikoYouhi)iZaikoYouhi;
                // The category is compared numerically with 101 below, so the numbering of
                // genmHinSyuBnr decides the branch.
                int iHinSyuBnr = SpdComm.GetCellValue_Integer(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[(int)fldId.HIN_SYU_BNR].Dan), m_SpdInfo.Fld[(int)fldId.HIN_SYU_BNR].Retu);
                FKDef.genmHinSyuBnr eHinSyuBnr = (FKDef.genmHinSyuBnr)iHinSyuBnr;
                string sUriDenpyo = SpdComm.GetCellValue_String(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[(int)fldId.URI_DEN].Dan), m_SpdInfo.Fld[(int)fldId.URI_DEN].Retu);
                // After trimming, a cell of only spaces counts as empty and unlocks fields 1 and
                // 5.
                sUriDenpyo = sUriDenpyo.Trim();

                // 明細
                for (int I = checked(m_SpdInfo.FldCnt_Dsp - 1); I >= 1; I += -1)
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[I].Dan), m_SpdInfo.Fld[I].Retu, false);
                // 品名
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[6].Dan), m_SpdInfo.Fld[6].Retu, true);
                // 数量
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[9].Dan), m_SpdInfo.Fld[9].Retu, true);
                // 単価
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[11].Dan), m_SpdInfo.Fld[11].Retu, true);
                // 通貨
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[10].Dan), m_SpdInfo.Fld[10].Retu, true);
                // 為替レート
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[17].Dan), m_SpdInfo.Fld[17].Retu, true);
                // 配賦レート
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[18].Dan), m_SpdInfo.Fld[18].Retu, true);
                // 消費税コード
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[21].Dan), m_SpdInfo.Fld[21].Retu, true);
                // 得意なし品名
                spd1_Main.Cells[checked(PI_FirstRow + m_SpdInfo.Fld[22].Dan), m_SpdInfo.Fld[22].Retu].Locked = false;
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[22].Dan), m_SpdInfo.Fld[22].Retu, true);
                // 別紙番号
                SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[23].Dan), m_SpdInfo.Fld[23].Retu, true);

                //  売上伝票番号の項目が空の時点は、顧客コード・品種区分をロックしない。
                if (sUriDenpyo == "")
                {
                    // 得意先コード
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[1].Dan), m_SpdInfo.Fld[1].Retu, true);
                    // 顧客コード
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[5].Dan), m_SpdInfo.Fld[5].Retu, true);
                }

                // 品種区分がレンタル系の伝票だったら、納期は必ず入力できる。
                if ((int)eHinSyuBnr >= 101)
                {
                    // In this branch fields 3 and 8 stay locked whatever the slip code.
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[12].Dan), m_SpdInfo.Fld[12].Retu, true);   // 納期
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[14].Dan), m_SpdInfo.Fld[14].Retu, true);   // 形態
                    // Example: Rent_TukigimeOnly opens 12, 14, 15, 19 and 20 but not 16.
                    // Rent_TukigimeHiwariNew opens 12, 14, 15, 16, 19 and 20. Any other category
                    // of 101 or more opens 12, 14, 16, 19 and 20.
                    if ((eHinSyuBnr == FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew) | (eHinSyuBnr == FKDef.genmHinSyuBnr.Rent_TukigimeOnly))
                    {
                        SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[15].Dan), m_SpdInfo.Fld[15].Retu, true);    // 契約開始日
                    }

                    if (eHinSyuBnr != FKDef.genmHinSyuBnr.Rent_TukigimeOnly)
                        SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[16].Dan), m_SpdInfo.Fld[16].Retu, true);    // 契約日
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[19].Dan), m_SpdInfo.Fld[19].Retu, true);   // 発生ﾒｰﾀｰ値
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[20].Dan), m_SpdInfo.Fld[20].Retu, true);   // 現在ﾒｰﾀｰ値
                }
                else
                {
                    // Below 101, field 3 opens for every code. Field 8 follows the warehouse-use
                    // and Need rule only for the six codes listed; other codes leave it locked.
                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[3].Dan), m_SpdInfo.Fld[3].Retu, true);   // 倉庫コード
                    switch (sDenku ?? "")
                    {
                        case "110":
                        case "120":
                        case "111":
                        case "121":
                        case "112":
                        case "122":
                            {
                                // 倉庫コードは受払なしの品目につけられない
                                if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                                    SpdComm.SetCellState_Editable(ref spd, checked(PI_FirstRow + m_SpdInfo.Fld[8].Dan), m_SpdInfo.Fld[8].Retu, (eEigyoZaiko == FKDef.genmZaikoYouhi.Need));
                                break;
                            }
                    }
                }

                spd1_Main = spd;
                functionReturnValue = 0;

            }
            catch (Exception ex)
            {
                PO_sErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }

            return functionReturnValue;
        }



        /// <summary>
        /// 番号付け
        /// </summary>
        private void SpdReNumber()
        {
            string sErrMsg = "";

            int I;
            int C;
            int J;
            int J_End;
            int iNo = 0;

            try
            {
                // The last row to number is RowCount - 1, minus DanSuu rows when
                // m_GamenKyoka.RowAdd is set, so those trailing rows get no number.
                J_End = checked(spd1_Main.RowCount - 1);
                if (m_GamenKyoka.RowAdd)
                {
                    J_End = checked(J_End - m_SpdInfo.DanSuu);
                }

                FarPoint.Win.Spread.SheetView spd = spd1_Main;
                for (I = 0, J = m_SpdInfo.DanSuu, J_End = checked(J_End - m_SpdInfo.DanSuu + 1); (J >= 0) ? (I <= J_End) : (I >= J_End); I = checked(I + J))
                {
                    C = checked(I + m_SpdInfo.Fld[0].Dan);

                    // A line whose field 0 is true gets a blank header and uses no number.
                    // Example: flags false, true, false give headers 1, blank, 2.
                    if (SpdComm.GetCellValue_Boolean(ref spd, C, m_SpdInfo.Fld[0].Retu))
                    {
                        spd1_Main.RowHeader.Cells[I, 0].Value = "";
                    }
                    else
                    {
                        iNo = checked(iNo + 1);

                        // 番号を表示
                        spd1_Main.RowHeader.Cells[I, 0].Value = iNo;
                    }
                }
                spd1_Main = spd;
            }
            catch (Exception ex)
            {
                sErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }

            // Errors are shown here, titled with C_GAMEN_NAME, because this method returns nothing
            // to its caller.
            if (sErrMsg != "")
            {
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }

            return;
        }


        /// <summary>
        /// 画面上に表示されている明細の伝票を置き換える。
        /// （引取で原価系フラグを変更した時）
        /// </summary>
        /// <param name="PO_ErrMsg"></param>
        private int SpdReplaceDenku_ForGenkakeFlChanging(ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                FarPoint.Win.Spread.SheetView spd = spd1_Main;
                // This is the same bound as in SpdReNumber in one expression: the first row of the
                // last line, leaving out DanSuu trailing rows when RowAdd is set.
                int J_End = checked(spd1_Main.RowCount - 1 - (m_GamenKyoka.RowAdd ? m_SpdInfo.DanSuu : 0) - m_SpdInfo.DanSuu + 1);
                for (int I = 0; I <= J_End; I = checked(I + m_SpdInfo.DanSuu))
                {
                    string sDenku = SpdComm.GetCellValue_String(ref spd, checked(I + m_SpdInfo.Fld[(int)fldId.DENKU_CD].Dan), m_SpdInfo.Fld[(int)fldId.DENKU_CD].Retu);

                    // Each pair differs only in the middle digit: a code becomes 12x when
                    // m_Target.GENKAKE_FL is Cash and 11x otherwise. Example: "111" on a Cash
                    // target becomes "121", and "121" on a non-Cash target becomes "111".
                    switch (sDenku ?? "")
                    {
                        case "110":
                        case "120":
                            {
                                if (m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash)
                                    sDenku = "120";
                                else
                                    sDenku = "110";
                                break;
                            }
                        case "111":
                        case "121":
                            {
                                if (m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash)
                                    sDenku = "121";
                                else
                                    sDenku = "111";
                                break;
                            }
                        case "112":
                        case "122":
                            {
                                if (m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash)
                                    sDenku = "122";
                                else
                                    sDenku = "112";
                                break;
                            }
                        case "113":
                        case "123":
                            {
                                if (m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash)
                                    sDenku = "123";
                                else
                                    sDenku = "113";
                                break;
                            }
                        // 114 and 190 keep their code but still go through the lookup and name
                        // rewrite below.
                        case "114":
                        case "190":
                            {
                                // そのままにしておく
                                break;
                            }
                        // Any other code, including an empty cell, stops the scan with -255. Lines
                        // already visited keep their rewritten code and name.
                        default:
                            {
                                PO_ErrMsg = "システムエラーです。\r\n表示中の伝票の明細に予期しない伝区「" + sDenku + "」が設定されています。";
                                return functionReturnValue;
                            }
                    }

                    // The resulting code must exist in m_DenkuSir; an index of -1 also aborts the
                    // scan midway.
                    int iDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, sDenku);

                    if (iDenkuIdx == -1)
                    {
                        PO_ErrMsg = "システムエラーです。\r\n伝区マスタに伝区コード＝" + sDenku + "のレコードがありません。";
                        return functionReturnValue;
                    }

                    // Code and name are written together so the shown name matches the code. bFlg
                    // is reset before each call because it is passed by ref.
                    bool bFlg = false;
                    SpdComm.SetCellValue_String(ref spd, checked(I + m_SpdInfo.Fld[(int)fldId.DENKU_CD].Dan), m_SpdInfo.Fld[(int)fldId.DENKU_CD].Retu, sDenku, ref bFlg);
                    bFlg = false;
                    SpdComm.SetCellValue_String(ref spd, checked(I + m_SpdInfo.Fld[(int)fldId.DENKU_RM].Dan), m_SpdInfo.Fld[(int)fldId.DENKU_RM].Retu, m_DenkuSir[iDenkuIdx].DENKU_RM, ref bFlg);
                    spd1_Main = spd;
                }
                // 0 is returned only after every line was rewritten.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }
            return functionReturnValue;
        }
    }
}
