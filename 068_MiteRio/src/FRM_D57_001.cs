/*
 * Handles keyboard navigation, field help text and mode switches for an entry form whose header
 * text boxes sit above a FarPoint Spread detail grid (spd1_Main), which is edited through editor
 * controls shown over its cells. ProcessDialogKey catches keys on those editor controls and passes
 * them to FncItiranKeyDown. That method writes the editor value back, finds the next editable cell
 * through SpdComm2.SearchNextCell and moves the editor there, reading the current position from
 * m_curRow and m_curCol. ShowSetumei fills lblSetumei with a help line, chosen by control name or,
 * for grid cells, by field index and the row's detail kind taken from m_SpdHideFldLst. The SubMode
 * methods reset header fields and the shared records m_Target, MDL_Main.g_Toksk and
 * MDL_Main.g_GenbaRec, then call SubChangeMode; their finally blocks restore focus and show any
 * collected error text in a message box.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Windows.Forms;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D57_001 : FRM_COM01_001
    {
        // -----------------
        // オーバーライド
        // -----------------
        // ''' <summary>
        // ''' 特殊キー入力処理【オーバーライド】
        // ''' </summary>
        // ''' <param name="keyData"></param>
        // ''' <returns></returns>
        protected override bool ProcessDialogKey(Keys keyData)
        {
            // A true result tells WinForms the key was consumed and stops its default dialog
            // handling, such as Tab focus movement or Enter acting on a default button; false lets
            // that handling run.
            bool FncRet;

            // Buttons named btnEditor or btnEditor_Seibi act as editors for grid cells, so their
            // keys go to grid navigation first; any other button gets the default handling.
            if (this.ActiveControl is Button)
            {
                switch (((Button)this.ActiveControl).Name ?? "")
                {
                    case "btnEditor":
                    case "btnEditor_Seibi":
                        {
                            // エディタボタン
                            KeyEventArgs e = new KeyEventArgs(keyData);
                            // The KeyEventArgs built from keyData carries the modifier bits, so
                            // Shift+Tab or Ctrl+arrow reaches FncItiranKeyDown with e.Shift or
                            // e.Control set and is left unhandled there. Tab is checked only after
                            // the grid handler declines; SelectNextControl, starting from spd1,
                            // moves focus forward to the next tab-stop control after the grid,
                            // searching nested controls and wrapping at the end, so Tab leaves the
                            // grid instead of stepping between cells.
                            if (FncItiranKeyDown(this.ActiveControl, e) == true)
                            {
                                // 正常終了
                                FncRet = true;
                            }
                            else if (keyData == Keys.Tab)
                            {
                                // Tabキー
                                this.SelectNextControl(spd1, true, true, true, true);
                                FncRet = true;
                            }
                            else
                            {
                                // Any other key falls back to standard dialog handling, including
                                // a navigation key that FncItiranKeyDown declined, for example Up
                                // on row 0 or Enter when no next editable cell exists.
                                FncRet = base.ProcessDialogKey(keyData);
                            }

                            break;
                        }

                    default:
                        {
                            FncRet = base.ProcessDialogKey(keyData);
                            break;
                        }
                }
            }
            // 通常テキストエディタ
            else if (Strings.Mid(this.ActiveControl.Name, 4, 6) == "Editor")
            {
                // Plain text editors are recognised by name. Strings.Mid is 1-based, so it takes
                // characters 4 to 9: "txtEditor" yields "Editor". A shorter name yields a shorter
                // or empty string and falls to the else branch. For these editors only Tab is
                // intercepted, and it leaves the grid the same way as for the editor buttons;
                // arrows and Enter do not reach FncItiranKeyDown from here.
                if (keyData == Keys.Tab)
                {
                    // Tabキー
                    this.SelectNextControl(spd1, true, true, true, true);
                    FncRet = true;
                }
                else
                {
                    FncRet = base.ProcessDialogKey(keyData);
                }
            }
            // その他コントロール
            else
            {
                // Any other focused control keeps the standard handling.
                FncRet = base.ProcessDialogKey(keyData);
            }

            return FncRet;
        }

        // ''' <summary>
        // ''' 明細項目間のキー移動処理
        // ''' </summary>
        // '''   <param name="sender"> イベント発生オブジェクト</param>
        // '''   <param name="e">      キーイベント データ</param>
        // ''' <returns></returns>
        private bool FncItiranKeyDown(object sender, KeyEventArgs e)
        {
            // Returns e.Handled, which is set to true only just before focus moves to another
            // cell. Every path that leaves the key alone returns the incoming value, which is
            // false for the KeyEventArgs built in ProcessDialogKey. These paths are a modifier
            // being held, a grid edge, the caret not at the text edge, no other editable cell, an
            // open combo list, or an exception.
            string strRtn = "";   // 戻り値

            // These receive the search result. SearchNextCell handing back the current coordinates
            // means there is no cell to move to.
            int iNextRow = 0;   // 次行
            int iNextCol = 0;    // 次列

            // SearchNextCell takes the sheet by ref. spd1_Main is therefore copied into this
            // local, passed in, and assigned back after each call, so whatever sheet the search
            // leaves in the variable ends up in spd1_Main.
            FarPoint.Win.Spread.SheetView objSheet;

            // While a combo box list is dropped down, the arrows and Enter belong to the list, so
            // the method returns at once without writing back or moving.
            try
            {
                // コンボボックスで下ダウンリストを表示している場合は抜ける。
                if (CtlDef.GetCustomControlIsDroppedDown(sender))
                    return e.Handled;

                // Each branch acts only when none of Ctrl, Alt or Shift is held. Keys other than
                // Enter and the four arrows match no case and stay unhandled.
                switch (e.KeyCode)
                {
                    // Enter
                    case Keys.Return:
                        {
                            // Enter writes the editor value into the current cell before
                            // searching. The value is therefore kept even when no next cell exists
                            // and the method returns false.
                            if (!(e.Control == true || e.Alt == true || e.Shift == true))
                            {
                                // エディタの値をセルへ書戻し
                                CellUpdateFromEditor(null);

                                // 次入力可能セルを取得
                                objSheet = spd1_Main;
                                // NextEditableNoSkip asks for the editable cell after (m_curRow,
                                // m_curCol). If the search returns the same coordinates, the break
                                // leaves e.Handled false, and ProcessDialogKey then applies the
                                // default Enter handling.
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref objSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, ref iNextRow, ref iNextCol);
                                spd1_Main = objSheet;
                                if (iNextRow == m_curRow && iNextCol == m_curCol)
                                    break;

                                // Enter キーの既定処理を行わせない
                                e.Handled = true;

                                // 移動先を次入力可能セルへ
                                // エディタを非表示化（セルの値はセルの書式フォーマットのまま書かれる）
                                HideEditor(true);
                                // The steps run in a fixed order: hide the editor, move the active
                                // cell, then open the editor at the new cell. The last ShowEditor
                                // argument is true only for Enter; the arrow keys pass false.
                                spd1_Main.SetActiveCell(iNextRow, iNextCol);

                                // 次セルのエディタ表示(Enter 押下時のスクロールあり)
                                ShowEditor(iNextRow, iNextCol, true, true);
                            }

                            break;
                        }
                    // 上
                    case Keys.Up:
                        {
                            // Row 0 has nothing above it, so Up there returns false without
                            // searching.
                            if (!(e.Control == true || e.Alt == true || e.Shift == true))
                            {
                                // 先頭行の場合は抜ける
                                if (m_curRow == 0)
                                    break;

                                // 次入力可能セルを取得
                                objSheet = spd1_Main;
                                // A move counts as impossible only when both iNextRow and iNextCol
                                // equal the current cell. Any other result is accepted, whichever
                                // column it lands in.
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref objSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, ref iNextRow, ref iNextCol);
                                spd1_Main = objSheet;
                                if (iNextRow == m_curRow && iNextCol == m_curCol)
                                    break;

                                // 移動先を次入力可能セルへ
                                // エディタを非表示化（セルの値はセルの書式フォーマットのまま書かれる）
                                e.Handled = true;
                                // Unlike Enter, CellUpdateFromEditor is not called first;
                                // HideEditor(true) is the only step before the active cell
                                // changes.
                                HideEditor(true);
                                spd1_Main.SetActiveCell(iNextRow, iNextCol);

                                // 次セルのエディタ表示(縦移動のスクロールあり)
                                ShowEditor(iNextRow, iNextCol, true, false);
                            }

                            break;
                        }
                    // 下
                    case Keys.Down:
                        {
                            // The last row index is RowCount - 1, so on a 10-row sheet Down on row
                            // 9 returns false. The Right edge check uses m_SpdInfo.ColCnt_Dsp
                            // instead of a sheet count.
                            if (!(e.Control == true || e.Alt == true || e.Shift == true))
                            {
                                // 終端行の場合は抜ける
                                if (m_curRow == spd1_Main.RowCount - 1)
                                    break;

                                // 次入力可能セルを取得
                                objSheet = spd1_Main;
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref objSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, ref iNextRow, ref iNextCol);
                                spd1_Main = objSheet;
                                if (iNextRow == m_curRow && iNextCol == m_curCol)
                                    break;

                                // 移動先を次入力可能セルへ
                                // エディタを非表示化（セルの値はセルの書式フォーマットのまま書かれる）
                                e.Handled = true;
                                HideEditor(true);
                                spd1_Main.SetActiveCell(iNextRow, iNextCol);

                                // 次セルのエディタ表示(縦移動のスクロールあり)
                                ShowEditor(iNextRow, iNextCol, true, false);
                            }

                            break;
                        }
                    // 左
                    case Keys.Left:
                        {
                            // Column 0 has nothing to its left, so Left there returns false before
                            // the caret is examined.
                            if (!(e.Control == true || e.Alt == true || e.Shift == true))
                            {
                                // 先頭列の場合は抜ける
                                if (m_curCol == 0)
                                    break;

                                // カーソル位置を調べる。
                                if (sender is GcTextBox)
                                {
                                    // A read-only text box always lets Left leave the cell. An
                                    // editable one lets it leave only with the caret at position 0
                                    // and nothing selected. For example, with text "ABC" and the
                                    // caret at 2, the break leaves the key unhandled, so Left
                                    // moves the caret inside the text.
                                    var txt = (GcTextBox)sender;
                                    if (txt.ReadOnly == false && !(txt.SelectionStart == 0 & txt.SelectionLength == 0))
                                        break;
                                }
                                else if (sender is GcNumber)
                                {
                                    // GcNumber follows the same caret rule as GcTextBox. Any other
                                    // editor type skips the caret check and moves to the next cell
                                    // at once.
                                    var num = (GcNumber)sender;
                                    if (num.ReadOnly == false && !(num.SelectionStart == 0 & num.SelectionLength == 0))
                                        break;
                                }

                                // 次入力可能セルを取得
                                objSheet = spd1_Main;
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref objSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, ref iNextRow, ref iNextCol);
                                spd1_Main = objSheet;
                                if (iNextRow == m_curRow && iNextCol == m_curCol)
                                    break;

                                // 移動先を次入力可能セルへ
                                // エディタを非表示化（セルの値はセルの書式フォーマットのまま書かれる）
                                e.Handled = true;
                                HideEditor(true);
                                spd1_Main.SetActiveCell(iNextRow, iNextCol);

                                // 次セルのエディタ表示
                                ShowEditor(iNextRow, iNextCol, true, false);
                            }

                            break;
                        }
                    // 右
                    case Keys.Right:
                        {
                            // The last column is ColCnt_Dsp - 1 from the layout info. With
                            // ColCnt_Dsp of 11, Right on column 10 returns false.
                            if (!(e.Control == true || e.Alt == true || e.Shift == true))
                            {
                                // 終端列の場合は抜ける
                                if (m_curCol == m_SpdInfo.ColCnt_Dsp - 1)
                                    break;

                                // カーソル位置を調べる。
                                if (sender is GcTextBox)
                                {
                                    var txt = (GcTextBox)sender;
                                    // Right leaves an editable text box only when the caret sits
                                    // after the last character with no selection. For "ABC" that
                                    // is SelectionStart 3, so a caret at 0 to 2 keeps the key
                                    // inside the text.
                                    if (txt.ReadOnly == false && !(txt.SelectionStart == txt.Text.Length & txt.SelectionLength == 0))
                                        break;
                                }
                                else if (sender is GcNumber)
                                {
                                    var num = (GcNumber)sender;
                                    // Text.Length is the length of the displayed text, so the
                                    // caret must be after its last displayed character before
                                    // Right moves to the next cell.
                                    if (num.ReadOnly == false && !(num.SelectionStart == num.Text.Length & num.SelectionLength == 0))
                                        break;
                                }

                                // 次入力可能セルを取得
                                objSheet = spd1_Main;
                                SpdComm2.SearchNextCell(ref m_SpdInfo, ref objSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, ref iNextRow, ref iNextCol);
                                spd1_Main = objSheet;
                                if (iNextRow == m_curRow && iNextCol == m_curCol)
                                    break;

                                // 移動先を次入力可能セルへ
                                // エディタを非表示化（セルの値はセルの書式フォーマットのまま書かれる）
                                e.Handled = true;
                                HideEditor(true);
                                spd1_Main.SetActiveCell(iNextRow, iNextCol);

                                // 次セルのエディタ表示
                                ShowEditor(iNextRow, iNextCol, true, false);
                            }

                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                // Errors are not rethrown. The message, the declaring type and the method name are
                // stored in strRtn; frame 0 of a new StackTrace is this method. The finally block
                // shows the text, and the method still returns e.Handled.
                ProjectData.SetProjectError(ex);
                var st = new StackTrace().GetFrame(0);
                strRtn = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                if ((strRtn ?? "") != "")
                {
                    MessageBox.Show(strRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

            return e.Handled;
        }

        // ''' <summary>
        // ''' マウスイベント[Enter]
        // ''' </summary>
        // ''' <param name="PI_CtrlName">      イベント発生コントロール名</param>
        // ''' <param name="PI_Row">           イベント発生行</param>
        // ''' <param name="PI_Col">           イベント発生列</param>
        private void ShowSetumei(string PI_CtrlName, int PI_Row = -1, int PI_Col = -1)
        {
            // Sets lblSetumei to a help line for the control or grid cell that was entered. PI_Row
            // defaults to -1 for header controls, and tHideFld then stays the value created below,
            // so the MEISAI_KBN tests in the grid cases see that value.
            int iIdx;
            typSpdHideFld tHideFld;
            FarPoint.Win.Spread.SheetView objSheet;

            tHideFld = new typSpdHideFld();

            // For a grid row, the field's Dan offset is added to PI_Row; with PI_Row 4 and Dan 1,
            // row 5 is read at column Retu. The selected m_SpdHideFldLst entry supplies
            // MEISAI_KBN, which picks the wording per detail kind.
            if (PI_Row != -1)
            {
                // 明細区分
                objSheet = spd1_Main;
                // The integer in field col05_nHidBouNo (row offset Dan, column Retu) is used directly as an
                // index into m_SpdHideFldLst. It must therefore be a valid index for every row.
                iIdx = SpdComm.GetCellValue_Integer(ref objSheet, PI_Row + m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Dan, m_SpdInfo.Fld[(int)enmColNo.col05_nHidBouNo].Retu);
                spd1_Main = objSheet;
                tHideFld = m_SpdHideFldLst[iIdx];
            }

            // The label is cleared first, so a name or field index that matches no case leaves it
            // empty instead of keeping the previous text.
            lblSetumei.Text = "";

            // Header controls and function buttons are matched by exact control name. Several
            // names share one text, for example the three customer boxes and the three site boxes.
            switch (PI_CtrlName ?? "")
            {
                // --- ヘッダー項目 ---------
                case "txtSeibiUriNo":
                    {
                        lblSetumei.Text = "【整備売上No】新規時は自動採番されます。修正・削除時は対象の整備売上Noを入力します";
                        break;
                    }

                case "txtKensyuNo":
                    {
                        lblSetumei.Text = "【検収No】必須項目です。整備売上をする検収Noを入力します。";
                        break;
                    }

                case "txtTokskCd":
                case "txtTokskNm1":
                case "txtTokskNm2":
                    {
                        lblSetumei.Text = "【得意先】検収入力で入力した得意先情報を表示します。入力できません。";
                        break;
                    }

                case "txtGenbaCd":
                case "txtGenbaNm1":
                case "txtGenbaNm2":
                    {
                        lblSetumei.Text = "【現場コード】検収入力で入力した現場情報を表示します。入力できません。";
                        break;
                    }

                case "txtUriYmd":
                    {
                        lblSetumei.Text = "【売上日】必須項目です。売上計上日を入力します。";
                        break;
                    }

                case "txtKensyuYmd":
                    {
                        lblSetumei.Text = "【検収日】検収入力で入力した情報を表示します。入力できません。";
                        break;
                    }

                case "txtLeaseEndYmd":
                    {
                        lblSetumei.Text = "【リース止日】検収入力で入力した情報を表示します。入力できません。";
                        break;
                    }

                case "txtHenkYmd":
                    {
                        lblSetumei.Text = "【返却日】検収入力で入力した情報を表示します。入力できません。";
                        break;
                    }

                case "txtSoukoCd":
                    {
                        lblSetumei.Text = "【倉庫】検収入力で入力した情報を表示します。入力できません。";
                        break;
                    }

                case "txtTanCd":
                    {
                        lblSetumei.Text = "【担当者】必須項目です。新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。";
                        break;
                    }

                case "btnMemo":
                    {
                        lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます。";
                        break;
                    }

                // Each function-key button has one fixed text that does not depend on the current
                // mode.
                case "btnF5":
                    {
                        lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません。";
                        break;
                    }

                case "btnF6":
                    {
                        lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります。";
                        break;
                    }

                case "btnF7":
                    {
                        lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します。";
                        break;
                    }

                case "btnF8":
                    {
                        lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します。";
                        break;
                    }

                case "btnF9":
                    {
                        lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します。";
                        break;
                    }

                case "btnF12":
                    {
                        lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します。";
                        break;
                    }
                // --- 明細項目 ---------
                default:
                    {
                        // 現在項目を取得
                        int iFldIdx = 0;
                        // Every name not listed above lands here, including the grid's editor
                        // controls. GetSpdFldIdx converts (PI_Row, PI_Col) into a field index of
                        // the m_SpdInfo layout and also returns iDan; only iFldIdx selects the
                        // text.
                        int iDan = 0;
                        SpdComm2.GetSpdFldIdx(ref m_SpdInfo, PI_Row, PI_Col, ref iFldIdx, ref iDan);

                        // Field indexes 0 to 10 have texts; any other index leaves the label
                        // empty. Within a case, MEISAI_KBN selects the wording, and the final else
                        // covers every kind not tested before it.
                        switch (iFldIdx)
                        {
                            // 処理済
                            case 0:
                                {
                                    // Rows of kind Kensyu get the display-only wording. Every
                                    // other kind gets the explanation of the processed check box.
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Kensyu)
                                        lblSetumei.Text = "【商品コード】検収入力で入力した情報を表示します。入力できません。";
                                    else
                                        lblSetumei.Text = "【処理済】ﾁｪｯｸをＯＮにすると、整備売上済になります。また、「請求する」ﾁｪｯｸをＯＮにすると、自動でﾁｪｯｸＯＮになります。";
                                    break;
                                }

                            // 請求する
                            case 1:
                                {
                                    lblSetumei.Text = "【請求する】ﾁｪｯｸをＯＮにすると、売上データを作成します。ただし、数量０の場合は売上データ作成しません。";
                                    break;
                                }

                            // 種別
                            case 2:
                                {
                                    lblSetumei.Text = "【種別】明細行の種別を表示します。「滅失」「全損」「整備」のいづれかが表示されます。";
                                    break;
                                }

                            // 商品コード
                            case 3:
                                {
                                    // Cases 3 and 5 test only for Seibi. That kind gets the input
                                    // wording, and every other kind gets the display-only wording.
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Seibi)
                                        lblSetumei.Text = "【商品コード】明細行の商品コードを入力します。";
                                    else
                                        lblSetumei.Text = "【商品コード】明細行の商品コードを表示します。";
                                    break;
                                }

                            // 品名
                            case 4:
                                {
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Kensyu)
                                        lblSetumei.Text = "【品名】検収入力で入力した情報を表示します。入力できません。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Messon)
                                        lblSetumei.Text = "【品名/整備名】滅失の名称を入力します。売上データの品名になります。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Zenson)
                                        lblSetumei.Text = "【品名/整備名】全損の名称を入力します。売上データの品名になります。";
                                    else
                                        lblSetumei.Text = "【品名/整備名】整備の名称を入力します。売上データの品名になります。";
                                    break;
                                }

                            // 単位
                            case 5:
                                {
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Seibi)
                                        lblSetumei.Text = "【単位】明細行の単位を入力します。";
                                    else
                                        lblSetumei.Text = "【単位】明細行の単位を表示します。";
                                    break;
                                }

                            // 数量
                            case 6:
                                {
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Kensyu)
                                    {
                                        // For Kensyu rows the bracketed heading comes from the
                                        // global FK01.gstrKIKAKU_TITLE, so it shows whatever title
                                        // that global holds when the cell is entered.
                                        lblSetumei.Text = "【" + FK01.gstrKIKAKU_TITLE + "】検収入力で入力した情報を表示します。入力できません。";
                                    }
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Messon)
                                        lblSetumei.Text = "【数量】滅失明細の滅失売上数を入力します。在庫は増減しません。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Zenson)
                                        lblSetumei.Text = "【数量】全損明細の滅失売上数を入力します。在庫は増減しません。";
                                    else
                                        lblSetumei.Text = "【数量】整備明細の数量を入力します。";
                                    break;
                                }

                            // 単価
                            case 7:
                                {
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Kensyu)
                                        lblSetumei.Text = "【リース止日】検収入力で入力した情報を表示します。入力できません。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Messon)
                                        lblSetumei.Text = "【単価】滅失明細の単価を入力します。F3=売上単価履歴画面、F4(space)=売上単価計算画面";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Zenson)
                                        lblSetumei.Text = "【単価】全損明細の原単価を入力します。";
                                    else
                                        lblSetumei.Text = "【単価】整備明細の単価を入力します。";
                                    break;
                                }

                            // 原単価
                            case 8:
                                {
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Kensyu)
                                        lblSetumei.Text = "【今回返却数】検収入力で入力した情報を表示します。入力できません。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Messon)
                                        lblSetumei.Text = "【単価】滅失明細の原単価を入力します。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Zenson)
                                        lblSetumei.Text = "【単価】全損明細の原単価を入力します。";
                                    else
                                        lblSetumei.Text = "【単価】整備明細の原単価を入力します。";
                                    break;
                                }

                            // 備考
                            case 9:
                                {
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Kensyu)
                                        lblSetumei.Text = "【備考(検収)】検収入力で入力した情報を表示します。入力できません。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Messon)
                                        lblSetumei.Text = "【備考(滅失)】滅失明細の備考を入力します。売上データの備考にセットされます。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Zenson)
                                        lblSetumei.Text = "【備考(全損)】滅失明細の備考を入力します。売上データの備考にセットされます。";
                                    else
                                        lblSetumei.Text = "【備考(整備)】整備明細の備考を入力します。売上データの備考にセットされます。";
                                    break;
                                }

                            // 仕入先
                            case 10:
                                {
                                    if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Kensyu)
                                        lblSetumei.Text = "【仕入先(検収)】検収入力で入力した情報を表示します。入力できません。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Messon)
                                        lblSetumei.Text = "【仕入先(滅失)】滅失明細の仕入先を入力します。";
                                    else if (tHideFld.MEISAI_KBN == enmMeisaiKbn.Zenson)
                                        lblSetumei.Text = "【仕入先(全損)】滅失明細の仕入先を入力します。";
                                    else
                                        lblSetumei.Text = "【仕入先(整備)】整備明細の仕入先を入力します。";
                                    break;
                                }
                        }

                        break;
                    }
            }
        }

        // -----------------
        // サブ処理
        // -----------------
        // ''' <summary>
        // ''' モード変更処理(伝票指定→登録[Add_1])
        // ''' </summary>
        private void SubModeAdd_1()
        {
            // Switches the form from document selection to new-entry mode Add_1. It gets a
            // document number through FK01_GetSaiban, resets the header and the shared records,
            // then calls SubChangeMode. A nonzero result from FK01_GetSaiban returns early, but
            // finally still runs: Show, the focus fallback and any text the call left in strMsg
            // are all applied.
            string strMsg = "";   // メッセージ
            string strHoldNumber = "";   // 伝票番号

            Control objSetFocus = null;// フォーカスセットするコントロール

            try
            {
                // 採番処理
                if (FK01.FK01_GetSaiban(false, "G", m_KjnDate.DefaultDenYmd, ref m_Saiban.SAIBANHOU, ref m_Saiban.DATA_NO, ref m_Saiban.DEN_NO, ref strMsg, ref m_Saiban.MIN_NO, ref m_Saiban.MAX_NO) != 0)
                {
                    // エラー
                    return;
                }

                // With the numbering method Nyuryoku, the user types the number, so the box is
                // left blank and receives focus. Any other method shows DEN_NO and sends focus on
                // to txtKensyuNo.
                if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                {
                    // 入力者
                    strHoldNumber = "";
                    objSetFocus = txtSeibiUriNo;
                }
                else
                {
                    // 自動
                    strHoldNumber = Conversions.ToString(m_Saiban.DEN_NO);
                    objSetFocus = txtKensyuNo;
                }

                // ヘッダー部
                m_Target.Initialize();
                // Each box has Modified cleared after its Text is set, so the values placed here
                // do not count as user edits for code that checks Modified.
                txtSeibiUriNo.Text = strHoldNumber;
                txtSeibiUriNo.Modified = false;
                txtKensyuNo.Text = "";
                txtKensyuNo.Modified = false;
                txtTokskCd.Text = "";
                txtTokskCd.Modified = false;
                txtTokskNm1.Text = "";
                txtTokskNm1.Modified = false;
                txtTokskNm2.Text = "";
                txtTokskNm2.Modified = false;
                txtGenbaCd.Text = "";
                txtGenbaCd.Modified = false;
                txtGenbaNm1.Text = "";
                txtGenbaNm1.Modified = false;
                txtGenbaNm2.Text = "";
                txtGenbaNm2.Modified = false;

                // 得意先
                MDL_Main.g_Toksk.Initialize(false);

                // 現場
                MDL_Main.g_GenbaRec.Initialize();

                // The mode change comes last, after the header boxes and the shared customer and
                // site records have been reset.
                SubChangeMode(MyMode.Add_1);
            }

            catch (Exception objErr)
            {
                ProjectData.SetProjectError(objErr);
                var st = new StackTrace().GetFrame(0);
                strMsg = objErr.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            finally
            {
                // Errors raised while showing or focusing are caught and dropped, so the message
                // box below is still shown.
                try
                {
                    // 画面再表示
                    Show();

                    // フォーカスを設定する
                    if (objSetFocus != null && objSetFocus.Enabled)
                    {
                        objSetFocus.Focus();
                    }
                    else
                    {
                        // If no target was chosen, because of an exception or an early return, or
                        // if the target is disabled, focus goes to the next control inside pnlKey.
                        Com09.SetFocusToNextControl(this, pnlKey, true, true, true);
                    }

                    objSetFocus = null;
                }
                catch (Exception objErr2)
                {
                    ProjectData.SetProjectError(objErr2);
                    ProjectData.ClearProjectError();
                }

                if ((strMsg ?? "") != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        // ''' <summary>
        // ''' モード変更処理(伝票指定→修正[Edit_1]/削除[Delete_1])
        // ''' </summary>
        // ''' <param name="PI_Mode">新規モード</param>
        private void SubModeEdit_1(MyMode PI_Mode)
        {
            // Switches from document selection to Edit_1 or Delete_1, as given by PI_Mode. Unlike
            // SubModeAdd_1, no number is fetched, and focus always aims at txtSeibiUriNo, where
            // the existing number is typed.
            string strMsg = "";   // メッセージ

            Control objSetFocus = null;// フォーカスセットするコントロール

            // Moving between Edit_1 and Delete_1 keeps the typed number and the loaded records.
            // From any other mode, both number boxes, m_Target, g_Toksk and g_GenbaRec are reset.
            // For example, Edit_1 followed by Delete_1 keeps txtSeibiUriNo, while Add_1 followed
            // by Edit_1 clears it.
            try
            {
                // 編集、削除時は変えない
                if (m_Mode != MyMode.Edit_1 && m_Mode != MyMode.Delete_1)
                {
                    // ヘッダー部
                    m_Target.Initialize();
                    txtSeibiUriNo.Text = "";
                    txtSeibiUriNo.Modified = false;
                    txtKensyuNo.Text = "";
                    txtKensyuNo.Modified = false;

                    // 得意先
                    MDL_Main.g_Toksk.Initialize(false);

                    // 現場
                    MDL_Main.g_GenbaRec.Initialize();
                }

                objSetFocus = txtSeibiUriNo;
                // The mode change runs after the reset, so SubChangeMode sees the cleared header
                // when coming from another mode.
                SubChangeMode(PI_Mode);
            }

            catch (Exception objErr)
            {
                ProjectData.SetProjectError(objErr);
                var st = new StackTrace().GetFrame(0);
                strMsg = objErr.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            finally
            {
                try
                {
                    // 画面再表示
                    Show();

                    // フォーカスを設定する
                    if (objSetFocus != null && objSetFocus.Enabled)
                    {
                        objSetFocus.Focus();
                    }
                    else
                    {
                        // If txtSeibiUriNo is disabled in the new mode, focus falls back to the
                        // next control inside pnlKey.
                        Com09.SetFocusToNextControl(this, pnlKey, true, true, true);
                    }

                    objSetFocus = null;
                }
                catch (Exception objErr2)
                {
                    ProjectData.SetProjectError(objErr2);
                    ProjectData.ClearProjectError();
                }

                if ((strMsg ?? "") != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        // ''' <summary>
        // ''' モード変更処理(検収指定→修正[Add_2])
        // ''' </summary>
        private void SubModeAdd_2()
        {
            // Moves from inspection selection to Add_2. It validates the header with
            // ErrCheck_Add_1, fills the rest of the header and the memo state, and loads the
            // detail grid from m_KensyuOld.Bd through SetSpdFromList_New. Only then does it call
            // SubChangeMode. A failing step returns early and leaves the mode unchanged, while
            // finally re-enables the form, sets focus and shows strMsg.
            string strMsg = "";   // メッセージ

            Control objSetFocus = null;// フォーカスセットするコントロール

            try
            {
                // The whole form is disabled while data loads, so no input arrives part-way
                // through. Finally re-enables it on every path, including early returns and
                // exceptions.
                this.Enabled = false;
                // Working variables and m_KensyuOld are reset before ErrCheck_Add_1, so nothing
                // from an earlier inspection stays in them when the check runs. A nonzero check
                // result returns at once; the check supplies both the control to focus and the
                // message through its ref arguments.
                HensuuClear_On_DataInput();

                //  仕入先補填テーブル変数初期化
                m_KensyuOld.Initialize();

                // エラーチェック
                if (ErrCheck_Add_1(ref objSetFocus, ref strMsg) != 0)
                    return;

                // ヘッダー部
                txtUriYmd.Text = Strings.Format(DateAndTime.Now, "yyyyMMdd");
                // The sales date defaults to the current date as eight digits: year, month, then
                // day, with no separators.
                txtUriYmd.Modified = false;
                // In input-person mode Login, the logged-on person's code is used. Any other mode
                // takes the customer's sales contact code, trimmed.
                txtTanCd.Text = FK01.gunyINP_TAN_KBN == FKDef.genmInpTanKbn.Login ? FK01.gstrInpMan : Strings.Trim(MDL_Main.g_Toksk.EIG_TNT_CD);
                txtTanCd.Modified = false;

                // 得意先担当者はマスターチェックして名称取得
                if (FK02.FK02_Search_Tanto(txtTanCd.Text, false, FK02.FK02Siyokbn.SiyoAll) < 0)
                {
                    // A negative search result stops here without setting strMsg, so this method
                    // adds no message of its own. Focus goes to the control ErrCheck_Add_1 set, or
                    // else to the next control in pnlHd.
                    return;
                }

                // The found record is read from the global FK02.gusrFK02_Tanto that the search
                // fills, and is copied into m_Tanto for later use.
                m_Tanto = FK02.gusrFK02_Tanto;
                lblTanRm.Text = m_Tanto.TAN_RM.Trim();
                lblJigyouRm.Text = m_Tanto.JIGYOU_RM;
                txtSoukoCd.Text = m_KensyuOld.SOUKO_CD;
                txtSoukoCd.Modified = false;
                lblSoukoRm.Text = m_KensyuOld.M50_SOUKO_RM;
                txtKensyuYmd.Text = m_KensyuOld.KENSYU_YMD;
                txtKensyuYmd.Modified = false;
                // The inspection, lease-end and return dates are display-only here: read-only and
                // disabled. A disabled control cannot take focus, so focus movement passes over
                // them.
                txtKensyuYmd.ReadOnly = true;
                txtKensyuYmd.Enabled = false;
                txtLeaseEndYmd.Text = m_KensyuOld.LEASE_END_YMD;
                txtLeaseEndYmd.Modified = false;
                txtLeaseEndYmd.ReadOnly = true;
                txtLeaseEndYmd.Enabled = false;
                txtHenkYmd.Text = m_KensyuOld.HENK_YMD;
                txtHenkYmd.Modified = false;
                txtHenkYmd.ReadOnly = true;
                txtHenkYmd.Enabled = false;
                m_Target.MEMO = "";
                // The memo button's wording and colour reflect whether the trimmed memo is empty.
                if ((m_Target.MEMO.Trim() ?? "") == "")
                {
                    btnMemo.Text = "メモ 無";
                    btnMemo.BackColor = CtlDef.btnColorMemoOff;
                }
                else
                {
                    btnMemo.Text = "メモ 有";
                    btnMemo.BackColor = CtlDef.btnColorMemoOn;
                }

                // lblMemo shows the memo on one line by turning each CR and each LF into a space,
                // so "a\r\nb" becomes "a  b" with two spaces.
                lblMemo.Text = m_Target.MEMO.Trim().Replace("\r", " ").Replace("\n", " ");

                // Fpから検収情報を画面へセットする
                if (SetSpdFromList_New(m_KensyuOld.Bd, ref strMsg) != 0)
                {
                    // A nonzero SetSpdFromList_New result means the grid could not be filled. Its
                    // text is in strMsg, and the mode is not changed.
                    return;
                }

                // Add_2 is entered only after both the header and the grid have been filled.
                SubChangeMode(MyMode.Add_2);
            }

            catch (Exception objErr)
            {
                ProjectData.SetProjectError(objErr);
                var st = new StackTrace().GetFrame(0);
                strMsg = objErr.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            finally
            {
                // The form is re-enabled before focusing, because a control on a disabled form
                // cannot take focus.
                this.Enabled = true;
                try
                {
                    // エラーがある場合はフォーカス設定
                    if (objSetFocus != null && objSetFocus.Enabled)
                    {
                        objSetFocus.Focus();
                    }
                    else
                    {
                        // The fallback focus is the next control inside pnlHd, unlike the pnlKey
                        // fallback of the other mode methods.
                        Com09.SetFocusToNextControl(this, pnlHd, true, true, true);
                    }

                    objSetFocus = null;
                }
                catch (Exception objErr2)
                {
                    ProjectData.SetProjectError(objErr2);
                    ProjectData.ClearProjectError();
                }

                if ((strMsg ?? "") != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }
    }
}
