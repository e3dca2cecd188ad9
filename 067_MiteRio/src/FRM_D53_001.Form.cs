/*
 * Screen for adding, editing and deleting 検収 slips: the user first names a slip or types its
 * header keys (the _1 modes), then edits the header and a grid of details (the _2 modes). Entering
 * a number in Edit_1 or Delete_1 loads the slip through CLS_D53_Kensyu into m_KensyuOld and
 * m_KensyuNew and shows it, keeping per-row values that have no visible column in m_SpdHideFldLst,
 * indexed through a hidden grid column. F5 checks the header, rebuilds the details from the grid
 * and calls UpdateOneDenpyo; F6 to F9 switch modes. SubChangeMode decides which controls and
 * function keys are live in each mode.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;

namespace MiteRio
{
    public partial class FRM_D53_001 : FRM_COM01_001
    {
        // 明細の項目(1段、列番号＝項目番号)
        private enum gemn_Spd1_Cl
        {
            /// <summary>
            /// Values are grid column indexes: column 0 is the delete check, 17, 19, 21 and 23 have
            /// no name, hideGRP (25) is the first hidden column and Count_All (26) is the total.
            /// </summary>
            hatYMD = 1, Hin_NM1, KIKAKU, SIRSK_RM, JYU_NO, LINE_NO, LEASE_END_YMD, HenkZanSur, LEASE_END_AKA_FL, HenkinSur, REIKI, MESSON_TNK, KeppinSur, ZENSON_TNK,
            HAIKYAKU_SUR, MESSON_SUR, ZENSON_SUR = 18, SYANAI_SEIBI_1_SUR = 20, SYANAI_SEIBI_2_SUR = 22, SYANAI_SEIBI_3_SUR = 24, hideGRP, Count_All
        }

        // 説明を出す項目(項目番号)
        private enum clsSpcErrType
        {
            DELETE_FLG = 0, U_3_HINCD_CD, U_3_HINCD_CD_RM, U_3_HINCD_CD_KK, U_3_TNK_CD_RM2, CHUMN_NO, LEASE_END_YMD = 7, U_3_HINCD_ZAN, AKADEN_FLG, SUR_HENK, BIKO, DETAIL_MESSYO, MESSIYO,
            DETAIL_MESSYO_FUKKA, ZENSON, SEIBI_DONE, DETAIL_KAIHON, SEIBI1, DETAIL_KAIHON_FUKKA, SEIBI2, DETAIL_KOUSYN, SEIBI3, DETAIL_KOUSYN_FUKKA, SEIBI4
        }

        private enum bgKousinType { Empty = 0 }

        private const string C_GAMEN_NAME = MDL_Main.C_MSGBOX_TITLE;
        private const string C_BIKOU_SUMI_TOKSK_KESSAN = "得意先決算済";
        private const string C_STYLENAME_TEXT = "Text", C_STYLENAME_SUR = "Sur", C_STYLENAME_CHK = "Chk";

        private MyMode m_Mode;
        private typTarget m_Target;
        private FKDef.typSaiban m_Saiban;
        private typKjnDate m_KjnDate;
        private typGamenKyoka m_GamenKyoka;
        private typKanrenExist m_KanrenExist;
        private CLS_D53_Kensyu m_clsKensyu;
        private CLS_D11_Uri m_clsUri;
        /// <summary>
        /// m_KensyuOld holds the slip as read, and its detail SEQs seed new ones in GetListFromSpd;
        /// m_KensyuNew is the header being built for F5.
        /// </summary>
        private CLS_D53_Kensyu.gtypKensyuHd m_KensyuOld, m_KensyuNew;
        private CLS_D57_SeibiUri.gtypSeibiUriHd m_SeibiUriNew;
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        /// <summary>
        /// Cell last activated by ShowEditor; CellUpdateFromEditor acts on it.
        /// </summary>
        private int m_curRow, m_curCol;
        /// <summary>
        /// One entry per grid row with keys and values lacking a visible column; cleared together
        /// with the grid so indexes stay aligned.
        /// </summary>
        private List<typSpdHideFld> m_SpdHideFldLst = new List<typSpdHideFld>();
        private bool m_CanAdd, m_CanEdit, m_CanDelete;

        public FRM_D53_001()
        {
            InitializeComponent();
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) { MessageBox.Show(pgMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation); return; }
                m_clsKensyu = new CLS_D53_Kensyu(ref FK01.gcnnMain);
                m_clsUri = new CLS_D11_Uri(ref FK01.gcnnMain);
                m_CanAdd = FK01.FK01_Kengen_CanAdd(-1);
                m_CanEdit = FK01.FK01_Kengen_CanEdit(-1);
                m_CanDelete = FK01.FK01_Kengen_CanDelete(-1);
                m_KjnDate.Initialize();
                // Both dates are today as yyyyMMdd.
                m_KjnDate.StartUpSysYmd = m_KjnDate.DefaultDenYmd = DateTime.Now.ToString("yyyyMMdd");
                m_KensyuOld.Initialize();
                string msg = "";
                SpdComm.AddNamedStyle_Text(ref spd1, C_STYLENAME_TEXT, ref msg, 255, false);
                SpdComm.AddNamedStyle_Currency(ref spd1, C_STYLENAME_SUR, 2, -99999999, 99999999, true, ref msg, true, true, false);
                SpdComm.AddNamedStyle_CheckBox(ref spd1, C_STYLENAME_CHK, ref msg);
                m_SpdInfo.DanSuu = 1;
                // Columns 0 to 24 are shown; hideGRP and later are hidden.
                m_SpdInfo.ColCnt_Dsp = m_SpdInfo.FldCnt_Dsp = (int)gemn_Spd1_Cl.hideGRP;
                m_SpdInfo.ColCnt_All = m_SpdInfo.FldCnt_All = (int)gemn_Spd1_Cl.Count_All;
                m_SpdInfo.BlankCellStyleNm = C_STYLENAME_TEXT;
                m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[(int)gemn_Spd1_Cl.Count_All];
                for (int i = 0; i < m_SpdInfo.Fld.Length; i++)
                {
                    m_SpdInfo.Fld[i].Initialize();
                    m_SpdInfo.Fld[i].Retu = i;
                    m_SpdInfo.Fld[i].IsDisp = i < m_SpdInfo.ColCnt_Dsp;
                    // Columns 0 and 9 are check boxes; from 8 up, except 11 and 17, columns use
                    // the two-decimal number style; the rest are text. E.g. 10 gets numbers, 11
                    // text, 25 numbers.
                    m_SpdInfo.Fld[i].CellStyleNm = i == 0 || i == (int)gemn_Spd1_Cl.LEASE_END_AKA_FL ? C_STYLENAME_CHK : i >= (int)gemn_Spd1_Cl.HenkZanSur && i != (int)gemn_Spd1_Cl.REIKI && i != 17 ? C_STYLENAME_SUR : C_STYLENAME_TEXT;
                }
                SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse);
                SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse);
                SubModeAdd_1();
            };
        }

        /// <summary>
        /// Shows the description for whichever control takes focus.
        /// </summary>
        private void NrmCtl_GotFocus(object sender, EventArgs e) => ShowSetumei(((Control)sender).Name);

        private void txtKensyuNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Enter) return;
            // In Edit_1 or Delete_1, Enter loads the slip and moves to the matching input mode;
            // otherwise it moves on to the return date.
            if (m_Mode == MyMode.Edit_1 || m_Mode == MyMode.Delete_1) SubModeEdit_2(m_Mode == MyMode.Edit_1 ? MyMode.Edit_2 : MyMode.Delete_2, true);
            else txtHenkYmd.Focus();
        }

        private void txtGenbaCd_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter on the genba code in Add_1 is what calls SubModeAdd_2.
            if (e.KeyCode == Keys.Enter && m_Mode == MyMode.Add_1) SubModeAdd_2();
        }

        // 伝票指定(_1)と入力(_2)で入力欄とボタンを切り替える
        private void SubChangeMode(MyMode PI_Mode)
        {
            bool inp = PI_Mode == MyMode.Add_2 || PI_Mode == MyMode.Edit_2 || PI_Mode == MyMode.Delete_2;
            m_Mode = PI_Mode;
            // Entering a designation mode clears the input area; input modes keep what was just
            // loaded.
            if (!inp) HensuuClear_On_DataInput();
            // The number is editable only in Edit_1, Delete_1, and in Add_1 when the numbering
            // method is Nyuryoku.
            txtKensyuNo.ReadOnly = inp || (PI_Mode == MyMode.Add_1 && m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku);
            // Header keys can be typed only in Add_1; once loaded they stay fixed.
            txtHenkYmd.ReadOnly = txtTokskCd.ReadOnly = txtGenbaCd.ReadOnly = PI_Mode != MyMode.Add_1;
            cboSimeType.Enabled = PI_Mode == MyMode.Add_1;
            btnDenMae.Enabled = btnDenAto.Enabled = PI_Mode != MyMode.Add_1 && PI_Mode != MyMode.Add_2;
            // Delete_2 shows the header without allowing edits.
            pnlHd.Enabled = PI_Mode == MyMode.Add_2 || PI_Mode == MyMode.Edit_2;
            // Update and cancel work only in input modes; add, edit and delete follow the user's
            // permissions.
            SyoriBtnChg(SyoriBtnIdxCom.F5, inp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F6, inp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F7, m_CanAdd ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F8, m_CanEdit ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F9, m_CanDelete ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
        }

        // 入力部(ヘッダーの入力項目と明細)を空にする
        private void HensuuClear_On_DataInput()
        {
            foreach (Ctl_GcColorText txt in new[] { txtKensyuYmd, txtLeaseEndYmd, txtTanCd, txtSoukoCd })
            {
                txt.Text = "";
                // Modified is reset so the cleared text is not flagged as changed.
                txt.Modified = false;
            }
            lblTanRm.Text = lblJigyouRm.Text = lblSoukoRm.Text = "";
            lblSeqKakuteiYmd.Text = "最終請求確定日：";
            m_GamenKyoka.Initialize();
            m_KanrenExist.Initialize();
            spd1_Main.RowCount = 0;
            m_SpdHideFldLst.Clear();
            m_curRow = m_curCol = 0;
        }

        // 返却日・得意先・現場をチェックし、得意先と現場を読む
        private int ErrCheck_Add_1(ref Control PO_Focus, ref string PO_ErrMsg)
        {
            // PO_Focus is set before each check so the caller can focus the control that failed;
            // it is null only on success.
            PO_Focus = txtHenkYmd;
            // The return date must be exactly eight digits forming a real yyyyMMdd date; blanks or
            // slashes fail.
            if (!DateTime.TryParseExact(txtHenkYmd.Text.Trim(), "yyyyMMdd", null, System.Globalization.DateTimeStyles.None, out _))
            {
                PO_ErrMsg = "返却日を入力して下さい。";
                return -1;
            }
            PO_Focus = txtTokskCd;
            CLS_M32_Toksk cls = new CLS_M32_Toksk(ref FK01.gcnnMain);
            if (txtTokskCd.Text.Trim() == "") PO_ErrMsg = "得意先を入力して下さい。";
            else if (cls.GetOneToksk(txtTokskCd.Text.Trim(), ref PO_ErrMsg) != 0 && PO_ErrMsg == "") PO_ErrMsg = "得意先が存在しません。";
            if (PO_ErrMsg != "") return -1;
            // The customer record is stored in the shared MDL_Main.g_Toksk.
            MDL_Main.g_Toksk = cls.myData;
            txtTokskNm1.Text = MDL_Main.g_Toksk.NM1;
            txtTokskNm2.Text = MDL_Main.g_Toksk.NM2;
            PO_Focus = txtGenbaCd;
            // Genba is optional; when blank no lookup runs and the name boxes keep their text.
            if (txtGenbaCd.Text.Trim() != "")
            {
                if (FK02.FK02_Search_Genba(txtTokskCd.Text.Trim(), txtGenbaCd.Text.Trim(), false) != 0)
                {
                    PO_ErrMsg = "現場が存在しません。";
                    return -1;
                }
                MDL_Main.g_GenbaRec = FK02.gusrFK02_Genba;
                txtGenbaNm1.Text = MDL_Main.g_GenbaRec.GENBA_NM1;
                txtGenbaNm2.Text = MDL_Main.g_GenbaRec.GENBA_NM2;
            }
            // m_KensyuNew starts over from Initialize, so only the key fields below are set and
            // the detail list is empty.
            m_KensyuNew.Initialize();
            m_KensyuNew.KAISYA_CD = FK01.gstrKaiCd;
            m_KensyuNew.KENSYU_NO = txtKensyuNo.Text.Trim();
            m_KensyuNew.HENK_YMD = txtHenkYmd.Text.Trim();
            m_KensyuNew.TOKSK_CD = txtTokskCd.Text.Trim();
            m_KensyuNew.TOKSK_NM1 = txtTokskNm1.Text;
            m_KensyuNew.TOKSK_NM2 = txtTokskNm2.Text;
            m_KensyuNew.GENBA_CD = txtGenbaCd.Text.Trim();
            PO_Focus = null;
            return 0;
        }

        // 検収伝票のヘッダーを画面に出す
        private int SetHd_FromStruct(ref CLS_D53_Kensyu.gtypKensyuHd PI_Hd, ref string PO_ErrMsg)
        {
            txtKensyuYmd.Text = PI_Hd.KENSYU_YMD;
            txtLeaseEndYmd.Text = PI_Hd.LEASE_END_YMD;
            txtTanCd.Text = PI_Hd.TAN_CD;
            txtSoukoCd.Text = PI_Hd.SOUKO_CD;
            lblSoukoRm.Text = PI_Hd.M50_SOUKO_RM;
            // Looks up the stored 担当者 code; a failure stops the display with an error.
            if (FK02.FK02_Search_Tanto(PI_Hd.TAN_CD, false, FK02.FK02Siyokbn.SiyoAll, "", "") < 0)
            {
                PO_ErrMsg = "担当者が存在しません。";
                return -1;
            }
            lblTanRm.Text = FK02.gusrFK02_Tanto.TAN_RM.Trim();
            lblJigyouRm.Text = FK02.gusrFK02_Tanto.JIGYOU_RM;
            // Department and business codes come from the current 担当者 record and are written into
            // the caller's struct through ref.
            PI_Hd.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD;
            PI_Hd.JIGYOU_CD = FK02.gusrFK02_Tanto.JIGYOU_CD;
            return 0;
        }

        private void SetCell(int PI_Row, gemn_Spd1_Cl PI_Fld, object PI_Val) => spd1_Main.Cells[PI_Row, (int)PI_Fld].Value = PI_Val;

        // 検収明細を明細に並べる(変更可なら入力用の空行を足す)
        private int SetSpdFromList(List<CLS_D53_Kensyu.gtypKensyuBd> PI_Bd, ref string PO_ErrMsg)
        {
            spd1_Main.RowCount = 0;
            m_SpdHideFldLst.Clear();
            foreach (CLS_D53_Kensyu.gtypKensyuBd bd in PI_Bd)
            {
                int r = spd1_Main.RowCount;
                // SpdAddNewRow must append the hidden-field entry at index r, which is read back a
                // few lines below.
                SpdAddNewRow(r);
                // Values go into the columns GetListFromSpd reads them back from; keep the two in
                // step when moving one.
                SetCell(r, gemn_Spd1_Cl.hatYMD, bd.HIN_CD);
                SetCell(r, gemn_Spd1_Cl.Hin_NM1, bd.HIN_NM1);
                SetCell(r, gemn_Spd1_Cl.KIKAKU, bd.KIKAKU);
                SetCell(r, gemn_Spd1_Cl.SIRSK_RM, bd.Sirsk_SIRSK_RM);
                SetCell(r, gemn_Spd1_Cl.JYU_NO, bd.JYU_NO);
                SetCell(r, gemn_Spd1_Cl.LEASE_END_YMD, bd.LEASE_END_YMD);
                SetCell(r, gemn_Spd1_Cl.HenkinSur, bd.SUR);
                SetCell(r, gemn_Spd1_Cl.REIKI, bd.BIKOU);
                SetCell(r, gemn_Spd1_Cl.KeppinSur, bd.MESSON_SUR);
                SetCell(r, gemn_Spd1_Cl.HAIKYAKU_SUR, bd.ZENSON_SUR);
                SetCell(r, gemn_Spd1_Cl.MESSON_SUR, bd.SEIBI_SUMI_SUR);
                // The ZENSON_SUR column shows the total of the detail's 整備 quantities, e.g. rows
                // of 2 and 3 show 5; GetListFromSpd does not read it back.
                decimal seibi = 0;
                bd.Seibi.ForEach(s => seibi += s.SUR);
                SetCell(r, gemn_Spd1_Cl.ZENSON_SUR, seibi);
                SetCell(r, gemn_Spd1_Cl.SYANAI_SEIBI_1_SUR, bd.SYANAI_SEIBI_1_SUR);
                SetCell(r, gemn_Spd1_Cl.SYANAI_SEIBI_2_SUR, bd.SYANAI_SEIBI_2_SUR);
                SetCell(r, gemn_Spd1_Cl.SYANAI_SEIBI_3_SUR, bd.SYANAI_SEIBI_3_SUR);
                // Hidden fields are a struct in a list, so the entry is copied, filled and written
                // back.
                typSpdHideFld fld = m_SpdHideFldLst[r];
                fld.KENSYU_MEI_SEQ = bd.KENSYU_MEI_SEQ;
                fld.JDATA_NO = bd.JDATA_NO;
                fld.JMEI_SEQ = bd.JMEI_SEQ;
                fld.SIRSK_CD = bd.SIRSK_CD;
                fld.ReadLeaseEndYmd = bd.LEASE_END_YMD;
                fld.MESSON_SEIBIURI_DATA_NO = bd.MESSON_SEIBIURI_DATA_NO;
                fld.ZENSON_SEIBIURI_DATA_NO = bd.ZENSON_SEIBIURI_DATA_NO;
                fld.SEIBI_SEIBIURI_DATA_NO = bd.SEIBI_SEIBIURI_DATA_NO;
                fld.lstSeibi = bd.Seibi;
                fld.MESSON_HIN_CD = bd.MESSON_HIN_CD; fld.MESSON_HIN_NM = bd.MESSON_HIN_NM; fld.MESSON_TANKA = bd.MESSON_TANKA; fld.MESSON_BIKOU = bd.MESSON_BIKOU; fld.MESSON_SIRSK_CD = bd.MESSON_SIRSK_CD;
                fld.ZENSON_HIN_CD = bd.ZENSON_HIN_CD; fld.ZENSON_HIN_NM = bd.ZENSON_HIN_NM; fld.ZENSON_TANKA = bd.ZENSON_TANKA; fld.ZENSON_BIKOU = bd.ZENSON_BIKOU; fld.ZENSON_SIRSK_CD = bd.ZENSON_SIRSK_CD;
                m_SpdHideFldLst[r] = fld;
                SpdSetCellState_OneLine(r);
                // 読んだ明細は削除チェックを付けられる（SpdAddNewRow がロックする最終の入力行は除く）
                SheetView wkSpd = spd1_Main;
                wkSpd.Cells[r + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu].Locked = !m_GamenKyoka.HenkEdit;
                SpdComm.SetCellState_Editable(ref wkSpd, r + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu, m_GamenKyoka.HenkEdit);
            }
            // When editing is allowed one blank row is appended for new input; GetListFromSpd
            // skips it while its first field is empty.
            if (m_GamenKyoka.HenkEdit) SpdAddNewRow(spd1_Main.RowCount);
            SpdReNumber();
            return 0;
        }

        // 明細部 検収報告書印刷区分: 明細にその列は無い
        private void SetPrintCheck() { }

        // 行番号を振り直す
        private void SpdReNumber()
        {
            // Only the first row of each record gets a label, numbered from 1: with DanSuu 1, row
            // 0 shows "1" and row 4 shows "5".
            for (int r = 0; r < spd1_Main.RowCount; r += m_SpdInfo.DanSuu) spd1_Main.RowHeader.Cells[r, 0].Value = Convert.ToString(r / m_SpdInfo.DanSuu + 1);
        }

        // リース終了日から7日前を求める
        private int CalcKikanFrom(string PI_Ymd, ref string PO_KikanFrom, ref string PO_ErrMsg)
        {
            if (!DateTime.TryParseExact(PI_Ymd, "yyyyMMdd", null, System.Globalization.DateTimeStyles.None, out DateTime d))
            {
                PO_ErrMsg = "日付が正しくありません。";
                return -1;
            }
            // Output is yyyyMMdd and may fall in the previous month or year, as AddDays crosses
            // those ends; unparseable input returns -1 and leaves PO_KikanFrom unchanged.
            PO_KikanFrom = d.AddDays(-7).ToString("yyyyMMdd");
            return 0;
        }

        // 同じNoの伝票が複数あるときに選ばせる
        private void ShowSansyoForKensyuNo(List<CLS_D53_Kensyu.gtypKensyuHd> PI_Lst, ref int PO_Idx)
        {
            // The list must not be empty, since the first item is preselected; SubModeEdit_2 calls
            // this only with two or more slips.
            using (Form frm = new Form { Text = C_GAMEN_NAME, StartPosition = FormStartPosition.CenterParent, Size = new Size(400, 300) })
            {
                ListBox lst = new ListBox { Dock = DockStyle.Fill };
                PI_Lst.ForEach(hd => lst.Items.Add(hd.KENSYU_NO + "  " + hd.HENK_YMD + "  " + hd.TOKSK_NM1));
                lst.SelectedIndex = 0;
                // Only a double-click confirms; closing the dialog any other way leaves PO_Idx as
                // the caller set it.
                lst.DoubleClick += (s, e) => frm.DialogResult = DialogResult.OK;
                frm.Controls.Add(lst);
                if (frm.ShowDialog(this) == DialogResult.OK) PO_Idx = lst.SelectedIndex;
            }
        }

        // 検収Noの伝票を読んで修正[Edit_2]/削除[Delete_2]にする
        private void SubModeEdit_2(MyMode PI_Mode, bool PI_ErrCheck)
        {
            string strMsg = "";
            Control objSetFocus = txtKensyuNo;
            try
            {
                // The form is disabled while loading; the finally block re-enables it, then sets
                // focus and shows any message, on every exit path.
                this.Enabled = false;
                if (PI_ErrCheck && txtKensyuNo.Text.Trim() == "")
                {
                    strMsg = "検収Noを入力して下さい。";
                    return;
                }
                List<CLS_D53_Kensyu.gtypKensyuHd> lst = new List<CLS_D53_Kensyu.gtypKensyuHd>();
                m_clsKensyu.m_Joken.Initialize();
                // From and to are the same number, so the read returns every header with that slip
                // number, with details.
                m_clsKensyu.m_Joken.KensyuNo_Fr = m_clsKensyu.m_Joken.KensyuNo_To = txtKensyuNo.Text.Trim();
                // A nonzero result, including 15 for no data, comes with the message shown in
                // finally.
                if (m_clsKensyu.GetDenpyoLst(ref lst, ref strMsg, true) != 0) return;
                int idx = 0;
                // Several headers can share one number; the user picks one, else the first is
                // used.
                if (lst.Count > 1) ShowSansyoForKensyuNo(lst, ref idx);
                HensuuClear_On_DataInput();
                m_KensyuOld = m_KensyuNew = lst[idx];
                txtHenkYmd.Text = m_KensyuOld.HENK_YMD;
                txtTokskCd.Text = m_KensyuOld.TOKSK_CD;
                txtGenbaCd.Text = m_KensyuOld.GENBA_CD;
                object cbo = cboSimeType;
                // Selects the combo item matching the stored SIME_TYPE as an integer.
                FK04.FK04_GetComboSelectIndex(ref cbo, Convert.ToString((int)m_KensyuOld.SIME_TYPE), true, 0, 0);
                // Reuses the add-mode checks to load customer and genba names; on failure the
                // screen stays in its current mode.
                if (ErrCheck_Add_1(ref objSetFocus, ref strMsg) != 0) return;
                m_Target.KENSYU_DATA_NO = m_KensyuOld.KENSYU_DATA_NO;
                m_Target.TOKSK_CD = m_KensyuOld.TOKSK_CD;
                m_Target.GENBA_CD = m_KensyuOld.GENBA_CD;
                m_Target.HENK_YMD = m_KensyuOld.HENK_YMD;
                // ErrCheck_Add_1 reset m_KensyuNew to a bare header, so it is copied again from
                // the slip read.
                m_KensyuNew = m_KensyuOld;
                if (SetHd_FromStruct(ref m_KensyuNew, ref strMsg) != 0) return;
                // Delete_2 shows the slip without letting values or details be edited.
                m_GamenKyoka.EditValue = m_GamenKyoka.HenkEdit = PI_Mode != MyMode.Delete_2;
                if (SetSpdFromList(m_KensyuOld.Bd, ref strMsg) != 0) return;
                // Switching mode last keeps the loaded data, since input modes do not clear.
                SubChangeMode(PI_Mode);
                // Focus then stays where it is instead of returning to the number box.
                objSetFocus = null;
            }
            finally
            {
                this.Enabled = true;
                if (objSetFocus != null) objSetFocus.Focus();
                if (strMsg != "") MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private void ShowEditor(int PI_Row, int PI_Col, bool PI_Scroll, bool PI_Enter)
        {
            m_curRow = PI_Row;
            m_curCol = PI_Col;
            spd1_Main.SetActiveCell(PI_Row, PI_Col);
            // Enter scrolls the active cell to the bottom; other moves scroll as little as needed.
            if (PI_Scroll) spd1.ShowActiveCell(PI_Enter ? VerticalPosition.Bottom : VerticalPosition.Nearest, HorizontalPosition.Nearest);
            ShowSetumei(spd1.Name, PI_Row, PI_Col);
        }

        private void HideEditor(bool PI_Update)
        {
            // Writes back the cell being edited before the caller reads the grid.
            if (PI_Update) CellUpdateFromEditor(null);
        }

        // 入力中のセルを書き戻し、数量と削除の列はその行を計算し直す
        private void CellUpdateFromEditor(object PI_Ctl)
        {
            // Nothing happens without rows or on a locked cell.
            if (spd1_Main.RowCount == 0 || spd1_Main.Cells[m_curRow, m_curCol].Locked) return;
            // Only the delete check and the three quantity columns trigger row handling; other
            // columns need nothing.
            switch ((gemn_Spd1_Cl)m_curCol)
            {
                case 0: SpdInput_On_DelChk(m_curRow); break;
                case gemn_Spd1_Cl.HenkinSur: SpdInput_On_Sur_Input(m_curRow); break;
                case gemn_Spd1_Cl.KeppinSur: SpdInput_On_MessonSur_Input(m_curRow); break;
                case gemn_Spd1_Cl.HAIKYAKU_SUR: SpdInput_On_ZensonSur_Input(m_curRow); break;
            }
        }

        // 明細の商品のある行(削除チェックの行を除く)を検収明細にする。新しい行は読んだ明細の最大SEQの次から振る
        private List<CLS_D53_Kensyu.gtypKensyuBd> GetListFromSpd()
        {
            List<CLS_D53_Kensyu.gtypKensyuBd> lst = new List<CLS_D53_Kensyu.gtypKensyuBd>();
            SheetView sh = spd1_Main;
            int seq = 0;
            // New rows continue after the largest SEQ read: with 1, 2 and 5 read, two new rows get
            // 6 and 7; with no details read they start at 1.
            m_KensyuOld.Bd.ForEach(b => seq = Math.Max(seq, b.KENSYU_MEI_SEQ));
            for (int r = 0; r < sh.RowCount; r++)
            {
                Func<gemn_Spd1_Cl, string> txt = c => Convert.ToString(sh.Cells[r, (int)c].Value).Trim();
                Func<gemn_Spd1_Cl, decimal> sur = c => SpdComm.GetCellValue_Decimal(ref sh, r, (int)c);
                // Rows with an empty first field, such as the trailing input row, and rows with
                // the delete box checked are left out; their SEQs drop out, and UpdateOneDenpyo
                // then removes their 整備 rows.
                if (txt(gemn_Spd1_Cl.hatYMD) == "" || SpdComm.GetCellValue_Boolean(ref sh, r, 0)) continue;
                // The hidden hideGRP cell gives the row's index into m_SpdHideFldLst.
                typSpdHideFld f = m_SpdHideFldLst[SpdComm.GetCellValue_Integer(ref sh, r, (int)gemn_Spd1_Cl.hideGRP)];
                // LEASE_END_YMD loses its slashes, so yyyy/MM/dd becomes yyyyMMdd; negative 整備売上
                // data numbers become 0, e.g. -1 gives 0.
                lst.Add(new CLS_D53_Kensyu.gtypKensyuBd
                {
                    KENSYU_MEI_SEQ = f.KENSYU_MEI_SEQ != 0 ? f.KENSYU_MEI_SEQ : ++seq, HIN_CD = txt(gemn_Spd1_Cl.hatYMD), HIN_NM1 = txt(gemn_Spd1_Cl.Hin_NM1), KIKAKU = txt(gemn_Spd1_Cl.KIKAKU),
                    SIRSK_CD = f.SIRSK_CD, JDATA_NO = f.JDATA_NO, JMEI_SEQ = f.JMEI_SEQ, LEASE_END_YMD = txt(gemn_Spd1_Cl.LEASE_END_YMD).Replace("/", ""), BIKOU = txt(gemn_Spd1_Cl.REIKI),
                    SUR = sur(gemn_Spd1_Cl.HenkinSur), MESSON_SUR = sur(gemn_Spd1_Cl.KeppinSur), ZENSON_SUR = sur(gemn_Spd1_Cl.HAIKYAKU_SUR), SEIBI_SUMI_SUR = sur(gemn_Spd1_Cl.MESSON_SUR),
                    SYANAI_SEIBI_1_SUR = sur(gemn_Spd1_Cl.SYANAI_SEIBI_1_SUR), SYANAI_SEIBI_2_SUR = sur(gemn_Spd1_Cl.SYANAI_SEIBI_2_SUR), SYANAI_SEIBI_3_SUR = sur(gemn_Spd1_Cl.SYANAI_SEIBI_3_SUR),
                    MESSON_HIN_CD = f.MESSON_HIN_CD, MESSON_HIN_NM = f.MESSON_HIN_NM, MESSON_TANKA = f.MESSON_TANKA, MESSON_BIKOU = f.MESSON_BIKOU, MESSON_SIRSK_CD = f.MESSON_SIRSK_CD,
                    ZENSON_HIN_CD = f.ZENSON_HIN_CD, ZENSON_HIN_NM = f.ZENSON_HIN_NM, ZENSON_TANKA = f.ZENSON_TANKA, ZENSON_BIKOU = f.ZENSON_BIKOU, ZENSON_SIRSK_CD = f.ZENSON_SIRSK_CD,
                    MESSON_SEIBIURI_DATA_NO = Math.Max(f.MESSON_SEIBIURI_DATA_NO, 0), ZENSON_SEIBIURI_DATA_NO = Math.Max(f.ZENSON_SEIBIURI_DATA_NO, 0), SEIBI_SEIBIURI_DATA_NO = Math.Max(f.SEIBI_SEIBIURI_DATA_NO, 0)
                });
            }
            return lst;
        }

        // 更新: 新規・修正は必須項目をチェックして伝票を書き、削除は確認して消す
        protected override void SubF5Syori()
        {
            string strMsg = "";
            Control objSetFocus = null;
            // Add_2 adds, Edit_2 updates and any other mode deletes.
            CLS_D57_SeibiUri.enmKouSiji siji = m_Mode == MyMode.Add_2 ? CLS_D57_SeibiUri.enmKouSiji.Add : m_Mode == MyMode.Edit_2 ? CLS_D57_SeibiUri.enmKouSiji.Upd : CLS_D57_SeibiUri.enmKouSiji.Del;
            // Writes back the cell in edit first so its value is included.
            HideEditor(true);
            if (siji == CLS_D57_SeibiUri.enmKouSiji.Del && MessageBox.Show("伝票を削除します。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) return;
            Ctl_GcColorText[] req = { txtKensyuYmd, txtLeaseEndYmd, txtTanCd, txtSoukoCd };
            string[] reqNm = { "検収日", "リース止日", "担当者", "倉庫" };
            // Skipped for delete; stops at the first failure, whose control is then focused.
            for (int i = 0; siji != CLS_D57_SeibiUri.enmKouSiji.Del && strMsg == "" && i < req.Length; i++)
            {
                // The first two boxes must be valid yyyyMMdd dates, the last two nonblank.
                if (i < 2 ? !DateTime.TryParseExact(req[i].Text.Trim(), "yyyyMMdd", null, System.Globalization.DateTimeStyles.None, out _) : req[i].Text.Trim() == "") strMsg = reqNm[i] + "を入力して下さい。";
                else if (i == 2 && FK02.FK02_Search_Tanto(txtTanCd.Text.Trim(), false, FK02.FK02Siyokbn.SiyoAll, "", "") != 0) strMsg = "担当者が存在しません。";
                objSetFocus = strMsg != "" ? req[i] : null;
            }
            if (strMsg == "")
            {
                // Works on a copy, so m_KensyuNew keeps its values when the update fails.
                CLS_D53_Kensyu.gtypKensyuHd hd = m_KensyuNew;
                if (siji != CLS_D57_SeibiUri.enmKouSiji.Del)
                {
                    // The closing type is the selected combo item's Tag as an integer.
                    hd.SIME_TYPE = (FKDef.genmSimeType)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(cboSimeType.SelectedItem.Tag);
                    hd.KENSYU_YMD = txtKensyuYmd.Text.Trim();
                    hd.LEASE_END_YMD = txtLeaseEndYmd.Text.Trim();
                    hd.TAN_CD = txtTanCd.Text.Trim();
                    hd.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD;
                    hd.JIGYOU_CD = FK02.gusrFK02_Tanto.JIGYOU_CD;
                    hd.SOUKO_CD = txtSoukoCd.Text.Trim();
                    hd.Bd = GetListFromSpd();
                }
                // On success the screen returns to the matching designation mode; on failure,
                // including -100, it stays with the message.
                if (m_clsKensyu.UpdateOneDenpyo(siji, ref hd, ref strMsg) == 0)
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
            // Add_2 returns to Add_1, Delete_2 to Delete_1 and any other mode to Edit_1.
            if (m_Mode == MyMode.Add_2) SubModeAdd_1();
            else SubModeEdit_1(m_Mode == MyMode.Delete_2 ? MyMode.Delete_1 : MyMode.Edit_1);
        }

        /// <summary>
        /// F7, F8 and F9 enter the add, edit and delete designation modes.
        /// </summary>
        protected override void SubF7Syori() => SubModeAdd_1();

        protected override void SubF8Syori() => SubModeEdit_1(MyMode.Edit_1);

        protected override void SubF9Syori() => SubModeEdit_1(MyMode.Delete_1);
    }
}
