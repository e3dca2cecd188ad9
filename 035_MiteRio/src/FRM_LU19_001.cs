using System;
using System.Data;
using System.Windows.Forms;
using AdvanceSoftware.VBReport7.Xlsx;

namespace MiteRio
{
    public partial class FRM_LU19_001 : FRM_COM01_001
    {
        private DataTable m_dt;

        public FRM_LU19_001()
        {
            InitializeComponent();
            MDL_LU19_Main.m_Joken.Initialize();
            txtJigyouCd.Text = MDL_LU19_Main.m_Joken.JigyouCd;
        }

        private string Title => radJisseki.Checked ? MDL_LU19_Main.C_MSGBOX_TITLEJI : MDL_LU19_Main.C_MSGBOX_TITLE;

        // 条件を m_Joken に移して帳票の行を読む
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
            MDL_LU19_Main.m_Joken.JigyouCd = txtJigyouCd.Text.Trim();
            MDL_LU19_Main.m_Joken.TanCd = txtTanCd.Text.Trim();
            MDL_LU19_Main.m_Joken.Tyohyo = radJisseki.Checked ? ReceivableReportQueries.ReportKind.Jisseki : ReceivableReportQueries.ReportKind.Yotei;
            var j = MDL_LU19_Main.m_Joken;
            DataSet ds = new DataSet();
            if ((radJisseki.Checked ? FK01.gcnnMain.ExecuteAdapter(ReceivableReportQueries.SubMakeSqlJI(ref msg), ref ds, "")
                : FK01.gcnnMain.ExecuteAdapterPrm(ReceivableReportQueries.SubMakeSqlJ0(ref msg), ref ds, "@YM", j.YoteiTuki, "@JIG", j.JigyouCd, "@BUKA", j.BukaCd,
                    "@TAN", j.TanCd, "@GRP", j.NyukinGrpKbn, "@FR", j.SeqskCdFr, "@TO", j.SeqskCdTo)) < 0)
            {
                MessageBox.Show(FK01.gcnnMain.ErrorMessage, Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
            m_dt = ds.Tables[0];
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

        // 集計した行をテンプレートに書き、プレビュー画面で印刷または Excel 保存する
        private void Output(bool excel)
        {
            if (!Syukei()) return;
            var rep = new XlsxReport { FileName = FK01.gstrXlsDirNm + "\\FkHb_ListFmt" + MDL_LU19_Main.C_PG_ID + "_" + Title + ".xlsx" };
            rep.Report.Start(Title);
            rep.Report.File();
            rep.Page.Start(Title, "1-9999");
            for (int c = 0; c < m_dt.Columns.Count; c++) rep.Pos(c, 1, c, 1).Value = m_dt.Columns[c].ColumnName;
            for (int r = 0; r < m_dt.Rows.Count; r++)
                for (int c = 0; c < m_dt.Columns.Count; c++) rep.Pos(c, r + 2, c, r + 2).Value = m_dt.Rows[r][c];
            rep.Page.End();
            rep.Report.End();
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
