/*
 * Handles the key-to-cell navigation of the spread's in-cell editors, fills a help label for
 * whichever control or grid field has focus, and switches the form between its entry sub-modes.
 * The key handler uses m_curRow/m_curCol and m_SpdInfo to find the neighbouring cell through
 * SpdComm2.SearchNextCell, then hides the editor, moves the active cell and shows the editor
 * again. SubModeAdd_1 and SubModeEdit_1 reset the header fields and the shared customer and site
 * records, then call SubChangeMode. SubModeAdd_2 validates the header, loads staff and warehouse
 * defaults, and builds the header and spread from m_KensyuNew and m_KensyuOld before switching to
 * Add_2. In every method an exception becomes strMsg, and the finally block shows strMsg in a
 * warning box titled C_GAMEN_NAME.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio {
    public partial class FRM_D53_001 : FRM_COM01_001 {

        /// <summary>
    /// イベント Control Preview Key
    /// </summary>
    private bool FncItiranKeyDown(object sender, KeyEventArgs e)
        {
            // row and col receive the target cell from SearchNextCell; the starting value of 0
            // matters only if that call leaves them untouched.
            int row = 0, col = 0;
            SheetView sheet;
            // strMsg stays empty unless the catch block fills it, and the finally block uses a
            // non-empty value as its signal to show a warning.
            string strMsg = "";

            try {

                // コンボボックスのDDしている場合
                if ( CtlDef.GetCustomControlIsDroppedDown(sender) ) {
                    // While a combo drop-down is open the keys belong to its list, so the method
                    // returns e.Handled unchanged and does not move the cell.
                    return e.Handled;
                }


                // Only Return and the four arrow keys are handled, and only with no Control, Alt
                // or Shift modifier; any other key returns e.Handled as it came in.
                switch ( e.KeyCode ) {
                    case System.Windows.Forms.Keys.Return:
                        if ( !e.Control && !e.Alt && !e.Shift ) {
                            // Commits the editor's current value to the cell before leaving it, so
                            // a move by Return does not drop what was typed.
                            CellUpdateFromEditor( null );
                            // SearchNextCell takes the sheet by ref, so a local copy is passed in
                            // and written back to spd1_Main after the call; the same pattern
                            // repeats in each arrow branch.
                            sheet = spd1_Main;
                            // Return searches with NextEditableNoSkip, while the arrow keys search
                            // in their own plain direction.
                            SpdComm2.SearchNextCell( ref m_SpdInfo, ref sheet, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, ref row, ref col );
                            spd1_Main = sheet;
                            // If the search yields the current cell, e.Handled stays false and the
                            // key is left to normal processing.
                            if ( row != m_curRow || col != m_curCol ) {
                                e.Handled = true;
                                // The order matters: hide the editor on the old cell, move the
                                // active cell, then show the editor on the new one. The last
                                // ShowEditor argument is true only on this Return path.
                                HideEditor( true );
                                spd1_Main.SetActiveCell( row, col );
                                ShowEditor( row, col, true, true );
                            }
                        }
                        break;

                    case System.Windows.Forms.Keys.Up:
                        if ( !e.Control && !e.Alt && !e.Shift ) {
                            // On the first row Up returns at once without searching, so e.Handled
                            // keeps its incoming value.
                            if ( m_curRow == 0 )
                                return e.Handled;
                            sheet = spd1_Main;
                            SpdComm2.SearchNextCell( ref m_SpdInfo, ref sheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, ref row, ref col );
                            spd1_Main = sheet;
                            if ( row != m_curRow || col != m_curCol ) {
                                e.Handled = true;
                                HideEditor( true );
                                spd1_Main.SetActiveCell( row, col );
                                ShowEditor( row, col, true, false );
                            }
                        }
                        break;

                    case System.Windows.Forms.Keys.Down:
                        if ( !e.Control && !e.Alt && !e.Shift ) {
                            // On the last row (RowCount - 1) Down returns at once, for example on
                            // row 9 of a 10-row sheet.
                            if ( m_curRow == spd1_Main.RowCount - 1 )
                                return e.Handled;
                            sheet = spd1_Main;
                            SpdComm2.SearchNextCell( ref m_SpdInfo, ref sheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, ref row, ref col );
                            spd1_Main = sheet;
                            if ( row != m_curRow || col != m_curCol ) {
                                e.Handled = true;
                                HideEditor( true );
                                spd1_Main.SetActiveCell( row, col );
                                ShowEditor( row, col, true, false );
                            }
                        }
                        break;

                    case System.Windows.Forms.Keys.Left:
                        if ( !e.Control && !e.Alt && !e.Shift ) {
                            // In column 0 Left returns at once, because there is no cell further
                            // left.
                            if ( m_curCol == 0 )
                                return e.Handled;
                            // In an editable text box, Left leaves the cell only when the caret is
                            // at position 0 with nothing selected. Example: in "ABC" with the
                            // caret at 2 the method returns, and the key moves the caret to 1
                            // inside the editor.
                            if ( sender is GcTextBox ) {
                                GcTextBox Ctl = (GcTextBox)sender;
                                if ( !( Ctl.ReadOnly || ( Ctl.SelectionStart == 0 && Ctl.SelectionLength == 0 ) ) )
                                    return e.Handled;
                            }
                            else if ( sender is GcNumber ) {
                                var Ctl = (GcNumber)sender;
                                // This is the same caret rule as the text-box branch written in De
                                // Morgan form: return when the box is editable and the caret is
                                // not at 0 with an empty selection.
                                if ( !Ctl.ReadOnly && !( Ctl.SelectionStart == 0 && Ctl.SelectionLength == 0 ) )
                                    return e.Handled;
                            }

                            sheet = spd1_Main;
                            SpdComm2.SearchNextCell( ref m_SpdInfo, ref sheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, ref row, ref col );
                            spd1_Main = sheet;
                            if ( row != m_curRow || col != m_curCol ) {
                                e.Handled = true;
                                HideEditor( true );
                                spd1_Main.SetActiveCell( row, col );
                                ShowEditor( row, col, true, false );
                            }
                        }
                        break;

                    case System.Windows.Forms.Keys.Right:
                        if ( !e.Control && !e.Alt && !e.Shift ) {
                            // The last column is taken from m_SpdInfo.ColCnt_Dsp - 1, not from the
                            // spread's own column count, so columns past the displayed count are
                            // never entered by Right.
                            if ( m_curCol == m_SpdInfo.ColCnt_Dsp - 1 )
                                return e.Handled;
                            if ( sender is GcTextBox ) {
                                GcTextBox Ctl = (GcTextBox)sender;
                                // Right leaves an editable box only when the caret is at the end
                                // of the text with nothing selected. Example: "ABC" with
                                // SelectionStart 3 and SelectionLength 0 moves on, while
                                // SelectionStart 2 stays in the editor.
                                if ( !( Ctl.ReadOnly || ( Ctl.SelectionStart == Ctl.Text.Length && Ctl.SelectionLength == 0 ) ) )
                                    return e.Handled;
                            }
                            else if ( sender is GcNumber ) {
                                var Ctl = (GcNumber)sender;
                                // Numeric editors use the same end-of-text test, measured against
                                // Ctl.Text.Length.
                                if ( !Ctl.ReadOnly && !( Ctl.SelectionStart == Ctl.Text.Length && Ctl.SelectionLength == 0 ) )
                                    return e.Handled;
                            }

                            sheet = spd1_Main;
                            SpdComm2.SearchNextCell( ref m_SpdInfo, ref sheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, ref row, ref col );
                            spd1_Main = sheet;
                            if ( row != m_curRow || col != m_curCol ) {
                                e.Handled = true;
                                HideEditor( true );
                                spd1_Main.SetActiveCell( row, col );
                                ShowEditor( row, col, true, false );
                            }
                        }
                        break;
                }
            }

            catch ( Exception ex ) {
                // Frame 0 of a new StackTrace is the current method, so the message names this
                // form's type and the method where the error was caught.
                StackFrame sf = new StackTrace().GetFrame( 0 );
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally {
                if ( strMsg != "" ) {
                    MessageBox.Show( strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning );
                }
            }
            // The return value tells the caller whether the key was consumed by a cell move.
            return e.Handled;
        }

        //----------------------------------------------------------------------------
        /// <summary>
        /// ヘルプ画面切り替え
        /// </summary>
        /// <param name="PI_CtrlName">コントロール名（得られない場合はString.Empty）</param>
        /// <param name="PI_Row">行位置（-1以下は無効、数値以上は有効、以下は行番号がないコントロール）</param>
        /// <param name="PI_Col">列位置（-1以下は無効、数値以上は有効、以下は列番号がないコントロール）</param>
        /// <returns>無し</returns>
        //----------------------------------------------------------------------------
        private void ShowSetumei( string PI_CtrlName, int PI_Row = -1, int PI_Col = -1 )
        {
            // These are filled only in the default branch, by GetSpdFldIdx, from the grid row and
            // column.
            int iFldIdx = 0, iFldSub = 0;
            // The label is cleared first, so a name or field index that matches no case leaves it
            // blank.
            lblSetumei.Text = "";

            // Control names are matched by exact, case-sensitive string comparison against
            // PI_CtrlName.
            switch ( PI_CtrlName ) {
                // 指定部
                case "txtKensyuNo":
                    lblSetumei.Text = "【検収No】新規時は自動採番されます。修正・削除時は対象の検収Noを入力します";
                    break;
                case "txtTokskCd":
                    lblSetumei.Text = "【得意先】入力必須です。伝票登録後の変更はできません。";
                    break;
                case "txtGenbaCd":
                    lblSetumei.Text = "【現場コード】検収入力をする現場コードを入力します。伝票登録後の変更はできません。";
                    break;
                case "cboSimeType":
                    lblSetumei.Text = "【締切形式】新規時は締切形式が同じ受注伝票の未返却分を集計します";
                    break;
                case "txtKensyuYmd":
                    lblSetumei.Text = "【検収日】必須項目です。検収した日付を入力します。「検収入力と同時に整備売上を計上する」が「する」の場合、整備売上の計上日として採用されます";
                    break;
                case "txtLeaseEndYmd":
                    lblSetumei.Text = "【リース止日】必須項目です。返却されたレンタル商品は継続処理にてリース止日で売上データを作成します。";
                    break;
                case "txtHenkYmd":
                    lblSetumei.Text = "【返却日】必須項目です。運賃・販売①～③は返却日で売上データを作成されます。前月リース止め赤伝の売上日として採用されます。";
                    break;
                case "txtSoukoCd":
                    lblSetumei.Text = "【倉庫】必須項目です";
                    break;
                case "txtTanCd":
                    lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です";
                    break;


                // 販売リース部
                case "txtHanbai1HinCd":
                case "txtHanbai1HinNm":
                case "txtHanbai1Sur":
                case "txtHanbai1Tanka":
                case "txtHanbai1GenTanka":
                case "txtHanbai1SirskCd":
                case "txtHanbai1SirskRm":
                case "txtHanbai1Bikou":
                    lblSetumei.Text = "【販売①（商品コード、品名、数量、単価、原単価、仕入先、備考）】更新時に売上計上されます（売上日＝返却日）";
                    break;

                // 販売リース部
                case "txtHanbai2HinCd":
                case "txtHanbai2HinNm":
                case "txtHanbai2Sur":
                case "txtHanbai2Tanka":
                case "txtHanbai2GenTanka":
                case "txtHanbai2SirskCd":
                case "txtHanbai2SirskRm":
                case "txtHanbai2Bikou":
                    lblSetumei.Text = "【販売②（商品コード、品名、数量、単価、原単価、仕入先、備考）】更新時に売上計上されます（売上日＝返却日）";
                    break;
                // 販売リース部
                case "txtHanbai3HinCd":
                case "txtHanbai3HinNm":
                case "txtHanbai3Sur":
                case "txtHanbai3Tanka":
                case "txtHanbai3GenTanka":
                case "txtHanbai3SirskCd":
                case "txtHanbai3SirskRm":
                case "txtHanbai3Bikou":
                    lblSetumei.Text = "【販売③（商品コード、品名、数量、単価、原単価、仕入先、備考）】更新時に売上計上されます（売上日＝返却日）";
                    break;

                // コントロールボタン部
                case "btnMemo":
                    lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます";
                    break;
                case "chkSokudenKensyu":
                    lblSetumei.Text = "【検収報告書同時発行】チェックONで、作成した検収データから検収報告書を即時発行します";
                    break;
                case "btnF5":
                    lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません";
                    break;
                case "btnF6":
                    lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります";
                    break;
                case "btnF7":
                    lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します";
                    break;
                case "btnF8":
                    lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します";
                    break;
                case "btnF9":
                    lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します";
                    break;
                case "btnF12":
                    lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します";
                    break;

                // Any other name, including an empty one, falls through to the grid lookup, which
                // uses PI_Row and PI_Col.
                default:

                    // スプレッドのアイテム切替
                    SpdComm2.GetSpdFldIdx( ref m_SpdInfo, PI_Row, PI_Col, ref iFldIdx, ref iFldSub );

                    // The field index from the row and column is compared with clsSpcErrType
                    // values; iFldSub is fetched but not used here.
                    switch ( iFldIdx ) {
                        case (int)clsSpcErrType.DELETE_FLG:
                            lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい";
                            break;
                        case (int)clsSpcErrType.U_3_HINCD_CD:
                            lblSetumei.Text = "【商品コード】返却残商品選択画面より、返却商品を指定します";
                            break;
                        case (int)clsSpcErrType.U_3_HINCD_CD_RM:
                            lblSetumei.Text = "【品名】返却商品の品名を表示しています";
                            break;
                        case (int)clsSpcErrType.U_3_HINCD_CD_KK:
                            // The title comes from FK01.gstrKIKAKU_TITLE and appears twice, so the
                            // label follows that configured wording.
                            lblSetumei.Text = "【" + FK01.gstrKIKAKU_TITLE + "】返却商品の" + FK01.gstrKIKAKU_TITLE + "を表示しています";
                            break;
                        case (int)clsSpcErrType.U_3_TNK_CD_RM2:
                            lblSetumei.Text = "【仕入先】返却商品の仕入先名を表示しています";
                            break;
                        case (int)clsSpcErrType.CHUMN_NO:
                            lblSetumei.Text = "【受注No】受注Noを指定している場合に表示しています";
                            break;
                        case (int)clsSpcErrType.U_3_HINCD_ZAN:
                            lblSetumei.Text = "【返却残数】返却日時点での返却残数を表示しています";
                            break;
                        case (int)clsSpcErrType.SUR_HENK:
                            lblSetumei.Text = "【今回返却数】今回返却された数量を入力します。入力すると、滅失～社内整備までの整備数が入力できます。";
                            break;
                        case (int)clsSpcErrType.LEASE_END_YMD:
                            lblSetumei.Text = "【リース止日】明細単位でリース止日を変更する場合、入力して下さい。基本情報のリース止日が初期表示されます。";
                            break;
                        case (int)clsSpcErrType.AKADEN_FLG:
                            lblSetumei.Text = "【赤伝対象】請求済期間に対してリース止めし、翌月赤伝作成の対象とする場合はチェックをいれます。リース止日≦最終請求確定日の場合は自動でチェックＯｎとなり訂正不可となります。";
                            break;

                        // All six detail-button columns, each with its FUKKA variant, share one
                        // help text.
                        case (int)clsSpcErrType.DETAIL_MESSYO:
                        case (int)clsSpcErrType.DETAIL_MESSYO_FUKKA:
                        case (int)clsSpcErrType.DETAIL_KAIHON:
                        case (int)clsSpcErrType.DETAIL_KAIHON_FUKKA:
                        case (int)clsSpcErrType.DETAIL_KOUSYN:
                        case (int)clsSpcErrType.DETAIL_KOUSYN_FUKKA:
                            lblSetumei.Text = "【詳細ボタン】クリックで整備詳細設定画面が表示されます。入力した内容は整備売上入力に引き継ぐことができます。また、引き継いだ内容で売上計上することができます。";
                            break;
                        case (int)clsSpcErrType.MESSIYO:
                            lblSetumei.Text = "【滅失】滅失の数量を入力します。入力すると、在庫数が減少します。売上計上は整備売上入力で入力してください。";
                            break;
                        case (int)clsSpcErrType.ZENSON:
                            lblSetumei.Text = "【全損】全損の数量を入力します。入力すると、在庫数が減少します。売上計上は整備売上入力で入力してください。";
                            break;
                        case (int)clsSpcErrType.SEIBI_DONE:
                            lblSetumei.Text = "【整備済数】整備が不要な数量を入力します。入力した数量は未整備在庫とならずに貸出可能になります。";
                            break;
                        case (int)clsSpcErrType.SEIBI1:
                            // This title is the item name held in MDL_Main.g_Seibi1Hin.HIN_RM at
                            // the time the label is shown.
                            lblSetumei.Text = "【" + MDL_Main.g_Seibi1Hin.HIN_RM + "】整備詳細で入力した整備数の合計数が表示されます。";
                            break;

                        case (int)clsSpcErrType.SEIBI2:
                            // The titles for SEIBI2 to SEIBI4 are read from the FK01 title
                            // globals, one for each field.
                            lblSetumei.Text = "【" + FK01.gstrSYANAI_SEIBI1_TITLE + "】数量を入力します。社内管理用の項目なので、売上は計上しません。";
                            break;
                        case (int)clsSpcErrType.SEIBI3:
                            lblSetumei.Text = "【" + FK01.gstrSYANAI_SEIBI2_TITLE + "】数量を入力します。社内管理用の項目なので、売上は計上しません。";
                            break;
                        case (int)clsSpcErrType.SEIBI4:
                            lblSetumei.Text = "【" + FK01.gstrSYANAI_SEIBI3_TITLE + "】数量を入力します。社内管理用の項目なので、売上は計上しません。";
                            break;


                        case (int)clsSpcErrType.BIKO:
                            lblSetumei.Text = "【備考】備考を入力できます。";
                            break;


                    }
                    // A field index that matches no case leaves the label blank, as it was cleared
                    // at the start.
                    break;
            }
        }


        //----------------------------------------------------------------------------
        /// <summary>
        /// 内部処理（サブモード切り替え：新規入力時）
        /// </summary>
        //----------------------------------------------------------------------------
        /// <summary>
        /// 処理名I       :  新規検索入力モード切り替え
        /// </summary>
        private void SubModeAdd_1()
        {
            string strMsg = "";
            string strDenNo = "";
            Control ctlFocus = null;

            try {
                // A ref local aliases m_Saiban, so FK01_GetSaiban writes the numbering method,
                // numbers and range straight into the field.
                ref FKDef.typSaiban udtSaiban = ref m_Saiban;

                // 採番取得
                if (FK01.FK01_GetSaiban( false, "E", m_KjnDate.DefaultDenYmd, ref udtSaiban.SAIBANHOU, ref udtSaiban.DATA_NO, ref udtSaiban.DEN_NO, ref strMsg, ref udtSaiban.MIN_NO, ref udtSaiban.MAX_NO ) != 0) {
                    // A non-zero numbering result ends the method early. The finally block still
                    // shows the form, sets focus, and shows any message the call wrote into
                    // strMsg.
                    return;
                }


                // 採番方法により設定値を切り替える
                if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku) {
                    // Under the Nyuryoku numbering method the slip number is left blank and focus
                    // goes to the number box. Otherwise the fetched DEN_NO is shown and focus goes
                    // to the return date.
                    strDenNo = "";
                    ctlFocus = txtKensyuNo;
                }
                else {
                    strDenNo = Conversions.ToString(m_Saiban.DEN_NO);
                    ctlFocus = txtHenkYmd;
                }

                // The target record is reset before the key fields are refilled.
                m_Target.Initialize();
                txtKensyuNo.Text = strDenNo;
                // Modified is cleared after each programmatic assignment, so these values are not
                // marked as edited.
                txtKensyuNo.Modified = false;
                // The return date defaults to the startup system date in a new slip, while edit
                // mode leaves it blank.
                txtHenkYmd.Text = m_KjnDate.StartUpSysYmd;
                txtHenkYmd.Modified = false;

                txtTokskCd.Text = "";
                txtTokskCd.Modified = false;
                txtTokskNm1.Text = "";
                txtTokskNm1.Modified = false;
                txtTokskNm2.Text = "";
                txtTokskNm2.Modified = false;

                // 締切形式
                object cboObj = cboSimeType;
                // The combo is passed through an object variable because the parameter is a ref
                // object; it selects the entry for value "0".
                FK04.FK04_GetComboSelectIndex( ref cboObj, Conversions.ToString( 0 ), true, 0, 0 );

                txtGenbaCd.Text = "";
                txtGenbaCd.Modified = false;
                txtGenbaNm1.Text = "";
                txtGenbaNm1.Modified = false;
                txtGenbaNm2.Text = "";
                txtGenbaNm2.Modified = false;

                // The shared customer and site records are reset, so data from an earlier slip is
                // not carried into the new one.
                MDL_Main.g_Toksk.Initialize( false );
                MDL_Main.g_GenbaRec.Initialize();

                // The mode switch happens only after every key field is set.
                SubChangeMode( MyMode.Add_1 );

                return;
            }
            catch ( Exception ex ) {
                StackFrame sf = new StackTrace().GetFrame( 0 );
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                return;
            }
            finally {
                try {
                    // Show runs before focusing. If ctlFocus is null, as after an early return, or
                    // disabled, focus moves to the next control inside pnlKey.
                    Show();
                    if ( ctlFocus != null && ctlFocus.Enabled ) {
                        ctlFocus.Focus();
                    }
                    else {
                        Com09.SetFocusToNextControl( this, this.pnlKey, true, true, true );
                    }
                    ctlFocus = null;
                }
                catch ( Exception ex ) {
                    // Errors while focusing are recorded and cleared through VB ProjectData, so
                    // they do not replace strMsg or stop the message box.
                    Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError( ex );
                    Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
                }
                if ( strMsg != "" ) {
                    MessageBox.Show( strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning );
                }
            }
        }

        //----------------------------------------------------------------------------
        /// <summary>
        /// 内部処理（サブモード切り替え：検索編集入力時）
        /// </summary>
        /// <param name="PI_Mode">処理中のサブモード</param>
        //----------------------------------------------------------------------------
        /// <summary>
        /// 処理名I       :  検索入力モード切り替え
        /// </summary>
        /// <param name="PI_Mode">(I) サブモード値</param>
        private void SubModeEdit_1( MyMode PI_Mode )
        {
            string strMsg = "";
            Control ctlFocus = null;

            try {
                // Clearing is skipped when the form is already in Edit_1 or Delete_1. Switching
                // between those two modes therefore keeps the slip number and other key values
                // already entered.
                if ( m_Mode != MyMode.Edit_1 && m_Mode != MyMode.Delete_1 ) {

                    m_Target.Initialize();

                    txtKensyuNo.Text = "";
                    txtKensyuNo.Modified = false;
                    // Unlike new entry, the return date is left blank here.
                    txtHenkYmd.Text = "";
                    txtHenkYmd.Modified = false;

                    txtTokskCd.Text = "";
                    txtTokskCd.Modified = false;
                    txtTokskNm1.Text = "";
                    txtTokskNm1.Modified = false;
                    txtTokskNm2.Text = "";
                    txtTokskNm2.Modified = false;

                    // 締切形式
                    object cboObj = cboSimeType;
                    FK04.FK04_GetComboSelectIndex( ref cboObj, Conversions.ToString( 0 ), true, 0, 0 );

                    txtGenbaCd.Text = "";
                    txtGenbaCd.Modified = false;
                    txtGenbaNm1.Text = "";
                    txtGenbaNm1.Modified = false;
                    txtGenbaNm2.Text = "";
                    txtGenbaNm2.Modified = false;

                    MDL_Main.g_Toksk.Initialize( false );
                    MDL_Main.g_GenbaRec.Initialize();
                }

                // Focus always goes to the slip number, which must be entered to choose the slip
                // to edit or delete.
                ctlFocus = txtKensyuNo;
                // PI_Mode is applied as given, so this one method serves every mode the caller
                // passes.
                SubChangeMode( PI_Mode );

                return;
            }
            catch ( Exception ex ) {
                StackFrame sf = new StackTrace().GetFrame( 0 );
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                return;
            }
            finally {
                try {
                    Show();
                    if ( ctlFocus != null && ctlFocus.Enabled ) {
                        ctlFocus.Focus();
                    }
                    else {
                        Com09.SetFocusToNextControl( this, this.pnlKey, true, true, true );
                    }
                    ctlFocus = null;
                }
                catch ( Exception ex ) {
                    Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError( ex );
                    Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
                }
                if ( strMsg != "" ) {
                    MessageBox.Show( strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning );
                }
            }
        }

        //----------------------------------------------------------------------------
        /// <summary>
        /// 内部処理（サブモード切り替え：新規編集入力時）
        /// </summary>
        //----------------------------------------------------------------------------
        /// <summary>
        /// 処理名I       :  (A-2)新規入力モード切り替え
        /// </summary>
        private void SubModeAdd_2()
        {
            string strMsg = "";
            Control ctlFocus = null;

            try {
                // The form is disabled while data loads and re-enabled in finally, even after an
                // early return.
                this.Enabled = false;

                // 画面の値を初期化
                HensuuClear_On_DataInput();

                // m_KensyuOld is reset here, so the spread below is built from its freshly
                // initialised Bd list.
                m_KensyuOld.Initialize();

                // エラーチェック
                if ( ErrCheck_Add_1( ref ctlFocus, ref strMsg ) != 0 )
                    return;



                // 最終請求確定日の画面表示
                if ( string.IsNullOrEmpty( MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD ) ) {
                    // With no invoice-confirmed date, only the label prefix is shown.
                    lblSeqKakuteiYmd.Text = "最終請求確定日：";
                }
                else {
                    // The stored date passes through Com06_99toDD and then Com06_DayFmt before
                    // display.
                    lblSeqKakuteiYmd.Text = "最終請求確定日：" + Com06.Com06_DayFmt( Com06.Com06_99toDD( MDL_Main.g_Toksk.SEIQ_KAKUTEI_YMD ) );
                }


                // A ref local aliases m_KensyuNew, so the defaults below are written straight into
                // the field.
                ref CLS_D53_Kensyu.gtypKensyuHd udtKensyuNew = ref m_KensyuNew;

                // 担当者ＣＤ
                if ( FK01.gunyINP_TAN_KBN == FKDef.genmInpTanKbn.Login ) {
                    // The staff code is the login user or the customer's trimmed sales-rep code,
                    // depending on FK01.gunyINP_TAN_KBN.
                    udtKensyuNew.TAN_CD = FK01.gstrInpMan;
                }
                else {
                    udtKensyuNew.TAN_CD = Strings.Trim( MDL_Main.g_Toksk.EIG_TNT_CD );
                }

                // 担当者情報取得
                if ( FK02.FK02_Search_Tanto( udtKensyuNew.TAN_CD, false, FK02.FK02Siyokbn.SiyoAll, "", "" ) < 0 ) {
                    // A negative search result aborts; zero or positive continues, and the staff
                    // record in FK02.gusrFK02_Tanto supplies the warehouse code.
                    return;
                }

                // 倉庫ＣＤ
                udtKensyuNew.SOUKO_CD = Strings.Trim( FK02.gusrFK02_Tanto.SOUKO_CD );

                //倉庫情報取得
                if ( FK02.FK02_Search_Souko( udtKensyuNew.SOUKO_CD, false, FK02.FK02Siyokbn.SiyoAll, true ) < 0 ) {
                    // The warehouse search must not return a negative result before its name is
                    // copied from FK02.gusrFK02_Souko.
                    return;
                }
                // 倉庫名
                udtKensyuNew.M50_SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM;

                // 検収日
                if ( FK01.gunyKENSYU_INIT_KENSYU_YMD_BLANK == FKDef.genmKyokaKbn.Ari ) {
                    // When the blank-date option is Ari, the inspection date starts empty.
                    // Otherwise it is today's local date as an eight-digit yyyyMMdd string.
                    udtKensyuNew.KENSYU_YMD = "";
                }
                else {
                    udtKensyuNew.KENSYU_YMD = Strings.Format( DateAndTime.Now, "yyyyMMdd" );
                }
                // リース止め日
                udtKensyuNew.LEASE_END_YMD = txtHenkYmd.Text;


                // (A)-4検収伝票保持部分作成
                if ( SetHd_FromStruct( ref udtKensyuNew, ref strMsg ) != 0 )
                    return;

                // (A)-5 Spread作成
                if ( SetSpdFromList( m_KensyuOld.Bd, ref strMsg ) != 0 )
                    return;

                // 明細部 検収報告書印刷区分 のセット
                SetPrintCheck();

                // Add_2 is entered only after the header and spread are built and the print check
                // is set; any earlier failure leaves the mode unchanged.
                SubChangeMode( MyMode.Add_2 );

                return;
            }
            catch ( Exception ex ) {
                StackFrame sf = new StackTrace().GetFrame( 0 );
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                return;
            }
            finally {
                // The form is re-enabled before focusing, because controls on a disabled form
                // cannot take focus.
                this.Enabled = true;
                try {
                    if ( ctlFocus != null && ctlFocus.Enabled ) {
                        ctlFocus.Focus();
                    }
                    else {
                        // The fallback focus searches pnlHd here, not pnlKey as in the first-stage
                        // modes.
                        Com09.SetFocusToNextControl( this, this.pnlHd, true, true, true );
                    }
                    ctlFocus = null;
                }
                catch ( Exception ex ) {
                    Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError( ex );
                    Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
                }
                if ( strMsg != "" ) {
                    MessageBox.Show( strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning );
                }
            }
        }
    }
}
