/*
 * Windows Forms screen that enters, edits, deletes and copies purchase vouchers. It reads a
 * supplier, and optionally a purchase order's un-received lines, lets the user edit lines in a
 * spread grid, and saves the result through m_clsSir. Each operation has two stages set by
 * SubChangeMode: a key stage (Add_1, Edit_1, Delete_1) where only the key panel is usable, then a
 * detail stage (Add_2, Edit_2, Delete_2) that shows the header panel and grid. Each voucher line
 * is one record spanning m_SpdInfo.DanSuu sheet rows, addressed by record index and field number
 * through Cel, S and N. On F5, SetStruct_FromGamen builds m_SirNew from the screen, matching lines
 * to m_SirOld by MEI_SEQ, before insert or update; delete sends m_SirOld as it was read.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Sir = MiteRio.CLS_D31_Sir;

namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Caption used for every message box and input box on this screen.
        /// </summary>
        private const string C_GAMEN_NAME = MDL_D31_Main.C_MSGBOX_TITLE;
        /// <summary>
        /// Named-style keys for the spread; at load only C_STYLENAME_CHK is registered here, with a
        /// checkbox cell type.
        /// </summary>
        private const string C_STYLENAME_TEXT = "Text", C_STYLENAME_TEXT_RIGHT = "TextRight", C_STYLENAME_TEXT_MID = "TextMid", C_STYLENAME_INTEGER = "Integer", C_STYLENAME_INTEGER_HIDE_ZERO = "IntegerHideZero",
            C_STYLENAME_CHK = "Chk", C_STYLENAME_YMD = "Ymd", C_STYLENAME_SUR = "Sur", C_STYLENAME_TANKA = "Tanka", C_STYLENAME_KIN = "Kin";
        /// <summary>
        /// Header captions indexed by display field number: Load writes C_SPD_TITLE[i] into the
        /// header cell at Fld[i].Dan/Retu for i below FldCnt_Dsp, so the order must follow the
        /// first 28 members of fldId.
        /// </summary>
        private static readonly string[] C_SPD_TITLE = { "削除", "受注No", "行", "伝区", "入荷", "商品コード", "品名", "規格", "倉庫", "数量", "種別", "単位", "請求期間", "～", "", "月数", "日数",
            "単価", "金額", "基本単価", "基本金額", "備考", "ﾁｪｯｸ", "課税", "売上No", "検収No", "整備商品", "整備品名" };

        /// <summary>
        /// Suffix _1 is the key-entry stage and _2 the detail stage of the same operation;
        /// SubChangeMode enables panels and function keys from this value.
        /// </summary>
        private enum MyMode { Add_1, Add_2, Edit_1, Edit_2, Delete_1, Delete_2 }

        // 明細の項目（0～27 画面上、28～ 画面に出さない）
        private enum fldId
        {
            /// <summary>
            /// Elsewhere the code mostly uses raw integers equal to these positions, e.g. 35 is
            /// DENKU_CD, 37 HIN_SYU_CD, 41 KAZEI_CD, 42 HIN_SYU_BNR and 51 NYUUKA_FL, so reordering
            /// members shifts every such access.
            /// </summary>
            SAKJYO_FL, JYU_NO, JLINE_NO, DENKU_RM, NYUUKA, HIN_CD, HIN_NM1, KIKAKU, SOUKO_CD, SUR, HIN_SYU_RM, TANI_NM, KIKAN_FROM, KARA, KIKAN_TO, TUKISU, NISSU, TANKA, KIN, KIHON_TANKA, KIHON_KIN,
            BIKOU, CHECK_MK, KAZEI_RM, URI_DEN_NO, KENSYU_NO, KENSYU_HIN_CD, KENSYU_HIN_NM, MEI_SEQ, LINE_NO, HTU_NO, CNTER, HDATA_NO, HMEI_SEQ, HLINE_NO, DENKU_CD, SOUKO_RM, HIN_SYU_CD, ZEIRIT,
            ZEIOFF, ZEI, KAZEI_CD, HIN_SYU_BNR, KIHON_ZEIOFF, KIHON_ZEI, JDATA_NO, JMEI_SEQ, URI_DATA_NO, URI_MEI_SEQ, KENSYU_DATA_NO, URI_DEN, NYUUKA_FL, KENSYU_MEI_SEQ, KIHON_SUR, HTU_KIN,
            HMEI_NOUKI_YMD, HTU_SUR, NYUUKA_KIN, SIME_YMD_AUTO, KIHON_CNTER, ZAIKO_YOUHI, TANPIN_FL, JISYA_TASYA_FL
        }

        private enum FldId
        {
            /// <summary>
            /// Values are field numbers in the same numbering as fldId (spd_HinSuu = 9 is the SUR
            /// position, spd_Tek_Cd = 5 the HIN_CD position); CellUpdateFromEditor switches on them
            /// to choose the recalculation after an edit.
            /// </summary>
            spd_DenNo = 1, spd_Denku = 3, spd_Nyuuka = 4, spd_Tek_Cd = 5, spd_Tek_Nm = 6, spd_HinSuu = 9, spd_Hinsyu = 10, spd_Tanni = 11, spd_NouhinSyoHakDt = 12, spd_YoteiDt = 14, spd_NouhinSyoNo = 15,
            spd_GyouNo = 16, spd_Tanka = 17, spd_Kingaku = 18, spd_SeikyuusyoKingaku = 19, spd_TegataFukumu = 20, spd_Bikou = 21, spd_Kazei = 23, spd_Hin_Cd = 26, spd_SyouhinNm = 27,
            spd_DenkuCd = 32, spd_Denku_P = 35, spd_Hinsyu_P = 37, spd_ZeiKbn = 41, spd_Shoyou_Cnt_P = 51, spd_JiyaTasyaFl = 62
        }

        // 明細項目の番号（仕入伝票の項目名で引く）
        private static class CLS_D31_Sir
        {
            /// <summary>
            /// Same position numbering as fldId, e.g. SPDFLD_SU = 9 and SPDFLD_RELAY_DEN_NO = 32
            /// match SUR and HDATA_NO.
            /// </summary>
            public const int SPDFLD_HIN_CD1 = 5, SPDFLD_NAME = 6, SPDFLD_SU = 9, SPDFLD_LEASE_TRM_STR_YMD = 12, SPDFLD_LEASE_TRM_END_YMD = 14, SPDFLD_LEASE_TRM_TUKISU = 15, SPDFLD_LEASE_TRM_NISSU = 16,
                SPDFLD_TANKA_TANSEI_IKKATU = 17, SPDFLD_TANKA_KIHON = 19, SPDFLD_Kin_KIHON = 20, SPDFLD_BIKO_1 = 21, SPDFLD_REMARK_FUSEN_1 = 22, SPDFLD_RELAY_DEN_NO = 32, SPDFLD_SYURUI = 35,
                SPDFLD_ZEI_KBN = 38, SPDFLD_Sir_NUKIRND = 39, SPDFLD_Sir_ZEIRND = 40, SPDFLD_HINSYU_BNR = 42, SPDFLD_PR_ZEI_KNGK_KIHON_IN = 43, SPDFLD_PR_ZEI_KNGK_KIHON = 44, SPDFLD_Su_KIHON = 53;
        }

        /// <summary>
        /// Context of the voucher being built: purchase order data number and detail sequence from
        /// the order lookup, plus the cash/credit and tax-processing flags taken from the supplier
        /// or the read voucher.
        /// </summary>
        private struct typTarget
        {
            public int HDATA_NO, HMEI_SEQ;
            public FKDef.genmGenKakeFl GENKAKE_FL;
            public FKDef.genmTaxProcFl TAX_PROC_FL;
            /// <summary>
            /// Resetting to default zeroes HMEI_SEQ, which makes ErrCheck_Add_1's order query take
            /// every un-received line; the tax flag falls back to SeiqSoto.
            /// </summary>
            public void Initialize() { this = default; TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto; }
        }

        private struct typSaiban
        {
            /// <summary>
            /// Only SAIBANHOU is read here: in Add_1 it decides whether txtDenNo accepts input.
            /// </summary>
            public FKDef.genmSaibanHou SAIBANHOU;
            public int DATA_NO, DEN_NO, MIN_NO, MAX_NO;
        }

        private struct typKjnDate { public string DefaultDenYmd; }

        private struct typSirsk
        {
            public string NM1, NM2, SIHSK_CD, EIG_TNT_CD, GOTANTOU;
            public FKDef.genmSimeType SIME_TYPE;
            public int SIME_YMD1;
            public FKDef.genmKngHsuFl KNG_HSU_FL;
            public FKDef.genmTaxHsuFl TAX_HSU_FL;
            /// <summary>
            /// Strings are set to "" rather than left null, so later Trim and comparisons on them
            /// do not fail.
            /// </summary>
            public void Initialize(bool PI_Get) { this = default; NM1 = NM2 = SIHSK_CD = EIG_TNT_CD = GOTANTOU = ""; }
            public void Set(CLS_M42_Sirsk.gtypSirsk d)
            {
                // Master codes arrive as integers and are cast to this screen's enums; the
                // rounding flags set here drive Hasuu and the line tax calculation.
                NM1 = d.NM1; NM2 = d.NM2; SIHSK_CD = d.SIHSK_CD; EIG_TNT_CD = d.EIG_TNT_CD; GOTANTOU = d.GOTANTOU; SIME_TYPE = (FKDef.genmSimeType)d.SIME_TYPE; SIME_YMD1 = d.SIME_YMD1;
                KNG_HSU_FL = (FKDef.genmKngHsuFl)d.KNG_HSU_FL; TAX_HSU_FL = (FKDef.genmTaxHsuFl)d.TAX_HSU_FL;
            }
        }

        private struct typMeisaiInput { public string Cd; public void Initialize() { Cd = ""; } }
        private struct typGamenKyoka { public bool RowAdd; }

        /// <summary>
        /// Grid layout: DanSuu sheet rows per record and Fld[] giving each field's row offset (Dan)
        /// and column (Retu).
        /// </summary>
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        /// <summary>
        /// Current sheet cell of the floating editor (-1 when none) and the index into m_DenkuSir
        /// used as the default type for new records (-1 leaves it blank).
        /// </summary>
        private int m_curRow = -1, m_curCol = -1, m_nInitDenkuIdx = -1;
        private Control m_curEditor;
        private MyMode m_Mode;
        /// <summary>
        /// While true, CellUpdateFromEditor does not write the received-flag combo's index into
        /// NYUUKA_FL.
        /// </summary>
        private bool m_bEventPass_cboNyuukaFl;
        private string m_sKaisyuCd = "";
        private typTarget m_Target;
        private typSaiban m_Saiban;
        private typKjnDate m_KjnDate;
        private typSirsk m_Sirsk, m_Sihsk;
        private FK01.gtypSimeYmdChkArgs m_SimeYmdChkArgs;
        /// <summary>
        /// m_SirNew is the working voucher; m_SirOld is the baseline read or initialised, and
        /// SetStruct_FromGamen diffs the grid against m_SirOld.Bd.
        /// </summary>
        private Sir.gtypSirHd m_SirNew, m_SirOld;
        private FK07.gtypFK07Denku[] m_DenkuSir;
        private FK07.gtypFK07Hinsyu[] m_Hinsyu;
        private FK07.gtypFK07Kazei[] m_KazeiSir;
        private typMeisaiInput m_MeisaiInput_HLineNo, m_MeisaiInput_Hin, m_MeisaiInput_Souko, m_MeisaiInput_JLineNo;
        private typGamenKyoka m_GamenKyoka;
        private Sir m_clsSir;

        public FRM_D31_001()
        {
            InitializeComponent();
            Load += FRM_D31_001_Load;
            FormClosing += (s, e) => FK01.FK01_WriteOpeLog("終了", "");
            foreach (Control c in new Control[] { txtDenNo, txtHtuNo, txtSirskCd }) c.KeyDown += txtKey_KeyDown;
            // Entering any control of the three panels shows that control's explanation text,
            // looked up by control name.
            foreach (Control p in new Control[] { pnlKey, pnlHd, pnlFoot }) foreach (Control c in p.Controls) c.Enter += (s, e) => ShowSetumei(((Control)s).Name);
            foreach (Control c in spd1.Controls) c.KeyDown += (s, e) => FncItiranKeyDown(s, e);
            spd1.KeyDown += (s, e) => FncItiranKeyDown(s, e);
            // On every cell change the old editor is hidden before the new cell's explanation and
            // editor are shown, so only one editor is visible at a time.
            spd1.EnterCell += (s, e) => { HideEditor(false); ShowSetumei("", e.Row, e.Column); ShowEditor(e.Row, e.Column, true, false); };
            // The grid's context menu is cancelled whenever ChangeMenuEnabled returns non-zero,
            // which happens outside Add_2 and Edit_2.
            spd1.ContextMenuStrip.Opening += (s, e) => { string msg = ""; e.Cancel = ChangeMenuEnabled(m_curRow, ref msg) != 0; };
            mnuRowIns.Click += mnuRowIns_Click; mnuMultiRowIns.Click += mnuMultiRowIns_Click; mnuRowUp.Click += mnuRowUp_Click; mnuRowDown.Click += mnuRowDown_Click; mnuAllRowDel.Click += mnuAllRowDel_Click;
            // Interaction.InputBox returns an empty string on Cancel, and that empty string
            // replaces the memo.
            btnMemo.Click += (s, e) => m_SirNew.MEMO = Interaction.InputBox("メモ", C_GAMEN_NAME, m_SirNew.MEMO);
            btnFileClear.Click += (s, e) => lblFilePath.Text = "";
            btnFileSansyo.Click += (s, e) => { using (var dlg = new OpenFileDialog()) if (dlg.ShowDialog(this) == DialogResult.OK) lblFilePath.Text = dlg.FileName; };
        }

        private void FRM_D31_001_Load(object sender, EventArgs e)
        {
            string msg = "";
            var cnn = FK01.gcnnMain;
            // The voucher class shares the main connection and is created once per form; every
            // later read and write goes through it.
            m_clsSir = new Sir(ref cnn);
            // Default voucher date is the server date with slashes removed, giving digits only.
            m_KjnDate.DefaultDenYmd = FK01.gcnnMain.GetSvrTime(true).Replace("/", "");
            // Tax-processing choices are added in a fixed order, each carrying its enum in Tag;
            // SetSelectedIndex_CboTaxProcFl and ReadSirsk read the flag back from Tag.
            foreach (FKDef.genmTaxProcFl t in new[] { FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenUti, FKDef.genmTaxProcFl.Hikaz })
                cboTaxProcFl.Items.Add(new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem(t == FKDef.genmTaxProcFl.SeiqSoto ? "請求時外税" : t == FKDef.genmTaxProcFl.DenSoto ? "伝票毎外税" : t == FKDef.genmTaxProcFl.DenUti ? "伝票毎内税" : "非課税")) { Tag = t });
            // The short-circuited chain stops at the first failing list load or setup step; the
            // warning shows its message and the form closes before any grid layout is done.
            if (FK07.FK07_SetDenkuLst("1", ref m_DenkuSir, cboEditor_Denku, ref msg, 1, "") < 0 || FK07.FK07_SetHinsyuLst(true, ref m_Hinsyu, cboEditor_Hinsyu, ref msg, false) < 0
                || FK07.FK07_SetKazeiLst(2, ref m_KazeiSir, cboEditor_Kazei, ref msg, false) < 0 || SetSpdInfo(ref msg) != 0 || SetShortcutsAll(ref msg) != 0)
            {
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                Close();
                return;
            }
            spd1.NamedStyles.Add(new FarPoint.Win.Spread.NamedStyle(C_STYLENAME_CHK) { CellType = new FarPoint.Win.Spread.CellType.CheckBoxCellType() });
            // Sheet is sized from m_SpdInfo: all field columns, DanSuu header rows, captions on
            // the displayed fields, and every column past ColCnt_Dsp hidden.
            spd1_Main.ColumnCount = m_SpdInfo.ColCnt_All;
            spd1_Main.ColumnHeader.RowCount = m_SpdInfo.DanSuu;
            for (int i = 0; i < m_SpdInfo.FldCnt_Dsp; i++) spd1_Main.ColumnHeader.Cells[m_SpdInfo.Fld[i].Dan, m_SpdInfo.Fld[i].Retu].Value = C_SPD_TITLE[i];
            for (int c = m_SpdInfo.ColCnt_Dsp; c < m_SpdInfo.ColCnt_All; c++) spd1_Main.Columns[c].Visible = false;
            DispSetting_By_DenpyoKinou(ref msg);
            // RowAdd is set before SubModeAdd_1 so that a trailing blank record is appended
            // wherever the grid is rebuilt or a last record is filled.
            m_GamenKyoka.RowAdd = true;
            SubModeAdd_1();
        }

        // 明細の１項目（rec 件目の伝票明細、fld 項目）
        private FarPoint.Win.Spread.Cell Cel(int rec, int fld) => spd1_Main.Cells[rec * m_SpdInfo.DanSuu + m_SpdInfo.Fld[fld].Dan, m_SpdInfo.Fld[fld].Retu];
        /// <summary>
        /// Through Cel the sheet row is rec × DanSuu + Dan; with DanSuu 2, record 3 and a field on
        /// Dan 1 that is row 7. S returns the trimmed text, or "" for an empty cell.
        /// </summary>
        private string S(int rec, int fld) => Convert.ToString(Cel(rec, fld).Value).Trim();
        /// <summary>
        /// Empty or non-numeric cells read as 0, so calculations never fail on blank input.
        /// </summary>
        private decimal N(int rec, int fld) => decimal.TryParse(Convert.ToString(Cel(rec, fld).Value), out decimal d) ? d : 0m;
        /// <summary>
        /// Number of whole records; the sheet always grows and shrinks in blocks of DanSuu rows.
        /// </summary>
        private int RecCnt => spd1_Main.RowCount / m_SpdInfo.DanSuu;
        /// <summary>
        /// Slashes are removed and exactly eight yyyyMMdd digits are accepted; empty, null or
        /// invalid text gives null, which clears a date control.
        /// </summary>
        private static DateTime? Ymd(string s) => DateTime.TryParseExact((s ?? "").Replace("/", ""), "yyyyMMdd", null, System.Globalization.DateTimeStyles.None, out DateTime d) ? d : (DateTime?)null;
        /// <summary>
        /// An empty date control yields "", and that empty string is what gets stored in the header
        /// or cell.
        /// </summary>
        private static string Ymd(Ctl_GcColorDate c) => c.Value?.ToString("yyyyMMdd") ?? "";
        /// <summary>
        /// Kiriage rounds away from zero (2.3 → 3, -2.3 → -3), Sisyagonyu rounds half away from
        /// zero (2.5 → 3, -2.5 → -3), and any other flag truncates (2.7 → 2, -2.7 → -2).
        /// </summary>
        private static decimal Hasuu(decimal v, FKDef.genmKngHsuFl f) => f == FKDef.genmKngHsuFl.Kiriage ? Math.Sign(v) * Math.Ceiling(Math.Abs(v)) : f == FKDef.genmKngHsuFl.Sisyagonyu ? Math.Round(v, MidpointRounding.AwayFromZero) : Math.Truncate(v);

        /// <summary>
        /// Key stages enable only the key panel and wipe the grid and header inputs; Add_2 and
        /// Edit_2 enable header and grid, while Delete_2 leaves both disabled so the voucher is
        /// read-only.
        /// </summary>
        private void SubChangeMode(MyMode PI_Mode)
        {
            m_Mode = PI_Mode;
            bool key = PI_Mode == MyMode.Add_1 || PI_Mode == MyMode.Edit_1 || PI_Mode == MyMode.Delete_1;
            pnlKey.Enabled = key;
            // In Add_1 the voucher number is typed only when the numbering method is Nyuryoku; in
            // every other mode it stays editable.
            txtDenNo.ReadOnly = PI_Mode == MyMode.Add_1 && m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku;
            txtHtuNo.Enabled = txtSirskCd.Enabled = PI_Mode == MyMode.Add_1;
            pnlHd.Enabled = spd1.Enabled = PI_Mode == MyMode.Add_2 || PI_Mode == MyMode.Edit_2;
            if (key)
            {
                HideEditor(false);
                spd1_Main.RowCount = 0;
                foreach (Control c in pnlHd.Controls) if (c is Ctl_GcColorText || c is Ctl_GcColorNum || c == lblFilePath) c.Text = "";
                txtDenYmd.Value = txtHaitYmd.Value = txtSimeYmd.Value = null;
                chkKeijoFl.Checked = chkDenchoUpload.Checked = false;
            }
            // F5 (save) and F6 (back) work only in detail stages, and F10 (copy) works only while
            // a read voucher is shown.
            SyoriBtnChg(SyoriBtnIdxCom.F5, key ? SyoriBtnState.OutOfUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F6, key ? SyoriBtnState.OutOfUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F10, PI_Mode == MyMode.Edit_2 || PI_Mode == MyMode.Delete_2 ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
        }

        /// <summary>
        /// Items whose Tag starts with "11" or "12" show only when the prefix matches the cash flag
        /// ("12" for Cash, otherwise "11"); other items always show. With Cash, "110" is hidden and
        /// "120" and "190" are visible.
        /// </summary>
        private void ChangeVisible_cboDenkuList(FKDef.genmGenKakeFl PI_GenkakeFl)
        {
            foreach (GrapeCity.Win.Editors.ListItem Lit in cboEditor_Denku.Items)
            {
                string tag = Convert.ToString(Lit.Tag);
                Lit.Visible = !(tag.StartsWith("11") || tag.StartsWith("12")) || tag.StartsWith(PI_GenkakeFl == FKDef.genmGenKakeFl.Cash ? "12" : "11");
            }
        }

        /// <summary>
        /// Selects the item whose Tag equals the flag; with no match the selection is unchanged,
        /// and with several matches the last one wins.
        /// </summary>
        private void SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl PI_TaxProcFl)
        {
            for (int i = 0; i < cboTaxProcFl.Items.Count; i++) if ((FKDef.genmTaxProcFl)cboTaxProcFl.Items[i].Tag == PI_TaxProcFl) cboTaxProcFl.SelectedIndex = i;
        }

        /// <summary>
        /// m_SirOld is taken from m_SirNew's Clone right after initialization, so a new voucher's
        /// save diffs against this fresh baseline rather than a previously read voucher.
        /// </summary>
        private void HensuuClear_On_DataInput()
        {
            m_SirNew = new Sir.gtypSirHd { Bd = new List<Sir.gtypSirBd>() };
            m_SirNew.Initialize();
            m_SirOld = m_SirNew.Clone();
        }

        // 仕入先（発注No指定時は発注の仕入先と未入荷の明細）を読み、新規伝票の元にする
        private int ErrCheck_Add_1(ref Control PO_Ctl, ref string PO_ErrMsg)
        {
            DataSet ds = new DataSet();
            // A typed order number adds the order header and its lines to the new voucher; the
            // @SEQ = 0 test takes all un-received lines, otherwise only the line picked with F4.
            if (txtHtuNo.Text.Trim() != "")
            {
                if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT D21.HDATA_NO, D21.HTU_NO, D21.SIRSK_CD, D21.TAN_CD, D21.GOTANTOU, D21.TOKSK_CD, D21.GENBA_CD, D21.POST_NO, D21.ADR1, D21.ADR2, D21.TELNO, D22.HMEI_SEQ, D22.LINE_NO, D22.HIN_CD, D22.HIN_NM1, D22.KIKAKU, D22.SOUKO_CD, D22.HIN_SYU_CD, D22.KAZEI_CD, D22.ZEIRIT," +
                    " D22.SUR, D22.TANI_NM, D22.TANKA, D22.KIN, D22.ZEIOFF, D22.ZEI, D22.BIKOU FROM D21_HTU_HD AS D21 INNER JOIN D22_HTU_BD AS D22 ON D22.KAISYA_CD = D21.KAISYA_CD AND D22.HDATA_NO = D21.HDATA_NO" +
                    " WHERE D21.KAISYA_CD = @KAI AND D21.HTU_NO = @NO AND (@SEQ = 0 OR D22.HMEI_SEQ = @SEQ) AND D22.NYUUKA_FL <> 1 ORDER BY D22.LINE_NO",
                    ref ds, "@KAI", FK01.gstrKaiCd, "@NO", txtHtuNo.Text.Trim().PadLeft(9), "@SEQ", m_Target.HMEI_SEQ) != Com01Def.Com01Err.Ok)
                {
                    PO_Ctl = txtHtuNo;
                    PO_ErrMsg = "入力された発注Noに未入荷の明細はありません。";
                    return -1;
                }
                // The order's supplier is used only when no supplier code was typed; a typed code
                // is kept.
                if (txtSirskCd.Text.Trim() == "") txtSirskCd.Text = Convert.ToString(ds.Tables[0].Rows[0]["SIRSK_CD"]).Trim();
                m_Target.HDATA_NO = Convert.ToInt32(ds.Tables[0].Rows[0]["HDATA_NO"]);
            }
            if (ReadSirsk(txtSirskCd.Text.Trim(), ref PO_ErrMsg) != 0)
            {
                PO_Ctl = txtSirskCd;
                return -1;
            }
            // hd aliases m_SirNew, so these assignments land in the field itself.
            ref var hd = ref m_SirNew;
            hd.KAISYA_CD = FK01.gstrKaiCd;
            // Blank or non-numeric voucher numbers become 0.
            hd.DEN_NO = int.TryParse(txtDenNo.Text, out int no) ? no : 0;
            hd.SIRSK_CD = txtSirskCd.Text.Trim(); hd.SIRSK_NM1 = m_Sirsk.NM1; hd.SIRSK_NM2 = m_Sirsk.NM2; hd.SIHSK_CD = m_Sirsk.SIHSK_CD;
            hd.GENKAKE_FL = m_Target.GENKAKE_FL; hd.TAX_PROC_FL = m_Target.TAX_PROC_FL; hd.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL; hd.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
            hd.HDATA_NO = m_Target.HDATA_NO; hd.HTU_NO = txtHtuNo.Text.Trim() == "" ? "" : txtHtuNo.Text.Trim().PadLeft(9);
            // Header contact and person fields are copied from the first order row only when an
            // order was read.
            if (hd.HDATA_NO != 0)
            {
                DataRow h = ds.Tables[0].Rows[0];
                hd.TAN_CD = Convert.ToString(h["TAN_CD"]).Trim(); hd.GOTANTOU = Convert.ToString(h["GOTANTOU"]); hd.TOKSK_CD = Convert.ToString(h["TOKSK_CD"]).Trim(); hd.GENBA_CD = Convert.ToString(h["GENBA_CD"]).Trim();
                hd.POST_NO = Convert.ToString(h["POST_NO"]); hd.ADR1 = Convert.ToString(h["ADR1"]); hd.ADR2 = Convert.ToString(h["ADR2"]); hd.TELNO = Convert.ToString(h["TELNO"]);
            }
            foreach (DataRow r in ds.Tables.Count == 0 ? new DataRow[0] : ds.Tables[0].Select())
            {
                var b = new Sir.gtypSirBd();
                b.Initialize();
                // Each order line becomes an Add-stage body with line type "120" for cash
                // suppliers and "110" otherwise, marked fully received, with quantity, price,
                // amount and tax copied from the order.
                b.DENKU_CD = m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash ? "120" : "110";
                b.HDATA_NO = m_Target.HDATA_NO; b.HTU_NO = hd.HTU_NO; b.HMEI_SEQ = Convert.ToInt32(r["HMEI_SEQ"]); b.HLINE_NO = Convert.ToInt32(r["LINE_NO"]); b.NYUUKA_FL = FKDef.genmNyuukaFl.All;
                b.HIN_CD = Convert.ToString(r["HIN_CD"]).Trim(); b.HIN_NM1 = Convert.ToString(r["HIN_NM1"]); b.KIKAKU = Convert.ToString(r["KIKAKU"]); b.SOUKO_CD = Convert.ToString(r["SOUKO_CD"]).Trim();
                b.HIN_SYU_CD = Convert.ToString(r["HIN_SYU_CD"]).Trim(); b.KAZEI_CD = Convert.ToString(r["KAZEI_CD"]).Trim(); b.ZEIRIT = Convert.ToInt32(r["ZEIRIT"]); b.SUR = Convert.ToDecimal(r["SUR"]);
                b.TANI_NM = Convert.ToString(r["TANI_NM"]); b.TANKA = Convert.ToDecimal(r["TANKA"]); b.KIN = Convert.ToDecimal(r["KIN"]); b.ZEIOFF = Convert.ToDecimal(r["ZEIOFF"]); b.ZEI = Convert.ToDecimal(r["ZEI"]);
                b.BIKOU = Convert.ToString(r["BIKOU"]);
                hd.Bd.Add(b);
            }
            return 0;
        }

        /// <summary>
        /// Loads the supplier and its payee master into m_Sirsk/m_Sihsk and sets the closing-day
        /// check argument and voucher flags; returns -1 with a message on blank or unknown code.
        /// </summary>
        private int ReadSirsk(string PI_Cd, ref string PO_ErrMsg)
        {
            if (PI_Cd == "")
            {
                PO_ErrMsg = "仕入先コードを入力して下さい。";
                return -1;
            }
            var cnn = FK01.gcnnMain;
            var cls = new CLS_M42_Sirsk(ref cnn);
            if (cls.GetOneSirsk(PI_Cd, ref PO_ErrMsg) != 0)
            {
                // The class's own message is replaced, so every lookup failure reports the code as
                // not existing.
                PO_ErrMsg = "入力された仕入先コードは存在しません。";
                return -1;
            }
            m_Sirsk.Set(cls.myData);
            m_Sihsk.Set(cls.OyaData);
            m_SimeYmdChkArgs.Initialize();
            // Payee closing day is formatted as two digits, e.g. 5 → "05".
            m_SimeYmdChkArgs.SIME_YMD[1] = m_Sihsk.SIME_YMD1.ToString("00");
            m_Target.GENKAKE_FL = (FKDef.genmGenKakeFl)cls.myData.GENKAKE_FL;
            // Requires an item selected in cboTaxProcFl; the voucher's tax processing comes from
            // the screen, not from the supplier.
            m_Target.TAX_PROC_FL = (FKDef.genmTaxProcFl)cboTaxProcFl.SelectedItem.Tag;
            txtSirskNm1.Text = m_Sirsk.NM1;
            txtSirskNm2.Text = m_Sirsk.NM2;
            return 0;
        }

        /// <summary>
        /// Copies the header into the key and header controls; a DEN_NO of 0 leaves txtDenNo as
        /// typed, and dates that fail Ymd show empty.
        /// </summary>
        private int SetHd_FromStruct(ref Sir.gtypSirHd PI_Hd, ref string PO_ErrMsg)
        {
            if (PI_Hd.DEN_NO != 0) txtDenNo.Text = PI_Hd.DEN_NO.ToString();
            txtHtuNo.Text = PI_Hd.HTU_NO.Trim(); txtSirskCd.Text = PI_Hd.SIRSK_CD; txtSirskNm1.Text = PI_Hd.SIRSK_NM1; txtSirskNm2.Text = PI_Hd.SIRSK_NM2;
            SetSelectedIndex_CboTaxProcFl(PI_Hd.TAX_PROC_FL);
            chkKeijoFl.Checked = PI_Hd.KEIJO_FL == FKDef.genmKeijoFl.Sumi;
            txtDenYmd.Value = Ymd(PI_Hd.DEN_YMD); txtHaitYmd.Value = Ymd(PI_Hd.HAIT_YMD); txtSimeYmd.Value = Ymd(PI_Hd.SIME_YMD);
            txtTanCd.Text = PI_Hd.TAN_CD; txtGotantou.Text = PI_Hd.GOTANTOU; txtTokskCd.Text = PI_Hd.TOKSK_CD; txtGenbaCd.Text = PI_Hd.GENBA_CD;
            txtPostNo.Text = PI_Hd.POST_NO; txtAdr1.Text = PI_Hd.ADR1; txtAdr2.Text = PI_Hd.ADR2; txtTelNo.Text = PI_Hd.TELNO;
            txtTekiCd.Text = PI_Hd.TEKI_CD; txtTekiNm.Text = PI_Hd.TEKI_NM; lblFilePath.Text = PI_Hd.FILE_PATH;
            return 0;
        }

        /// <summary>
        /// Rebuilds the grid: clears it, writes one record per body in list order, appends a blank
        /// record when RowAdd is set, then renumbers. Always returns 0.
        /// </summary>
        private int SetSpdFromList(List<Sir.gtypSirBd> PI_Bd, ref string PO_ErrMsg)
        {
            HideEditor(false);
            spd1_Main.RowCount = 0;
            foreach (Sir.gtypSirBd b in PI_Bd) BdToRow(AddRec(), b);
            if (m_GamenKyoka.RowAdd) AddRec();
            SpdReNumber();
            return 0;
        }

        // 明細を１件末尾に足す（新規行は初期の伝区）
        private int AddRec()
        {
            var sh = spd1_Main;
            int rec = RecCnt;
            SpdComm2.AddNewRow(ref m_SpdInfo, ref sh, spd1_Main.RowCount, SpdComm2.cellBorderType.Meisai_Top);
            if (m_nInitDenkuIdx >= 0) { Cel(rec, 35).Value = m_DenkuSir[m_nInitDenkuIdx].DENKU_CD; Cel(rec, 3).Value = m_DenkuSir[m_nInitDenkuIdx].DENKU_RM; }
            SpdSetCellState_OneLine(rec * m_SpdInfo.DanSuu);
            return rec;
        }

        /// <summary>
        /// Values are placed by position, so v[i] lands in field i; fields 52 onward are not
        /// written and keep what AddRec gave them.
        /// </summary>
        private void BdToRow(int rec, Sir.gtypSirBd b)
        {
            object[] v = { b.DelChk, b.JYU_NO, b.JMEI_SEQ, b.DENKU_RM, "", b.HIN_CD, b.HIN_NM1, b.KIKAKU, b.SOUKO_CD, b.SUR, b.HIN_SYU_RM, b.TANI_NM, b.KIKAN_FROM, "～", b.KIKAN_TO, b.TUKISU, b.NISSU,
                b.TANKA, b.KIN, b.KihonLine.TANKA, b.KihonLine.KIN, b.BIKOU, b.CHECK_MK != 0, b.KAZEI_RM, b.D11_URI_DEN_NO, b.D53_KENSYU_NO, b.KensyuHinCd, b.KensyuHinNm,
                b.MEI_SEQ, b.LINE_NO, b.HTU_NO, b.CNTER, b.HDATA_NO, b.HMEI_SEQ, b.HLINE_NO, b.DENKU_CD, b.SOUKO_RM, b.HIN_SYU_CD, b.ZEIRIT, b.ZEIOFF, b.ZEI, b.KAZEI_CD, (int)b.HIN_SYU_BNR,
                b.KihonLine.ZEIOFF, b.KihonLine.ZEI, b.JDATA_NO, b.JMEI_SEQ, b.URI_DATA_NO, b.URI_MEI_SEQ, b.KENSYU_DATA_NO, "", (int)b.NYUUKA_FL };
            for (int i = 0; i < v.Length; i++) Cel(rec, i).Value = v[i];
            // A body read without a type short name gets one looked up from its code; an unknown
            // code leaves the cell null.
            if (b.DENKU_RM == null && FK07.FK07_GetDenkuIdx(ref m_DenkuSir, b.DENKU_CD) is int d && d >= 0) Cel(rec, 3).Value = m_DenkuSir[d].DENKU_RM;
            SpdSetCellState_OneLine(rec * m_SpdInfo.DanSuu);
        }

        // 明細１件の入力内容を仕入ボディに移す（既存行は読んだ内容に上書き）
        private void RowToBd(int rec, ref Sir.gtypSirBd b)
        {
            b.DENKU_CD = S(rec, 35); b.HIN_CD = S(rec, 5); b.HIN_NM1 = Convert.ToString(Cel(rec, 6).Value); b.KIKAKU = Convert.ToString(Cel(rec, 7).Value); b.SOUKO_CD = S(rec, 8);
            b.SUR = N(rec, 9); b.TANI_NM = Convert.ToString(Cel(rec, 11).Value); b.KIKAN_FROM = S(rec, 12); b.KIKAN_TO = S(rec, 14); b.TUKISU = (int)N(rec, 15); b.NISSU = (int)N(rec, 16);
            b.TANKA = N(rec, 17); b.KIN = N(rec, 18); b.BIKOU = Convert.ToString(Cel(rec, 21).Value); b.CHECK_MK = Equals(Cel(rec, 22).Value, true) ? 1 : 0;
            b.HTU_NO = Convert.ToString(Cel(rec, 30).Value); b.HDATA_NO = (int)N(rec, 32); b.HMEI_SEQ = (int)N(rec, 33); b.HLINE_NO = (int)N(rec, 34);
            b.HIN_SYU_CD = S(rec, 37); b.ZEIRIT = (int)N(rec, 38); b.ZEIOFF = N(rec, 39); b.ZEI = N(rec, 40); b.KAZEI_CD = S(rec, 41); b.NYUUKA_FL = (FKDef.genmNyuukaFl)(int)N(rec, 51);
            b.KihonLine.TANKA = N(rec, 19); b.KihonLine.KIN = N(rec, 20); b.KihonLine.ZEIOFF = N(rec, 43); b.KihonLine.ZEI = N(rec, 44);
        }

        /// <summary>
        /// A record counts when it is not ticked for deletion and has a product code, a name or a
        /// non-zero amount; a row holding only remarks is ignored.
        /// </summary>
        private bool IsInputRec(int rec) => !Equals(Cel(rec, 0).Value, true) && (S(rec, 5) != "" || S(rec, 6) != "" || N(rec, 18) != 0);

        // 画面の内容を m_SirNew に移す（修正時は読んだ明細を削除扱いにしてから残す行を上書き）
        private void SetStruct_FromGamen()
        {
            // Header values are taken from the controls; codes are trimmed, names and addresses
            // are kept as typed.
            ref var hd = ref m_SirNew;
            hd.SIRSK_NM1 = txtSirskNm1.Text; hd.SIRSK_NM2 = txtSirskNm2.Text; hd.TAX_PROC_FL = (FKDef.genmTaxProcFl)cboTaxProcFl.SelectedItem.Tag;
            hd.KEIJO_FL = chkKeijoFl.Checked ? FKDef.genmKeijoFl.Sumi : FKDef.genmKeijoFl.Mi;
            hd.DEN_YMD = Ymd(txtDenYmd); hd.HAIT_YMD = Ymd(txtHaitYmd); hd.SIME_YMD = Ymd(txtSimeYmd);
            hd.TAN_CD = txtTanCd.Text.Trim(); hd.GOTANTOU = txtGotantou.Text; hd.TOKSK_CD = txtTokskCd.Text.Trim(); hd.GENBA_CD = txtGenbaCd.Text.Trim();
            hd.POST_NO = txtPostNo.Text; hd.ADR1 = txtAdr1.Text; hd.ADR2 = txtAdr2.Text; hd.TELNO = txtTelNo.Text; hd.TEKI_CD = txtTekiCd.Text.Trim(); hd.TEKI_NM = txtTekiNm.Text;
            hd.FILE_PATH = lblFilePath.Text; hd.INPMAN = FK01.gstrInpMan;
            var bd = new List<Sir.gtypSirBd>();
            int seq = 0;
            // Every read line starts as Del and seq starts at the highest read MEI_SEQ, so new
            // lines get numbers above it.
            foreach (Sir.gtypSirBd o in m_SirOld.Bd) { var b = o.Clone(); b.KousinSiji = Sir.enmKouSiji.Del; bd.Add(b); seq = Math.Max(seq, o.MEI_SEQ); }
            hd.TOTAL_KIN = 0; hd.LINE_CNT = 0;
            for (int rec = 0; rec < RecCnt; rec++)
            {
                if (!IsInputRec(rec)) continue;
                int i = bd.FindIndex(x => x.MEI_SEQ == (int)N(rec, 28) && x.MEI_SEQ != 0);
                var b = i >= 0 ? bd[i] : new Sir.gtypSirBd();
                if (i < 0) { b.Initialize(); b.MEI_SEQ = ++seq; b.KousinSiji = Sir.enmKouSiji.Add; }
                else b.KousinSiji = Sir.enmKouSiji.Upd;
                RowToBd(rec, ref b);
                // Line numbers are reassigned 1, 2, … in grid order over counted rows only; the
                // total adds each row's amount and base amount.
                b.LINE_NO = ++hd.LINE_CNT;
                hd.TOTAL_KIN += b.KIN + b.KihonLine.KIN;
                if (i >= 0) bd[i] = b; else bd.Add(b);
            }
            hd.Bd = bd;
        }

        private int ErrCheck_Add_2(ref Control PO_Ctl, ref string PO_ErrMsg)
        {
            // Header checks run in this order and stop at the first empty field; date controls
            // must also hold a parsed value.
            foreach (var (c, nm) in new (Control, string)[] { (txtDenYmd, "仕入日"), (txtHaitYmd, "入庫日"), (txtSimeYmd, "支払締日"), (txtTanCd, "担当者") })
                if (c.Text.Trim() == "" || c is Ctl_GcColorDate d && d.Value == null)
                {
                    PO_Ctl = c;
                    PO_ErrMsg = nm + "を入力して下さい。";
                    return -1;
                }
            int n = 0;
            for (int rec = 0; rec < RecCnt; rec++)
            {
                if (!IsInputRec(rec)) continue;
                n++;
                // Every counted row except type code "190" needs a product code; the message uses
                // the 1-based record number.
                if (S(rec, 35) != "190" && S(rec, 5) == "")
                {
                    PO_Ctl = spd1;
                    PO_ErrMsg = (rec + 1) + "行目の商品コードを入力して下さい。";
                    return -1;
                }
            }
            // At least one counted row is required; a grid of blank or deletion-ticked rows fails.
            if (n > 0) return 0;
            PO_Ctl = spd1;
            PO_ErrMsg = "明細を入力して下さい。";
            return -1;
        }

        // 修正・削除対象の伝票を読んで表示する
        private void SubModeEdit_2()
        {
            string msg = "";
            var lst = new List<Sir.gtypSirHd>();
            m_clsSir.m_Joken.Initialize();
            // Setting both ends of the number range to the typed number makes the list query
            // return that single voucher.
            m_clsSir.m_Joken.DenNo_Fr = m_clsSir.m_Joken.DenNo_To = txtDenNo.Text.Trim();
            int r = txtDenNo.Text.Trim() == "" ? -1 : m_clsSir.GetDenpyoLst(ref lst, ref msg);
            if (txtDenNo.Text.Trim() == "") msg = "伝票Noを入力して下さい。";
            else if (r == (int)Com01Def.Com01Err.Inv) msg = "入力された伝票Noは存在しません。";
            else if (r == 0 && ReadSirsk((m_SirOld = lst[0]).SIRSK_CD, ref msg) == 0)
            {
                m_SirNew = m_SirOld.Clone();
                m_Target.HDATA_NO = m_SirOld.HDATA_NO; m_Target.GENKAKE_FL = m_SirOld.GENKAKE_FL; m_Target.TAX_PROC_FL = m_SirOld.TAX_PROC_FL;
                // New records in this voucher default to "120" for cash and "110" otherwise,
                // matching the order-line default in ErrCheck_Add_1.
                m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash ? "120" : "110");
                ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL);
                SetHd_FromStruct(ref m_SirNew, ref msg);
                SetSpdFromList(m_SirNew.Bd, ref msg);
                Hyoji_ZeiSum();
                // Edit_1 moves to Edit_2 and any other key stage to Delete_2.
                SubChangeMode(m_Mode == MyMode.Edit_1 ? MyMode.Edit_2 : MyMode.Delete_2);
                return;
            }
            MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            txtDenNo.Focus();
        }

        private void txtKey_KeyDown(object sender, KeyEventArgs e)
        {
            // F4 on the order number in Add_1 opens the order-line picker; a chosen line sets
            // HMEI_SEQ so ErrCheck_Add_1 reads only that line, then the detail stage starts.
            if (e.KeyCode == Keys.F4 && sender == txtHtuNo && m_Mode == MyMode.Add_1)
            {
                if (FK03HtuMei.ShowSansyo(this) != 0) return;
                m_Target.HMEI_SEQ = FK03HtuMei.m_SansyoInfo.SelData.HMEI_SEQ;
                txtHtuNo.Text = FK03HtuMei.m_SansyoInfo.SelData.HTU_NO.Trim();
                SubModeAdd_2();
            }
            // Enter loads the voucher in edit or delete key stages; in Add_1 it starts the detail
            // stage from the supplier box or a filled order box, and otherwise moves focus on.
            if (e.KeyCode != Keys.Enter) return;
            e.Handled = true;
            if (m_Mode == MyMode.Edit_1 || m_Mode == MyMode.Delete_1) SubModeEdit_2();
            else if (sender == txtSirskCd || sender == txtHtuNo && txtHtuNo.Text.Trim() != "") SubModeAdd_2();
            else SelectNextControl((Control)sender, true, true, true, true);
        }

        protected override void SubF5Syori()
        {
            string msg = "", wrn = "";
            Control ctl = null;
            int r;
            // Saving works only in detail stages; the editor is hidden first so the grid holds the
            // final values.
            if (m_Mode != MyMode.Add_2 && m_Mode != MyMode.Edit_2 && m_Mode != MyMode.Delete_2) return;
            HideEditor(false);
            // Delete sends the voucher as read (m_SirOld); insert and update send m_SirNew, built
            // from the screen only after validation passes.
            if (m_Mode == MyMode.Delete_2) r = m_clsSir.DeleteOneDenpyo(ref m_SirOld, FK01.gcnnMain.GetSvrTime(false), true, ref msg);
            else if (ErrCheck_Add_2(ref ctl, ref msg) != 0) r = -1;
            else
            {
                SetStruct_FromGamen();
                r = m_Mode == MyMode.Add_2 ? m_clsSir.InsertOneDenpyo(ref m_SirNew, FK01.gcnnMain.GetSvrTime(false), true, ref msg, ref wrn) : m_clsSir.UpdateOneDenpyo(ref m_SirNew, FK01.gcnnMain.GetSvrTime(false), true, ref msg);
            }
            // On failure a generic message stands in for an empty one, and focus moves only when
            // validation named a control.
            if (r != 0)
            {
                MessageBox.Show(msg == "" ? "更新に失敗しました。" : msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                ctl?.Focus();
                return;
            }
            // The log entry is written before SubF6Syori changes the mode, so it records the
            // operation and voucher number just saved.
            FK01.FK01_WriteOpeLog(m_Mode == MyMode.Add_2 ? "新規" : m_Mode == MyMode.Edit_2 ? "修正" : "削除", "伝票No: " + (m_Mode == MyMode.Delete_2 ? m_SirOld : m_SirNew).DEN_NO);
            if (wrn != "") MessageBox.Show(wrn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            SubF6Syori();
        }

        /// <summary>
        /// Returns from a detail stage to the matching key stage; in key stages it does nothing.
        /// </summary>
        protected override void SubF6Syori()
        {
            if (m_Mode == MyMode.Add_2) SubModeAdd_1();
            else if (m_Mode == MyMode.Edit_2 || m_Mode == MyMode.Delete_2) SubModeEdit_1(m_Mode == MyMode.Edit_2 ? MyMode.Edit_1 : MyMode.Delete_1);
        }

        protected override void SubF7Syori() => SubModeAdd_1();
        protected override void SubF8Syori() => SubModeEdit_1(MyMode.Edit_1);
        protected override void SubF9Syori() => SubModeEdit_1(MyMode.Delete_1);

        // 表示中の伝票を新規伝票として複写する
        protected override void SubF10Syori()
        {
            // The source is cloned before SubModeAdd_1 resets the screen, then the supplier code
            // is re-entered and Add_2 started; if that fails, nothing is copied.
            if (m_Mode != MyMode.Edit_2 && m_Mode != MyMode.Delete_2) return;
            string msg = "";
            var src = m_SirNew.Clone();
            SubModeAdd_1();
            txtSirskCd.Text = src.SIRSK_CD;
            SubModeAdd_2();
            if (m_Mode != MyMode.Add_2) return;
            // Copied lines lose MEI_SEQ and order links and get CNTER -1, so SetStruct_FromGamen
            // treats each as a new line.
            SetSpdFromList(src.Bd.ConvertAll(b => { b.MEI_SEQ = b.HDATA_NO = b.HMEI_SEQ = 0; b.HTU_NO = ""; b.CNTER = -1; return b; }), ref msg);
            RefreshTotal(-1);
        }

        protected override void SubF11Syori()
        {
            // Hiding the header panel moves the grid up under the key panel and stretches it to 4
            // pixels above the explanation label.
            pnlHd.Visible = !pnlHd.Visible;
            spd1.Top = pnlHd.Visible ? pnlHd.Bottom + 4 : pnlKey.Bottom + 4;
            spd1.Height = lblSetumei.Top - spd1.Top - 4;
        }

        private void Hyoji_ZeiSum()
        {
            decimal zei = 0;
            // Total tax sums each counted row's tax (40) and base tax (44); rows with 80 + 20 and
            // 50 + 0 give 150.
            for (int rec = 0; rec < RecCnt; rec++) if (IsInputRec(rec)) zei += N(rec, 40) + N(rec, 44);
            txtZeiSum.Value = zei;
        }

        private void RefreshTotal(int PI_FirstRow)
        {
            Hyoji_ZeiSum();
            SpdReNumber();
        }

        /// <summary>
        /// PI_FirstRow is a sheet row; dividing by DanSuu gives the record. Amount = quantity ×
        /// price rounded by the supplier flag: 3 × 33.5 = 100.5 gives 101 with Sisyagonyu and 100
        /// when truncated.
        /// </summary>
        private void SpdInput_On_Tanka(int PI_FirstRow, bool PI_RefreshTotal = true)
        {
            int rec = PI_FirstRow / m_SpdInfo.DanSuu;
            Cel(rec, 18).Value = Hasuu(N(rec, 9) * N(rec, 17), m_Sirsk.KNG_HSU_FL);
            SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal);
        }

        private void SpdInput_On_Kin(int PI_FirstRow, bool PI_RefreshTotal = true)
        {
            int rec = PI_FirstRow / m_SpdInfo.DanSuu;
            decimal zeioff = 0, zei = 0;
            string msg = "";
            // Line tax comes from the amount, m_Target.TAX_PROC_FL as set when the supplier or
            // voucher was read, the supplier's tax rounding flag and the row's rate (38); the
            // result fills the tax-excluded (39) and tax (40) fields.
            FK22.FK22_AutoCalc_LineZei(N(rec, 18), m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, (int)N(rec, 38), ref zeioff, ref zei, ref msg);
            Cel(rec, 39).Value = zeioff;
            Cel(rec, 40).Value = zei;
            if (PI_RefreshTotal) RefreshTotal(PI_FirstRow);
        }

        /// <summary>
        /// Monthly price × months plus daily price × days, with the daily part dropped for
        /// Rent_TukigimeOnly: 10000 × 2 + 500 × 3 = 21500, or 20000 for monthly-only, then rounded
        /// by Hasuu.
        /// </summary>
        private static void AutoCalc_Kin(FKDef.genmHinSyuBnr PI_HinSyuBnr, decimal PI_TukiTnk, decimal PI_NissuTnk, decimal PI_Tukisu, decimal PI_Nissu, FKDef.genmKngHsuFl PI_HsuFl, ref decimal PO_Kin)
            => PO_Kin = Hasuu(PI_TukiTnk * PI_Tukisu + (PI_HinSyuBnr == FKDef.genmHinSyuBnr.Rent_TukigimeOnly ? 0 : PI_NissuTnk * PI_Nissu), PI_HsuFl);

        private static void AutoCalc_KihonKin(decimal PI_Tanka, decimal PI_Su, FKDef.genmKngHsuFl PI_HsuFl, ref decimal PO_Kin) => PO_Kin = Hasuu(PI_Tanka * PI_Su, PI_HsuFl);

        private void ShowEditor(int PI_Row, int PI_Col, bool PI_Focus, bool PI_SelectAll)
        {
            // The current cell is stored before SetEditor so the editor choice and the later
            // write-back use the same cell; cells without an editor stop here.
            m_curRow = PI_Row;
            m_curCol = PI_Col;
            SetEditor();
            if (m_curEditor == null) return;
            ResizeEditor();
            EditorUpdateFromCell();
            m_curEditor.Show();
            if (PI_Focus) m_curEditor.Focus();
            if (PI_SelectAll && m_curEditor is TextBoxBase t) t.SelectAll();
        }

        // エディタの値をセルに戻し、項目に応じて再計算する
        private void CellUpdateFromEditor(object sender)
        {
            // GetSpdFldIdx converts the sheet cell into a field number and the first sheet row of
            // its record.
            if (m_curEditor == null || m_curRow < 0) return;
            int fld = 0, first = 0;
            SpdComm2.GetSpdFldIdx(ref m_SpdInfo, m_curRow, m_curCol, ref fld, ref first);
            int rec = first / m_SpdInfo.DanSuu, idx = (m_curEditor as Ctl_GcColorCombo)?.SelectedIndex ?? -1;
            var cel = spd1_Main.Cells[m_curRow, m_curCol];
            // Empty numeric editors store 0 and date editors store yyyyMMdd or "". For the type,
            // kind and tax combos the selected index indexes m_DenkuSir, m_Hinsyu or m_KazeiSir,
            // so item order must match those arrays; the code goes to a hidden field and the short
            // name to the cell.
            if (m_curEditor is Ctl_GcColorNum num) cel.Value = num.Value ?? 0m;
            else if (m_curEditor is Ctl_GcColorDate dt) cel.Value = Ymd(dt);
            else if (fld == (int)FldId.spd_Denku && idx >= 0) { Cel(rec, 35).Value = m_DenkuSir[idx].DENKU_CD; cel.Value = m_DenkuSir[idx].DENKU_RM; }
            else if (fld == (int)FldId.spd_Hinsyu && idx >= 0) { Cel(rec, 37).Value = m_Hinsyu[idx].HIN_SYU_CD; Cel(rec, 42).Value = m_Hinsyu[idx].HIN_SYU_BNR; cel.Value = m_Hinsyu[idx].HIN_SYU_RM; SpdInput_On_HinSyu(first); }
            else if (fld == (int)FldId.spd_Kazei && idx >= 0) { Cel(rec, 41).Value = m_KazeiSir[idx].KAZEI; cel.Value = m_KazeiSir[idx].KAZEI_RM; }
            else if (fld == (int)FldId.spd_Nyuuka) { if (!m_bEventPass_cboNyuukaFl && idx >= 0) Cel(rec, 51).Value = idx; }
            else cel.Value = m_curEditor.Text;
            // Recalculation runs from the edited field onward: product code loads the master,
            // quantity or price recompute amount and tax, the amount recomputes tax only, and
            // period, count and base fields use their own routines.
            switch ((FldId)fld)
            {
                case FldId.spd_Tek_Cd: SetHin(rec); SpdSetCellState_OneLine(first); break;
                case FldId.spd_HinSuu: case FldId.spd_Tanka: SpdInput_On_Tanka(first); break;
                case FldId.spd_Kingaku: SpdInput_On_Kin(first); break;
                case FldId.spd_NouhinSyoHakDt: case FldId.spd_YoteiDt: SpdInput_On_Kikan(first); break;
                case FldId.spd_NouhinSyoNo: case FldId.spd_GyouNo: SpdInput_On_Tukisu_Nissu(first); break;
                case FldId.spd_SeikyuusyoKingaku: SpdInput_On_KihonTanka(first); break;
                case FldId.spd_TegataFukumu: SpdInput_On_KihonKin(first); break;
            }
            // Editing the last record into a counted one appends a new blank record, so the grid
            // always ends with one.
            if (m_GamenKyoka.RowAdd && rec == RecCnt - 1 && IsInputRec(rec)) AddRec();
        }

        // 商品コード入力時、マスタの品名・単位・品種・課税区分・仕入単価を明細に入れる
        private void SetHin(int rec)
        {
            DataSet ds = new DataSet();
            // A blank code does nothing, and an unknown code only warns, leaving the row as it
            // was.
            if (S(rec, 5) == "") return;
            if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT HIN_NM, TANI_NM, HIN_SYU_CD, KAZEI_SIRCD, HSIR_TNK_NUKI, ZAIKO_YOUHI, JISYA_TASYA_FL FROM M52_HIN WHERE KAISYA_CD = @KAI AND HIN_CD = @CD",
                ref ds, "@KAI", FK01.gstrKaiCd, "@CD", S(rec, 5)) != Com01Def.Com01Err.Ok)
            {
                MessageBox.Show("入力された商品コードは存在しません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            DataRow r = ds.Tables[0].Rows[0];
            int hs = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, Convert.ToString(r["HIN_SYU_CD"]).Trim()), kz = FK07.FK07_GetKazeiIdx(ref m_KazeiSir, Convert.ToString(r["KAZEI_SIRCD"]).Trim());
            // The master purchase price goes into the price field, and SpdInput_On_Tanka then
            // recomputes amount and tax; kind and tax fields change only when their codes are
            // found in the loaded lists.
            Cel(rec, 6).Value = r["HIN_NM"]; Cel(rec, 11).Value = r["TANI_NM"]; Cel(rec, 17).Value = r["HSIR_TNK_NUKI"]; Cel(rec, 60).Value = r["ZAIKO_YOUHI"]; Cel(rec, 62).Value = r["JISYA_TASYA_FL"];
            if (hs >= 0) { Cel(rec, 37).Value = m_Hinsyu[hs].HIN_SYU_CD; Cel(rec, 10).Value = m_Hinsyu[hs].HIN_SYU_RM; Cel(rec, 42).Value = m_Hinsyu[hs].HIN_SYU_BNR; }
            if (kz >= 0) { Cel(rec, 41).Value = m_KazeiSir[kz].KAZEI; Cel(rec, 23).Value = m_KazeiSir[kz].KAZEI_RM; }
            SpdInput_On_Tanka(rec * m_SpdInfo.DanSuu);
        }

        private int ChangeMenuEnabled(int PI_Row, ref string PO_ErrMsg)
        {
            bool edit = m_Mode == MyMode.Add_2 || m_Mode == MyMode.Edit_2;
            // The trailing blank record cannot move, so with four records (three lines plus blank)
            // Up is allowed on records 1–2 and Down on 0–1. Returning 1 outside editing stages
            // cancels the menu.
            int rec = PI_Row < 0 ? -1 : PI_Row / m_SpdInfo.DanSuu;
            mnuRowIns.Enabled = mnuMultiRowIns.Enabled = edit && rec >= 0;
            mnuRowUp.Enabled = edit && rec > 0 && rec < RecCnt - 1;
            mnuRowDown.Enabled = edit && rec >= 0 && rec < RecCnt - 2;
            mnuAllRowDel.Enabled = edit && RecCnt > 1;
            return edit ? 0 : 1;
        }

        private void InsRecs(int n)
        {
            HideEditor(false);
            var sh = spd1_Main;
            // New records go in at the first sheet row of the current record (DanSuu 2, row 5 →
            // 4), so they land above it; n of 0 or less inserts none.
            for (int i = 0; i < n; i++) SpdComm2.AddNewRow(ref m_SpdInfo, ref sh, m_curRow - m_curRow % m_SpdInfo.DanSuu, SpdComm2.cellBorderType.Meisai_Top);
            SpdReNumber();
        }

        private void mnuRowIns_Click(object sender, EventArgs e) => InsRecs(1);
        /// <summary>
        /// Cancel or non-numeric input inserts nothing, and larger counts are capped at 99.
        /// </summary>
        private void mnuMultiRowIns_Click(object sender, EventArgs e) => InsRecs(int.TryParse(Interaction.InputBox("挿入する行数", C_GAMEN_NAME, "1"), out int n) ? Math.Min(n, 99) : 0);

        private void MoveRec(int PI_Dir)
        {
            HideEditor(false);
            // Whole DanSuu-row blocks are swapped with the neighbouring record and the active cell
            // follows: DanSuu 2, row 3, up swaps rows 2–3 with 0–1 and moves to row 1.
            int r = m_curRow - m_curRow % m_SpdInfo.DanSuu;
            spd1_Main.SwapRange(r, 0, r + PI_Dir * m_SpdInfo.DanSuu, 0, m_SpdInfo.DanSuu, spd1_Main.ColumnCount, true);
            spd1_Main.SetActiveCell(m_curRow += PI_Dir * m_SpdInfo.DanSuu, m_curCol);
            SpdReNumber();
        }

        private void mnuRowUp_Click(object sender, EventArgs e) => MoveRec(-1);
        private void mnuRowDown_Click(object sender, EventArgs e) => MoveRec(1);

        private void mnuAllRowDel_Click(object sender, EventArgs e)
        {
            string msg = "";
            // Rebuilding from an empty list leaves only the blank record; read lines no longer in
            // the grid are sent as Del on the next save.
            SetSpdFromList(new List<Sir.gtypSirBd>(), ref msg);
            RefreshTotal(-1);
        }
    }
}
