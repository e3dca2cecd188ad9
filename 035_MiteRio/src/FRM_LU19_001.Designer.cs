namespace MiteRio
{
    partial class FRM_LU19_001
    {
        private System.Windows.Forms.TextBox txtYoteiTuki, txtJigyouCd, txtTanCd;
        private System.Windows.Forms.RadioButton radYotei, radJisseki;
        private FarPoint.Win.Spread.FpSpread spdList;

        private void InitializeComponent()
        {
            txtYoteiTuki = new System.Windows.Forms.TextBox { Name = "txtYoteiTuki", Location = new System.Drawing.Point(110, 10), MaxLength = 6, Width = 70 };
            txtJigyouCd = new System.Windows.Forms.TextBox { Name = "txtJigyouCd", Location = new System.Drawing.Point(110, 40), MaxLength = 4, Width = 70 };
            txtTanCd = new System.Windows.Forms.TextBox { Name = "txtTanCd", Location = new System.Drawing.Point(110, 70), MaxLength = 4, Width = 70 };
            radYotei = new System.Windows.Forms.RadioButton { Name = "radYotei", Text = "回収予定表", Location = new System.Drawing.Point(300, 10), Checked = true, AutoSize = true };
            radJisseki = new System.Windows.Forms.RadioButton { Name = "radJisseki", Text = "回収実績表", Location = new System.Drawing.Point(300, 40), AutoSize = true };
            spdList = new FarPoint.Win.Spread.FpSpread { Name = "spdList", Location = new System.Drawing.Point(10, 100), Size = new System.Drawing.Size(900, 270) };
            spdList.Sheets.Add(new FarPoint.Win.Spread.SheetView());
            pnl1.Controls.AddRange(new System.Windows.Forms.Control[] {
                new System.Windows.Forms.Label { Text = "予定月", Location = new System.Drawing.Point(10, 13), AutoSize = true },
                new System.Windows.Forms.Label { Text = "事業所", Location = new System.Drawing.Point(10, 43), AutoSize = true },
                new System.Windows.Forms.Label { Text = "担当者", Location = new System.Drawing.Point(10, 73), AutoSize = true },
                txtYoteiTuki, txtJigyouCd, txtTanCd, radYotei, radJisseki, spdList });
            lblFrmTitle.Text = Text = MDL_LU19_Main.C_MSGBOX_TITLE;
            btnF5.Text = "集計"; btnF9.Text = "印刷"; btnF10.Text = "Excel"; btnF12.Text = "終了";
            foreach (var c in new System.Windows.Forms.Control[] { btnF6, btnF7, btnF8, btnF11, lblF6, lblF7, lblF8, lblF11 }) { c.Text = ""; c.Visible = false; }
        }
    }
}
