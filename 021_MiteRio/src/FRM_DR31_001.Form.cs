/*
 * Shows the update history of one slip. Pressing Enter in txtDenNo looks up the slip's DATA_NO in
 * DR31_SIR_HD_LOG and D31_SIR_HD. Read_DR31_SIR_HD_LOG then fills m_Rireki with header-log rows in
 * MNT_YMD order, giving each one its body lines, and after that Read_D31_SIR_HD is called. The
 * form starts on the last entry, and the four move buttons step m_nRirekiPos through m_Rireki.
 * ShowRireki draws the entry at that position, so the position must be a valid index.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_DR31_001 : FRM_COM01_001
    {
        /// <summary>
        /// One history entry, made of a header-log row plus its body lines. SetToStructHd does not
        /// set the sum fields or GokeiKin. Because this is a struct, each read from m_Rireki
        /// returns a copy, but every copy shares the same Bd list.
        /// </summary>
        public struct typHd
        {
            public string KAISYA_CD, DEN_YMD, SIRSK_NM1, TAN_RM, TOKSK_RM, GENBA_NM1, TEKI_NM, MNT_YMD, INPMAN_RM;
            public int DATA_NO, DEN_NO;
            public FKDef.genmTaxProcFl TAX_PROC_FL;
            public FKDef.genmLogKbn LOG_FL;
            public decimal ZEIOFF_Sum, ZEI_Sum, IKKATUZEI_Sum, ZEI_Denpyo, KIN_Sum, GokeiKin;
            public List<typBd> Bd;
        }
        public struct typBd
        {
            public int LINE_NO;
            public string HIN_CD, HIN_NM1, KIKAKU, SOUKO_RM, TANI_NM, BIKOU;
            public decimal SUR, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI;
            public typKihon KihonLine;
        }
        public struct typKihon
        {
            public decimal KIN, ZEIOFF, ZEI;
        }

        private List<typHd> m_Rireki = new List<typHd>();
        private int m_nRirekiPos;
        private int m_nDataNo;
        /// <summary>
        /// Text columns are trimmed, and a DBNull text column becomes an empty string. Numeric and
        /// enum codes go through Convert.ToInt32, which throws on DBNull. MNT_YMD becomes a fixed
        /// invariant "yyyy/MM/dd HH:mm:ss" string, and Bd starts empty so the body reader can fill
        /// it.
        /// </summary>
        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            PO_Struct = new typHd { KAISYA_CD = PI_dr["KAISYA_CD"].ToString().Trim(), DATA_NO = Convert.ToInt32(PI_dr["DATA_NO"]), DEN_NO = Convert.ToInt32(PI_dr["DEN_NO"]),
                DEN_YMD = PI_dr["DEN_YMD"].ToString().Trim(), SIRSK_NM1 = PI_dr["SIRSK_NM1"].ToString().Trim(), TAN_RM = PI_dr["TAN_RM"].ToString().Trim(),
                TOKSK_RM = PI_dr["TOKSK_RM"].ToString().Trim(), GENBA_NM1 = PI_dr["GENBA_NM1"].ToString().Trim(), TEKI_NM = PI_dr["TEKI_NM"].ToString().Trim(),
                TAX_PROC_FL = (FKDef.genmTaxProcFl)Convert.ToInt32(PI_dr["TAX_PROC_FL"]), LOG_FL = (FKDef.genmLogKbn)Convert.ToInt32(PI_dr["LOG_FL"]),
                MNT_YMD = Convert.ToDateTime(PI_dr["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
                INPMAN_RM = PI_dr["INPMAN_RM"].ToString().Trim(), Bd = new List<typBd>() };
        }

        /// <summary>
        /// HIN_NM1, KIKAKU and BIKOU keep their spaces, while the other text columns are trimmed;
        /// every amount goes through Convert.ToDecimal.
        /// </summary>
        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            PO_Struct = new typBd { LINE_NO = Convert.ToInt32(PI_dr["LINE_NO"]), HIN_CD = PI_dr["HIN_CD"].ToString().Trim(), HIN_NM1 = PI_dr["HIN_NM1"].ToString(),
                KIKAKU = PI_dr["KIKAKU"].ToString(), SOUKO_RM = PI_dr["SOUKO_RM"].ToString().Trim(), TANI_NM = PI_dr["TANI_NM"].ToString().Trim(), BIKOU = PI_dr["BIKOU"].ToString(),
                SUR = Convert.ToDecimal(PI_dr["SUR"]), TANKA = Convert.ToDecimal(PI_dr["TANKA"]), KIN = Convert.ToDecimal(PI_dr["KIN"]),
                ZEIOFF = Convert.ToDecimal(PI_dr["ZEIOFF"]), ZEI = Convert.ToDecimal(PI_dr["ZEI"]), IKKATUZEI = Convert.ToDecimal(PI_dr["IKKATUZEI"]) };
        }

        private void SetToStructBd2(ref DataRow PI_dr, ref typKihon PO_Struct)
        {
            PO_Struct = new typKihon { KIN = Convert.ToDecimal(PI_dr["KIN"]), ZEIOFF = Convert.ToDecimal(PI_dr["ZEIOFF"]), ZEI = Convert.ToDecimal(PI_dr["ZEI"]) };
        }

        // 仕入ヘッダログを古い順に読み、ボディを付けて履歴に加える
        private int Read_DR31_SIR_HD_LOG(int PI_DataNo, ref string PO_ErrMsg)
        {
            DataSet ds = new DataSet();
            // The LEFT JOINs with ISNULL keep a log row even when its staff, customer, site or
            // input-person master row is missing, and put an empty name in its place.
            if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT HL.*, ISNULL(TN.TAN_RM, '') AS TAN_RM, ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ISNULL(GE.GENBA_NM1, '') AS GENBA_NM1, ISNULL(TN2.TAN_RM, '') AS INPMAN_RM" +
                " FROM DR31_SIR_HD_LOG AS HL LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = HL.TAN_CD AND TN.KAISYA_CD = HL.KAISYA_CD LEFT JOIN M29_TANTO AS TN2 ON TN2.TAN_CD = HL.INPMAN AND TN2.KAISYA_CD = HL.KAISYA_CD" +
                " LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = HL.TOKSK_CD AND TK.KAISYA_CD = HL.KAISYA_CD LEFT JOIN M33_GENBA AS GE ON GE.TOKSK_CD = HL.TOKSK_CD AND GE.GENBA_CD = HL.GENBA_CD AND GE.KAISYA_CD = HL.KAISYA_CD" +
                " WHERE HL.DATA_NO = @NO AND HL.KAISYA_CD = @KAI ORDER BY HL.MNT_YMD", ref ds, "@NO", PI_DataNo, "@KAI", FK01.gstrKaiCd) < 0)
            {
                PO_ErrMsg = "仕入データヘッダログの読み込みに失敗しました。";
                return -255;
            }
            foreach (DataRow r in ds.Tables[0].Rows)
            {
                // A foreach variable cannot be passed by ref, so it is first copied to a local.
                DataRow dr = r;
                typHd h = new typHd();
                SetToStructHd(ref dr, ref h);
                // A body-read failure ends the loop with -255, but headers added on earlier passes
                // stay in m_Rireki.
                if (Read_DR32_SIR_BD_LOG(ref h, ref PO_ErrMsg) < 0) return -255;
                m_Rireki.Add(h);
            }
            return 0;
        }


        public FRM_DR31_001()
        {
            InitializeComponent();
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) MessageBox.Show(pgMsg, MDL_DR31_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            };
        }

        // 伝票Noの履歴を読み、最新の履歴を表示する
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Enter) return;
            e.Handled = true;
            string msg = "";
            Control ctl = null;
            DataSet ds = new DataSet();
            // Clearing first means a failed or empty lookup leaves no history, and btnMove_Click
            // checks for that before moving.
            m_Rireki.Clear();
            if (FK01.gcnnMain.ExecuteAdapterPrm("SELECT DATA_NO FROM DR31_SIR_HD_LOG WHERE KAISYA_CD = @KAI AND DEN_NO = @NO UNION SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @KAI AND DEN_NO = @NO", ref ds, "@KAI", FK01.gstrKaiCd, "@NO", txtDenNo.Text.Trim()) < 0)
                msg = FK01.gcnnMain.ErrorMessage;
            else
            {
                // Only the first returned row is used. When nothing matches, DATA_NO becomes 0 and
                // the reads below still run with that value.
                m_nDataNo = ds.Tables[0].Rows.Count == 0 ? 0 : Convert.ToInt32(ds.Tables[0].Rows[0][0]);
                // The empty-box check comes after the query, so an empty number still runs one
                // lookup. The && chain stops at the first read that returns a negative value. The
                // not-found message is set only when both reads succeed and m_Rireki is still
                // empty.
                if (txtDenNo.Text.Trim() == "") msg = "伝票Noを入力して下さい。";
                else if (Read_DR31_SIR_HD_LOG(m_nDataNo, ref msg) >= 0 && Read_D31_SIR_HD(m_nDataNo, ref msg) >= 0 && m_Rireki.Count == 0) msg = "入力された伝票Noは存在しません。";
                m_nRirekiPos = m_Rireki.Count - 1;
            }
            if (msg != "")
            {
                MessageBox.Show(msg, MDL_DR31_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                (ctl ?? txtDenNo).Focus();
                return;
            }
            ShowRireki();
        }

        /// <summary>
        /// Moves are clamped to the ends of the list. With 3 entries at position 0, Previous stays
        /// at 0 and Next goes to 1; from position 2, Next stays at 2. Any sender other than the
        /// first three buttons counts as Last, and the entry is redrawn even when the position did
        /// not change.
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
        /// Decimals get group separators and at most two decimal places, so 1234.5 gives "1,234.5"
        /// and 1000 gives "1,000". Any other value goes through Convert.ToString, which turns null
        /// into an empty string.
        /// </summary>
        private static string Txt(object v) => v is decimal d ? d.ToString("#,##0.##") : Convert.ToString(v);

        private void ShowRireki()
        {
            typHd h = m_Rireki[m_nRirekiPos];
            lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
            lblRirekiCnt.Text = m_Rireki.Count.ToString();
            lblDenYmd.Text = Txt(h.DEN_YMD);
            lblSirskNm1.Text = Txt(h.SIRSK_NM1);
            lblTanRm.Text = Txt(h.TAN_RM);
            lblTokskRm.Text = Txt(h.TOKSK_RM);
            lblGenbaNm1.Text = Txt(h.GENBA_NM1);
            lblTekiNm.Text = Txt(h.TEKI_NM);
            lblGokeikin.Text = Txt(h.GokeiKin);
            lblLogFl.Text = FKDef.LogKbnNm(h.LOG_FL);
            lblMntYmd.Text = Txt(h.MNT_YMD);
            lblInpmanRm.Text = Txt(h.INPMAN_RM);
            var sh = spdBody.ActiveSheet;
            // Setting RowCount to the body count removes rows left over from a previously shown
            // entry.
            sh.RowCount = h.Bd.Count;
            for (int r = 0; r < h.Bd.Count; r++)
            {
                typBd b = h.Bd[r];
                // This order must match the ten column labels set in InitializeComponent. Amounts
                // go into the cells raw, not through Txt.
                object[] v = { b.LINE_NO, b.HIN_CD, b.HIN_NM1, b.KIKAKU, b.SOUKO_RM, b.SUR, b.TANI_NM, b.TANKA, b.KIN, b.BIKOU };
                for (int i = 0; i < v.Length; i++) sh.Cells[r, i].Value = v[i];
            }
        }
    }
}
