using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    partial class FRM_M50_001
    {
        private Panel pnlItiran, pnlKobetu, pnlKobetuBody;
        private RadioButton radSearchCd, radSearchNm, radSearchKm, radSiyoOn, radSiyoOff;
        private Ctl_GcColorText txtJoken, txtNm1, txtRm, txtKm, txtPostNo, txtAdr1, txtAdr2, txtTelno, txtFaxno;
        private Ctl_GcCdBox txtCd;
        private Ctl_GcColorCombo cboSoukoKbn;
        private Label lblCurrentName, lblMode, lblSoukoColor, lblMntYmd, lblInpman, lblCnter;
        private FarPoint.Win.Spread.FpSpread spdMaster;
        private Ani_ProgressRev Ani_ProgressRev1;
        private System.ComponentModel.BackgroundWorker bgWorkerKousin;

        private static Label Cap(string text, int x, int y) => new Label { Text = text, Location = new Point(x, y), AutoSize = true };
        private static Label Lbl(string name, int x, int y) => new Label { Name = name, Location = new Point(x, y), Size = new Size(160, 20), BorderStyle = BorderStyle.FixedSingle };
        private static Ctl_GcColorText Txt(string name, int x, int y, int w) => new Ctl_GcColorText { Name = name, Location = new Point(x, y), Size = new Size(w, 20) };

        private void InitializeComponent()
        {
            spdMaster = new FarPoint.Win.Spread.FpSpread { Name = "spdMaster", Location = new Point(10, 62), Size = new Size(770, 380) };
            spdMaster.Sheets.Add(new FarPoint.Win.Spread.SheetView { ColumnCount = 20, RowCount = 0 });
            string[] cols = { "変更ﾌﾗｸﾞ", "削除", "倉庫コード", "倉庫名", "倉庫略名", "倉庫カナ名", "郵便番号", "住所１", "住所２", "電話番号", "FAX番号", "倉庫区分値", "倉庫区分", "倉庫カラー", "使用区分値", "使用区分", "登録日時", "更新日時", "登録担当者", "更新回数" };
            for (int i = 0; i < cols.Length; i++) spdMaster.ActiveSheet.Columns[i].Label = cols[i];
            spdMaster.ActiveSheet.Columns[1].CellType = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
            pnlItiran = new Panel { Name = "pnlItiran", Dock = DockStyle.Fill };
            pnlItiran.Controls.AddRange(new Control[] {
                radSearchCd = new RadioButton { Name = "radSearchCd", Text = "コード", Location = new Point(10, 8), AutoSize = true, Checked = true },
                radSearchNm = new RadioButton { Name = "radSearchNm", Text = "倉庫名", Location = new Point(80, 8), AutoSize = true },
                radSearchKm = new RadioButton { Name = "radSearchKm", Text = "カナ名", Location = new Point(150, 8), AutoSize = true },
                txtJoken = Txt("txtJoken", 230, 8, 160),
                lblCurrentName = new Label { Name = "lblCurrentName", Location = new Point(10, 36), Size = new Size(380, 20) },
                spdMaster });
            pnlKobetuBody = new Panel { Name = "pnlKobetuBody", Location = new Point(0, 40), Size = new Size(780, 300) };
            pnlKobetuBody.Controls.AddRange(new Control[] {
                Cap("倉庫名", 10, 8), txtNm1 = Txt("txtNm1", 110, 8, 300),
                Cap("倉庫略名", 10, 34), txtRm = Txt("txtRm", 110, 34, 150),
                Cap("倉庫カナ名", 10, 60), txtKm = Txt("txtKm", 110, 60, 300),
                Cap("郵便番号", 10, 86), txtPostNo = Txt("txtPostNo", 110, 86, 80),
                Cap("住所１", 10, 112), txtAdr1 = Txt("txtAdr1", 110, 112, 400),
                Cap("住所２", 10, 138), txtAdr2 = Txt("txtAdr2", 110, 138, 400),
                Cap("電話番号", 10, 164), txtTelno = Txt("txtTelno", 110, 164, 120),
                Cap("FAX番号", 250, 164), txtFaxno = Txt("txtFaxno", 330, 164, 120),
                Cap("倉庫区分", 10, 190), cboSoukoKbn = new Ctl_GcColorCombo { Name = "cboSoukoKbn", Location = new Point(110, 190), Size = new Size(160, 20) },
                Cap("倉庫カラー", 290, 190), lblSoukoColor = new Label { Name = "lblSoukoColor", Location = new Point(370, 190), Size = new Size(40, 20), BorderStyle = BorderStyle.FixedSingle, BackColor = Color.White },
                Cap("使用区分", 10, 216), radSiyoOn = new RadioButton { Name = "radSiyoOn", Text = "使用する", Location = new Point(110, 216), AutoSize = true, Checked = true },
                radSiyoOff = new RadioButton { Name = "radSiyoOff", Text = "使用しない", Location = new Point(200, 216), AutoSize = true },
                Cap("更新日時", 10, 250), lblMntYmd = Lbl("lblMntYmd", 110, 250),
                Cap("登録担当者", 290, 250), lblInpman = Lbl("lblInpman", 370, 250),
                Cap("更新回数", 540, 250), lblCnter = Lbl("lblCnter", 620, 250) });
            txtCd = new Ctl_GcCdBox { Name = "txtCd", Location = new Point(110, 10), Size = new Size(80, 20), orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko, orgNeedValidCheck = false };
            pnlKobetu = new Panel { Name = "pnlKobetu", Dock = DockStyle.Fill, Visible = false };
            pnlKobetu.Controls.AddRange(new Control[] { Cap("倉庫コード", 10, 12), txtCd,
                lblMode = new Label { Name = "lblMode", Location = new Point(200, 10), Size = new Size(60, 20), TextAlign = ContentAlignment.MiddleCenter },
                pnlKobetuBody });
            pnl1.Controls.AddRange(new Control[] { pnlItiran, pnlKobetu });
            Ani_ProgressRev1 = new Ani_ProgressRev { Name = "Ani_ProgressRev1", Location = new Point(680, 12), Size = new Size(100, 15), Visible = false, Anchor = AnchorStyles.Top | AnchorStyles.Right };
            pnlTitle.Controls.Add(Ani_ProgressRev1);
            Ani_ProgressRev1.BringToFront();
            bgWorkerKousin = new System.ComponentModel.BackgroundWorker();
            lblFrmTitle.Text = MDL_M50_Main.C_MSGBOX_TITLE;
            Text = MDL_M50_Main.C_MSGBOX_TITLE;
            btnF5.Text = "登録";
            btnF8.Text = "個別表示";
            btnF12.Text = "終了";
            txtCd.KeyDown += txtCd_KeyDown;
            txtCd.Validated += txtCd_Validated;
            txtCd.SansyoSelected += txtCd_SansyoSelected;
            txtNm1.Validated += txtKobetuNm1_Validated;
            radSearchCd.CheckedChanged += radSearchCd_CheckedChanged;
            radSearchNm.CheckedChanged += radSearchNm_CheckedChanged;
            radSearchKm.CheckedChanged += radSearchKm_CheckedChanged;
            foreach (Control c in new Control[] { txtNm1, txtRm, txtKm, txtPostNo, txtAdr1, txtAdr2, txtTelno, txtFaxno, cboSoukoKbn }) ((TextBoxBase)c).ModifiedChanged += txtCd_ModifiedChanged;
            radSiyoOn.CheckedChanged += radSiyoOn_CheckedChanged;
            lblSoukoColor.Click += lblSoukoColor_Click;
            bgWorkerKousin.DoWork += bgWorkerKousin_DoWork;
            bgWorkerKousin.ProgressChanged += bgWorkerKousin_ProgressChanged;
            bgWorkerKousin.RunWorkerCompleted += bgWorkerKousin_RunWorkerCompleted;
        }
    }
}
