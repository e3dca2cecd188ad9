/*
 * Loads the stored history of one in/out record into m_Rireki and checks it before display.
 * ErrCheck_1 and ErrCheck_QuickDsp are the entry points. They call the Read_ methods, which build
 * SQL for one data number, run it through FK01.gcnnMain.ExecuteAdapter and map each row with
 * SetToStructHd and SetToStructBd. Each header and its lines are then appended to m_Rireki. Every
 * method reports an int result: 0 for success, 15 for no rows, and -255 for failure with text in
 * PO_ErrMsg. Callers branch on these codes, and a successful check sets m_nRirekiPos, the position
 * in m_Rireki shared with the rest of the form. CompareDataList decides whether the current header
 * duplicates the newest log entry, and SqlText escapes every quoted value placed in the SQL.
 */
using System;
using System.Collections.Generic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using System.Windows.Forms;
using System.Diagnostics;
using System.Data;

namespace MiteRio
{
    public partial class FRM_DR41_001
    {
        /// <summary>
        /// Checks txtDenNo, then loads the log headers oldest first and the current header from
        /// D41_NYUSYU_HD after them, so when the current header exists it is the last entry.
        /// Returns 0 on success. Otherwise it returns -255 with PO_FocusCtl on txtDenNo and
        /// PO_ErrMsg set here or by the read that failed. If an exception is caught, PO_FocusCtl
        /// stays null. The reads use m_nDataNo, not the text of txtDenNo, so that field must
        /// already be set.
        /// </summary>
        private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
        {
            // Every failure path keeps this -255; only the success path at the end replaces it
            // with 0.
            int functionReturnValue = -255;
            try
            {
                // Both outputs are cleared first so values from an earlier call do not survive
                // into this one.
                PO_FocusCtl = null;
                PO_ErrMsg = "";

                // A null Text is treated as empty, so an empty box stops here before any database
                // access.
                if ((txtDenNo.Text ?? "") == (""))
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "伝票Noを入力して下さい。";
                    return functionReturnValue;
                }

                // Each read returns 15 when it finds no rows. Since 15 is not below zero, a record
                // with only log rows or only a current header still reaches the count check below.
                int lngRet;
                /*
                 * 入力された伝票Noの履歴取得
                 */
                // 入出庫ヘッダログ情報
                lngRet = Read_DR41_NYUSYU_HD_LOG(m_nDataNo, ref PO_ErrMsg);
                // Only negative results abort; the read has already filled PO_ErrMsg, so only the
                // focus target is set here.
                if (lngRet < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    return functionReturnValue;
                }

                // 入出庫ヘッダ情報
                lngRet = Read_D41_NYUSYU_HD(m_nDataNo, ref PO_ErrMsg);
                if (lngRet < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    return functionReturnValue;
                }

                // An empty list means neither the log table nor the current table had a row for
                // m_nDataNo.
                if (m_Rireki.Count == 0)
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "入力された伝票Noは存在しません。";
                    return functionReturnValue;
                }

                /*
                 * 入出庫ヘッダログ情報が存在し更新されていないか
                 */
                if (m_Rireki.Count > 1)
                {
                    // The comparison runs only when the last entry's LOG_FL equals
                    // FKDef.genmLogKbn.CurRec; a list with a single entry has nothing to compare
                    // against.
                    if (m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.CurRec)
                    {
                        // A list indexer cannot be passed by ref, so the last two entries are
                        // copied to locals, compared, and stored back at the same positions.
                        typHd oneHd1 = m_Rireki[m_Rireki.Count - 1];
                        typHd oneHd2 = m_Rireki[m_Rireki.Count - 2];
                        lngRet = CompareDataList(ref oneHd1, ref oneHd2, ref PO_ErrMsg);
                        m_Rireki[m_Rireki.Count - 1] = oneHd1;
                        m_Rireki[m_Rireki.Count - 2] = oneHd2;
                        // If the newest log entry and the current header agree on every compared
                        // field, the result is 0 and the current entry is dropped, leaving the log
                        // entry last. If one line's quantity differs, the result is 50 and both
                        // stay. Any other result is -255 from an exception inside the comparison,
                        // with PO_ErrMsg already filled.
                        switch (lngRet)
                        {
                            case 50:
                                {
                                    // 何もしない
                                    break;
                                }
                            case 0:
                                {
                                    m_Rireki.RemoveAt(m_Rireki.Count - 1);
                                    break;
                                }
                            default:
                                {
                                    PO_FocusCtl = txtDenNo;
                                    return functionReturnValue;
                                }
                        }
                    }
                }

