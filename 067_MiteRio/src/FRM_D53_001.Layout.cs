/*
 * Builds the screen in code: a key panel and a header panel docked at the top, a grid sheet with
 * one column per gemn_Spd1_Cl value and its hideGRP column hidden, and a status label at the
 * bottom, all placed in the inherited pnl1. It then sets the function-key captions and attaches
 * the key, click and focus handlers.
 */
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    partial class FRM_D53_001
    {
        private Panel pnlKey, pnlHd;
        private Label lblKenyuNo_Title, lblSeqKakuteiYmd, lblTanRm, lblJigyouRm, lblSoukoRm, lblSetumei;
        private Ctl_GcColorText txtKensyuNo, txtHenkYmd, txtTokskCd, txtTokskNm1, txtTokskNm2, txtGenbaCd, txtGenbaNm1, txtGenbaNm2, txtKensyuYmd, txtLeaseEndYmd, txtTanCd, txtSoukoCd;
        private Ctl_GcColorCombo cboSimeType;
        private Button btnDenMae, btnDenAto;
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main;

        private static Label Cap(string text, int x, int y) => new Label { Text = text, Location = new Point(x, y), AutoSize = true };
        private static Label Lbl(string name, int x, int y, int w) => new Label { Name = name, Location = new Point(x, y), Size = new Size(w, 20), BorderStyle = BorderStyle.FixedSingle };
        private static Ctl_GcColorText Txt(string name, int x, int y, int w, bool ro = false) => new Ctl_GcColorText { Name = name, Location = new Point(x, y), Size = new Size(w, 20), ReadOnly = ro };

        private void InitializeComponent()
        {
            pnlKey = new Panel { Name = "pnlKey", Dock = DockStyle.Top, Height = 84 };
            pnlKey.Controls.AddRange(new Control[] {
                lblKenyuNo_Title = new Label { Name = "lblKenyuNo_Title", Text = "伝票No", Location = new Point(10, 8), AutoSize = true },
                txtKensyuNo = Txt("txtKensyuNo", 80, 6, 90),
                btnDenMae = new Button { Name = "btnDenMae", Text = "前", Location = new Point(175, 5), Size = new Size(30, 22) },
                btnDenAto = new Button { Name = "btnDenAto", Text = "次", Location = new Point(207, 5), Size = new Size(30, 22) },
                Cap("返却日", 260, 8), txtHenkYmd = Txt("txtHenkYmd", 320, 6, 80),
                Cap("締切形式", 420, 8), cboSimeType = new Ctl_GcColorCombo { Name = "cboSimeType", Location = new Point(485, 6), Size = new Size(80, 20) },
                Cap("得意先", 10, 32), txtTokskCd = Txt("txtTokskCd", 80, 30, 80), txtTokskNm1 = Txt("txtTokskNm1", 165, 30, 220, true), txtTokskNm2 = Txt("txtTokskNm2", 390, 30, 220, true),
                Cap("現場", 10, 56), txtGenbaCd = Txt("txtGenbaCd", 80, 54, 80), txtGenbaNm1 = Txt("txtGenbaNm1", 165, 54, 220, true), txtGenbaNm2 = Txt("txtGenbaNm2", 390, 54, 220, true) });
            pnlHd = new Panel { Name = "pnlHd", Dock = DockStyle.Top, Height = 56 };
            pnlHd.Controls.AddRange(new Control[] {
                Cap("検収日", 10, 8), txtKensyuYmd = Txt("txtKensyuYmd", 80, 6, 80),
                Cap("リース止日", 170, 8), txtLeaseEndYmd = Txt("txtLeaseEndYmd", 245, 6, 80),
                lblSeqKakuteiYmd = new Label { Name = "lblSeqKakuteiYmd", Text = "最終請求確定日：", Location = new Point(340, 8), AutoSize = true },
                Cap("担当者", 10, 32), txtTanCd = Txt("txtTanCd", 80, 30, 60), lblTanRm = Lbl("lblTanRm", 145, 30, 100), lblJigyouRm = Lbl("lblJigyouRm", 250, 30, 100),
                Cap("倉庫", 370, 32), txtSoukoCd = Txt("txtSoukoCd", 410, 30, 50), lblSoukoRm = Lbl("lblSoukoRm", 465, 30, 100) });
            spd1_Main = new FarPoint.Win.Spread.SheetView { ColumnCount = (int)gemn_Spd1_Cl.Count_All, RowCount = 0 };
            string[] cols = { "削除", "商品コード", "品名", FK01.gstrKIKAKU_TITLE, "仕入先", "受注No", "行", "リース止日", "返却残数", "赤伝", "今回返却数", "備考", "滅失単価", "滅失", "全損単価", "全損", "整備済数", "詳細", "整備", "", FK01.gstrSYANAI_SEIBI1_TITLE, "", FK01.gstrSYANAI_SEIBI2_TITLE, "", FK01.gstrSYANAI_SEIBI3_TITLE };
            for (int i = 0; i < cols.Length; i++) spd1_Main.Columns[i].Label = cols[i];
            spd1_Main.Columns[(int)gemn_Spd1_Cl.hideGRP].Visible = false;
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
            cboSimeType.AddList("月締", 0);
            cboSimeType.AddList("都度", 2);
            txtKensyuNo.KeyDown += txtKensyuNo_KeyDown;
            txtGenbaCd.KeyDown += txtGenbaCd_KeyDown;
            btnDenMae.Click += (s, e) => MoveDenpyo(0);
            btnDenAto.Click += (s, e) => MoveDenpyo(1);
            foreach (Control c in new Control[] { txtKensyuNo, txtHenkYmd, txtTokskCd, cboSimeType, txtGenbaCd, txtKensyuYmd, txtLeaseEndYmd, txtTanCd, txtSoukoCd })
                c.GotFocus += NrmCtl_GotFocus;
            spd1.CellClick += (s, e) => ShowEditor(e.Row, e.Column, false, false);
            spd1.KeyDown += (s, e) => FncItiranKeyDown(s, e);
        }
    }
}
