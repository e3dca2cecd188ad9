/*
 * Keeps one logical grid line consistent after an edit: it fills the line from a chosen item,
 * clears it, derives the lease-end remark and flag from the lease-end date, and derives the MESSON
 * quantity and price from the returned, missing and scrapped counts. Data with no visible cell
 * lives in m_SpdHideFldLst. Each handler reads its entry, changes it and writes it back at the
 * same index. Header state steers several branches: cboSimeType's tag, txtLeaseEndYmd and
 * MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD. Each handler catches its own exceptions and reports them in a
 * message box, so callers never see an exception from these methods.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using VB = Microsoft.VisualBasic;

namespace MiteRio
{
    public partial class FRM_D53_001 : FRM_COM01_001
    {
        /// <summary>
        /// 品目入力時の処理
        /// </summary>
        private void SpdInput_On_HinCd_Input(int PI_FirstRow, MDL_D53_001.gtypHenkZanHin PI_HenkZanHinStruct)
        {
            // Declared outside the try so that both the catch block and the finally block can
            // reach it.
            string L_strLastErrMsg = "";

            try
            {
                int L_TaisyouGyou;
                typSpdHideFld L_SpdHidden;
                // A local alias for the sheet, needed because every SpdComm helper takes the sheet
                // by ref.
                FarPoint.Win.Spread.SheetView L_Spd = spd1_Main;
                // Passed by ref to every SetCellValue call in this method. Its value afterwards is
                // never read here.
                bool L_blnFlg = false;
                // Changes made to L_SpdHidden reach m_SpdHideFldLst only through the write-back at
                // the same index near the end of the method, so any new hidden field must be set
                // before that assignment.
                L_SpdHidden = new typSpdHideFld();
                // Each logical line spans m_SpdInfo.DanSuu sheet rows. Every field is addressed as
                // PI_FirstRow plus that field's Dan offset, in that field's Retu column.
                L_TaisyouGyou = SpdComm.GetCellValue_Integer(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Retu);

                // The hideGRP cell holds the index into m_SpdHideFldLst for this line, so hidden
                // data stays with its line even when rows are added or renumbered. The visible row
                // number must not be used as the index.
                L_SpdHidden = m_SpdHideFldLst[L_TaisyouGyou];

                // 品名
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.Hin_NM1].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.Hin_NM1].Retu, PI_HenkZanHinStruct.HIN_NM1, ref L_blnFlg);

                // 規格
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KIKAKU].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KIKAKU].Retu, PI_HenkZanHinStruct.KIKAKU, ref L_blnFlg);

                // 仕入先
                L_SpdHidden.SIRSK_CD = PI_HenkZanHinStruct.SIRSK_CD;
                // Only the supplier name goes into a visible cell. The supplier code is kept in
                // the hidden record.
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SIRSK_RM].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SIRSK_RM].Retu, PI_HenkZanHinStruct.SIRSK_RM, ref L_blnFlg);

                // 受注NO
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.JYU_NO].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.JYU_NO].Retu, PI_HenkZanHinStruct.JYU_NO, ref L_blnFlg);

                // LINE_NO
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LINE_NO].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LINE_NO].Retu, PI_HenkZanHinStruct.LINE_NO, ref L_blnFlg);

                // 返却残数量
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkZanSur].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkZanSur].Retu, PI_HenkZanHinStruct.HenkZanSur, ref L_blnFlg);

                // 返品数量
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkinSur].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkinSur].Retu, 0, ref L_blnFlg);

                // リース止日
                SpdComm.SetCellValue_Date(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_YMD].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_YMD].Retu, txtLeaseEndYmd.Text.Trim(), ref L_blnFlg);

                // リース締め
                if (Conversions.ToInteger(cboSimeType.SelectedItem.Tag) == 0)
                {
                    // This is an ordinal string compare, so it orders dates correctly only while
                    // both sides use the same fixed-width digit layout. A lease end on or before
                    // the billing close date marks the line with the flag.
                    if (string.Compare(txtLeaseEndYmd.Text.Trim(), Com06.Com06_99toDD(MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD)) <= 0)
                    {
                        // An empty lease-end box compares at or below the close-date string, so it
                        // also sets the flag. When the close-type tag is not 0, this block is
                        // skipped and the flag cell keeps whatever value it already held.
                        SpdComm.SetCellValue_Boolean(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Retu, true, ref L_blnFlg);
                    }
                    else
                    {
                        // Reached only when the lease-end text sorts after the close-date string.
                        SpdComm.SetCellValue_Boolean(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Retu, false, ref L_blnFlg);
                    }
                }

                // 各数量・単価のクリア
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.REIKI].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.REIKI].Retu, "", ref L_blnFlg);
                // The missing count is reset to 0 so that the quantity handlers start this line
                // from zero.
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KeppinSur].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KeppinSur].Retu, 0, ref L_blnFlg);
                // Price cells are blanked with an empty string, not set to 0.
                // SpdInput_On_MessonSur_Input also writes this cell as text, either a backslash
                // plus the price or an empty string.
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_TNK].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_TNK].Retu, "", ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HAIKYAKU_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HAIKYAKU_SUR].Retu, 0, ref L_blnFlg);
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.ZENSON_TNK].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.ZENSON_TNK].Retu, "", ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.ZENSON_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.ZENSON_SUR].Retu, 0, ref L_blnFlg);
                // The three in-house maintenance counts are reset here. Their remark fields are
                // cleared in the hidden record below.
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_1_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_1_SUR].Retu, 0, ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_2_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_2_SUR].Retu, 0, ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_3_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_3_SUR].Retu, 0, ref L_blnFlg);

                //// 隠し型 格納
                L_SpdHidden.KENSYU_MEI_SEQ = 0;
                // A KENSYU_MEI_SEQ of 0 makes SpdInput_On_MessonSur_Input skip its search of
                // m_KensyuOld for this line, so a freshly chosen item is never matched against
                // earlier details.
                L_SpdHidden.HIK_MEI_SEQ = 0;
                L_SpdHidden.SIRSK_CD = PI_HenkZanHinStruct.SIRSK_CD;
                // JDATA_NO and JMEI_SEQ are copied from the chosen item struct onto the line's
                // hidden record.
                L_SpdHidden.JDATA_NO = PI_HenkZanHinStruct.JDATA_NO;
                L_SpdHidden.JMEI_SEQ = PI_HenkZanHinStruct.JMEI_SEQ;
                L_SpdHidden.LEASE_END_AKA_FL = 0;
                L_SpdHidden.UriDenCnt = 0;
                // The MESSON item fields start as the line's own item. SpdInput_On_MessonSur_Input
                // may later replace the name, both prices and the supplier from an earlier detail,
                // but never the code.
                L_SpdHidden.MESSON_HIN_CD = PI_HenkZanHinStruct.HIN_CD;
                L_SpdHidden.MESSON_HIN_NM = PI_HenkZanHinStruct.HIN_NM1;
                // The ZENSON price fields are seeded from the MESSON unit prices of the item, so
                // both start with the same prices.
                L_SpdHidden.MESSON_TANKA = PI_HenkZanHinStruct.Hin_MESSON_TNK_NUKI;
                L_SpdHidden.MESSON_GENTANKA = PI_HenkZanHinStruct.Hin_MESSON_GEN_TNK_NUKI;
                L_SpdHidden.MESSON_BIKOU = "";
                L_SpdHidden.MESSON_SIRSK_CD = PI_HenkZanHinStruct.SIRSK_CD;

                // The ZENSON item code and name match the MESSON ones at this point.
                L_SpdHidden.ZENSON_HIN_CD = PI_HenkZanHinStruct.HIN_CD;
                L_SpdHidden.ZENSON_HIN_NM = PI_HenkZanHinStruct.HIN_NM1;
                L_SpdHidden.ZENSON_TANKA = PI_HenkZanHinStruct.Hin_MESSON_TNK_NUKI;
                L_SpdHidden.ZENSON_GENTANKA = PI_HenkZanHinStruct.Hin_MESSON_GEN_TNK_NUKI;
                L_SpdHidden.ZENSON_BIKOU = "";
                L_SpdHidden.ZENSON_SIRSK_CD = PI_HenkZanHinStruct.SIRSK_CD;

                // A new list is assigned on every item input, so a line never keeps maintenance
                // entries that belonged to a previously chosen item.
                L_SpdHidden.lstSeibi = new List<CLS_D53_Kensyu.gtypKensyuBd_Seibi>();
                L_SpdHidden.lstSeibi.Clear();

                L_SpdHidden.SYANAI_SEIBI_1_BIKOU = "";
                L_SpdHidden.SYANAI_SEIBI_2_BIKOU = "";
                L_SpdHidden.SYANAI_SEIBI_3_BIKOU = "";

                // The maintenance category code and name are taken straight from the item struct.
                L_SpdHidden.Hin_SEIBI_BNR_CD = PI_HenkZanHinStruct.Hin_SEIBI_BNR_CD;
                L_SpdHidden.Hin_SEIBI_BNR_NM = PI_HenkZanHinStruct.Hin_SEIBI_BNR_NM;

                // 隠し型 格納
                m_SpdHideFldLst[L_TaisyouGyou] = L_SpdHidden;

                // 行の状態（入力可、データ行 or 合計行）
                SpdSetCellState_OneLine(PI_FirstRow);

                // 変更、かつ最終行なら次行追加
                if (m_GamenKyoka.HenkEdit && PI_FirstRow == spd1_Main.RowCount - m_SpdInfo.DanSuu)
                {
                    // The date cell of the filled line is unlocked and made editable before the
                    // new line is added.
                    spd1_Main.Cells[PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hatYMD].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hatYMD].Retu].Locked = false;
                    SpdComm.SetCellState_Editable(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hatYMD].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hatYMD].Retu, true);
                    // The current RowCount is the first row past the last line, so the new line is
                    // appended after it. For example, with DanSuu 2 and RowCount 6, a line
                    // starting at row 4 is the last one, and the new line starts at row 6.
                    SpdAddNewRow(spd1_Main.RowCount);
                    // Renumbering runs after the append so that the new line gets its number too.
                    SpdReNumber();
                }
            }
            catch (Exception ex)
            {
                // Any exception ends up here, including an out-of-range hideGRP index into
                // m_SpdHideFldLst. SetProjectError and ClearProjectError keep the Visual Basic Err
                // state in step and do not change control flow.
                ProjectData.SetProjectError(ex);
                StackFrame traceFrame = new StackTrace().GetFrame(0);
                // GetFrame(0) is the current method, so the message names this handler. The
                // exception is not rethrown, and the caller continues after the dialog.
                L_strLastErrMsg = ex.Message + "\r\n\r\n" + traceFrame.GetMethod().ReflectedType.ToString() + "\r\n" + traceFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // The dialog appears only when the catch block filled the message. A normal return
                // leaves the message empty and shows nothing.
                if (L_strLastErrMsg != "")
                {
                    // The dialog appears only after the try has stopped. Cells written before the
                    // exception keep their new values, because nothing is rolled back.
                    System.Windows.Forms.MessageBox.Show(L_strLastErrMsg, C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// 品目入力クリア時の処理
        /// </summary>
        private void SpdInput_On_HinCd_Clear(int PI_FirstRow, bool PI_RefreshTotal = true, bool PI_RefreshGenZaiko = true)
        {
            // Uses the same error pattern as SpdInput_On_HinCd_Input: the message is built in the
            // catch block and shown in the finally block.
            string L_strLastErrMsg = "";

            try
            {
                int L_TaisyouGyou;
                // The new instance is replaced by the list entry before any field is used.
                typSpdHideFld L_SpdHidden = new typSpdHideFld();
                FarPoint.Win.Spread.SheetView L_Spd = spd1_Main;
                bool L_blnFlg = false;

                // 行を特定する番号をSpdから取得する
                L_TaisyouGyou = SpdComm.GetCellValue_Integer(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Retu);

                // 非表示項目を退避
                L_SpdHidden = m_SpdHideFldLst[L_TaisyouGyou];

                // 品名
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.Hin_NM1].Dan,
                                                           m_SpdInfo.Fld[(int)gemn_Spd1_Cl.Hin_NM1].Retu, "", ref L_blnFlg);
                // 規格
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KIKAKU].Dan,
                                                           m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KIKAKU].Retu, "", ref L_blnFlg);
                // 仕入先
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SIRSK_RM].Dan,
                                                           m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SIRSK_RM].Retu, "", ref L_blnFlg);
                // 受注NO
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.JYU_NO].Dan,
                                                           m_SpdInfo.Fld[(int)gemn_Spd1_Cl.JYU_NO].Retu, "", ref L_blnFlg);
                // LINE_NO
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LINE_NO].Dan,
                                                           m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LINE_NO].Retu, "", ref L_blnFlg);
                // 返却残数量
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkZanSur].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkZanSur].Retu, 0, ref L_blnFlg);
                // 返品数量
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkinSur].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkinSur].Retu, 0, ref L_blnFlg);

                // リース止日
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_YMD].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_YMD].Retu, "", ref L_blnFlg);
                // リース締め
                SpdComm.SetCellValue_Boolean(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Retu, false, ref L_blnFlg);

                // 各数量・単価のクリア
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.REIKI].Dan,
                                                           m_SpdInfo.Fld[(int)gemn_Spd1_Cl.REIKI].Retu, "", ref L_blnFlg);
                // Counts are zeroed and price cells blanked the same way item input does it, so a
                // cleared line and a freshly filled line start with the same quantity and price
                // cells.
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KeppinSur].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KeppinSur].Retu, 0, ref L_blnFlg);
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_TNK].Dan,
                                                           m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_TNK].Retu, "", ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HAIKYAKU_SUR].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HAIKYAKU_SUR].Retu, 0, ref L_blnFlg);
                SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.ZENSON_TNK].Dan,
                                                           m_SpdInfo.Fld[(int)gemn_Spd1_Cl.ZENSON_TNK].Retu, "", ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.ZENSON_SUR].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.ZENSON_SUR].Retu, 0, ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_1_SUR].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_1_SUR].Retu, 0, ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_2_SUR].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_2_SUR].Retu, 0, ref L_blnFlg);
                SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_3_SUR].Dan,
                                                            m_SpdInfo.Fld[(int)gemn_Spd1_Cl.SYANAI_SEIBI_3_SUR].Retu, 0, ref L_blnFlg);

                // 隠し型 クリア
                L_SpdHidden.Initialize();

                // 隠し型 格納
                m_SpdHideFldLst[L_TaisyouGyou] = L_SpdHidden;

                // 行の状態（入力可、データ行 or 合計行）
                SpdSetCellState_OneLine(PI_FirstRow);
                // This return still runs the finally block. The message is empty there, so no
                // dialog is shown.
                return;
            }
            catch (Exception ex)
            {
                // The message holds the exception text followed by this method's type and name.
                ProjectData.SetProjectError(ex);
                StackFrame traceFrame = new StackTrace().GetFrame(0);
                L_strLastErrMsg = ex.Message + "\r\n\r\n" + traceFrame.GetMethod().ReflectedType.ToString() + "\r\n" + traceFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // This is non-empty only after the catch block above has run.
                if (L_strLastErrMsg != "")
                {
                    System.Windows.Forms.MessageBox.Show(L_strLastErrMsg, C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// リース止日入力時の処理
        /// </summary>
        private void SpdInput_On_LeaseEndYmd_Input(int PI_FirstRow, string PI_preLeaseEndYmd)
        {
            // Same error pattern as the other handlers in this class.
            string L_strLastErrMsg = "";

            try
            {
                // When the close-type tag is 2, neither the REIKI remark nor the flag is touched.
                if (Conversions.ToInteger(cboSimeType.SelectedItem.Tag) == 2)
                {
                    // This return still runs the finally block with an empty message, so lines
                    // under tag 2 change nothing and show no dialog.
                    return;
                }

                // strLeaseEndAka is built only in the equal-date branch and written to REIKI.
                string strLeaseEndYmd, strLeaseEndAka;
                FarPoint.Win.Spread.SheetView L_Spd = spd1_Main;
                bool L_blnFlg = false;

                // リース止日取得
                strLeaseEndYmd = SpdComm.GetCellValue_Date(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_YMD].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_YMD].Retu);

                // リース止日反映
                if (string.Compare(strLeaseEndYmd, Com06.Com06_99toDD(MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD)) == 0)        // 今回締め
                {
                    // Characters 5-6 and 7-8 of the date string are used as month and day. A date
                    // whose characters read as month 03 and day 15 gives "リース止日 03/15".
                    strLeaseEndAka = "リース止日 " + Strings.Mid(strLeaseEndYmd, 5, 2) + "/" + Strings.Mid(strLeaseEndYmd, 7, 2) + "";
                    // Writing the remark replaces any REIKI text already on the line, including
                    // text the user typed.
                    SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.REIKI].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.REIKI].Retu, strLeaseEndAka, ref L_blnFlg);
                }
                else if (string.Compare(PI_preLeaseEndYmd, Com06.Com06_99toDD(MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD)) == 0) // 今回リース日、前回締めのクリアー
                {
                    // The remark is cleared only when the previous date equalled the close date.
                    // In that case it was the remark written by this handler. Remarks from any
                    // other source are left alone.
                    SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.REIKI].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.REIKI].Retu, "", ref L_blnFlg);
                }

                // 今回締め入力チェック
                if (string.Compare(strLeaseEndYmd, Com06.Com06_99toDD(MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD)) <= 0)
                {
                    // A date on or before the close date sets the flag. Moving the date past the
                    // close date clears it.
                    SpdComm.SetCellValue_Boolean(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Retu, true, ref L_blnFlg);
                }
                else
                {
                    // Only a date after the close date reaches this branch. The remark test above
                    // uses equality while the flag test uses <=, so a date before the close date
                    // sets the flag but writes no remark. For example, if the previous date
                    // equalled the close date and the new one is later, the remark is cleared and
                    // the flag becomes false.
                    SpdComm.SetCellValue_Boolean(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.LEASE_END_AKA_FL].Retu, false, ref L_blnFlg);
                }

                return;
            }
            catch (Exception ex)
            {
                // An exception here leaves REIKI and the flag as far as they were written before
                // it.
                ProjectData.SetProjectError(ex);
                StackFrame traceFrame = new StackTrace().GetFrame(0);
                L_strLastErrMsg = ex.Message + "\r\n\r\n" + traceFrame.GetMethod().ReflectedType.ToString() + "\r\n" + traceFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                if (L_strLastErrMsg != "")
                {
                    System.Windows.Forms.MessageBox.Show(L_strLastErrMsg, C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// 返品数量入力時の処理
        /// </summary>
        private void SpdInput_On_Sur_Input(int PI_FirstRow)
        {
            string L_strLastErrMsg = "";

            try
            {
                // L_MesKeiSur is always computed from the three cells as they stand now, not from
                // any stored value.
                decimal L_HenkinSur, L_KeppinSur, L_HaikyakuSur, L_MesKeiSur;
                FarPoint.Win.Spread.SheetView L_Spd = spd1_Main;
                // Used only as the ref argument for the setter below.
                bool L_blnFlg = false;

                // 数量取得
                L_HenkinSur = SpdComm.GetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkinSur].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkinSur].Retu);
                L_KeppinSur = SpdComm.GetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KeppinSur].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KeppinSur].Retu);
                L_HaikyakuSur = SpdComm.GetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HAIKYAKU_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HAIKYAKU_SUR].Retu);
                // With nothing returned, the derived quantity is forced to 0 instead of going
                // negative from missing or scrapped counts.
                if (L_HenkinSur == 0)
                {
                    L_MesKeiSur = 0;
                }
                else
                {
                    // For example, 10 returned, 2 missing and 3 scrapped gives 5.
                    L_MesKeiSur = (L_HenkinSur - L_KeppinSur) - L_HaikyakuSur;
                }

                // 検収・整備済入力可時は、明損数量に（返品-欠品-廃却）を入れる
                if (FK01.gunyKENSYU_SEIBI_SUMI_SUR == FKDef.genmKyokaKbn.Ari)
                {
                    // The value has no lower bound, so 2 returned and 3 missing writes -1. When
                    // the permission is not Ari, this handler changes nothing in the grid.
                    SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_SUR].Retu, L_MesKeiSur, ref L_blnFlg);
                }

                return;
            }
            catch (Exception ex)
            {
                // Same error handling as the other handlers: the message is shown once in finally
                // and is not rethrown.
                ProjectData.SetProjectError(ex);
                StackFrame traceFrame = new StackTrace().GetFrame(0);
                L_strLastErrMsg = ex.Message + "\r\n\r\n" + traceFrame.GetMethod().ReflectedType.ToString() + "\r\n" + traceFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                if (L_strLastErrMsg != "")
                {
                    System.Windows.Forms.MessageBox.Show(L_strLastErrMsg, C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// 明損数量入力時の処理
        /// </summary>
        private void SpdInput_On_MessonSur_Input(int PI_FirstRow)
        {
            string L_strLastErrMsg = "";

            try
            {
                // The same three counts and derived value as in SpdInput_On_Sur_Input.
                decimal L_HenkinSur, L_KeppinSur, L_HaikyakuSur, L_MesKeiSur;
                int L_TaisyouGyou;
                FarPoint.Win.Spread.SheetView L_Spd = spd1_Main;
                bool L_blnFlg = false;

                // Starts as default and is filled from m_SpdHideFldLst before any field is read.
                typSpdHideFld L_SpdHidden = default;

                // 数量取得
                L_HenkinSur = SpdComm.GetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkinSur].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HenkinSur].Retu);
                L_KeppinSur = SpdComm.GetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KeppinSur].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.KeppinSur].Retu);
                L_HaikyakuSur = SpdComm.GetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HAIKYAKU_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.HAIKYAKU_SUR].Retu);
                // With nothing returned, the derived quantity is forced to 0 instead of going
                // negative from missing or scrapped counts.
                if (L_HenkinSur == 0)
                {
                    L_MesKeiSur = 0;
                }
                else
                {
                    // Same formula as SpdInput_On_Sur_Input, recomputed from the current cells so
                    // it does not rely on that handler having run.
                    L_MesKeiSur = (L_HenkinSur - L_KeppinSur) - L_HaikyakuSur;
                }

                // 行番号取得
                L_TaisyouGyou = SpdComm.GetCellValue_Integer(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.hideGRP].Retu);

                // 隠し型 読み出し
                L_SpdHidden = m_SpdHideFldLst[L_TaisyouGyou];

                // 検収・整備済入力可時は、明損数量に（返品-欠品-廃却）を入れる
                if (FK01.gunyKENSYU_SEIBI_SUMI_SUR == FKDef.genmKyokaKbn.Ari)
                {
                    // When the permission is not Ari, the MESSON_SUR cell keeps what the user
                    // typed.
                    SpdComm.SetCellValue_Decimal(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_SUR].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_SUR].Retu, L_MesKeiSur, ref L_blnFlg);
                }

                // 修正で明損品等を置き換えるかチェック
                // 受注DATAのテーブル行カウンタ
                // 数量ゼロ入力時は置き換えない。
                if (L_SpdHidden.KENSYU_MEI_SEQ != 0)
                {
                    // Used below both as the found flag and as the index into m_KensyuOld.Bd.
                    var TAISYOU_GYOU = -1;
                    // This is a linear search, and the first inspection detail with the same
                    // sequence number wins. If none matches, TAISYOU_GYOU stays -1.
                    for (var i = 0; i <= m_KensyuOld.Bd.Count - 1; i++)
                    {
                        // The match uses only the sequence number. The grid row position plays no
                        // part.
                        if (m_KensyuOld.Bd[i].KENSYU_MEI_SEQ == L_SpdHidden.KENSYU_MEI_SEQ)
                        {
                            TAISYOU_GYOU = i;
                            break;
                        }
                    }

                    // The MESSON item data is replaced from the earlier detail only when something
                    // was scrapped and that detail had a ZENSON quantity of 0.
                    if (TAISYOU_GYOU >= 0 && L_HaikyakuSur != 0 && m_KensyuOld.Bd[TAISYOU_GYOU].ZENSON_SUR == 0)
                    {
                        // Only the name, both prices and the supplier are replaced. MESSON_HIN_CD
                        // keeps the value set at item input, and the supplier comes from the
                        // detail's Hin_SIRSK_CD, not from the line's SIRSK_CD.
                        L_SpdHidden.MESSON_HIN_NM = m_KensyuOld.Bd[TAISYOU_GYOU].HIN_NM1;
                        L_SpdHidden.MESSON_TANKA = m_KensyuOld.Bd[TAISYOU_GYOU].Hin_MESSON_TNK_NUKI;
                        L_SpdHidden.MESSON_GENTANKA = m_KensyuOld.Bd[TAISYOU_GYOU].Hin_MESSON_GEN_TNK_NUKI;
                        // The price written to MESSON_TNK further down reads
                        // L_SpdHidden.MESSON_TANKA, so a replacement made here shows in the cell
                        // during the same call.
                        L_SpdHidden.MESSON_SIRSK_CD = m_KensyuOld.Bd[TAISYOU_GYOU].Hin_SIRSK_CD;
                    }
                }

                // 隠し型 格納
                m_SpdHideFldLst[L_TaisyouGyou] = L_SpdHidden;

                //明損単価
                if (L_KeppinSur > 0)
                {
                    // "\\" is a single backslash character placed in front of the price. The price
                    // is trimmed to the decimal digits set by gKetaTANKA_SYOSU_DISP.
                    SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_TNK].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_TNK].Retu, ("\\" + Com06.ToEffectiveDigit_Zero(Conversions.ToString(L_SpdHidden.MESSON_TANKA), FK01.gKetaTANKA_SYOSU_DISP)), ref L_blnFlg);
                }
                else
                {
                    // A missing count of 0 or less blanks the price cell even when MESSON_TANKA is
                    // set. The price display depends on the missing count, while the replacement
                    // above depends on the scrapped count.
                    SpdComm.SetCellValue_String(ref L_Spd, PI_FirstRow + m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_TNK].Dan, m_SpdInfo.Fld[(int)gemn_Spd1_Cl.MESSON_TNK].Retu, "", ref L_blnFlg);
                }

                return;
            }
            catch (Exception ex)
            {
                // If an exception occurs after the write-back, the hidden record keeps its new
                // values while the MESSON_TNK cell may still show the old text.
                ProjectData.SetProjectError(ex);
                StackFrame traceFrame = new StackTrace().GetFrame(0);
                L_strLastErrMsg = ex.Message + "\r\n\r\n" + traceFrame.GetMethod().ReflectedType.ToString() + "\r\n" + traceFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Non-empty only when the catch block above filled it.
                if (L_strLastErrMsg != "")
                {
                    System.Windows.Forms.MessageBox.Show(L_strLastErrMsg, C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation);
                }
            }
        }
    }
}
