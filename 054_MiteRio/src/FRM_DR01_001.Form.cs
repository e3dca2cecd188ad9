/*
 * Browses the saved versions of one estimate. Enter in the estimate-number box looks up its
 * MDATA_NO and fills m_Rireki: first from the header log, oldest first, then through
 * Read_D01_MIT_HD. Each header row is copied into a typHd, and the matching body rows are
 * attached. ShowRireki then writes the entry at m_nRirekiPos into the header labels and the grid.
 * The move buttons, or Ctrl plus an arrow key, change that position, and move-button fonts are
 * bold only where a move is possible. The header and history panels stay hidden until a lookup
 * succeeds.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;

namespace MiteRio
{
    public partial class FRM_DR01_001 : FRM_COM01_001
    {
        /// <summary>
        /// One estimate header version as shown, with its body rows in Bd.
        /// </summary>
        public struct typHd
        {
            public string KAISYA_CD, MIT_NO, DEN_YMD, JYU_KAKUDO, TORIHIKI_CD, TORIHIKI_NM, YUKOKIGEN_CD, YUKOKIGEN_NM, NOUNYUKIGEN_CD, NOUNYUKIGEN_NM, TOKSK_NM1, TOKSK_NM2, GENBA_CD, GENBA_NM1, GENBA_NM2,
                POST_NO, ADR1, ADR2, TELNO, GOTANTOU, START_YMD, HAIT_YMD, HAIT_TIME, MEMO, MNT_YMD, MNT_PG_ID, MNT_PC_NM, INPMAN_RM;
            public int MDATA_NO, ArariRit;
            public FKDef.genmMitState MIT_STATE;
            public FKDef.genmJyuRelayFl JYU_RELAY_FL;
            public FKDef.genmTaxProcFl TAX_PROC_FL;
            public FKDef.genmLogKbn LOG_FL;
            public decimal IKKATUZEI_TaxLine, ZEIOFF_Sum, ZEI_Sum, Rental_Sum, Other_Sum, Kihon_Sum, KIN_Sum, GENKA_Sum, Jur_Sum, ArariGak, ZEI_Denpyo, GokeiKin;
            public List<typBd> Bd;
        }
        /// <summary>
        /// One body row. KihonLine holds the amounts of a linked basic-fee line and stays all zero
        /// when none is set.
        /// </summary>
        public struct typBd
        {
            public string DENKU_CD, DENKU_RM, HIN_CD, HIN_NM1, KIKAKU, TANI_NM, BIKOU;
            public FKDef.genmLossFl LOSS_FL;
            public FKDef.genmHinSyuBnr HIN_SYU_BNR;
            public decimal SUR, TANKA, KIN, GENKA, ZEIOFF, ZEI, Hin_TANI_JUR;
            public typKihon KihonLine;
        }
        public struct typKihon
        {
            public decimal KIN, GENKA, ZEIOFF, ZEI;
        }

        /// <summary>
        /// Used by SpdMakeNamedStyle, so they must be set before it runs.
        /// </summary>
        private Color m_SpdRowBakcColor_Upper, m_SpdRowBakcColor_Lower;
        private bool m_bAutoDenpyoBox;
        private int m_nDataNo;
        private int m_Yobidasimoto_Handle;
        /// <summary>
        /// Ordered oldest to newest as the readers append. ShowRireki indexes it with m_nRirekiPos.
        /// </summary>
        private List<typHd> m_Rireki;
        private int m_nRirekiPos;
        private Font m_fntBold, m_fntUnBold;
        private CLS_M32_Toksk m_clsToksk;
        private AfterBgwKickEventHandler AfterBgwKickEvent;

        private static string S(DataRow r, string c) => Convert.ToString(r[c]).Trim();
        private static int I(DataRow r, string c) => Convert.ToInt32(r[c]);
        private static decimal D(DataRow r, string c) => Convert.ToDecimal(r[c]);

        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            DataRow r = PI_dr;
            // MNT_YMD is formatted with invariant culture so the displayed time looks the same on
            // any locale. Bd starts empty so the body reader can add rows to it.
            PO_Struct = new typHd { KAISYA_CD = S(r, "KAISYA_CD"), MDATA_NO = I(r, "MDATA_NO"), MIT_NO = S(r, "MIT_NO"), DEN_YMD = S(r, "DEN_YMD"), MIT_STATE = (FKDef.genmMitState)I(r, "MIT_STATE"),
                JYU_KAKUDO = S(r, "JYU_KAKUDO"), JYU_RELAY_FL = (FKDef.genmJyuRelayFl)I(r, "JYU_RELAY_FL"), TORIHIKI_CD = S(r, "TORIHIKI_CD"), TORIHIKI_NM = S(r, "TORIHIKI_NM"), YUKOKIGEN_CD = S(r, "YUKOKIGEN_CD"),
                YUKOKIGEN_NM = S(r, "YUKOKIGEN_NM"), NOUNYUKIGEN_CD = S(r, "NOUNYUKIGEN_CD"), NOUNYUKIGEN_NM = S(r, "NOUNYUKIGEN_NM"), TOKSK_NM1 = S(r, "TOKSK_NM1"), TOKSK_NM2 = S(r, "TOKSK_NM2"),
                GENBA_CD = S(r, "GENBA_CD"), GENBA_NM1 = S(r, "GENBA_NM1"), GENBA_NM2 = S(r, "GENBA_NM2"), POST_NO = S(r, "POST_NO"), ADR1 = S(r, "ADR1"), ADR2 = S(r, "ADR2"), TELNO = S(r, "TELNO"),
                GOTANTOU = S(r, "GOTANTOU"), START_YMD = S(r, "START_YMD"), HAIT_YMD = S(r, "HAIT_YMD"), HAIT_TIME = S(r, "HAIT_TIME"), TAX_PROC_FL = (FKDef.genmTaxProcFl)I(r, "TAX_PROC_FL"), MEMO = S(r, "MEMO"),
                LOG_FL = (FKDef.genmLogKbn)I(r, "LOG_FL"), MNT_YMD = Convert.ToDateTime(r["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
                MNT_PG_ID = S(r, "MNT_PG_ID"), MNT_PC_NM = S(r, "MNT_PC_NM"), INPMAN_RM = S(r, "INPMAN_RM"), Bd = new List<typBd>() };
        }

        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            DataRow r = PI_dr;
            // BIKOU is not trimmed, unlike the other text columns, so its spacing is kept.
            PO_Struct = new typBd { DENKU_CD = S(r, "DENKU_CD"), DENKU_RM = S(r, "DENKU_RM"), HIN_CD = S(r, "HIN_CD"), HIN_NM1 = S(r, "HIN_NM1"), KIKAKU = S(r, "KIKAKU"), TANI_NM = S(r, "TANI_NM"),
                BIKOU = Convert.ToString(r["BIKOU"]), LOSS_FL = (FKDef.genmLossFl)I(r, "LOSS_FL"), HIN_SYU_BNR = (FKDef.genmHinSyuBnr)I(r, "HIN_SYU_BNR"), SUR = D(r, "SUR"), TANKA = D(r, "TANKA"), KIN = D(r, "KIN"),
                GENKA = D(r, "GENKA"), ZEIOFF = D(r, "ZEIOFF"), ZEI = D(r, "ZEI"), Hin_TANI_JUR = D(r, "Hin_TANI_JUR") };
        }

        private void SetToStructBd2(ref DataRow PI_dr, ref typKihon PO_Struct)
        {
            DataRow r = PI_dr;
            // Copies only the four amounts. ShowRireki displays KIN in the basic-fee column.
            PO_Struct = new typKihon { KIN = D(r, "KIN"), GENKA = D(r, "GENKA"), ZEIOFF = D(r, "ZEIOFF"), ZEI = D(r, "ZEI") };
        }

        // 見積ヘッダログを古い順に読み、ボディを付けて履歴に加える
        private int Read_DR01_MIT_HD_LOG(int PI_MDataNo, ref string PO_ErrMsg)
        {
            DataSet ds = new DataSet();
            // TN resolves TAN_CD and TN2 resolves INPMAN to INPMAN_RM, and missing names become
            // ''. ORDER BY MNT_YMD appends versions oldest first.
            if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT MHL.*, ISNULL(TN.TAN_RM, '') AS TAN_RM, ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ISNULL(TN2.TAN_RM, '') AS INPMAN_RM FROM DR01_MIT_HD_LOG AS MHL" +
                " LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = MHL.TAN_CD AND TN.KAISYA_CD = MHL.KAISYA_CD LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = MHL.JIGYOU_CD AND JG.KAISYA_CD = MHL.KAISYA_CD" +
                " LEFT JOIN M29_TANTO AS TN2 ON TN2.TAN_CD = MHL.INPMAN AND TN2.KAISYA_CD = MHL.KAISYA_CD WHERE MHL.MDATA_NO = @NO AND MHL.KAISYA_CD = @KAI ORDER BY MHL.MNT_YMD",
                ref ds, "@NO", PI_MDataNo, "@KAI", FK01.gstrKaiCd) < 0)
            {
                // A failed query returns -255 with a fixed message instead of the connection's
                // error text.
                PO_ErrMsg = "見積履歴データヘッダの読み込みに失敗しました。";
                return -255;
            }
            foreach (DataRow row in ds.Tables[0].Rows)
            {
                DataRow dr = row;
                var h = default(typHd);
                SetToStructHd(ref dr, ref h);
                // h is passed by ref so the body reader can fill it before it is copied into the
                // list. A failure here returns at once, and headers already added stay in
                // m_Rireki.
                if (Read_DR02_MIT_BD_LOG(ref h, ref PO_ErrMsg) < 0) return -255;
                m_Rireki.Add(h);
            }
            return 0;
        }

        private void SetNrmCtlProperty()
        {
            txtKnskMitNo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            // Handlers are wired here rather than in InitializeComponent.
            txtKnskMitNo.KeyDown += txtKnskMitNo_KeyDown;
            btnMoveFirst.Click += btnMove_Click; btnMovePrevious.Click += btnMove_Click; btnMoveNext.Click += btnMove_Click; btnMoveLast.Click += btnMove_Click;
        }

        // 明細の上段・下段の行スタイル
        private int SpdMakeNamedStyle(ref string PO_ErrMsg)
        {
            // ShowRireki refers to these styles by name, so the names must match "Upper" and
            // "Lower".
            spd1.NamedStyles.AddRange(new[] { new NamedStyle("Upper") { BackColor = m_SpdRowBakcColor_Upper }, new NamedStyle("Lower") { BackColor = m_SpdRowBakcColor_Lower } });
            return 0;
        }

        private static readonly string[] C_SPD_TITLE = { "伝区", "商品コード", "品名", "型番・規格", "数量", "単位", "単価", "金額", "基本料金額", "備考" };

        private int SetSpdInfo(ref string PO_ErrMsg)
        {
            // The column count comes from the titles. Their order must match the ten values that
            // ShowRireki writes for each row.
            spd1_Main.ColumnCount = C_SPD_TITLE.Length;
            for (int c = 0; c < C_SPD_TITLE.Length; c++) spd1_Main.Columns[c].Label = C_SPD_TITLE[c];
            return 0;
        }

        private void FRM_DR01_001_Load(object sender, EventArgs e)
        {
            string pgMsg = "";
            // アクティブPG更新
            if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) { MessageBox.Show(pgMsg, MDL_DR01_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation); return; }
            // Both fonts are built from the button's own font, so the bold toggle changes only the
            // weight.
            m_fntBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | FontStyle.Bold);
            m_fntUnBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~FontStyle.Bold);
            // Hidden until a lookup succeeds, which also disables the Ctrl+arrow keys.
            pnlHd.Visible = pnlRireki.Visible = false;
        }

        /// <summary>
        /// Shows the wait cursor while the form is disabled.
        /// </summary>
        private void FRM_DR01_001_EnabledChanged(object sender, EventArgs e) => Cursor = Enabled ? Cursors.Default : Cursors.WaitCursor;

        // Ctrl＋矢印キーで移動ボタンの処理を行う
        private void FRM_DR01_001_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+Up goes to the first entry, Ctrl+Left to the previous, Ctrl+Right to the next
            // and Ctrl+Down to the last. Without Ctrl, or for any other key, nothing is chosen.
            Button btn = !e.Control ? null : e.KeyCode == Keys.Up ? btnMoveFirst : e.KeyCode == Keys.Left ? btnMovePrevious : e.KeyCode == Keys.Right ? btnMoveNext : e.KeyCode == Keys.Down ? btnMoveLast : null;
            if (btn == null || !pnlRireki.Visible) return;
            e.Handled = true;
            // Focus moves to the button as if it had been clicked, then the same handler runs.
            btn.Focus();
            btnMove_Click(btn, e);
        }

        private void FRM_DR01_001_FormClosing(object sender, FormClosingEventArgs e) => FK01.FK01_WriteOpeLog("終了", "");

        // 見積Noの履歴を読み、最新の履歴を表示する
        private void txtKnskMitNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Enter) return;
            e.Handled = true;
            string msg = "";
            DataSet ds = new DataSet();
            m_Rireki.Clear();
            FK01.FK01_WriteOpeLog("表示", "見積No: " + txtKnskMitNo.Text);
            // PadLeft(9) right-aligns the input, so "123" is searched as six spaces plus "123".
            // ORDER BY MDATA_NO DESC puts the largest MDATA_NO first.
            var rc = FK01.gcnnMain.ExecuteAdapterPrm("SELECT MDATA_NO FROM D01_MIT_HD WHERE KAISYA_CD = @KAI AND MIT_NO = @NO UNION SELECT MDATA_NO FROM DR01_MIT_HD_LOG WHERE KAISYA_CD = @KAI AND MIT_NO = @NO ORDER BY MDATA_NO DESC",
                ref ds, "@KAI", FK01.gstrKaiCd, "@NO", txtKnskMitNo.Text.Trim().PadLeft(9));
            // Only a result equal to Ok reads the first row; any other result leaves 0.
            m_nDataNo = rc == Com01Def.Com01Err.Ok ? Convert.ToInt32(ds.Tables[0].Rows[0][0]) : 0;
            if (rc < 0) msg = FK01.gcnnMain.ErrorMessage;
            else if (txtKnskMitNo.Text.Trim() == "") msg = "見積Noを入力して下さい。";
            else if (Read_DR01_MIT_HD_LOG(m_nDataNo, ref msg) >= 0 && Read_D01_MIT_HD(m_nDataNo, ref msg) >= 0 && m_Rireki.Count == 0) msg = "入力された見積Noは存在しません。";
            // Starts at the newest entry. It is -1 when nothing was read, but ShowRireki is not
            // reached in that case.
            m_nRirekiPos = m_Rireki.Count - 1;
            // Panels show only when there is no message, so a failed lookup hides the previous
            // display.
            pnlHd.Visible = pnlRireki.Visible = msg == "";
            if (msg != "")
            {
                MessageBox.Show(msg, MDL_DR01_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                txtKnskMitNo.Focus();
                return;
            }
            ShowRireki();
        }

        private void btnMove_Click(object sender, EventArgs e)
        {
            // Computes the target without clamping. Any other sender counts as Last.
            int pos = sender == btnMoveFirst ? 0 : sender == btnMovePrevious ? m_nRirekiPos - 1 : sender == btnMoveNext ? m_nRirekiPos + 1 : m_Rireki.Count - 1;
            // With 3 entries at position 0, Previous gives -1 and First gives 0 (same). Both beep
            // and leave the display unchanged.
            if (pos < 0 || pos >= m_Rireki.Count || pos == m_nRirekiPos) { Microsoft.VisualBasic.Interaction.Beep(); return; }
            m_nRirekiPos = pos;
            ShowRireki();
        }

        private void ShowRireki()
        {
            typHd h = m_Rireki[m_nRirekiPos];
            lblTokskNm1.Text = h.TOKSK_NM1; lblTokskNm2.Text = h.TOKSK_NM2; lblJyuRelayFl.Visible = h.JYU_RELAY_FL == FKDef.genmJyuRelayFl.Ari;
            lblDenYmd.Text = Com06.ToYMDFormat(h.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD); lblJyuKakudo.Text = h.JYU_KAKUDO;
            radMitState_Mit.Checked = h.MIT_STATE == FKDef.genmMitState.Mitumori; radMitState_KariMit.Checked = h.MIT_STATE == FKDef.genmMitState.KariMitumori; radMitState_Sit.Checked = h.MIT_STATE == FKDef.genmMitState.Sittyu;
            lblTorihikiCd.Text = h.TORIHIKI_CD; lblTorihikiNm.Text = h.TORIHIKI_NM; lblYukoKigenCd.Text = h.YUKOKIGEN_CD; lblYukoKigenNm.Text = h.YUKOKIGEN_NM;
            lblGenbaCd.Text = h.GENBA_CD; lblGenbaNm1.Text = h.GENBA_NM1; lblGenbaNm2.Text = h.GENBA_NM2;
            lblPostNo.Text = h.POST_NO; lblAdr1.Text = h.ADR1; lblAdr2.Text = h.ADR2; lblTelNo.Text = h.TELNO; lblGotantou.Text = h.GOTANTOU;
            lblStartYmd.Text = Com06.ToYMDFormat(h.START_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD); lblHaitYmd.Text = Com06.ToYMDFormat(h.HAIT_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD); lblHaitTime.Text = h.HAIT_TIME;
            lblNounyuKigenCd.Text = h.NOUNYUKIGEN_CD; lblNounyuKigenNm.Text = h.NOUNYUKIGEN_NM; lblMemo.Text = h.MEMO;
            // Any tax value other than the three named ones is shown as 不課税.
            lblTaxProcFl.Text = h.TAX_PROC_FL == FKDef.genmTaxProcFl.SeiqSoto ? "請求時外税" : h.TAX_PROC_FL == FKDef.genmTaxProcFl.DenSoto ? "伝票毎外税" : h.TAX_PROC_FL == FKDef.genmTaxProcFl.DenUti ? "伝票毎内税" : "不課税";
            // "#,##0" drops decimals by rounding, so 1234567.4 shows as "1,234,567".
            lblRentalSum.Text = h.Rental_Sum.ToString("#,##0"); lblGokeiKin.Text = h.GokeiKin.ToString("#,##0");
            lblRirekiPos.Text = (m_nRirekiPos + 1).ToString(); lblRirekiCnt.Text = m_Rireki.Count.ToString();
            lblLogFl.Text = FKDef.LogKbnNm(h.LOG_FL);
            lblMntYmd.Text = h.MNT_YMD; lblInpManRm.Text = h.INPMAN_RM; lblMntPgId.Text = h.MNT_PG_ID; lblMntPcNm.Text = h.MNT_PC_NM;
            // At position 0 of 3, First and Previous are normal weight and Next and Last are bold,
            // which marks the directions that can move.
            btnMoveFirst.Font = btnMovePrevious.Font = m_nRirekiPos > 0 ? m_fntBold : m_fntUnBold;
            btnMoveNext.Font = btnMoveLast.Font = m_nRirekiPos < m_Rireki.Count - 1 ? m_fntBold : m_fntUnBold;
            spd1_Main.RowCount = h.Bd.Count;
            for (int i = 0; i < h.Bd.Count; i++)
            {
                typBd b = h.Bd[i];
                object[] v = { b.DENKU_RM, b.HIN_CD, b.HIN_NM1, b.KIKAKU, b.SUR, b.TANI_NM, b.TANKA, b.KIN, b.KihonLine.KIN, b.BIKOU };
                // Even row indexes get the Upper style and odd ones get Lower, so rows alternate
                // from the top.
                for (int c = 0; c < v.Length; c++) { spd1_Main.Cells[i, c].Value = v[c]; spd1_Main.Cells[i, c].StyleName = i % 2 == 0 ? "Upper" : "Lower"; }
            }
        }
    }
}