                // Points at the newest remaining entry. Example: three log rows plus an unchanged
                // current header give four entries; the current one is removed and m_nRirekiPos
                // becomes 2.
                m_nRirekiPos = m_Rireki.Count - 1;
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                Debug.WriteLine(ex.Message);
                // Frame 0 of a new stack trace is this method, so the message adds its declaring
                // type and name after the exception text.
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" +
                            sf.GetMethod().ReflectedType.ToString() + "\r\n" +
                            sf.GetMethod().Name;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Loads a record for direct display without the duplicate check. It reads the current
        /// header first and, only when that finds no row, the log rows whose LOG_FL is 4 via the
        /// PI_DelOnly switch. Returns 0 when either read succeeds. Otherwise it returns -255 with
        /// PO_ErrMsg set by the failing read, or by this method when both reads find nothing.
        /// </summary>
        private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;
            try
            {
                PO_ErrMsg = "";

                // 伝票Noによる入出庫ヘッダ情報
                var lngRet = Read_D41_NYUSYU_HD(m_nDataNo, ref PO_ErrMsg);
                // 15 means no current header row; any other non-zero value is a read failure and
                // skips the fallback to the log table.
                if (lngRet != 0)
                {
                    if (lngRet == 15)
                    {
                        // 伝票Noによる入出庫ヘッダログの読み込み
                        lngRet = Read_DR41_NYUSYU_HD_LOG(m_nDataNo, ref PO_ErrMsg, true);
                        // Still 15 means there are no log rows with LOG_FL 4 either. The message
                        // then ends with the data number in brackets, for example [120] for data
                        // number 120.
                        if (lngRet == 15)
                        {
                            PO_ErrMsg = "指定された入出庫伝票は存在しません。" +
                                        "\r\n（入出庫データヘッダ　データNo[" + Conversion.Int(m_nDataNo) + "]）";
                        }
                    }
                    // Both the 15 case and a -255 from either read end here with -255.
                    if (lngRet != 0)
                        return functionReturnValue;
                }

                // Unlike ErrCheck_1, a successful load always leaves the position at 0, whatever
                // the number of entries in m_Rireki.
                m_nRirekiPos = 0;                   // 最終履歴番号
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                Debug.WriteLine(ex.Message);
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" +
                            sf.GetMethod().ReflectedType.ToString() + "\r\n" +
                            sf.GetMethod().Name;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Reads every log header for PI_DataNo in the company FK01.gstrKaiCd, oldest MNT_YMD
        /// first. It attaches each header's log lines and appends the header to m_Rireki. Returns 0
        /// on success, 15 when no log header matches, or -255 with PO_ErrMsg set. With PI_DelOnly
        /// true, only rows whose LOG_FL is 4 are read.
        /// </summary>
        private int Read_DR41_NYUSYU_HD_LOG(int PI_DataNo, ref string PO_ErrMsg, bool PI_DelOnly = false)
        {
            int functionReturnValue = -255;
            Com01Def.Com01Err lngRet;
            string strSQL;
            DataSet ds = null;
            typHd OneHd;

            OneHd = new typHd();
            try
            {
                PO_ErrMsg = "";

                // ＳＱＬ作成
                strSQL = "";
                strSQL += "SELECT ";
                strSQL += " NSHL.*, ";
                // Each name column comes from a LEFT JOIN wrapped in ISNULL. A header whose code
                // has no master row is therefore still returned, with an empty name instead of
                // NULL.
                strSQL += " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ";
                strSQL += " ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ";
                strSQL += " ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ";
                strSQL += " ISNULL(TN.TAN_RM, '') AS TAN_RM, ";
                strSQL += " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ";
                strSQL += " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ";
                strSQL += "FROM ";
                strSQL += " DR41_NYUSYU_HD_LOG AS NSHL ";
                strSQL += " LEFT JOIN C06_DENKU AS DK ON ";
                strSQL += "   DK.DENKU_CD = NSHL.DENKU_CD AND ";
                // Each master join is limited to the company in FK01.gstrKaiCd, so a code is
                // matched only against that company's master rows.
                strSQL += "   DK.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M50_SOUKO AS SK1 ON ";
                strSQL += "   SK1.SOUKO_CD = NSHL.NYUSOUKO_CD AND " + " ";
                strSQL += "   SK1.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M50_SOUKO AS SK2 ON ";
                strSQL += "   SK2.SOUKO_CD = NSHL.SYUSOUKO_CD AND ";
                strSQL += "   SK2.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M29_TANTO AS TN ON ";
                strSQL += "   TN.TAN_CD = NSHL.TAN_CD AND ";
                strSQL += "   TN.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M20_JIGYOUSYO AS JG ON ";
                strSQL += "   JG.JIGYOU_CD = NSHL.JIGYOU_CD AND ";
                strSQL += "   JG.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M29_TANTO AS TN2 ON ";
                strSQL += "   TN2.TAN_CD = NSHL.INPMAN AND ";
                strSQL += "   TN2.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += "WHERE ";
                // The data number is an int and goes into the SQL unquoted. The trailing AND is
                // always followed by the company condition, with the optional LOG_FL condition
                // placed between them.
                strSQL += " NSHL.DATA_NO = " + Conversion.Int(PI_DataNo) + " AND ";
                if (PI_DelOnly)
                    strSQL += " NSHL.LOG_FL = 4 AND ";
                strSQL += " NSHL.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ";
                strSQL += "ORDER BY ";
                // Ascending MNT_YMD puts m_Rireki in time order, which the last-two comparison in
                // ErrCheck_1 relies on.
                strSQL += " NSHL.MNT_YMD ";

                // ＳＱＬ実行
                ds = new DataSet();
                // ExecuteAdapter fills ds and returns Com01Err.Inv when the query yields no rows;
                // that becomes 15 below, and any other non-zero code is a failure.
                lngRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ref ds, "");
                if (lngRet != 0 && lngRet != Com01Def.Com01Err.Inv)
                {
                    PO_ErrMsg = "入出庫履歴データヘッダの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                if (lngRet == Com01Def.Com01Err.Inv)//読込レコード０件
                {
                    functionReturnValue = 15;
                    return functionReturnValue;
                }

                /*
                 * 入出庫履歴データヘッダ情報の格納
                 */
                for (int RowCnt = 0; RowCnt <= ds.Tables[0].Rows.Count - 1; RowCnt++)
                {
                    // Every row is mapped into the same OneHd variable; SetToStructHd gives it a
                    // new Bd list and a zero GokeiSur, so lines and totals do not carry over from
                    // the previous row.
                    DataRow dr = ds.Tables[0].Rows[RowCnt];
                    SetToStructHd(ref dr, ref OneHd);

                    /*
                     * 入出庫履歴データボディ情報の格納
                     */
                    if (Read_DR42_NYUSYU_BD_LOG( ref OneHd, ref PO_ErrMsg) < 0)
                    {
                        // A failed line read ends the loop with -255; headers appended in earlier
                        // iterations remain in m_Rireki.
                        return functionReturnValue;
                    }

                    // Also reached when the line read returned 15, so a header without log lines
                    // is appended with an empty Bd and GokeiSur 0.
                    m_Rireki.Add(OneHd);
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                Debug.WriteLine(ex.Message);
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" +
                            sf.GetMethod().ReflectedType.ToString() + "\r\n" +
                            sf.GetMethod().Name;
            }
            finally
            {
                try
                {
                    // The finally block disposes the DataSet on every exit, including the early
                    // returns. A failure while disposing only goes to debug output and leaves the
                    // result unchanged.
                    if ((ds is object))
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception ex)
                {
                    Debug.WriteLine(ex.Message);
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Fills P_OneHd.Bd with the log lines of one log header and adds their quantities to
        /// P_OneHd.GokeiSur. SetToStructHd must run first to set DATA_NO, MNT_YMD and KAISYA_CD and
        /// to reset the list and total. Returns 0, 15 when there are no lines, or -255 with
        /// PO_ErrMsg.
        /// </summary>
        private int Read_DR42_NYUSYU_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;
            Com01Def.Com01Err lngRet;
            string strSQL;
            DataSet ds = null;
            typBd OneBd;

            OneBd = new typBd();
            try
            {
                PO_ErrMsg = "";

                // ＳＱＬ作成
                strSQL = "";
                strSQL += "SELECT ";
                strSQL += " NSBL.*, ";
                strSQL += " ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, ";
                strSQL += " ISNULL(DK.DENKU_RM, '') AS DENKU_RM ";
                strSQL += "FROM ";
                strSQL += " DR42_NYUSYU_BD_LOG AS NSBL ";
                strSQL += " LEFT JOIN M50_SOUKO AS SO ON ";
                strSQL += " SO.SOUKO_CD = NSBL.SOUKO_CD And  ";
                strSQL += " SO.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ";
                strSQL += " LEFT JOIN C06_DENKU AS DK ON ";
                strSQL += "   DK.DENKU_CD = NSBL.DENKU_CD AND ";
                strSQL += "   DK.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += "WHERE ";
                strSQL += " NSBL.DATA_NO = " + Conversion.Int(P_OneHd.DATA_NO) + " AND ";
                // This is the yyyy/MM/dd HH:mm:ss text SetToStructHd produced from the header row;
                // it ties each set of log lines to one log header among those sharing the data
                // number.
                strSQL += " NSBL.MNT_YMD = '" + SqlText(P_OneHd.MNT_YMD) + "' AND ";
                // The lines' company code comes from the header itself, while the master joins
                // above use FK01.gstrKaiCd.
                strSQL += " NSBL.KAISYA_CD = '" + SqlText(P_OneHd.KAISYA_CD) + "' ";
                strSQL += "ORDER BY ";
                // LINE_NO order keeps Bd in line order; CompareDataList depends on this because it
                // pairs lines by position.
                strSQL += " NSBL.LINE_NO ";

                // ＳＱＬ実行
                ds = new DataSet();
                lngRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ref ds, "");
                if (lngRet != 0 && lngRet != Com01Def.Com01Err.Inv)
                {
                    PO_ErrMsg = "入出庫履歴データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                if (lngRet == Com01Def.Com01Err.Inv)//読込レコード０件
                {
                    functionReturnValue = 15;
                    return functionReturnValue;
                }

                /*
                 * 入出庫データボディ情報の格納
                 */
                for (int RowCnt = 0; RowCnt <= ds.Tables[0].Rows.Count - 1; RowCnt++)
                {
                    DataRow dr = ds.Tables[0].Rows[RowCnt];
                    // OneBd is reused; SetToStructBd reassigns every field before the line is
                    // added.
                    SetToStructBd(ref dr, ref OneBd);

                    // Running total. Example: starting from 0, lines with SUR 10, 2.5 and -1 leave
                    // GokeiSur at 11.5.
                    P_OneHd.GokeiSur = P_OneHd.GokeiSur + OneBd.SUR;

                    P_OneHd.Bd.Add(OneBd);
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                Debug.WriteLine(ex.Message);
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" +
                            sf.GetMethod().ReflectedType.ToString() + "\r\n" +
                            sf.GetMethod().Name;
            }
            finally
            {
                try
                {
                    if ((ds is object))
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception ex)
                {
                    Debug.WriteLine(ex.Message);
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Reads the current header for PI_DataNo and the company FK01.gstrKaiCd, attaches its
        /// lines from Read_D42_NYUSYU_BD, and appends it to m_Rireki as one entry. Returns 0, 15
        /// when no header row exists, or -255 with PO_ErrMsg.
        /// </summary>
        private int Read_D41_NYUSYU_HD(int PI_DataNo, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;
            Com01Def.Com01Err lngRet;
            string strSQL;
            DataSet ds = null;
            typHd OneHd;

            OneHd = new typHd();
            try
            {
                PO_ErrMsg = "";

                // ＳＱＬ作成
                strSQL = "";
                strSQL += "SELECT ";
                strSQL += " NSH.*, ";
                // Supplies the LOG_FL column that SetToStructHd reads, with the value 0 for every
                // row of this table. ErrCheck_1 then tests that value against
                // FKDef.genmLogKbn.CurRec.
                strSQL += " 0 AS LOG_FL, ";
                strSQL += " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ";
                strSQL += " ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ";
                strSQL += " ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ";
                strSQL += " ISNULL(TN.TAN_RM, '') AS TAN_RM, ";
                strSQL += " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ";
                strSQL += " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ";
                strSQL += "FROM ";
                strSQL += " D41_NYUSYU_HD AS NSH ";
                strSQL += " LEFT JOIN C06_DENKU AS DK ON ";
                strSQL += "   DK.DENKU_CD = NSH.DENKU_CD AND ";
                strSQL += "   DK.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M50_SOUKO AS SK1 ON ";
                strSQL += "   SK1.SOUKO_CD = NSH.NYUSOUKO_CD AND ";
                strSQL += "   SK1.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M50_SOUKO AS SK2 ON ";
                strSQL += "   SK2.SOUKO_CD = NSH.SYUSOUKO_CD AND ";
                strSQL += "   SK2.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M29_TANTO AS TN ON ";
                strSQL += "   TN.TAN_CD = NSH.TAN_CD AND ";
                strSQL += "   TN.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M20_JIGYOUSYO AS JG ON ";
                strSQL += "   JG.JIGYOU_CD = NSH.JIGYOU_CD AND ";
                strSQL += "   JG.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += " LEFT JOIN M29_TANTO AS TN2 ON ";
                strSQL += "   TN2.TAN_CD = NSH.INPMAN AND ";
                strSQL += "   TN2.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += "WHERE ";
                strSQL += " NSH.DATA_NO = " + Conversion.Int(PI_DataNo) + " AND ";
                // There is no ORDER BY here, because only the first returned row is used below.
                strSQL += " NSH.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ";

                // ＳＱＬ実行
                ds = new DataSet();
                lngRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ref ds, "");
                if (lngRet != 0 && lngRet != Com01Def.Com01Err.Inv)
                {
                    PO_ErrMsg = "入出庫データヘッダの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                if (lngRet == Com01Def.Com01Err.Inv)//読込レコード０件
                {
                    functionReturnValue = 15;
                    return functionReturnValue;
                }

                /*
                 * 入出庫データヘッダ情報の格納
                 */
                DataRow dr = ds.Tables[0].Rows[0];
                // Only Rows[0] is mapped; any further rows with the same data number and company
                // are ignored.
                SetToStructHd(ref dr, ref OneHd);

                /*
                 * 入出庫データボディ情報の格納
                 */
                if (Read_D42_NYUSYU_BD( ref OneHd, ref PO_ErrMsg) < 0)
                {
                    // As in the log read, only a negative line result keeps the header out of
                    // m_Rireki; a 15 leaves it with an empty Bd.
                    return functionReturnValue;
                }

                m_Rireki.Add(OneHd);
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                Debug.WriteLine(ex.Message);
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" +
                            sf.GetMethod().ReflectedType.ToString() + "\r\n" +
                            sf.GetMethod().Name;
            }
            finally
            {
                try
                {
                    if ((ds is object))
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception ex)
                {
                    Debug.WriteLine(ex.Message);
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Works like Read_DR42_NYUSYU_BD_LOG but reads the current line table, matching lines by
        /// data number and company only, with no timestamp condition. Returns 0, 15 when there are
        /// no lines, or -255 with PO_ErrMsg.
        /// </summary>
        private int Read_D42_NYUSYU_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;
            Com01Def.Com01Err lngRet;
            string strSQL;
            DataSet ds = null;
            typBd OneBd;

            OneBd = new typBd();
            try
            {
                PO_ErrMsg = "";

                // ＳＱＬ作成
                strSQL = "";
                strSQL += "SELECT ";
                strSQL += " NSB.*, ";
                strSQL += " ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, ";
                strSQL += " ISNULL(DK.DENKU_RM, '') AS DENKU_RM ";
                strSQL += "FROM ";
                strSQL += " D42_NYUSYU_BD AS NSB ";
                strSQL += " LEFT JOIN M50_SOUKO AS SO ON ";
                strSQL += " SO.SOUKO_CD = NSB.SOUKO_CD AND " + " ";
                strSQL += " SO.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ";
                strSQL += " LEFT JOIN C06_DENKU AS DK ON ";
                strSQL += "   DK.DENKU_CD = NSB.DENKU_CD AND ";
                strSQL += "   DK.KAISYA_CD  = '" + SqlText(FK01.gstrKaiCd) + "'";
                strSQL += "WHERE ";
                strSQL += " NSB.DATA_NO = " + Conversion.Int(P_OneHd.DATA_NO) + " AND ";
                strSQL += " NSB.KAISYA_CD = '" + SqlText(P_OneHd.KAISYA_CD) + "' ";
                strSQL += "ORDER BY ";
                // Line order matters for the positional comparison in CompareDataList.
                strSQL += " NSB.LINE_NO ";

                // ＳＱＬ実行
                ds = new DataSet();
                lngRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ref ds, "");
                if (lngRet != 0 && lngRet != Com01Def.Com01Err.Inv)
                {
                    PO_ErrMsg = "入出庫データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                if (lngRet == Com01Def.Com01Err.Inv)//読込レコード０件
                {
                    functionReturnValue = 15;
                    return functionReturnValue;
                }

                /*
                 * 入出庫データボディ情報の格納
                 */
                for (int RowCnt = 0; RowCnt <= ds.Tables[0].Rows.Count - 1; RowCnt++)
                {
                    DataRow dr = ds.Tables[0].Rows[RowCnt];
                    SetToStructBd(ref dr, ref OneBd);

                    // This total is compared by CompareDataList before it looks at individual
                    // lines.
                    P_OneHd.GokeiSur = P_OneHd.GokeiSur + OneBd.SUR;

                    P_OneHd.Bd.Add(OneBd);
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                Debug.WriteLine(ex.Message);
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" +
                            sf.GetMethod().ReflectedType.ToString() + "\r\n" +
                            sf.GetMethod().Name;
            }
            finally
            {
                try
                {
                    if ((ds is object))
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception ex)
                {
                    Debug.WriteLine(ex.Message);
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Copies one header row into PO_Struct, trimming the text columns, and resets the line
        /// list and total for the line readers to fill. Every column named here must exist in the
        /// row, including the joined name columns and LOG_FL. Otherwise the indexer throws, and the
        /// calling read returns -255 through its catch.
        /// </summary>
        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            PO_Struct.KAISYA_CD = Conversions.ToString(PI_dr["KAISYA_CD"]).Trim();          // 会社コード
            PO_Struct.DATA_NO = Conversions.ToInteger(PI_dr["DATA_NO"]);                   // データNo
            PO_Struct.SETL_YMD = Conversions.ToString(PI_dr["SETL_YMD"]).Trim();            // 決算日
            PO_Struct.MON_SIMYMD = Conversions.ToString(PI_dr["MON_SIMYMD"]).Trim();        // 月首年月日
            PO_Struct.DEN_YMD = Conversions.ToString(PI_dr["DEN_YMD"]).Trim();              // 伝票日付（汎用伝票日付）
            PO_Struct.DEN_NO = Conversions.ToInteger(PI_dr["DEN_NO"]);                     // 伝票No（汎用伝票No）
            PO_Struct.DENKU_CD = Conversions.ToString(PI_dr["DENKU_CD"]).Trim();            // 伝区ｺｰﾄﾞ
            PO_Struct.DENKU_RM = Conversions.ToString(PI_dr["DENKU_RM"]).Trim();            // 伝区略名
            PO_Struct.NYUSOUKO_CD = Conversions.ToString(PI_dr["NYUSOUKO_CD"]).Trim();      // 入庫倉庫コード
            PO_Struct.NYUSOUKO_RM = Conversions.ToString(PI_dr["NYUSOUKO_RM"]).Trim();      // 入庫倉庫名
            PO_Struct.SYUSOUKO_CD = Conversions.ToString(PI_dr["SYUSOUKO_CD"]).Trim();      // 出庫倉庫コード
            PO_Struct.SYUSOUKO_RM = Conversions.ToString(PI_dr["SYUSOUKO_RM"]).Trim();      // 出庫倉庫名
            PO_Struct.TAN_CD = Conversions.ToString(PI_dr["TAN_CD"]).Trim();                // 担当者コード
            PO_Struct.TAN_RM = Conversions.ToString(PI_dr["TAN_RM"]).Trim();                // 担当者名
            PO_Struct.BUKA_CD = Conversions.ToString(PI_dr["BUKA_CD"]).Trim();              // 部課コード
            PO_Struct.JIGYOU_CD = Conversions.ToString(PI_dr["JIGYOU_CD"]).Trim();          // 事業所コード
            PO_Struct.JIGYOU_RM = Conversions.ToString(PI_dr["JIGYOU_RM"]).Trim();          // 事業所名
            PO_Struct.TEKI_CD = Conversions.ToString(PI_dr["TEKI_CD"]).Trim();              // 摘要コード
            PO_Struct.TEKI_NM = Conversions.ToString(PI_dr["TEKI_NM"]).Trim();              // 摘要
            // The integer is cast to FKDef.genmLogKbn without a range check; a value with no named
            // member still becomes that enum type.
            PO_Struct.LOG_FL = (FKDef.genmLogKbn)Conversions.ToInteger(PI_dr["LOG_FL"]);   // 論理削除ﾌﾗｸﾞ

            PO_Struct.MNT_PG_ID = Conversions.ToString(PI_dr["MNT_PG_ID"]).Trim();         // 保守プログラムID
            PO_Struct.MNT_PC_NM = Conversions.ToString(PI_dr["MNT_PC_NM"]).Trim();         // 保守処理PC名
            // Invariant culture fixes the text as yyyy/MM/dd HH:mm:ss regardless of regional
            // settings, and Read_DR42_NYUSYU_BD_LOG puts this text in its WHERE clause. Fractions
            // of a second are not part of the format.
            PO_Struct.MNT_YMD = Conversions.ToDate(PI_dr["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo);// 保守処理日時
            PO_Struct.INPMAN = Conversions.ToString(PI_dr["INPMAN"]).Trim();               // 入力担当コード
            PO_Struct.INPMAN_RM = Conversions.ToString(PI_dr["INPMAN_RM"]).Trim();         // 入力担当名
            PO_Struct.CNTER = Conversions.ToInteger(PI_dr["CNTER"]);                       // カウンタ

            // Reset here because both line readers only add to it.
            PO_Struct.GokeiSur = 0;                                                                // 合計数量
            PO_Struct.Bd = new List<typBd>();
            PO_Struct.Bd.Clear();
        }

        /// <summary>
        /// Copies one line row into PO_Struct. Every field is overwritten, so a reused struct keeps
        /// nothing from the previous row.
        /// </summary>
        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            PO_Struct.LINE_NO = Conversions.ToInteger(PI_dr["LINE_NO"]);                   // 行番号
            PO_Struct.DENKU_CD = Conversions.ToString(PI_dr["DENKU_CD"]).Trim();           // 伝区ｺｰﾄﾞ
            PO_Struct.DENKU_RM = Conversions.ToString(PI_dr["DENKU_RM"]).Trim();           // 伝区略名
            PO_Struct.HIN_CD = Conversions.ToString(PI_dr["HIN_CD"]).Trim();               // 品目ｺｰﾄﾞ
            PO_Struct.HIN_NM1 = Conversions.ToString(PI_dr["HIN_NM1"]).Trim();             // 品目名1
            PO_Struct.KIKAKU = Conversions.ToString(PI_dr["KIKAKU"]).Trim();               // 規格
            // Unlike the other text columns, the warehouse code and name are stored untrimmed, so
            // any padding is kept and takes part in CompareDataList.
            PO_Struct.SOUKO_CD = Conversions.ToString(PI_dr["SOUKO_CD"]);           // 倉庫コード
            PO_Struct.SOUKO_RM = Conversions.ToString(PI_dr["SOUKO_RM"]);           // 倉庫略名
            PO_Struct.SUR = Conversions.ToDecimal(PI_dr["SUR"]);                           // 数量
            PO_Struct.TANI_NM = Conversions.ToString(PI_dr["TANI_NM"]).Trim();             // 単位名
            PO_Struct.BIKOU = Conversions.ToString(PI_dr["BIKOU"]).Trim();                 // 備考
            PO_Struct.CHECK_MK = Conversions.ToInteger(PI_dr["CHECK_MK"]);                 // 入出庫ﾁｪｯｸﾏｰｸ
        }

        /// <summary>
        /// Returns 0 when both headers match on all the fields checked below, 50 at the first
        /// difference, and -255 with PO_ErrMsg on an exception such as a null Bd. Unchecked header
        /// fields, for example DENKU_CD, NYUSOUKO_CD, SYUSOUKO_CD and MNT_YMD, are ignored, so
        /// entries differing only there count as equal. Neither argument is modified.
        /// </summary>
        private int CompareDataList(ref typHd PI_OneHd1, ref typHd PI_OneHd2, ref string PO_ErrMsg)
        {
            // Starting at 50 lets every early return report a difference without assigning the
            // result.
            int functionReturnValue = 50;

            try
            {
                PO_ErrMsg = "";

                // The ?? "" on both sides makes a null string and an empty string compare equal;
                // the same pattern is used for every text field below.
                if ((PI_OneHd1.DEN_YMD ?? "") != (PI_OneHd2.DEN_YMD ?? ""))
                    return functionReturnValue;
                if ((PI_OneHd1.TAN_CD ?? "") != (PI_OneHd2.TAN_CD ?? ""))
                    return functionReturnValue;
                if ((PI_OneHd1.JIGYOU_CD ?? "") != (PI_OneHd2.JIGYOU_CD ?? ""))
                    return functionReturnValue;
                if ((PI_OneHd1.TEKI_CD ?? "") != (PI_OneHd2.TEKI_CD ?? ""))
                    return functionReturnValue;
                if ((PI_OneHd1.TEKI_NM ?? "") != (PI_OneHd2.TEKI_NM ?? ""))
                    return functionReturnValue;
                // Totals are compared before the lines as a quick check; equal totals still go on
                // to the line checks.
                if (PI_OneHd1.GokeiSur != PI_OneHd2.GokeiSur)
                    return functionReturnValue;
                // Equal counts are required before the loop, so indexing PI_OneHd2.Bd with i
                // cannot run past its end.
                if ((PI_OneHd1.Bd.Count != PI_OneHd2.Bd.Count))
                    return functionReturnValue;

                // Lines are paired by position. Example: if both sides hold LINE_NO 1 and 2 with
                // equal fields, the loop finishes and the result is 0; if one side holds 1 and 2
                // and the other 1 and 3, the second pass returns 50.
                for (int i = 0; i <= (PI_OneHd1.Bd.Count - 1); i++)
                {
                    if ((PI_OneHd1.Bd[i].LINE_NO != PI_OneHd2.Bd[i].LINE_NO))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].DENKU_CD ?? "") != (PI_OneHd2.Bd[i].DENKU_CD ?? ""))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].HIN_CD ?? "") != (PI_OneHd2.Bd[i].HIN_CD ?? ""))  
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].HIN_NM1 ?? "") != (PI_OneHd2.Bd[i].HIN_NM1 ?? ""))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].KIKAKU ?? "") != (PI_OneHd2.Bd[i].KIKAKU ?? ""))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].SOUKO_CD ?? "") != (PI_OneHd2.Bd[i].SOUKO_CD ?? ""))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].SOUKO_RM ?? "") != (PI_OneHd2.Bd[i].SOUKO_RM ?? ""))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].SUR != PI_OneHd2.Bd[i].SUR))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].TANI_NM ?? "") != (PI_OneHd2.Bd[i].TANI_NM ?? ""))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].BIKOU ?? "") != (PI_OneHd2.Bd[i].BIKOU ?? ""))
                        return functionReturnValue;
                    if ((PI_OneHd1.Bd[i].CHECK_MK != PI_OneHd2.Bd[i].CHECK_MK))
                        return functionReturnValue;
                }
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                Debug.WriteLine(ex.Message);
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" +
                            sf.GetMethod().ReflectedType.ToString() + "\r\n" +
                            sf.GetMethod().Name;
                // The exception path replaces the starting 50 so callers see -255 instead of a
                // reported difference.
                functionReturnValue = -255;
            }
            return functionReturnValue;
        }

        // SQL文字列リテラル用のエスケープ
        private static string SqlText(string value)
        {
            // A null value becomes an empty literal. Example: ab'c becomes ab''c, which SQL reads
            // back as ab'c.
            return (value ?? "").Replace("'", "''");
        }
    }
}
