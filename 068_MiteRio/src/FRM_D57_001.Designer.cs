using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    partial class FRM_D57_001
    {
        private Panel pnlKey, pnlHd;
        private Label lblSeibiUriNo_Title, lblTanRm, lblJigyouRm, lblSoukoRm, lblMemo, lblSetumei;
        private Ctl_GcColorText txtSeibiUriNo, txtKensyuNo, txtTokskCd, txtTokskNm1, txtTokskNm2, txtGenbaCd, txtGenbaNm1, txtGenbaNm2, txtUriYmd, txtTanCd, txtSoukoCd, txtKensyuYmd, txtLeaseEndYmd, txtHenkYmd;
        private Button btnMemo, btnDenMae, btnDenAto;
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main;

        private static Label Cap(string text, int x, int y) => new Label { Text = text, Location = new Point(x, y), AutoSize = true };
        private static Label Lbl(string name, int x, int y, int w) => new Label { Name = name, Location = new Point(x, y), Size = new Size(w, 20), BorderStyle = BorderStyle.FixedSingle };
        private static Ctl_GcColorText Txt(string name, int x, int y, int w, bool ro = false) => new Ctl_GcColorText { Name = name, Location = new Point(x, y), Size = new Size(w, 20), ReadOnly = ro };

        private void InitializeComponent()
        {
            pnlKey = new Panel { Name = "pnlKey", Dock = DockStyle.Top, Height = 32 };
            pnlKey.Controls.AddRange(new Control[] {
                lblSeibiUriNo_Title = new Label { Name = "lblSeibiUriNo_Title", Text = "伝票No", Location = new Point(10, 8), AutoSize = true },
                txtSeibiUriNo = Txt("txtSeibiUriNo", 80, 6, 90),
                btnDenMae = new Button { Name = "btnDenMae", Text = "前", Location = new Point(175, 5), Size = new Size(30, 22) },
                btnDenAto = new Button { Name = "btnDenAto", Text = "次", Location = new Point(207, 5), Size = new Size(30, 22) },
                Cap("検収No", 260, 8), txtKensyuNo = Txt("txtKensyuNo", 320, 6, 90) });
            pnlHd = new Panel { Name = "pnlHd", Dock = DockStyle.Top, Height = 110 };
            pnlHd.Controls.AddRange(new Control[] {
                Cap("得意先", 10, 8), txtTokskCd = Txt("txtTokskCd", 80, 6, 80, true), txtTokskNm1 = Txt("txtTokskNm1", 165, 6, 220, true), txtTokskNm2 = Txt("txtTokskNm2", 390, 6, 220, true),
                Cap("現場", 10, 32), txtGenbaCd = Txt("txtGenbaCd", 80, 30, 80, true), txtGenbaNm1 = Txt("txtGenbaNm1", 165, 30, 220, true), txtGenbaNm2 = Txt("txtGenbaNm2", 390, 30, 220, true),
                Cap("売上日", 10, 56), txtUriYmd = Txt("txtUriYmd", 80, 54, 80),
                Cap("担当者", 170, 56), txtTanCd = Txt("txtTanCd", 225, 54, 60), lblTanRm = Lbl("lblTanRm", 290, 54, 100), lblJigyouRm = Lbl("lblJigyouRm", 395, 54, 100),
                Cap("倉庫", 510, 56), txtSoukoCd = Txt("txtSoukoCd", 550, 54, 50, true), lblSoukoRm = Lbl("lblSoukoRm", 605, 54, 100),
                Cap("検収日", 10, 80), txtKensyuYmd = Txt("txtKensyuYmd", 80, 78, 80),
                Cap("リース止日", 170, 80), txtLeaseEndYmd = Txt("txtLeaseEndYmd", 245, 78, 80),
                Cap("返却日", 335, 80), txtHenkYmd = Txt("txtHenkYmd", 385, 78, 80),
                btnMemo = new Button { Name = "btnMemo", Text = "メモ 無", Location = new Point(480, 77), Size = new Size(70, 22) },
                lblMemo = Lbl("lblMemo", 555, 78, 220) });
            spd1_Main = new FarPoint.Win.Spread.SheetView { ColumnCount = (int)fldId.Count_All, RowCount = 0 };
            string[] cols = { "処理済", "請求する", "種別", "商品コード", "品名/整備名", "数量", "単位", "単価", "原単価", "備考", "仕入先" };
            for (int i = 0; i < cols.Length; i++) spd1_Main.Columns[i].Label = cols[i];
            spd1_Main.Columns[(int)fldId.SpdHideFldLstIdx].Visible = false;
            spd1 = new FarPoint.Win.Spread.FpSpread { Name = "spd1", Dock = DockStyle.Fill };
            spd1.Sheets.Add(spd1_Main);
            lblSetumei = new Label { Name = "lblSetumei", Dock = DockStyle.Bottom, Height = 22, BorderStyle = BorderStyle.FixedSingle };
            pnl1.Controls.AddRange(new Control[] { spd1, lblSetumei, pnlHd, pnlKey });
            lblFrmTitle.Text = MDL_Main.C_MSGBOX_TITLE;
            Text = MDL_Main.C_MSGBOX_TITLE;
            btnF5.Text = "更新";
            btnF6.Text = "取消";
            btnF7.Text = "新規";
            btnF8.Text = "修正";
            btnF9.Text = "削除";
            btnF12.Text = "終了";
            txtSeibiUriNo.KeyDown += txtSeibiUriNo_KeyDown;
            txtKensyuNo.KeyDown += txtKensyuNo_KeyDown;
            btnMemo.Click += btnMemo_Click;
            btnDenMae.Click += (s, e) => MoveDenpyo(0);
            btnDenAto.Click += (s, e) => MoveDenpyo(1);
            foreach (Control c in new Control[] { txtSeibiUriNo, txtKensyuNo, txtTokskCd, txtTokskNm1, txtTokskNm2, txtGenbaCd, txtGenbaNm1, txtGenbaNm2, txtUriYmd, txtTanCd, txtSoukoCd, txtKensyuYmd, txtLeaseEndYmd, txtHenkYmd, btnMemo })
                c.GotFocus += NrmCtl_GotFocus;
            spd1.CellClick += (s, e) => ShowEditor(e.Row, e.Column, false, false);
        }
    }
}
