/*
 * Builds a per-customer receivable table for one month, as either a schedule or a results report,
 * chosen by radio button. Syukei validates the month and fills the shared MDL_LU19_Main.m_Joken
 * before any ReceivableReportQueries builder is called. It then runs the queries and merges their
 * amounts into m_dt, one column at a time, by customer code through Kingaku, and shows the result
 * in the grid. Output reruns Syukei, writes m_dt into an xlsx template report and hands it to the
 * preview form for printing or Excel export.
 */
using System;
using System.Data;
using System.Windows.Forms;
using AdvanceSoftware.VBReport7.Xlsx;

namespace MiteRio
{
    public partial class FRM_LU19_001 : FRM_COM01_001
    {
        /// <summary>
        /// Holds the rows and amount columns of the last Syukei. Kingaku adds columns to it, so it
        /// must be assigned before any Kingaku call.
        /// </summary>
        private DataTable m_dt;

        public FRM_LU19_001()
        {
            InitializeComponent();
            // The office text box is filled from the reset conditions, so Initialize must run
            // first.
            MDL_LU19_Main.m_Joken.Initialize();
            txtJigyouCd.Text = MDL_LU19_Main.m_Joken.JigyouCd;
            // Runs on Load so that Handle refers to the created window. A negative result only
            // shows the message, and the form still opens.
            Load += (s, e) =>
            {
                string pgMsg = "";
                // アクティブPG更新
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref pgMsg) < 0) MessageBox.Show(pgMsg, MDL_LU19_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            };
        }

        /// <summary>
        /// Used for messages, the template file name, and the report and preview names.
        /// </summary>
        private string Title => radJisseki.Checked ? MDL_LU19_Main.C_MSGBOX_TITLEJI : MDL_LU19_Main.C_MSGBOX_TITLE;

