/*
 * Shows the stored versions of one inbound/outbound slip. Enter in the slip-number box clears the
 * list, reads the slip's DATA_NO from the log and current header tables, and passes the result to
 * ErrCheck_1. A message from either step stops the flow; otherwise the entry at m_nRirekiPos is
 * shown. The four move buttons change that position within the list and show the entry again.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_DR41_001 : FRM_COM01_001
    {
        /// <summary>
        /// One stored header version, carrying its own body rows in Bd.
        /// </summary>
        public struct typHd
        {
            public string KAISYA_CD;
            public int DATA_NO;
            public string SETL_YMD;
            public string MON_SIMYMD;
            public string DEN_YMD;
            public int DEN_NO;
            public string DENKU_CD;
            public string DENKU_RM;
            public string NYUSOUKO_CD;
            public string NYUSOUKO_RM;
            public string SYUSOUKO_CD;
            public string SYUSOUKO_RM;
            public string TAN_CD;
            public string TAN_RM;
            public string BUKA_CD;
            public string JIGYOU_CD;
            public string JIGYOU_RM;
            public string TEKI_CD;
            public string TEKI_NM;
            public FKDef.genmLogKbn LOG_FL;
            public string MNT_PG_ID;
            public string MNT_PC_NM;
            public string MNT_YMD;
            public string INPMAN;
            public string INPMAN_RM;
            public int CNTER;
            public decimal GokeiSur;
            public List<typBd> Bd;
        }
        /// <summary>
        /// One body row of a header version. ShowRireki uses the eight fields that match the grid
        /// columns.
        /// </summary>
        public struct typBd
        {
            public int LINE_NO;
            public string DENKU_CD;
            public string DENKU_RM;
            public string HIN_CD;
            public string HIN_NM1;
            public string KIKAKU;
            public string SOUKO_CD;
            public string SOUKO_RM;
            public decimal SUR;
            public string TANI_NM;
            public string BIKOU;
            public int CHECK_MK;
        }

        /// <summary>
        /// The versions that can be browsed. ShowRireki indexes it by m_nRirekiPos, so the position
        /// must stay between 0 and Count - 1.
        /// </summary>
        private List<typHd> m_Rireki = new List<typHd>();
        private int m_nRirekiPos;
        private int m_nDataNo;


        public FRM_DR41_001()
        {
            InitializeComponent();
            // The window Handle is passed on Load, when it exists. A failure only shows the
            // message and the form stays open.
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) MessageBox.Show(pgMsg, MDL_DR41_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            };
        }

        // 伝票Noの履歴を読み、最新の履歴を表示する
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Enter) return;
            // Marks the key as handled so Enter is not processed further.
            e.Handled = true;
            string msg = "";
            Control ctl = null;
            DataSet ds = new DataSet();
            // Emptied before each lookup so versions of an earlier slip number are not mixed in.
            m_Rireki.Clear();
            // The UNION finds the number in the log table, the current table, or both, and removes
            // duplicate values.
            if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT DATA_NO FROM DR41_NYUSYU_HD_LOG WHERE KAISYA_CD = @KAI AND DEN_NO = @NO UNION SELECT DATA_NO FROM D41_NYUSYU_HD WHERE KAISYA_CD = @KAI AND DEN_NO = @NO", ref ds, "@KAI", FK01.gstrKaiCd, "@NO", txtDenNo.Text.Trim()) < 0)
                msg = FK01.gcnnMain.ErrorMessage;
            else
            {
                // Takes the first returned row, or 0 when the number is in neither table, before
                // ErrCheck_1 runs.
                m_nDataNo = ds.Tables[0].Rows.Count == 0 ? 0 : Convert.ToInt32(ds.Tables[0].Rows[0][0]);
                ErrCheck_1(ref ctl, ref msg);
            }
            // A non-empty message from the query or from ErrCheck_1 stops the display and returns
            // focus to the field that ErrCheck_1 named, or to the slip number.
            if (msg != "")
            {
                MessageBox.Show(msg, MDL_DR41_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                (ctl ?? txtDenNo).Focus();
                return;
            }
            ShowRireki();
        }

        private void btnMove_Click(object sender, EventArgs e)
        {
            // Nothing to move through until a lookup has filled the list.
            if (m_Rireki.Count == 0) return;
            // Positions are clamped rather than rejected. With 3 entries at position 2, Next stays
            // at 2, and Previous at 0 stays at 0.
            if (sender == btnMoveFirst) m_nRirekiPos = 0;
            else if (sender == btnMovePrevious) m_nRirekiPos = Math.Max(0, m_nRirekiPos - 1);
            else if (sender == btnMoveNext) m_nRirekiPos = Math.Min(m_Rireki.Count - 1, m_nRirekiPos + 1);
            else m_nRirekiPos = m_Rireki.Count - 1;
            ShowRireki();
        }

        /// <summary>
        /// Decimals get thousands separators and up to two decimals (1234.5 → "1,234.5"); other
        /// values go through Convert.ToString.
        /// </summary>
        private static string Txt(object v) => v is decimal d ? d.ToString("#,##0.##") : Convert.ToString(v);

        private void ShowRireki()
        {
            typHd h = m_Rireki[m_nRirekiPos];
            // Shown 1-based, so the first of 3 entries reads "1" / "3".
            lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
            lblRirekiCnt.Text = m_Rireki.Count.ToString();
            lblDenYmd.Text = Txt(h.DEN_YMD);
            lblDenkuRm.Text = Txt(h.DENKU_RM);
            lblNyusoukoRm.Text = Txt(h.NYUSOUKO_RM);
            lblSyusoukoRm.Text = Txt(h.SYUSOUKO_RM);
            lblTanRm.Text = Txt(h.TAN_RM);
            lblTekiNm.Text = Txt(h.TEKI_NM);
            lblLogFl.Text = FKDef.LogKbnNm(h.LOG_FL);
            lblMntYmd.Text = Txt(h.MNT_YMD);
            lblInpmanRm.Text = Txt(h.INPMAN_RM);
            var sh = spdBody.ActiveSheet;
            // Resizing the row count to the body count drops rows left from a longer version.
            // Values are written in the column order set in the designer.
            sh.RowCount = h.Bd.Count;
            for (int r = 0; r < h.Bd.Count; r++)
            {
                typBd b = h.Bd[r];
                object[] v = { b.LINE_NO, b.HIN_CD, b.HIN_NM1, b.KIKAKU, b.SOUKO_RM, b.SUR, b.TANI_NM, b.BIKOU };
                for (int i = 0; i < v.Length; i++) sh.Cells[r, i].Value = v[i];
            }
        }
    }
}
