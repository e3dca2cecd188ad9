/*
 * Builds the form's layout: a key panel, a header panel, a grid with a row context menu, and a
 * help label, all added to the inherited pnl1. Line places captions and inputs left to right in
 * each header row, and C creates each input at height 20. Editor controls are added inside the
 * grid and hidden.
 */
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    partial class FRM_D31_001
    {
        private Panel pnlKey, pnlHd;
        private Ctl_GcColorText txtDenNo, txtHtuNo, txtSirskCd, txtSirskNm1, txtSirskNm2, txtTanCd, txtGotantou, txtTokskCd, txtGenbaCd, txtPostNo, txtAdr1, txtAdr2, txtTelNo, txtTekiCd, txtTekiNm;
        private Ctl_GcColorCombo cboTaxProcFl;
        private Ctl_ColorCheck chkKeijoFl, chkDenchoUpload;
        private Ctl_GcColorDate txtDenYmd, txtHaitYmd, txtSimeYmd;
        private Ctl_GcColorNum txtZeiSum;
        private Button btnMemo, btnFileSansyo, btnFileClear;
        private Label lblFilePath, lblSetumei;
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main;
        private GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        private Ctl_GcColorText txtEditorStr_Cd, txtEditorStr_Nm;
        private Ctl_GcColorNum txtEditorNum;
        private Ctl_GcColorDate txtEditorYmd;
        private Ctl_GcColorCombo cboEditor_Denku, cboEditor_Nyuuka, cboEditor_Tani, cboEditor_Hinsyu, cboEditor_Kazei;
        private ToolStripMenuItem mnuRowIns, mnuMultiRowIns, mnuRowUp, mnuRowDown, mnuAllRowDel;

        private static T C<T>(string name, int w) where T : Control, new() => new T { Name = name, Size = new Size(w, 20) };

        // 見出しと入力欄を左から順に並べた１行
        private static void Line(Panel p, int y, params object[] cs)
        {
            int x = 4;
            foreach (object o in cs)
            {
                // Each string argument becomes an 80×20 caption label; any other argument must be
                // a Control, or the cast throws.
                Control c = o as Control ?? new Label { Text = (string)o, Size = new Size(80, 20), TextAlign = ContentAlignment.MiddleCenter, BackColor = Color.FromArgb(153, 221, 187) };
                c.Location = new Point(x, y);
                // Controls sit 4 pixels apart: from x=4, an 80-wide caption puts the next control
                // at x=88.
                x += c.Width + 4;
                p.Controls.Add(c);
            }
        }

        private void InitializeComponent()
        {
            pnlKey = new Panel { Name = "pnlKey", Location = new Point(0, 0), Size = new Size(1250, 28) };
            pnlHd = new Panel { Name = "pnlHd", Location = new Point(0, 30), Size = new Size(1250, 150) };
            Line(pnlKey, 4, "伝票No", txtDenNo = C<Ctl_GcColorText>("txtDenNo", 100), "発注No", txtHtuNo = C<Ctl_GcColorText>("txtHtuNo", 100),
                "仕入先", txtSirskCd = C<Ctl_GcColorText>("txtSirskCd", 90), txtSirskNm1 = C<Ctl_GcColorText>("txtSirskNm1", 240), txtSirskNm2 = C<Ctl_GcColorText>("txtSirskNm2", 240));
            Line(pnlHd, 0, "税処理", cboTaxProcFl = C<Ctl_GcColorCombo>("cboTaxProcFl", 110), chkKeijoFl = new Ctl_ColorCheck { Name = "chkKeijoFl", Text = "仕入計上", Size = new Size(90, 20) },
                "仕入日", txtDenYmd = C<Ctl_GcColorDate>("txtDenYmd", 110), "入庫日", txtHaitYmd = C<Ctl_GcColorDate>("txtHaitYmd", 110), "支払締日", txtSimeYmd = C<Ctl_GcColorDate>("txtSimeYmd", 110));
            Line(pnlHd, 24, "担当者", txtTanCd = C<Ctl_GcColorText>("txtTanCd", 90), "先方担当", txtGotantou = C<Ctl_GcColorText>("txtGotantou", 160),
                "得意先", txtTokskCd = C<Ctl_GcColorText>("txtTokskCd", 90), "現場", txtGenbaCd = C<Ctl_GcColorText>("txtGenbaCd", 90));
            Line(pnlHd, 48, "納入場所", txtPostNo = C<Ctl_GcColorText>("txtPostNo", 80), txtAdr1 = C<Ctl_GcColorText>("txtAdr1", 260), txtAdr2 = C<Ctl_GcColorText>("txtAdr2", 260), "TEL", txtTelNo = C<Ctl_GcColorText>("txtTelNo", 120));
            Line(pnlHd, 72, "摘要", txtTekiCd = C<Ctl_GcColorText>("txtTekiCd", 80), txtTekiNm = C<Ctl_GcColorText>("txtTekiNm", 320), btnMemo = new Button { Name = "btnMemo", Text = "メモ", Size = new Size(60, 22) },
                "内/外税計", txtZeiSum = C<Ctl_GcColorNum>("txtZeiSum", 110));
            Line(pnlHd, 96, "ファイル", lblFilePath = new Label { Name = "lblFilePath", Size = new Size(500, 20), BorderStyle = BorderStyle.FixedSingle },
                btnFileSansyo = new Button { Name = "btnFileSansyo", Text = "参照", Size = new Size(60, 22) }, btnFileClear = new Button { Name = "btnFileClear", Text = "クリア", Size = new Size(60, 22) },
                chkDenchoUpload = new Ctl_ColorCheck { Name = "chkDenchoUpload", Text = "電帳アップロード", Size = new Size(150, 20) });
            spd1 = new FarPoint.Win.Spread.FpSpread { Name = "spd1", Location = new Point(4, 184), Size = new Size(1240, 250), ContextMenuStrip = new ContextMenuStrip() };
            spd1.Sheets.Add(spd1_Main = new FarPoint.Win.Spread.SheetView { SheetName = "Main", RowCount = 0 });
            spd1.ContextMenuStrip.Items.AddRange(new ToolStripItem[] { mnuRowIns = new ToolStripMenuItem("行挿入(&I)"), mnuMultiRowIns = new ToolStripMenuItem("複数行挿入(&A)"),
                mnuRowUp = new ToolStripMenuItem("行を上へ(&U)"), mnuRowDown = new ToolStripMenuItem("行を下へ(&D)"), mnuAllRowDel = new ToolStripMenuItem("全行削除(&L)") });
            spd1.Controls.AddRange(new Control[] { txtEditorStr_Cd = new Ctl_GcColorText(), txtEditorStr_Nm = new Ctl_GcColorText(), txtEditorNum = new Ctl_GcColorNum(), txtEditorYmd = new Ctl_GcColorDate(),
                cboEditor_Denku = new Ctl_GcColorCombo(), cboEditor_Nyuuka = new Ctl_GcColorCombo(), cboEditor_Tani = new Ctl_GcColorCombo(), cboEditor_Hinsyu = new Ctl_GcColorCombo(), cboEditor_Kazei = new Ctl_GcColorCombo() });
            foreach (Control c in spd1.Controls) c.Visible = false;
            txtEditorStr_Cd.SideButtons.Add(new GrapeCity.Win.Editors.DropDownButton());
            txtEditorStr_Nm.SideButtons.Add(new GrapeCity.Win.Editors.DropDownButton());
            txtEditorNum.SideButtons.Add(new GrapeCity.Win.Editors.DropDownButton());
            foreach (string t in new[] { "未納", "一部", "全数" }) cboEditor_Nyuuka.Items.Add(t);
            GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut();
            lblSetumei = new Label { Name = "lblSetumei", Location = new Point(4, 438), Size = new Size(1240, 19) };
            pnl1.Controls.AddRange(new Control[] { pnlKey, pnlHd, spd1, lblSetumei });
            pnl1.Size = new Size(1264, 462);
            lblFrmTitle.Text = MDL_D31_Main.C_MSGBOX_TITLE;
            btnF5.Text = "更新"; btnF6.Text = "取消"; btnF7.Text = "新規"; btnF8.Text = "修正"; btnF9.Text = "削除"; btnF10.Text = "複写"; btnF11.Text = "明細拡大"; btnF12.Text = "終了";
            ClientSize = new Size(1264, 583);
            Name = "FRM_D31_001";
            Text = MDL_D31_Main.C_MSGBOX_TITLE;
        }
    }
}
