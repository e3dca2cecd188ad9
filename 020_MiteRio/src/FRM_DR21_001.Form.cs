/*
 * Shows the change history of one order: entering an order number loads every logged version of it
 * plus its current version into m_Rireki, and four buttons step through them. txtDenNo_KeyDown
 * finds the HDATA_NO, then Read_DR21_HTU_HD_LOG and Read_D21_HTU_HD append entries oldest first
 * with the current record last. m_nRirekiPos is the shared cursor that btnMove_Click clamps and
 * ShowRireki reads to fill the labels and the body grid.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_DR21_001 : FRM_COM01_001
    {
        /// <summary>
        /// One order header as shown on the form, with derived sums and its body lines in Bd.
        /// ZEI_Denpyo, GokeiKin and the sums are filled by the body readers, not read from the row.
        /// </summary>
        public struct typHd
        {
            public string KAISYA_CD;
            public int HDATA_NO;
            public string HTU_NO;
            public string SETL_YMD;
            public string DEN_YMD;
            public string NOUKI_YMD;
            public string SIRSK_CD;
            public string SIRSK_NM1;
            public string SIRSK_NM2;
            public string GOTANTOU;
            public FKDef.genmGenKakeFl GENKAKE_FL;
            public FKDef.genmTaxProcFl TAX_PROC_FL;
            public string TAN_CD;
            public string TAN_RM;
            public string BUKA_CD;
            public string JIGYOU_CD;
            public string JIGYOU_RM;
            public string TOKSK_CD;
            public string TOKSK_RM;
            public string GENBA_CD;
            public string GENBA_NM1;
            public string POST_NO;
            public string ADR1;
            public string ADR2;
            public string TELNO;
            public FKDef.genmHtuState HTU_STATE;
            public string TEKI_CD;
            public string TEKI_NM;
            public string MEMO;
            public string FILE_PATH;
            public int DENHA_FL;
            public FKDef.genmLogKbn LOG_FL;
            public string MNT_PG_ID;
            public string MNT_PC_NM;
            public string MNT_YMD;
            public string INPMAN;
            public string INPMAN_RM;
            public int CNTER;
            public decimal ZEIOFF_Sum;
            public decimal ZEI_Sum;
            public decimal IKKATUZEI_Sum;
            public decimal ZEI_Denpyo;
            public decimal KIN_Sum;
            public decimal GokeiKin;
            public List<FRM_DR21_001.typBd> Bd;
        }
        /// <summary>
        /// One body line; NYUUKA_FL_NM is the display word for NYUUKA_FL.
        /// </summary>
        public struct typBd
        {
            public int LINE_NO;
            public string JYU_NO;
            public int JLINE_NO;
            public string DENKU_CD;
            public string DENKU_RM;
            public FKDef.genmNyuukaFl NYUUKA_FL;
            public string NYUUKA_FL_NM;
            public string HIN_CD;
            public string HIN_NM1;
            public string KIKAKU;
            public string SOUKO_CD;
            public string SOUKO_RM;
            public string NOUKI_YMD;
            public decimal SUR;
            public string TANI_NM;
            public decimal TANKA;
            public decimal KIN;
            public string HIN_SYU_CD;
            public string HIN_SYU_RM;
            public string BIKOU;
            public int CHECK_MK;
            public string KAZEI_CD;
            public string KAZEI_RM;
            public decimal ZEIOFF;
            public decimal ZEI;
            public decimal IKKATUZEI;
        }

        /// <summary>
        /// History entries: log versions in MNT_YMD order, then the current record. Cleared on each
        /// new search.
        /// </summary>
        private List<typHd> m_Rireki = new List<typHd>();
        /// <summary>
        /// Index into m_Rireki of the entry shown; set to Count - 1 after a search, so -1 when
        /// nothing was loaded.
        /// </summary>
        private int m_nRirekiPos;
        /// <summary>
        /// HDATA_NO found for the entered order number, 0 when none matched.
        /// </summary>
        private int m_HDataNo;
        // 発注ヘッダログを古い順に読み、ボディを付けて履歴に加える
        private int Read_DR21_HTU_HD_LOG(int PI_HDataNo, ref string PO_ErrMsg)
        {
            // Uses the parameters @NO and @KAI instead of spliced literals, and the joins match on
            // the log row's own KAISYA_CD.
            DataSet ds = new DataSet();
            if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT HL.*, ISNULL(TN.TAN_RM, '') AS TAN_RM, ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ISNULL(GE.GENBA_NM1, '') AS GENBA_NM1, ISNULL(TN2.TAN_RM, '') AS INPMAN_RM" +
                " FROM DR21_HTU_HD_LOG AS HL LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = HL.TAN_CD AND TN.KAISYA_CD = HL.KAISYA_CD" +
                " LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = HL.JIGYOU_CD AND JG.KAISYA_CD = HL.KAISYA_CD LEFT JOIN M29_TANTO AS TN2 ON TN2.TAN_CD = HL.INPMAN AND TN2.KAISYA_CD = HL.KAISYA_CD" +
                " LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = HL.TOKSK_CD AND TK.KAISYA_CD = HL.KAISYA_CD LEFT JOIN M33_GENBA AS GE ON GE.TOKSK_CD = HL.TOKSK_CD AND GE.GENBA_CD = HL.GENBA_CD AND GE.KAISYA_CD = HL.KAISYA_CD" +
                " WHERE HL.HDATA_NO = @NO AND HL.KAISYA_CD = @KAI ORDER BY HL.MNT_YMD", ref ds, "@NO", PI_HDataNo, "@KAI", FK01.gstrKaiCd) < 0)
            {
                PO_ErrMsg = "発注データヘッダログの読み込みに失敗しました。";
                return -255;
            }
            // Each header gets its body lines before Add, because Add stores a copy of the struct
            // and sums set afterwards would not reach it. The first failing body read stops the
            // loop and keeps the entries already added.
            foreach (DataRow r in ds.Tables[0].Rows)
            {
                DataRow dr = r;
                typHd h = new typHd();
                SetToStructHd(ref dr, ref h);
                if (Read_DR22_HTU_BD_LOG(ref h, ref PO_ErrMsg) < 0) return -255;
                m_Rireki.Add(h);
            }
            return 0;
        }


        /// <summary>
        /// On Load the form registers itself as the active program with its window handle; a
        /// failure only shows a warning and the form stays open.
        /// </summary>
        public FRM_DR21_001()
        {
            InitializeComponent();
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) MessageBox.Show(pgMsg, MDL_DR21_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            };
        }

        // 伝票Noの履歴を読み、最新の履歴を表示する
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            // Only Enter starts a search; Handled stops further handling of the key.
            if (e.KeyCode != Keys.Enter) return;
            e.Handled = true;
            string msg = "";
            Control ctl = null;
            DataSet ds = new DataSet();
            // Cleared first so a failed search leaves no entries from the previous order.
            m_Rireki.Clear();
            // UNION returns each HDATA_NO once, whether the number exists only in the log, only in
            // the current table or in both; the first row is used.
            if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT HDATA_NO FROM DR21_HTU_HD_LOG WHERE KAISYA_CD = @KAI AND HTU_NO = @NO UNION SELECT HDATA_NO FROM D21_HTU_HD WHERE KAISYA_CD = @KAI AND HTU_NO = @NO", ref ds, "@KAI", FK01.gstrKaiCd, "@NO", txtDenNo.Text.Trim()) < 0)
                msg = FK01.gcnnMain.ErrorMessage;
            else
            {
                m_HDataNo = ds.Tables[0].Rows.Count == 0 ? 0 : Convert.ToInt32(ds.Tables[0].Rows[0][0]);
                // The empty-number check runs after the query. The log read runs before the
                // current read so that the current record lands last, and the not-found message
                // appears only when both reads succeed yet nothing was added.
                if (txtDenNo.Text.Trim() == "") msg = "伝票Noを入力して下さい。";
                else if (Read_DR21_HTU_HD_LOG(m_HDataNo, ref msg) >= 0 && Read_D21_HTU_HD(m_HDataNo, ref msg) >= 0 && m_Rireki.Count == 0) msg = "入力された伝票Noは存在しません。";
                // Starts on the newest entry.
                m_nRirekiPos = m_Rireki.Count - 1;
            }
            // Any message ends the search here without calling ShowRireki.
            if (msg != "")
            {
                MessageBox.Show(msg, MDL_DR21_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                (ctl ?? txtDenNo).Focus();
                return;
            }
            ShowRireki();
        }

        /// <summary>
        /// Shared by the four move buttons; the position stays between 0 and Count - 1. Example:
        /// with 3 entries at position 2, Next keeps 2, and at 0, Previous keeps 0. A sender that is
        /// none of the first three moves to the last entry.
        /// </summary>
        private void btnMove_Click(object sender, EventArgs e)
        {
            if (m_Rireki.Count == 0) return;
            if (sender == btnMoveFirst) m_nRirekiPos = 0;
            else if (sender == btnMovePrevious) m_nRirekiPos = Math.Max(0, m_nRirekiPos - 1);
            else if (sender == btnMoveNext) m_nRirekiPos = Math.Min(m_Rireki.Count - 1, m_nRirekiPos + 1);
            else m_nRirekiPos = m_Rireki.Count - 1;
            ShowRireki();
        }

        /// <summary>
        /// Decimals get thousands separators and at most two decimals, so 1234.5 shows as 1,234.5
        /// and 1000 as 1,000; any other value goes through Convert.ToString.
        /// </summary>
        private static string Txt(object v) => v is decimal d ? d.ToString("#,##0.##") : Convert.ToString(v);

        /// <summary>
        /// Shows the entry at m_nRirekiPos, which must be a valid index; the position label is
        /// 1-based. The grid's row count is set to the number of lines, and the eleven values per
        /// row follow the column headings set in InitializeComponent.
        /// </summary>
        private void ShowRireki()
        {
            typHd h = m_Rireki[m_nRirekiPos];
            lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
            lblRirekiCnt.Text = m_Rireki.Count.ToString();
            lblDenYmd.Text = Txt(h.DEN_YMD);
            lblSirskNm1.Text = Txt(h.SIRSK_NM1);
            lblNoukiYmd.Text = Txt(h.NOUKI_YMD);
            lblTanRm.Text = Txt(h.TAN_RM);
            lblTokskRm.Text = Txt(h.TOKSK_RM);
            lblGenbaNm1.Text = Txt(h.GENBA_NM1);
            lblTekiNm.Text = Txt(h.TEKI_NM);
            lblGokeikin.Text = Txt(h.GokeiKin);
            lblLogFl.Text = FKDef.LogKbnNm(h.LOG_FL);
            lblMntYmd.Text = Txt(h.MNT_YMD);
            lblInpmanRm.Text = Txt(h.INPMAN_RM);
            var sh = spdBody.ActiveSheet;
            sh.RowCount = h.Bd.Count;
            for (int r = 0; r < h.Bd.Count; r++)
            {
                typBd b = h.Bd[r];
                object[] v = { b.LINE_NO, b.HIN_CD, b.HIN_NM1, b.KIKAKU, b.SOUKO_RM, b.SUR, b.TANI_NM, b.TANKA, b.KIN, b.NYUUKA_FL_NM, b.BIKOU };
                for (int i = 0; i < v.Length; i++) sh.Cells[r, i].Value = v[i];
            }
        }
    }
}
