/*
 * Drives a purchase-slip entry form: keyboard movement through the detail grid, context help text
 * for the focused control or grid cell, and the setup steps for new, edit and delete modes.
 * FncItiranKeyDown works from the current cell in m_curRow/m_curCol and m_SpdInfo and moves
 * between editable cells through SpdComm2.SearchNextCell. ShowSetumei fills lblSetumei.
 * SubModeAdd_1 assigns or asks for a slip number and clears the key fields. SubModeAdd_2 then
 * checks those keys and fills the header and grid from m_SirNew. Each method formats a caught
 * exception into strMsg and shows any message in a warning box from its finally block.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

// ============================================================
// 　プログラム概要
//       部品共通化プロジェクト（FKHB）
//       仕入伝票のフォーム
// ============================================================
namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        // 説明表示で判定する明細項目
        private enum SetumeiFld
        {
            /// <summary>
            /// Values are field indexes from SpdComm2.GetSpdFldIdx, cast to this enum in
            /// ShowSetumei. An index with no member here matches no case, and the help label stays
            /// blank.
            /// </summary>
            SAKJYO_FL = 0,
            JYUTYU_NO = 1,
            JYUTYU_GYO_NO = 2,
            DEN_KBN = 3,
            NYUKA_KBN = 4,
            SYOHIN_CD = 5,
            HINMEI = 6,
            SOUKO_CD = 8,
            SIR_SURYO = 9,
            SYOHIN_SYUBETU = 10,
            TANNI = 11,
            SEIQ_KIKAN_FROM = 12,
            SEIQ_KIKAN_TO = 14,
            GETU_SURYO = 15,
            NISU = 16,
            SIR_TANKA = 17,
            SIRKIN_AMT = 18,
            KIHON_TANKA = 19,
            KIHON_KIN = 20,
            BIKO = 21,
            CHK_MARK_FL = 22,
            ZEI_PROC_KBN = 23,
            URIDEN_NO = 24,
            KKSYU_DEN_NO = 25,
            SEIBI_SYOHIN_CD = 26,
            SEIBI_SYOHIN_NM = 27,
            /// <summary>
            /// Shares the warehouse help text with SOUKO_CD.
            /// </summary>
            SOUKO_NM = 36
        }

        /// <summary>
        /// Handles navigation and shortcut keys for the detail grid and returns e.Handled, so the
        /// caller can tell whether the key was consumed. Arrow and Enter keys act only with no
        /// modifier. The letter shortcuts act only with Ctrl alone.
        /// </summary>
        private bool FncItiranKeyDown(object sender, KeyEventArgs e)
        {
            // i and j receive the target row and column from SearchNextCell; both start at 0.
            int i = 0, j = 0;
            // Can be filled by ChangeMenuEnabled or by the catch block; any non-empty text is
            // shown as a warning in finally.
            string strMsg = "";
            // SearchNextCell takes the sheet by ref, so spd1_Main is copied here before each call
            // and written back after it.
            FarPoint.Win.Spread.SheetView spdWk;
            try
            {
                // While a custom control's drop-down list is open, the key is left to that list
                // and the incoming Handled value is returned unchanged.
                if (CtlDef.GetCustomControlIsDroppedDown(sender))
                    return e.Handled;
                switch (e.KeyCode)
                {
                    case Keys.Return:
                        {
                            // Plain Enter only; Ctrl/Alt/Shift+Enter falls to the closing break
                            // and is not handled.
                            if (e.Control == false & e.Alt == false & e.Shift == false)
                            {
                                // カーソルが移動する前に独自にチェックして補正する
                                CellUpdateFromEditor(null);

                                // VKRETURN代用のメソッド
                                spdWk = spd1_Main;
                                // Searches for the next editable cell with the NextEditableNoSkip
                                // direction, starting from the current cell.
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref spdWk, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, ref i, ref j);
                                spd1_Main = spdWk;
                                // When the search returns the current cell, there is nowhere to
                                // move; e.Handled stays false, so the key goes on to default
                                // processing.
                                if (i == m_curRow && j == m_curCol)
                                    break;
                                // Marks the key as consumed before moving, so the grid does not
                                // also act on it.
                                e.Handled = true;
                                // The editor is hidden before the active cell changes and shown
                                // again on the new cell. Enter passes true as the last ShowEditor
                                // argument, while the arrow keys pass false.
                                HideEditor(true);
                                spd1_Main.SetActiveCell(i, j);
                                ShowEditor(i, j, true, true);
                            }

                            break;
                        }

                    case Keys.Up:
                        {
                            if (e.Control == false & e.Alt == false & e.Shift == false)
                            {
                                // Already on row 0, so there is no upward move and the key is not
                                // handled.
                                if (m_curRow == 0)
                                    break;
                                spdWk = spd1_Main;
                                // Searches upward from the current cell, then applies the same
                                // unchanged-cell check and editor hand-off as Enter.
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref spdWk, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, ref i, ref j);
                                spd1_Main = spdWk;
                                if (i == m_curRow && j == m_curCol)
                                    break;
                                e.Handled = true;
                                HideEditor(true);
                                spd1_Main.SetActiveCell(i, j);
                                ShowEditor(i, j, true, false);
                            }

                            break;
                        }

                    case Keys.Down:
                        {
                            if (e.Control == false & e.Alt == false & e.Shift == false)
                            {
                                // On the last row (RowCount - 1) there is no downward move; for
                                // example, with 5 rows, row 4 stops here.
                                if (m_curRow == spd1_Main.RowCount - 1)
                                    break;
                                spdWk = spd1_Main;
                                // Same pattern as Up, searching downward.
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref spdWk, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, ref i, ref j);
                                spd1_Main = spdWk;
                                if (i == m_curRow && j == m_curCol)
                                    break;
                                e.Handled = true;
                                HideEditor(true);
                                spd1_Main.SetActiveCell(i, j);
                                ShowEditor(i, j, true, false);
                            }

                            break;
                        }

                    case Keys.Left:
                        {
                            if (e.Control == false & e.Alt == false & e.Shift == false)
                            {
                                // Column 0 has nothing to its left, so the key is left unhandled.
                                if (m_curCol == 0)
                                    break;
                                // Inside an editable text box, Left moves the caret first. The
                                // grid moves only when the box is read-only, or when the caret
                                // sits at position 0 with nothing selected. For example, with the
                                // caret at 3 in "ABCDE", the break leaves the key to the text box.
                                if (sender is GrapeCity.Win.Editors.GcTextBox)
                                {
                                    var txt = (GrapeCity.Win.Editors.GcTextBox)sender;
                                    // The empty true-branch means "fall through to the cell move
                                    // below"; the else-branch breaks out and leaves the key with
                                    // the editor.
                                    if (txt.ReadOnly == true | (txt.SelectionStart == 0 & txt.SelectionLength == 0))
                                    {
                                    }
                                    // キーイベントを無効にしない
                                    else
                                    {
                                        break;
                                    }
                                }
                                else if (sender is GrapeCity.Win.Editors.GcNumber)
                                {
                                    var num = (GrapeCity.Win.Editors.GcNumber)sender;
                                    // Same rule for numeric editors, written as one negated
                                    // condition: editable with the caret not at the start means
                                    // the key stays with the editor.
                                    if (num.ReadOnly == false && !(num.SelectionStart == 0 & num.SelectionLength == 0))
                                    {
                                        // キーイベントを無効にしない
                                        break;
                                    }
                                }

                                spdWk = spd1_Main;
                                // The search runs only after the caret checks allow leaving the
                                // editor.
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref spdWk, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, ref i, ref j);
                                spd1_Main = spdWk;
                                if (i == m_curRow && j == m_curCol)
                                    break;
                                e.Handled = true;
                                HideEditor(true);
                                spd1_Main.SetActiveCell(i, j);
                                ShowEditor(i, j, true, false);
                            }

                            break;
                        }

                    case Keys.Right:
                        {
                            if (e.Control == false & e.Alt == false & e.Shift == false)
                            {
                                // The right edge is measured against ColCnt_Dsp, the displayed
                                // column count, not the sheet's column count.
                                if (m_curCol == m_SpdInfo.ColCnt_Dsp - 1)
                                    break;
                                if (sender is GrapeCity.Win.Editors.GcTextBox)
                                {
                                    var txt = (GrapeCity.Win.Editors.GcTextBox)sender;
                                    // The mirror of Left: the cell moves only when the box is
                                    // read-only or the caret is at the end with no selection. For
                                    // example, "ABC" with SelectionStart 3 and length 0 moves to
                                    // the next cell.
                                    if (txt.ReadOnly == true | (txt.SelectionStart == txt.Text.Length & txt.SelectionLength == 0))
                                    {
                                    }
                                    // キーイベントを無効にしない
                                    else
                                    {
                                        break;
                                    }
                                }
                                else if (sender is GrapeCity.Win.Editors.GcNumber)
                                {
                                    var num = (GrapeCity.Win.Editors.GcNumber)sender;
                                    // Numeric-editor version of the end-of-text check.
                                    if (num.ReadOnly == false && !(num.SelectionStart == num.Text.Length & num.SelectionLength == 0))
                                    {
                                        // キーイベントを無効にしない
                                        break;
                                    }
                                }

                                spdWk = spd1_Main;
                                // Searches to the right, then hands the editor over as for the
                                // other arrows.
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref spdWk, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, ref i, ref j);
                                spd1_Main = spdWk;
                                if (i == m_curRow && j == m_curCol)
                                    break;
                                e.Handled = true;
                                HideEditor(true);
                                spd1_Main.SetActiveCell(i, j);
                                ShowEditor(i, j, true, false);
                            }

                            break;
                        }

                    case Keys.I:
                        {
                            if (e.Control & e.Alt == false & e.Shift == false)
                            {
                                e.Handled = true;
                                // ChangeMenuEnabled works out the menu enabled states for the
                                // current row. A non-zero result stops the shortcut, and the
                                // item's Enabled flag then decides whether its click handler is
                                // called directly with null EventArgs.
                                if (ChangeMenuEnabled(m_curRow, ref strMsg) != 0)
                                    break;
                                if (mnuRowIns.Enabled)
                                    mnuRowIns_Click(mnuRowIns, null);
                            }

                            break;
                        }

                    case Keys.A:
                        {
                            // Ctrl+A follows the same sequence for mnuMultiRowIns.
                            if (e.Control & e.Alt == false & e.Shift == false)
                            {
                                e.Handled = true;
                                if (ChangeMenuEnabled(m_curRow, ref strMsg) != 0)
                                    break;
                                if (mnuMultiRowIns.Enabled)
                                    mnuMultiRowIns_Click(mnuMultiRowIns, null);
                            }

                            break;
                        }

                    case Keys.U:
                        {
                            // Ctrl+U follows the same sequence for mnuRowUp.
                            if (e.Control & e.Alt == false & e.Shift == false)
                            {
                                e.Handled = true;
                                if (ChangeMenuEnabled(m_curRow, ref strMsg) != 0)
                                    break;
                                if (mnuRowUp.Enabled)
                                    mnuRowUp_Click(mnuRowUp, null);
                            }

                            break;
                        }

                    case Keys.D:
                        {
                            // Ctrl+D follows the same sequence, gated by mnuRowDown.Enabled, and
                            // calls mnuRowDown_Click with mnuRowUp as sender.
                            if (e.Control & e.Alt == false & e.Shift == false)
                            {
                                e.Handled = true;
                                if (ChangeMenuEnabled(m_curRow, ref strMsg) != 0)
                                    break;
                                if (mnuRowDown.Enabled)
                                    mnuRowDown_Click(mnuRowUp, null);
                            }

                            break;
                        }

                    case Keys.L:
                        {
                            // Ctrl+L follows the same sequence for mnuAllRowDel.
                            if (e.Control & e.Alt == false & e.Shift == false)
                            {
                                e.Handled = true;
                                if (ChangeMenuEnabled(m_curRow, ref strMsg) != 0)
                                    break;
                                if (mnuAllRowDel.Enabled)
                                    mnuAllRowDel_Click(mnuAllRowDel, null);
                            }

                            break;
                        }
                }
            }
            // 処理終了
            catch (Exception ex)
            {
                // Records the exception in the Visual Basic runtime error state; ClearProjectError
                // below resets that state once the message is built.
                Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
                // Frame 0 of a new StackTrace is this method, so the message ends with the
                // declaring type and method name, separated by line breaks.
                System.Diagnostics.StackFrame st = new System.Diagnostics.StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
            }
            finally
            {
                // Runs on every path, including the early breaks, so both menu-check messages and
                // exception messages reach the user.
                if ((strMsg ?? "") != "")
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }

            // Returns true only when a branch above actually consumed the key.
            return e.Handled;
        }

        /// <summary>
        /// Shows help text for either a named control or a grid cell. The label is cleared first,
        /// and then the name is matched against the header, footer and function-button controls.
        /// Only when no name matches is the grid cell at PI_Row/PI_Col looked up; both default to
        /// -1.
        /// </summary>
        private void ShowSetumei(string PI_CtrlName, int PI_Row = -1, int PI_Col = -1)
        {
            int nIdx = 0;
            // Clearing first means that any path that sets nothing, such as an unknown control or
            // an unmatched field, leaves the label empty.
            lblSetumei.Text = "";
            // A null name becomes "", which matches no control name and so falls through to the
            // grid lookup.
            switch (PI_CtrlName ?? "")
            {
                //========================================ヘッダ部＆フッタ部============================================
                case var ctrlName when ctrlName == txtDenNo.Name:
                    {
                        // Every case below sets one fixed text and returns at once, so the grid
                        // lookup after the switch is skipped.
                        lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します";
                        return;
                    }

                case var ctrlName when ctrlName == txtHtuNo.Name:
                    {
                        lblSetumei.Text = "【発注No】新規時のみ入力可能です。発注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません";
                        return;
                    }

                case var ctrlName when ctrlName == txtSirskCd.Name:
                    {
                        lblSetumei.Text = "【仕入先コード】新規時のみ必須項目です。伝票登録後の変更はできません";
                        return;
                    }

                // Both supplier-name boxes share one text through stacked case labels.
                case var sirskNm1Name when sirskNm1Name == txtSirskNm1.Name:
                case var sirskNm2Name when sirskNm2Name == txtSirskNm2.Name:
                    {
                        lblSetumei.Text = "【仕入先名１～２】仕入先コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です";
                        return;
                    }

                case var ctrlName when ctrlName == cboTaxProcFl.Name:
                    {
                        lblSetumei.Text = "【税処理区分】新規時のみ選択可能です";
                        return;
                    }

                case var ctrlName when ctrlName == chkKeijoFl.Name:
                    {
                        lblSetumei.Text = "【仕入計上】チェックONで仕入として計上されます";
                        return;
                    }

                case var ctrlName when ctrlName == txtDenYmd.Name:
                    {
                        lblSetumei.Text = "【仕入日】必須項目です";
                        return;
                    }

                case var ctrlName when ctrlName == txtHaitYmd.Name:
                    {
                        lblSetumei.Text = "【入庫日】必須項目です";
                        return;
                    }

                case var ctrlName when ctrlName == txtSimeYmd.Name:
                    {
                        lblSetumei.Text = "【支払締日】仕入日に応じて自動設定されます。必須項目です";
                        return;
                    }

                case var ctrlName when ctrlName == txtTanCd.Name:
                    {
                        lblSetumei.Text = "【担当者】新規時は運用設定により仕入先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です";
                        return;
                    }

                case var ctrlName when ctrlName == txtGotantou.Name:
                    {
                        lblSetumei.Text = "【先方担当者】先方(仕入先)の担当者の名前を入力します";
                        return;
                    }

                case var ctrlName when ctrlName == txtTokskCd.Name:
                    {
                        lblSetumei.Text = "【得意先コード】この仕入伝票と得意先を紐づける場合は指定してください";
                        return;
                    }

                case var ctrlName when ctrlName == txtGenbaCd.Name:
                    {
                        lblSetumei.Text = "【現場コード】この仕入伝票と現場を紐づける場合は指定してください";
                        return;
                    }

                case var postNoName when postNoName == txtPostNo.Name:
                // The postal code, two address lines and phone number all show the same
                // delivery-place text.
                case var adr1Name when adr1Name == txtAdr1.Name:
                case var adr2Name when adr2Name == txtAdr2.Name:
                case var telNoName when telNoName == txtTelNo.Name:
                    {
                        lblSetumei.Text = "【納入場所情報】納入場所の〒、住所、電話番号を入力できます";
                        return;
                    }

                case var ctrlName when ctrlName == txtTekiCd.Name:
                    {
                        lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます";
                        return;
                    }

                case var ctrlName when ctrlName == txtTekiNm.Name:
                    {
                        lblSetumei.Text = "【摘要名】摘要コード入力時にマスタの内容で自動設定されます";
                        return;
                    }

                case var ctrlName when ctrlName == btnMemo.Name:
                    {
                        lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます";
                        return;
                    }

                case var ctrlName when ctrlName == lblFilePath.Name:
                    {
                        lblSetumei.Text = "【ファイルパス】この伝票と関連するファイル（仕入先からの納品書など）のパスです。参照ボタンから指定できます";
                        return;
                    }

                case var ctrlName when ctrlName == btnFileSansyo.Name:
                    {
                        lblSetumei.Text = "【ファイル　参照】ファイル選択画面を表示します";
                        return;
                    }

                case var ctrlName when ctrlName == btnFileClear.Name:
                    {
                        lblSetumei.Text = "【ファイル　クリア】指定されているファイルパスを指定無しにします";
                        return;
                    }

                case var ctrlName when ctrlName == chkDenchoUpload.Name:
                    {
                        lblSetumei.Text = "【電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード】チェックONで更新すると指定されているファイルをAzureストレージにアップロードします";
                        return;
                    }

                case var ctrlName when ctrlName == txtZeiSum.Name:
                    {
                        lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です";
                        return;
                    }
                //========================================ファンクションボタン============================================
                case var ctrlName when ctrlName == btnF5.Name:
                    {
                        // Function-button help starts here; the buttons are matched by control
                        // name just like input fields.
                        lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません";
                        return;
                    }

                case var ctrlName when ctrlName == btnF6.Name:
                    {
                        lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります";
                        return;
                    }

                case var ctrlName when ctrlName == btnF7.Name:
                    {
                        lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します";
                        return;
                    }

                case var ctrlName when ctrlName == btnF8.Name:
                    {
                        lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します";
                        return;
                    }

                case var ctrlName when ctrlName == btnF9.Name:
                    {
                        lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します";
                        return;
                    }

                case var ctrlName when ctrlName == btnF10.Name:
                    {
                        lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います";
                        return;
                    }

                case var ctrlName when ctrlName == btnF11.Name:
                    {
                        lblSetumei.Text = "【明細拡大】基本情報を小さくして明細情報を広げます";
                        return;
                    }

                case var ctrlName when ctrlName == btnF12.Name:
                    {
                        lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します";
                        return;
                    }
            }

            //========================================明細部============================================
            int nFld = 0;
            // Converts the row and column into a field number nFld; nIdx is filled but not used
            // further in this method.
            SpdComm2.GetSpdFldIdx(ref m_SpdInfo, PI_Row, PI_Col, ref nFld, ref nIdx);
            // Casts the field number to SetumeiFld; numbers with no matching member hit no case
            // and leave the label blank.
            switch ((SetumeiFld)nFld)
            {
                case SetumeiFld.SAKJYO_FL:
                    {
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい";
                        return;
                    }

                case SetumeiFld.JYUTYU_NO:
                // The order number and order line number share one text.
                case SetumeiFld.JYUTYU_GYO_NO:
                    {
                        lblSetumei.Text = "【受注No＆受注行No】特定の受注明細から複写入力したい場合に入力します。F4(space)=受注明細検索画面";
                        return;
                    }

                case SetumeiFld.DEN_KBN:
                    {
                        lblSetumei.Text = "【伝区】リストから選択して下さい";
                        return;
                    }

                case SetumeiFld.NYUKA_KBN:
                    {
                        lblSetumei.Text = "【入荷区分】発注明細に紐付く明細の場合のみ入力可能です。仕入数量の入力時に自動変更されますので、通常は入力不要です";
                        return;
                    }

                case SetumeiFld.SYOHIN_CD:
                    {
                        lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります";
                        return;
                    }

                case SetumeiFld.HINMEI:
                    {
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名が自動設定されます";
                        return;
                    }

                case SetumeiFld.SOUKO_CD:
                case SetumeiFld.SOUKO_NM:
                    {
                        // The warehouse help appears only when gunyUSE_SOUKO is Ari. Otherwise the
                        // case still returns, leaving the label blank.
                        if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                            lblSetumei.Text = "【倉庫】商品コード入力時に担当者の所属する事業所の倉庫が自動設定されます";
                        return;
                    }

                case SetumeiFld.SIR_SURYO:
                    {
                        lblSetumei.Text = "【仕入数量】入力すると金額が自動的に再計算されます";
                        return;
                    }

                case SetumeiFld.TANNI:
                    {
                        lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます";
                        return;
                    }

                case SetumeiFld.SYOHIN_SYUBETU:
                    {
                        lblSetumei.Text = "【商品種別】Wレンタルの商品のみレンタル系の種別を指定できます。";
                        return;
                    }

                case SetumeiFld.SEIQ_KIKAN_FROM:
                // Both ends of the billing period share one text.
                case SetumeiFld.SEIQ_KIKAN_TO:
                    {
                        lblSetumei.Text = "【請求期間】レンタル系の種別のみ指定できます";
                        return;
                    }

                case SetumeiFld.GETU_SURYO:
                // Month count and day count share one text.
                case SetumeiFld.NISU:
                    {
                        lblSetumei.Text = "【月数、日数】種別によって指定可否が変わります。";
                        return;
                    }

                case SetumeiFld.SIR_TANKA:
                    {
                        lblSetumei.Text = "【仕入単価】商品コード入力時に運用設定や仕入先の単価種類などに応じて自動設定されます。F3=仕入単価履歴画面、F4(space)=仕入単価計算画面";
                        return;
                    }

                case SetumeiFld.SIRKIN_AMT:
                    {
                        lblSetumei.Text = "【仕入金額】自動的に計算されますので基本的には入力不要です";
                        return;
                    }

                case SetumeiFld.KIHON_TANKA:
                    {
                        lblSetumei.Text = "【基本料単価】レンタル系の種別のみ指定できます";
                        return;
                    }

                case SetumeiFld.KIHON_KIN:
                    {
                        lblSetumei.Text = "【基本料金額】レンタル系の種別のみ指定できます";
                        return;
                    }

                case SetumeiFld.BIKO:
                    {
                        lblSetumei.Text = "【備考】この明細に関するコメント等を入力します";
                        return;
                    }

                case SetumeiFld.CHK_MARK_FL:
                    {
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します";
                        return;
                    }

                case SetumeiFld.ZEI_PROC_KBN:
                    {
                        lblSetumei.Text = "【課税区分】商品コード入力時にマスタの仕入用課税区分が自動設定されます";
                        return;
                    }

                case SetumeiFld.URIDEN_NO:
                    {
                        lblSetumei.Text = "【売上No】支払締切処理で自動作成された伝票の場合、作成元になった売上伝票NOが表示されます";
                        return;
                    }

                case SetumeiFld.KKSYU_DEN_NO:
                    {
                        lblSetumei.Text = "【検収No】支払締切処理で自動作成された伝票の場合、作成元になった検収伝票NOが表示されます";
                        return;
                    }

                case SetumeiFld.SEIBI_SYOHIN_CD:
                // Code and name of the serviced item share one text.
                case SetumeiFld.SEIBI_SYOHIN_NM:
                    {
                        lblSetumei.Text = "【整備対象商品】支払締切処理で自動作成された伝票の場合、整備対象商品のｺｰﾄﾞ、品名が表示されます";
                        return;
                    }
            }
        }

        /// <summary>
        /// First step of a new slip. It fetches slip-numbering settings, fills or blanks the slip
        /// number, clears the key fields and the supplier-related state, and resets the tax combo
        /// before switching to Add_1. Focus is chosen by the numbering method and applied in
        /// finally.
        /// </summary>
        private void SubModeAdd_1()
        {
            string strMsg = "";
            string strSaiban = "";
            Control ctlWk = null;
            try
            {
                // 採番方法による移行先画面の決定
                if (FK01.FK01_GetSaiban(false, "1", m_KjnDate.DefaultDenYmd, ref m_Saiban.SAIBANHOU, ref m_Saiban.DATA_NO, ref m_Saiban.DEN_NO, ref strMsg, ref m_Saiban.MIN_NO, ref m_Saiban.MAX_NO) != 0)
                {
                    // When FK01_GetSaiban fails, the mode is left unchanged. finally still shows
                    // the form, puts focus on the first control in pnlKey, and shows any message
                    // the call left in strMsg.
                    return;
                }

                // With manual numbering, the slip-number box is left blank and gets focus.
                // Otherwise, the number from FK01_GetSaiban is shown, and focus skips ahead to
                // txtHtuNo if it is a tab stop, or to txtSirskCd if not.
                if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                {
                    // 手入力
                    strSaiban = "";
                    ctlWk = txtDenNo;
                }
                else
                {
                    // 自動採番
                    strSaiban = Conversions.ToString(m_Saiban.DEN_NO);
                    // txtHtuNo is chosen only when it takes part in tab order.
                    if (txtHtuNo.TabStop)
                        ctlWk = txtHtuNo;
                    else
                        ctlWk = txtSirskCd;
                }

                // 画面クリア
                m_Target.Initialize();
                {
                    // Modified is reset after each programmatic assignment, so later checks of the
                    // flag see no user edit.
                    txtDenNo.Text = strSaiban;
                    txtDenNo.Modified = false;
                }
                {
                    txtHtuNo.Text = "";
                    txtHtuNo.Modified = false;
                }
                {
                    txtSirskCd.Text = "";
                    txtSirskCd.Modified = false;
                }

                // 仕入先、単価は未取得
                m_Sirsk.Initialize(false);
                // The closing-date check arguments and the m_Sirsk/m_Sihsk records are reset
                // together with m_sKaisyuCd and the name boxes, so no data from an earlier
                // supplier carries into the new slip.
                m_SimeYmdChkArgs.Initialize();
                m_Sihsk.Initialize(false);
                m_sKaisyuCd = "";
                txtSirskNm1.Text = "";
                txtSirskNm2.Text = "";

                // 入力可なら、外税デフォ
                cboTaxProcFl.Items[0].Visible = true;
                // Item 0 of the tax combo is made visible, and SeiqSoto becomes the selected
                // value.
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto);
                // The mode switches only after all clearing succeeds; an exception before this
                // line leaves the previous mode.
                SubChangeMode(MyMode.Add_1);
            }         // 処理終了
            catch (Exception ex)
            {
                Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
                System.Diagnostics.StackFrame st = new System.Diagnostics.StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    // Show runs before focusing, because a control on a hidden form cannot take
                    // focus.
                    Show();
                    // A disabled or missing target falls back to the next focusable control inside
                    // pnlKey.
                    if (ctlWk != null && ctlWk.Enabled)
                        ctlWk.Focus();
                    else
                        Com09.SetFocusToNextControl(this, pnlKey, true, true, true);
                }
                catch (Exception excep)
                {
                    // Focus errors are recorded and cleared without any message, so they cannot
                    // replace an earlier strMsg.
                    Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(excep);

                    Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
                }

                // The message box is shown last, after the form and focus are settled.
                ctlWk = null;
                // システムエラー等のメッセージ
                if ((strMsg ?? "") != "")
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// First step of edit or delete, where PI_Mode is the mode to enter. The screen is cleared
        /// only when coming from a mode other than Edit_1 or Delete_1. Switching between edit and
        /// delete therefore keeps the slip number already typed. Focus always aims at txtDenNo.
        /// </summary>
        private void SubModeEdit_1(MyMode PI_Mode)
        {
            string strMsg = "";
            Control ctlWk = null;
            try
            {
                // 呼び出し元が修正・削除モードなら画面をクリアしない
                if (m_Mode != MyMode.Edit_1 && m_Mode != MyMode.Delete_1)
                {
                    // 残っている変更は破棄
                    m_Target.Initialize();
                    {
                        // Same key-field reset as in SubModeAdd_1, except that the slip number is
                        // always blank here.
                        txtDenNo.Text = "";
                        txtDenNo.Modified = false;
                    }
                    {
                        txtHtuNo.Text = "";
                        txtHtuNo.Modified = false;
                    }
                    {
                        txtSirskCd.Text = "";
                        txtSirskCd.Modified = false;
                    }

                    // 仕入先、単価は未取得
                    m_Sirsk.Initialize(false);
                    m_SimeYmdChkArgs.Initialize();
                    m_Sihsk.Initialize(false);
                    m_sKaisyuCd = "";
                    txtSirskNm1.Text = "";
                    txtSirskNm2.Text = "";

                    // 入力可なら、外税デフォ
                    cboTaxProcFl.Items[0].Visible = true;
                    // Resets the tax combo to SeiqSoto, as the new-slip path does.
                    SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto);
                }

                // The slip number is always the first field in edit and delete, whether or not the
                // screen was cleared.
                ctlWk = txtDenNo;
                // m_Mode is read above before SubChangeMode changes it, so the clear-or-keep
                // decision uses the previous mode.
                SubChangeMode(PI_Mode);
            }         // 処理終了
            catch (Exception ex)
            {
                Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
                System.Diagnostics.StackFrame st = new System.Diagnostics.StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    // Same show-then-focus sequence as in SubModeAdd_1, falling back to pnlKey.
                    Show();
                    if (ctlWk != null && ctlWk.Enabled)
                        ctlWk.Focus();
                    else
                        Com09.SetFocusToNextControl(this, pnlKey, true, true, true);
                }
                catch (Exception excep)
                {
                    Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(excep);

                    Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
                }

                ctlWk = null;
                // システムエラー等のメッセージ
                if ((strMsg ?? "") != "")
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// Second step of a new slip, after the key fields are entered. It validates them and
        /// builds default header values in m_SirNew. It loads those values and the grid rows onto
        /// the screen, sets totals, and switches to Add_2. The form stays disabled throughout, and
        /// finally re-enables it on every path.
        /// </summary>
        private void SubModeAdd_2()
        {
            string strMsg = "";
            Control ctlWk = null;
            string sSimeYmd = "";
            try
            {
                {
                    // Disabling the form blocks user input while data is loaded; the early returns
                    // below still reach the Enabled = true in finally.
                    Enabled = false;
                }

                // 新規初期セット
                HensuuClear_On_DataInput();
                // m_SirOld is emptied because a new slip has no stored version to compare against.
                m_SirOld.Initialize();
                // On failure, ErrCheck_Add_1 can set ctlWk to the control to return to and strMsg
                // to the reason; finally focuses that control and shows the reason.
                if (ErrCheck_Add_1(ref ctlWk, ref strMsg) != 0)
                    return;
                // A ref local, so every assignment below writes straight into m_SirNew.
                ref var sirNew = ref m_SirNew;
                sirNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi;
                sirNew.DEN_YMD = m_KjnDate.DefaultDenYmd;
                // The arrival date defaults to the same value as the slip date.
                sirNew.HAIT_YMD = sirNew.DEN_YMD;
                // Derives the payment closing date from the slip date and the supplier's
                // SIME_TYPE, using the closing-date check arguments, and returns it in sSimeYmd.
                FK01.FK01_CalcSimeYmd(sirNew.DEN_YMD, ref m_Sirsk.SIME_TYPE, ref m_SimeYmdChkArgs.SIME_YMD, ref m_SimeYmdChkArgs.KET_MD, ref sSimeYmd);
                sirNew.SIME_YMD = sSimeYmd;                // 支払締日
                // The staff defaults are applied only when m_Target.HDATA_NO is 0; otherwise
                // TAN_CD and GOTANTOU keep whatever m_SirNew already holds.
                if (m_Target.HDATA_NO == 0)
                {
                    // 担当者
                    if (FK01.gunyINP_TAN_KBN == FKDef.genmInpTanKbn.Login)
                    {
                        // With the login setting, the logged-in user's code is used; any other
                        // setting takes the supplier's EIG_TNT_CD, trimmed.
                        sirNew.TAN_CD = FK01.gstrInpMan;
                    }
                    else
                    {
                        sirNew.TAN_CD = Strings.Trim(m_Sirsk.EIG_TNT_CD);
                    }

                    // 先方担当者
                    sirNew.GOTANTOU = m_Sirsk.GOTANTOU.Trim();
                }

                // 取得データセット
                if (SetHd_FromStruct(ref m_SirNew, ref strMsg) != 0)
                    return;
                // The slip-type list is adjusted to m_Target.GENKAKE_FL before the initial
                // slip-type index is chosen from that list.
                ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL);
                // Cash looks up the index of code "120", and every other GENKAKE_FL value looks up
                // "110"; the result is kept in m_nInitDenkuIdx.
                switch (m_Target.GENKAKE_FL)
                {
                    case FKDef.genmGenKakeFl.Cash:
                        {
                            m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, "120");
                            break;
                        }

                    default:
                        {
                            m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, "110");
                            break;
                        }
                }

                // 一覧データセット
                if (SetSpdFromList(m_SirNew.Bd, ref strMsg) != 0)
                    return;

                // 集計行
                Hyoji_ZeiSum();
                // Totals are refreshed after the tax sum is displayed and the grid is filled, so
                // they include every row just loaded.
                RefreshTotal(-1);
                // Mode Add_2 is entered only after the header, grid and totals have all been set
                // without error.
                SubChangeMode(MyMode.Add_2);
            }         // 処理終了
            catch (Exception ex)
            {
                Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
                System.Diagnostics.StackFrame st = new System.Diagnostics.StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
            }
            finally
            {
                {
                    // The form is re-enabled before focusing, because a control on a disabled form
                    // cannot take focus.
                    Enabled = true;
                    try
                    {
                        if (ctlWk != null && ctlWk.Enabled)
                        {
                            ctlWk.Focus();
                        }
                        else
                        {
                            // Unlike the first step, the fallback here searches pnlHd for the next
                            // focusable control.
                            Com09.SetFocusToNextControl(this, pnlHd, true, true, true);
                        }
                    }
                    catch (Exception excep)
                    {
                        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(excep);

                        Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
                    }

                    // Any validation or exception message is shown only after the form is usable
                    // again.
                    ctlWk = null;
                    // システムエラー等のメッセージ
                    if ((strMsg ?? "") != "")
                        MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }
    }
}
