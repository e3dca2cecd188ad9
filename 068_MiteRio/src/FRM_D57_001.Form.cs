/*
 * Drives the entry screen for one 整備売上 document tied to an inspection, through pairs of MyMode
 * values: an _1 mode where the key is typed, and an _2 mode where the loaded data is shown and,
 * for Add and Edit, edited. A new document starts in ErrCheck_Add_1, which loads the inspection
 * into m_KensyuOld through CLS_D57_SeibiUri.GetKensyu; SubModeEdit_2 loads an existing document
 * through GetDenpyoLst and fills the header and grid. Each grid row stores an index into
 * m_SpdHideFldLst, whose entry records the row kind and codes. On F5, GetListFromSpd uses these
 * entries to fold the rows back into detail records for UpdateOneDenpyo. SubChangeMode sets m_Mode
 * and enables the controls and function keys to match.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic;

namespace MiteRio
{
    public partial class FRM_D57_001 : FRM_COM01_001
    {
        // 明細の項目(検収行は HIN_CD..SIRSK_NM、滅失・全損・整備行は Messon_* の列に並ぶ)
        private enum enmColNo
        {
            /// <summary>
            /// col05_nHidBouNo is column 11, after the eleven displayed ones; it holds each row's
            /// index into m_SpdHideFldLst.
            /// </summary>
            col05_Messon_REFSELECT = 0, col05_Messon_VALIDFLG, col05_Messon_HINSYU_KBN, col05_Messon_HIN_CD, col05_Messon_HIN_NM, col05_Messon_SUR,
            col05_Messon_TANI_RM, col05_Messon_TANKA, col05_Messon_GENTANKA, col05_Messon_BIKOU, col05_Messon_SIRSK_CD, col05_nHidBouNo,
            /// <summary>
            /// These restart at 0 and share numbers with the Messon members, so col05_HIN_NM (3) is
            /// the same column as col05_Messon_HIN_CD, and col05_SUR (8) the same as
            /// col05_Messon_GENTANKA.
            /// </summary>
            col05_HIN_CD = 0, col05_HIN_NM = 3, col05_KIKAKU = 5, col05_HIKIWATASIBI = 7, col05_SUR = 8, col05_BIKOU = 9, col05_SIRSK_NM = 10
        }

        private const string C_GAMEN_NAME = MDL_Main.C_MSGBOX_TITLE;
        /// <summary>
        /// Style names registered on the grid in Load and referred to by name afterwards.
        /// </summary>
        private const string C_STYLENAME_TEXT = "Text", C_STYLENAME_TEXT_MID = "TextMid", C_STYLENAME_SUR = "Sur", C_STYLENAME_CHK = "Chk";

        private MyMode m_Mode;
        private typTarget m_Target;
        /// <summary>
        /// Change counter of the loaded document, sent back to UpdateOneDenpyo to detect changes
        /// made elsewhere.
        /// </summary>
        private int m_Cnter;
        private CLS_D57_SeibiUri m_clsSeibiUri;
        /// <summary>
        /// Inspection header and details read by ErrCheck_Add_1, which also refreshes them when an
        /// existing document is loaded.
        /// </summary>
        private CLS_D57_SeibiUri.gtypKensyuHd m_KensyuOld;
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        /// <summary>
        /// Cell last made active by ShowEditor; CellUpdateFromEditor writes to this cell.
        /// </summary>
        private int m_curRow, m_curCol;
        /// <summary>
        /// Hidden per-row data; a row finds its entry through the index stored in its
        /// col05_nHidBouNo cell, not through its row number.
        /// </summary>
        private List<typSpdHideFld> m_SpdHideFldLst = new List<typSpdHideFld>();
        private typSaiban m_Saiban;
        private typKjnDate m_KjnDate;
        private typGamenKyoka m_GamenKyoka;
        private typKengen m_Kengen;
        private FK02.gtypTanto_Rec m_Tanto;
        /// <summary>
        /// Only their RM names are set, in Load.
        /// </summary>
        private CLS_M62_HinSyu.gtypHinSyu m_typHinsyu_Messon, m_typHinsyu_Zenson, m_typHinsyu_Seibi;
        private bool m_saveSpdWidth = true;

        public FRM_D57_001()
        {
            InitializeComponent();
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) { MessageBox.Show(pgMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation); return; }
                m_clsSeibiUri = new CLS_D57_SeibiUri(ref FK01.gcnnMain);
                // Permissions are read once here; SubChangeMode uses them to decide whether F7, F8
                // and F9 can be used.
                m_Kengen.Add = FK01.FK01_Kengen_CanAdd(-1);
                m_Kengen.Edit = FK01.FK01_Kengen_CanEdit(-1);
                m_Kengen.Delete = FK01.FK01_Kengen_CanDelete(-1);
                m_KjnDate.Initialize();
                // The default document date is today, in eight-digit yyyyMMdd form.
                m_KjnDate.DefaultDenYmd = DateTime.Now.ToString("yyyyMMdd");
                m_GamenKyoka.Initialize();
                m_typHinsyu_Messon.RM = "滅失";
                m_typHinsyu_Zenson.RM = "全損";
                m_typHinsyu_Seibi.RM = "整備";
                string msg = "";
                SpdComm.AddNamedStyle_Text(ref spd1, C_STYLENAME_TEXT, ref msg, 255, false);
                SpdComm.AddNamedStyle_Text(ref spd1, C_STYLENAME_TEXT_MID, ref msg, 255, false, CellHorizontalAlignment.Center);
                SpdComm.AddNamedStyle_Currency(ref spd1, C_STYLENAME_SUR, 2, -99999999, 99999999, true, ref msg, true, true, false);
                SpdComm.AddNamedStyle_CheckBox(ref spd1, C_STYLENAME_CHK, ref msg);
                // One tier: the first Count_Dsp fields are displayed and the rest, up to
                // Count_All, are kept hidden, each in the grid column of the same index with the
                // plain text style.
                m_SpdInfo.DanSuu = 1;
                m_SpdInfo.ColCnt_Dsp = m_SpdInfo.FldCnt_Dsp = (int)fldId.Count_Dsp;
                m_SpdInfo.ColCnt_All = m_SpdInfo.FldCnt_All = (int)fldId.Count_All;
                m_SpdInfo.BlankCellStyleNm = C_STYLENAME_TEXT;
                m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[(int)fldId.Count_All];
                for (int i = 0; i < m_SpdInfo.Fld.Length; i++)
                {
                    m_SpdInfo.Fld[i].Initialize();
                    m_SpdInfo.Fld[i].Retu = i;
                    m_SpdInfo.Fld[i].IsDisp = i < (int)fldId.Count_Dsp;
                    m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                }
                // SubChangeMode handles only F5 to F9, so F10 and F11 stay out of use.
                SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse);
                SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse);
                // The screen opens in the new-document key mode.
                SubModeAdd_1();
            };
        }

        /// <summary>
        /// Shows the help line for whichever control gains focus, keyed by the control's name.
        /// </summary>
        private void NrmCtl_GotFocus(object sender, EventArgs e) => ShowSetumei(((Control)sender).Name);

        private void txtSeibiUriNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Enter) return;
            // In Edit_1 or Delete_1, Enter loads the typed document into the matching _2 mode; in
            // other modes it moves on to the inspection number.
            if (m_Mode == MyMode.Edit_1 || m_Mode == MyMode.Delete_1) SubModeEdit_2(m_Mode == MyMode.Edit_1 ? MyMode.Edit_2 : MyMode.Delete_2, true);
            else txtKensyuNo.Focus();
        }

        private void txtKensyuNo_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter on the inspection number starts input only in Add_1.
            if (e.KeyCode == Keys.Enter && m_Mode == MyMode.Add_1) SubModeAdd_2();
        }

        // 伝票指定(_1)と入力(_2)で入力欄とボタンを切り替える
        private void SubChangeMode(MyMode PI_Mode)
        {
            // inp is true for the three _2 modes.
            bool inp = PI_Mode == MyMode.Add_2 || PI_Mode == MyMode.Edit_2 || PI_Mode == MyMode.Delete_2;
            m_Mode = PI_Mode;
            // Going back to a key mode empties the input area; entering an _2 mode keeps what the
            // loader has filled.
            if (!inp) HensuuClear_On_DataInput();
            // The document number can be typed in Edit_1 and Delete_1, and in Add_1 only under
            // genmSaibanHou.Nyuryoku numbering; otherwise UpdateOneDenpyo assigns it when saving.
            txtSeibiUriNo.ReadOnly = inp || (PI_Mode == MyMode.Add_1 && m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku);
            txtKensyuNo.ReadOnly = PI_Mode != MyMode.Add_1;
            // The previous/next buttons are off in both Add modes.
            btnDenMae.Enabled = btnDenAto.Enabled = PI_Mode != MyMode.Add_1 && PI_Mode != MyMode.Add_2;
            // Header entry is enabled only in Add_2 and Edit_2, so Delete_2 shows the document
            // without allowing edits.
            pnlHd.Enabled = PI_Mode == MyMode.Add_2 || PI_Mode == MyMode.Edit_2;
            // Save and cancel work only in _2 modes, while F7 to F9 follow the permissions alone,
            // whatever the mode.
            SyoriBtnChg(SyoriBtnIdxCom.F5, inp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F6, inp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F7, m_Kengen.Add ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F8, m_Kengen.Edit ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F9, m_Kengen.Delete ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
        }

        // 入力部(ヘッダーの入力項目と明細)を空にする
        private void HensuuClear_On_DataInput()
        {
            // Only the editable header fields are blanked, while the customer, site and key
            // numbers stay; Modified = false resets each box's change flag.
            foreach (Ctl_GcColorText txt in new[] { txtUriYmd, txtTanCd, txtSoukoCd, txtKensyuYmd, txtLeaseEndYmd, txtHenkYmd })
            {
                txt.Text = "";
                txt.Modified = false;
            }
            lblTanRm.Text = lblJigyouRm.Text = lblSoukoRm.Text = lblMemo.Text = "";
            // Rows, the hidden list and the current cell are reset together, so the stored row
            // indices and m_SpdHideFldLst stay in step.
            spd1_Main.RowCount = 0;
            m_SpdHideFldLst.Clear();
            m_curRow = m_curCol = 0;
        }

        // 検収Noをチェックして検収を m_KensyuOld に読み、得意先・現場を表示する
        private int ErrCheck_Add_1(ref Control PO_Focus, ref string PO_ErrMsg)
        {
            // Focus goes to the inspection number on any failure; it is cleared only after a
            // successful check.
            PO_Focus = txtKensyuNo;
            if (txtKensyuNo.Text.Trim() == "")
            {
                PO_ErrMsg = "検収Noを入力して下さい。";
                return -1;
            }
            // Conversion.Val reads the leading number of the text, e.g. "12a" gives 12; any
            // non-zero result from GetKensyu (no data or error) fails with GetKensyu's message.
            if (m_clsSeibiUri.GetKensyu((int)Conversion.Val(txtKensyuNo.Text), ref m_KensyuOld, ref PO_ErrMsg) != 0) return -1;
            // The internal data number and the codes go into m_Target for saving, and the codes
            // are also shown.
            m_Target.KENSYU_DATA_NO = m_KensyuOld.KENSYU_DATA_NO;
            m_Target.TOKSK_CD = txtTokskCd.Text = m_KensyuOld.TOKSK_CD;
            txtTokskNm1.Text = m_KensyuOld.TOKSK_NM1;
            txtTokskNm2.Text = m_KensyuOld.TOKSK_NM2;
            m_Target.GENBA_CD = txtGenbaCd.Text = m_KensyuOld.GENBA_CD;
            txtGenbaNm1.Text = m_KensyuOld.M33_GENBA_NM1;
            txtGenbaNm2.Text = m_KensyuOld.M33_GENBA_NM2;
            CLS_M32_Toksk cls = new CLS_M32_Toksk(ref FK01.gcnnMain);
            // The customer master is read into the global MDL_Main.g_Toksk; only a negative result
            // counts as failure.
            if (cls.GetOneToksk(m_KensyuOld.TOKSK_CD, ref PO_ErrMsg) < 0) return -1;
            MDL_Main.g_Toksk = cls.myData;
            PO_Focus = null;
            return 0;
        }

        /// <summary>
        /// New documents are put into the grid the same way as saved ones.
        /// </summary>
        private int SetSpdFromList_New(List<CLS_D57_SeibiUri.gtypSeibiUriBd> PI_Bd, ref string PO_ErrMsg) => SetSpdFromList_UpdDel(PI_Bd, ref PO_ErrMsg);

        // 整備売上Noの伝票を読んで修正[Edit_2]/削除[Delete_2]にする
        private void SubModeEdit_2(MyMode PI_Mode, bool PI_ErrCheck)
        {
            string strMsg = "";
            Control objSetFocus = txtSeibiUriNo;
            try
            {
                // The form stays disabled while loading; finally re-enables it, then sets focus
                // and shows any message.
                this.Enabled = false;
                // Without PI_ErrCheck an empty number is not rejected and is searched as 0.
                if (PI_ErrCheck && txtSeibiUriNo.Text.Trim() == "")
                {
                    strMsg = "整備売上Noを入力して下さい。";
                    return;
                }
                List<CLS_D57_SeibiUri.gtypSeibiUriHd> lst = new List<CLS_D57_SeibiUri.gtypSeibiUriHd>();
                m_clsSeibiUri.m_Joken.Initialize();
                // From and to hold the same number, so only that document number matches.
                m_clsSeibiUri.m_Joken.SeibiUriNo_Fr = m_clsSeibiUri.m_Joken.SeibiUriNo_To = (int)Conversion.Val(txtSeibiUriNo.Text);
                // Details are read as well; no data (15) or an error returns with GetDenpyoLst's
                // message.
                if (m_clsSeibiUri.GetDenpyoLst(ref lst, ref strMsg, true) != 0) return;
                // When several headers share the number, the first one returned is used.
                CLS_D57_SeibiUri.gtypSeibiUriHd hd = lst[0];
                HensuuClear_On_DataInput();
                txtKensyuNo.Text = Convert.ToString(hd.D53_KENSYU_NO);
                // The inspection is re-read through the same check as for new documents, which
                // refreshes m_KensyuOld and the customer and site fields; on failure focus moves
                // to the inspection number.
                if (ErrCheck_Add_1(ref objSetFocus, ref strMsg) != 0) return;
                m_Target.SEIBIURI_DATA_NO = hd.SEIBIURI_DATA_NO;
                m_Target.MEMO = hd.MEMO;
                // Kept for the counter check when the document is updated or deleted.
                m_Cnter = hd.CNTER;
                txtUriYmd.Text = hd.URI_YMD;
                txtTanCd.Text = hd.TAN_CD;
                // A negative staff lookup ends loading without adding a message here.
                if (FK02.FK02_Search_Tanto(txtTanCd.Text, false, FK02.FK02Siyokbn.SiyoAll) < 0) return;
                m_Tanto = FK02.gusrFK02_Tanto;
                lblTanRm.Text = m_Tanto.TAN_RM.Trim();
                lblJigyouRm.Text = m_Tanto.JIGYOU_RM;
                txtSoukoCd.Text = m_KensyuOld.SOUKO_CD;
                lblSoukoRm.Text = m_KensyuOld.M50_SOUKO_RM;
                txtKensyuYmd.Text = m_KensyuOld.KENSYU_YMD;
                txtLeaseEndYmd.Text = m_KensyuOld.LEASE_END_YMD;
                txtHenkYmd.Text = m_KensyuOld.HENK_YMD;
                ShowMemo();
                // SpdSetCellState_OneLine reads EditValue, and false (Delete_2) locks every cell;
                // it is set before the grid is filled.
                m_GamenKyoka.EditValue = PI_Mode != MyMode.Delete_2;
                if (SetSpdFromList_UpdDel(hd.Bd, ref strMsg) != 0) return;
                // The mode changes only after everything has loaded, so a failure above leaves the
                // previous mode in place.
                SubChangeMode(PI_Mode);
                objSetFocus = null;
            }
            finally
            {
                this.Enabled = true;
                if (objSetFocus != null) objSetFocus.Focus();
                if (strMsg != "") MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private void ShowMemo()
        {
            // MEMO must not be null here; blank or whitespace-only text counts as no memo.
            btnMemo.Text = m_Target.MEMO.Trim() == "" ? "メモ 無" : "メモ 有";
            btnMemo.BackColor = m_Target.MEMO.Trim() == "" ? CtlDef.btnColorMemoOff : CtlDef.btnColorMemoOn;
            // Each CR and LF becomes a space so the memo fits on one label line; "a", CR, LF, "b"
            // shows as "a  b" with two spaces.
            lblMemo.Text = m_Target.MEMO.Trim().Replace("\r", " ").Replace("\n", " ");
        }

        // メモ入力の小画面
        private void btnMemo_Click(object sender, EventArgs e)
        {
            using (Form frm = new Form { Text = "メモ", StartPosition = FormStartPosition.CenterParent, Size = new Size(420, 240) })
            {
                TextBox txt = new TextBox { Name = "txtMemo", Multiline = true, Dock = DockStyle.Fill, Text = m_Target.MEMO };
                frm.Controls.AddRange(new Control[] { txt, new Button { Name = "btnOk", Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom } });
                // Only the OK button stores the text; closing the window any other way keeps the
                // old memo and skips the refresh.
                if (frm.ShowDialog(this) != DialogResult.OK) return;
                m_Target.MEMO = txt.Text;
            }
            ShowMemo();
        }

        // 同じNoの伝票が複数あるときに選ばせる
        private void ShowSansyoForSeibiUriNo(List<CLS_D57_SeibiUri.gtypSeibiUriHd> PI_Lst, ref int PO_Idx)
        {
            using (Form frm = new Form { Text = C_GAMEN_NAME, StartPosition = FormStartPosition.CenterParent, Size = new Size(400, 300) })
            {
                ListBox lst = new ListBox { Dock = DockStyle.Fill };
                PI_Lst.ForEach(hd => lst.Items.Add(hd.SEIBIURI_NO + "  " + hd.URI_YMD + "  " + hd.D53_TOKSK_NM1));
                // PI_Lst must not be empty, because the first entry is preselected.
                lst.SelectedIndex = 0;
                lst.DoubleClick += (s, e) => frm.DialogResult = DialogResult.OK;
                frm.Controls.Add(lst);
                // A double-click closes with OK and returns the selected index; otherwise PO_Idx
                // is left as it was passed in.
                if (frm.ShowDialog(this) == DialogResult.OK) PO_Idx = lst.SelectedIndex;
            }
        }

        // 明細1行を足し、その行の非表示情報を m_SpdHideFldLst に作る
        private void SpdAddNewRow(int PI_Row)
        {
            typSpdHideFld fld = new typSpdHideFld();
            fld.Initialize();
            // The new entry's index is its position in m_SpdHideFldLst, Count - 1, and it is
            // stored in the row's hidden column; e.g. the first row added after a clear gets 0.
            SpdComm2.AddNewRow(ref m_SpdInfo, ref spd1_Main, PI_Row, SpdComm2.cellBorderType.Meisai_Top);
            m_SpdHideFldLst.Add(fld);
            spd1_Main.Cells[PI_Row, (int)enmColNo.col05_nHidBouNo].Value = m_SpdHideFldLst.Count - 1;
        }

        /// <summary>
        /// Finds a row's hidden entry through the index in its col05_nHidBouNo cell, so the entry
        /// does not depend on the row's position.
        /// </summary>
        private typSpdHideFld HideFld(int PI_Row) => m_SpdHideFldLst[Convert.ToInt32(spd1_Main.Cells[PI_Row, (int)enmColNo.col05_nHidBouNo].Value)];

        // 明細区分で入力できるセルを決める(検収行は表示のみ、処理済・請求するは滅失・全損と整備の1行目)
        private void SpdSetCellState_OneLine(int PI_Row)
        {
            typSpdHideFld fld = HideFld(PI_Row);
            for (int c = 0; c < m_SpdInfo.ColCnt_Dsp; c++)
            {
                // Inspection rows are never editable, and no row is editable when EditValue is
                // false.
                bool edit = fld.MEISAI_KBN != enmMeisaiKbn.Kensyu && m_GamenKyoka.EditValue;
                // Columns 0–1 (処理済, 請求する) are open to seibi rows only on their first row; column 3
                // (code) only to seibi rows; the others to every row except in kind (2), unit (6)
                // and supplier (10). Example: a 滅失 row has column 3 locked and column 5 editable.
                if (c <= (int)enmColNo.col05_Messon_VALIDFLG) edit &= fld.MEISAI_KBN != enmMeisaiKbn.Seibi || fld.SeibiFirstRowFl;
                else if (c == (int)enmColNo.col05_Messon_HIN_CD) edit &= fld.MEISAI_KBN == enmMeisaiKbn.Seibi;
                else edit &= c != (int)enmColNo.col05_Messon_HINSYU_KBN && c != (int)enmColNo.col05_Messon_TANI_RM && c != (int)enmColNo.col05_Messon_SIRSK_CD;
                // Both Locked and the cell state are set: the first blocks input, the second sets
                // whether the cell is skipped.
                spd1_Main.Cells[PI_Row, c].Locked = !edit;
                SpdComm.SetCellState(ref spd1_Main, PI_Row, c, edit ? SpdComm.genmCellState.Editable_NoSkip : SpdComm.genmCellState.UnEditable_Skip);
            }
        }

        private void ShowEditor(int PI_Row, int PI_Col, bool PI_Scroll, bool PI_Enter)
        {
            m_curRow = PI_Row;
            m_curCol = PI_Col;
            spd1_Main.SetActiveCell(PI_Row, PI_Col);
            // Scrolling is optional; when entering, the active cell is brought to the bottom of
            // the view, otherwise to the nearest edge.
            if (PI_Scroll) spd1.ShowActiveCell(PI_Enter ? VerticalPosition.Bottom : VerticalPosition.Nearest, HorizontalPosition.Nearest);
            ShowSetumei(spd1.Name, PI_Row, PI_Col);
        }

        private void HideEditor(bool PI_Update)
        {
            // With PI_Update the current cell's text is first committed as a value.
            if (PI_Update) CellUpdateFromEditor(null);
        }

        // 入力中のセルの文字を数値の列では数値にして書き戻す
        private void CellUpdateFromEditor(object PI_Ctl)
        {
            // Nothing happens when there are no rows or the cell is locked.
            if (spd1_Main.RowCount == 0 || spd1_Main.Cells[m_curRow, m_curCol].Locked) return;
            // Only the quantity, unit price and cost columns are converted; Conversion.Val keeps
            // the leading number, e.g. "12.5x" becomes 12.5 and empty text becomes 0.
            if (m_curCol == (int)enmColNo.col05_Messon_SUR || m_curCol == (int)enmColNo.col05_Messon_TANKA || m_curCol == (int)enmColNo.col05_Messon_GENTANKA)
                spd1_Main.Cells[m_curRow, m_curCol].Value = Convert.ToDecimal(Conversion.Val(spd1_Main.Cells[m_curRow, m_curCol].Text));
        }

        /// <summary>
        /// A check cell counts as ticked only when its value prints as "True"; an empty value is
        /// false.
        /// </summary>
        private bool Chk(int PI_Row, enmColNo PI_Col) => Convert.ToString(spd1_Main.Cells[PI_Row, (int)PI_Col].Value) == "True";
        private string Txt(int PI_Row, enmColNo PI_Col) => spd1_Main.Cells[PI_Row, (int)PI_Col].Text.Trim();
        /// <summary>
        /// Commas are removed before parsing, so "1,200" gives 1200; with PI_Valid false the result
        /// is 0 and the cell is not read.
        /// </summary>
        private decimal Num(int PI_Row, enmColNo PI_Col, bool PI_Valid) => PI_Valid ? Convert.ToDecimal(Conversion.Val(spd1_Main.Cells[PI_Row, (int)PI_Col].Text.Replace(",", ""))) : 0;

        // 明細を検収明細ごとの整備売上明細(滅失・全損・整備)にまとめる
        private List<CLS_D57_SeibiUri.gtypSeibiUriBd> GetListFromSpd()
        {
            // Rows are read top to bottom: each inspection row opens a new detail, and the 滅失, 全損
            // and 整備 rows below it fill that detail, so the first row must be an inspection row.
            List<CLS_D57_SeibiUri.gtypSeibiUriBd> lst = new List<CLS_D57_SeibiUri.gtypSeibiUriBd>();
            // seibiValid holds the 請求する flag of the latest first seibi row and applies to every
            // seibi row after it.
            bool seibiValid = false;
            for (int r = 0; r < spd1_Main.RowCount; r++)
            {
                typSpdHideFld fld = HideFld(r);
                if (fld.MEISAI_KBN == enmMeisaiKbn.Kensyu)
                {
                    // SEIBIURI_MEI_SEQ stays 0, because UpdateOneDenpyo numbers the details
                    // itself.
                    lst.Add(new CLS_D57_SeibiUri.gtypSeibiUriBd { KENSYU_MEI_SEQ = fld.KENSYU_MEI_SEQ, Bd_Seibi = new List<CLS_D57_SeibiUri.gtypSeibiUriBd_Seibi>() });
                    continue;
                }
                CLS_D57_SeibiUri.gtypSeibiUriBd bd = lst[lst.Count - 1];
                // A quantity is kept only when 請求する is ticked, while unit prices are always kept;
                // 処理済 becomes a 1/0 flag in D54_*_SEIBIURI_DATA_NO, which UpdateOneDenpyo reads as
                // link or keep. Example: a 滅失 row with SUR 2 and 請求する off gives MESSON_SUR 0.
                bool valid = Chk(r, enmColNo.col05_Messon_VALIDFLG), done = Chk(r, enmColNo.col05_Messon_REFSELECT);
                if (fld.MEISAI_KBN == enmMeisaiKbn.Messon)
                {
                    bd.MESSON_HIN_CD = fld.HIN_CD;
                    bd.MESSON_HIN_NM = Txt(r, enmColNo.col05_Messon_HIN_NM);
                    bd.MESSON_SUR = Num(r, enmColNo.col05_Messon_SUR, valid);
                    bd.MESSON_TANKA = Num(r, enmColNo.col05_Messon_TANKA, true);
                    bd.MESSON_BIKOU = Txt(r, enmColNo.col05_Messon_BIKOU);
                    bd.MESSON_SIRSK_CD = fld.SIRSK_CD;
                    bd.D54_MESSON_SEIBIURI_DATA_NO = done ? 1 : 0;
                }
                else if (fld.MEISAI_KBN == enmMeisaiKbn.Zenson)
                {
                    bd.ZENSON_HIN_CD = fld.HIN_CD;
                    bd.ZENSON_HIN_NM = Txt(r, enmColNo.col05_Messon_HIN_NM);
                    bd.ZENSON_SUR = Num(r, enmColNo.col05_Messon_SUR, valid);
                    bd.ZENSON_TANKA = Num(r, enmColNo.col05_Messon_TANKA, true);
                    bd.ZENSON_BIKOU = Txt(r, enmColNo.col05_Messon_BIKOU);
                    bd.ZENSON_SIRSK_CD = fld.SIRSK_CD;
                    bd.D54_ZENSON_SEIBIURI_DATA_NO = done ? 1 : 0;
                }
                else
                {
                    if (fld.SeibiFirstRowFl)
                    {
                        // Example: with the first seibi row ticked at SUR 2 and the next at SUR 3,
                        // both quantities are kept; with the first unticked, both become 0.
                        seibiValid = valid;
                        bd.D54_SEIBI_SEIBIURI_DATA_NO = done ? 1 : 0;
                    }
                    bd.Bd_Seibi.Add(new CLS_D57_SeibiUri.gtypSeibiUriBd_Seibi
                    {
                        HIN_CD = Txt(r, enmColNo.col05_Messon_HIN_CD), HIN_NM = Txt(r, enmColNo.col05_Messon_HIN_NM), SUR = Num(r, enmColNo.col05_Messon_SUR, seibiValid),
                        TANKA = Num(r, enmColNo.col05_Messon_TANKA, true), GENTANKA = Num(r, enmColNo.col05_Messon_GENTANKA, true), BIKOU = Txt(r, enmColNo.col05_Messon_BIKOU), SIRSK_CD = fld.SIRSK_CD
                    });
                }
                // bd is a struct copy, so it is written back into the list.
                lst[lst.Count - 1] = bd;
            }
            return lst;
        }

        // 更新: 新規・修正は入力をチェックして伝票を書き、削除は確認して消す
        protected override void SubF5Syori()
        {
            string strMsg = "";
            Control objSetFocus = null;
            // Add_2 maps to Add, Edit_2 to Upd, and any other mode to Del.
            CLS_D57_SeibiUri.enmKouSiji siji = m_Mode == MyMode.Add_2 ? CLS_D57_SeibiUri.enmKouSiji.Add : m_Mode == MyMode.Edit_2 ? CLS_D57_SeibiUri.enmKouSiji.Upd : CLS_D57_SeibiUri.enmKouSiji.Del;
            // Commits the cell being edited before the grid is read.
            HideEditor(true);
            if (siji == CLS_D57_SeibiUri.enmKouSiji.Del)
            {
                // Deletion asks only for confirmation, and the input checks below are skipped.
                if (MessageBox.Show("伝票を削除します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) return;
            }
            else if (siji == CLS_D57_SeibiUri.enmKouSiji.Add && m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku && txtSeibiUriNo.Text.Trim() == "")
            {
                // Under genmSaibanHou.Nyuryoku numbering, a new document needs a typed number.
                strMsg = "整備売上Noを入力して下さい。";
                objSetFocus = txtSeibiUriNo;
            }
            else if (!DateTime.TryParseExact(txtUriYmd.Text.Trim(), "yyyyMMdd", null, System.Globalization.DateTimeStyles.None, out _))
            {
                // Reached when the sales date is not an exact yyyyMMdd calendar date, such as
                // eight digits naming a day that does not exist.
                strMsg = "売上日を入力して下さい。";
                objSetFocus = txtUriYmd;
            }
            else if (txtTanCd.Text.Trim() == "")
            {
                strMsg = "担当者を入力して下さい。";
                objSetFocus = txtTanCd;
            }
            // Only the first failing check is reported.
            if (strMsg == "")
            {
                // SEIBIURI_NO matters only for Add under genmSaibanHou.Nyuryoku; CNTER is the
                // counter loaded with the document.
                CLS_D57_SeibiUri.gtypSeibiUriHd hd = new CLS_D57_SeibiUri.gtypSeibiUriHd
                {
                    SEIBIURI_DATA_NO = m_Target.SEIBIURI_DATA_NO, SEIBIURI_NO = (int)Conversion.Val(txtSeibiUriNo.Text), KENSYU_DATA_NO = m_Target.KENSYU_DATA_NO,
                    URI_YMD = txtUriYmd.Text.Trim(), TAN_CD = txtTanCd.Text.Trim(), MEMO = m_Target.MEMO, CNTER = m_Cnter, Bd = GetListFromSpd()
                };
                // On success the screen returns to the key mode it came from; on failure,
                // including -100, it stays in input mode and the message is shown.
                if (m_clsSeibiUri.UpdateOneDenpyo(siji, ref hd, ref strMsg) == 0)
                {
                    if (siji == CLS_D57_SeibiUri.enmKouSiji.Add) SubModeAdd_1();
                    else SubModeEdit_1(siji == CLS_D57_SeibiUri.enmKouSiji.Upd ? MyMode.Edit_1 : MyMode.Delete_1);
                }
            }
            if (objSetFocus != null) objSetFocus.Focus();
            if (strMsg != "") MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        // 取消: 入力を捨てて伝票指定に戻る
        protected override void SubF6Syori()
        {
            // Add_2 returns to Add_1, Delete_2 to Delete_1, and anything else to Edit_1, leaving
            // the input unsaved.
            if (m_Mode == MyMode.Add_2) SubModeAdd_1();
            else SubModeEdit_1(m_Mode == MyMode.Delete_2 ? MyMode.Delete_1 : MyMode.Edit_1);
        }

        /// <summary>
        /// F7, F8 and F9 switch to the Add, Edit and Delete key modes.
        /// </summary>
        protected override void SubF7Syori() => SubModeAdd_1();

        protected override void SubF8Syori() => SubModeEdit_1(MyMode.Edit_1);

        protected override void SubF9Syori() => SubModeEdit_1(MyMode.Delete_1);
    }
}