        // 条件を m_Joken に移し、帳票の行を得意先ごとに組み立てる
        // 予定表：予定のある得意先（SubMakeSqlJ0）に前月までの残（ZENJI）、入金（NYU）、サイト跨ぎと種別ごとの予定額（JI）
        // 実績表：得意先（JI）に予定額（JI）、種別ごとの入金と実績（NYU）、残
        private bool Syukei()
        {
            string msg = "";
            if (!System.Text.RegularExpressions.Regex.IsMatch(txtYoteiTuki.Text, @"^\d{4}(0[1-9]|1[0-2])$"))
            {
                MessageBox.Show("予定月を年月(YYYYMM)で入力して下さい。", Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                txtYoteiTuki.Focus();
                return false;
            }
            MDL_LU19_Main.m_Joken.YoteiTuki = txtYoteiTuki.Text;
            // For example, 202403 becomes 20240301, then 202402 a month earlier, and the stored
            // value is 20240299.
            MDL_LU19_Main.m_Joken.ZenYoteiMatu = DateTime.ParseExact(txtYoteiTuki.Text + "01", "yyyyMMdd", null).AddMonths(-1).ToString("yyyyMM") + "99";
            MDL_LU19_Main.m_Joken.JigyouCd = txtJigyouCd.Text.Trim();
            MDL_LU19_Main.m_Joken.TanCd = txtTanCd.Text.Trim();
            // JI と ZENJI は実績の形（得意先ごとの GROUP BY）で読む
            MDL_LU19_Main.m_Joken.Tyohyo = ReceivableReportQueries.ReportKind.Jisseki;
            var j = MDL_LU19_Main.m_Joken;
            DataSet ds = new DataSet();
            DataTable ji = Read(ReceivableReportQueries.SubMakeSqlJI(ref msg)), nyu = Read(ReceivableReportQueries.SubMakeSqlNYU(ref msg)),
                zen = radJisseki.Checked ? null : Read(ReceivableReportQueries.SubMakeSql_ZENJI(ref msg));
            // && binds tighter than ||. In the schedule case, the J0 query runs only if zen was
            // read.
            if (ji == null || nyu == null || !radJisseki.Checked && (zen == null || FK01.gcnnMain.ExecuteAdapterPrm(ReceivableReportQueries.SubMakeSqlJ0(ref msg), ref ds, "@YM", j.YoteiTuki,
                "@JIG", j.JigyouCd, "@BUKA", j.BukaCd, "@TAN", j.TanCd, "@GRP", j.NyukinGrpKbn, "@FR", j.SeqskCdFr, "@TO", j.SeqskCdTo) < 0))
            {
                MessageBox.Show(FK01.gcnnMain.ErrorMessage, Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
            if (radJisseki.Checked)
            {
                // Gives one row per distinct key combination found in ji. The amount columns are
                // added to these rows afterwards.
                m_dt = new DataView(ji).ToTable(true, "GRP_CD", "GRP_RM", "BUKA_CD", "BUKA_RM", "JIGYOU_CD", "JIGYOU_RM", "SEQSK_CD", "SEQSK_RM");
                Kingaku(ji, "SEIQ_ZAN", "YOT");
                foreach (string c in new[] { "GENKIN", "KOGITTE", "FURI", "TEGATA", "SONOTA" }) Kingaku(nyu, c, c);
                Kingaku(nyu, "KIN", "JISSEKI");
                // An expression column. For example, YOT 1000 and JISSEKI 600 give 400.
                m_dt.Columns.Add("ZAN", typeof(decimal), "YOT - JISSEKI");
            }
            else
            {
                m_dt = ds.Tables[0];
                Kingaku(zen, "SEIQ_ZAN", "ZEN");
                Kingaku(nyu, "KIN", "NYU");
                // With sum set to false, each customer gets the first KAISYU_GAI in ji's row
                // order.
                Kingaku(ji, "KAISYU_GAI", "GAI", false);
                foreach (string c in new[] { "FURIKOMI", "GENKIN", "TEGATA", "SONOTA" }) Kingaku(ji, c, c);
            }
            // Checked after the columns are added, so an empty result never reaches the grid or
            // the report.
            if (m_dt.Rows.Count == 0)
            {
                MessageBox.Show("該当データがありません。", Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return false;
            }
            var sh = spdList.ActiveSheet;
            sh.RowCount = m_dt.Rows.Count;
            sh.ColumnCount = m_dt.Columns.Count;
            for (int c = 0; c < m_dt.Columns.Count; c++) sh.ColumnHeader.Cells[0, c].Text = m_dt.Columns[c].ColumnName;
            for (int r = 0; r < m_dt.Rows.Count; r++)
                for (int c = 0; c < m_dt.Columns.Count; c++) sh.Cells[r, c].Value = m_dt.Rows[r][c];
            return true;
        }

        private DataTable Read(string sql)
        {
            DataSet ds = new DataSet();
            // Returns null on failure, and callers then show gcnnMain.ErrorMessage.
            return FK01.gcnnMain.ExecuteAdapter(sql, ref ds, "") < 0 ? null : ds.Tables[0];
        }

        // 得意先（SEQSK_CD）ごとに src の col を合計し（sum が false なら得意先の最初の値）、m_dt の列 nm に書く
        private void Kingaku(DataTable src, string col, string nm, bool sum = true)
        {
            var kin = new System.Collections.Generic.Dictionary<string, decimal>();
            foreach (DataRow r in src.Rows)
            {
                // Codes are trimmed on both sides so padded codes still match. For example, rows
                // A001=100 and A001=50 give 150, or 100 when sum is false.
                string cd = Convert.ToString(r["SEQSK_CD"]).Trim();
                decimal v = Convert.ToDecimal(r[col]);
                kin[cd] = kin.ContainsKey(cd) ? (sum ? kin[cd] + v : kin[cd]) : v;
            }
            // nm must not already exist in m_dt, or Add throws DuplicateNameException. Customers
            // with no rows in src get 0.
            m_dt.Columns.Add(nm, typeof(decimal));
            foreach (DataRow r in m_dt.Rows)
            {
                decimal v;
                r[nm] = kin.TryGetValue(Convert.ToString(r["SEQSK_CD"]).Trim(), out v) ? v : 0;
            }
        }

        // 集計した行をテンプレートに書き、プレビュー画面で印刷または Excel 保存する
        private void Output(bool excel)
        {
            // Recomputes from the inputs on every print or export. If Syukei fails, nothing is
            // output.
            if (!Syukei()) return;
            var rep = new XlsxReport { FileName = FK01.gstrXlsDirNm + "\\FkHb_ListFmt" + MDL_LU19_Main.C_PG_ID + "_" + Title + ".xlsx" };
            rep.Report.Start(Title);
            rep.Report.File();
            rep.Page.Start(Title, "1-9999");
            // Column names go in the first row, and each data row follows in m_dt order.
            for (int c = 0; c < m_dt.Columns.Count; c++) rep.Pos(c, 1, c, 1).Value = m_dt.Columns[c].ColumnName;
            for (int r = 0; r < m_dt.Rows.Count; r++)
                for (int c = 0; c < m_dt.Columns.Count; c++) rep.Pos(c, r + 2, c, r + 2).Value = m_dt.Rows[r][c];
            rep.Page.End();
            rep.Report.End();
            // The preview is disposed once the print or export call returns.
            using (var prv = new FRM_COM01_Preview(Title, FK01.gstrMyTmpDirNm + "\\" + Title, "", true))
            {
                prv.SetDocument(rep.GetDocument(Title));
                if (excel) prv.ExcelOutDirect(); else prv.PrintDirect();
            }
            FK01.FK01_WriteOpeLog(excel ? "Excel" : "印刷", Title);
        }

        protected override void SubF5Syori() { Syukei(); }
        protected override void SubF9Syori() { Output(false); }
        protected override void SubF10Syori() { Output(true); }
    }
}
