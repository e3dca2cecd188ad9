/*
 * Builds the form's controls in code: order-number box, four navigation buttons, bordered value
 * labels and an eleven-column grid, then wires their events.
 */
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    partial class FRM_DR21_001
    {
        private Ctl_GcColorText txtDenNo;
        private Label lblRirekiPos, lblRirekiCnt, lblDenYmd, lblSirskNm1, lblNoukiYmd, lblTanRm, lblTokskRm, lblGenbaNm1, lblTekiNm, lblGokeikin, lblLogFl, lblMntYmd, lblInpmanRm;
        private Button btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast;
        private FarPoint.Win.Spread.FpSpread spdBody;

        private void InitializeComponent()
        {
            txtDenNo = new Ctl_GcColorText { Name = "txtDenNo", Location = new Point(100, 8), Size = new Size(110, 20) };
            spdBody = new FarPoint.Win.Spread.FpSpread { Name = "spdBody", Location = new Point(10, 150), Size = new Size(900, 200) };
            spdBody.Sheets.Add(new FarPoint.Win.Spread.SheetView { ColumnCount = 11, RowCount = 0 });
            btnMoveFirst = new Button { Name = "btnMoveFirst", Text = "<<", Location = new Point(560, 6), Size = new Size(40, 24) };
            btnMovePrevious = new Button { Name = "btnMovePrevious", Text = "<", Location = new Point(600, 6), Size = new Size(40, 24) };
            btnMoveNext = new Button { Name = "btnMoveNext", Text = ">", Location = new Point(740, 6), Size = new Size(40, 24) };
            btnMoveLast = new Button { Name = "btnMoveLast", Text = ">>", Location = new Point(780, 6), Size = new Size(40, 24) };
            pnl1.Controls.AddRange(new Control[] {
                new Label { Text = "伝票No", Location = new Point(10, 11), AutoSize = true }, txtDenNo,
                btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast,
                lblRirekiPos = new Label { Name = "lblRirekiPos", Location = new Point(645, 10), Size = new Size(40, 20), TextAlign = ContentAlignment.MiddleRight },
                new Label { Text = "/", Location = new Point(687, 10), AutoSize = true },
                lblRirekiCnt = new Label { Name = "lblRirekiCnt", Location = new Point(697, 10), Size = new Size(40, 20) },
                new Label { Text = "発注日", Location = new Point(10, 40), AutoSize = true }, lblDenYmd = new Label { Name = "lblDenYmd", Location = new Point(100, 40), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "仕入先", Location = new Point(310, 40), AutoSize = true }, lblSirskNm1 = new Label { Name = "lblSirskNm1", Location = new Point(400, 40), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "納期", Location = new Point(610, 40), AutoSize = true }, lblNoukiYmd = new Label { Name = "lblNoukiYmd", Location = new Point(700, 40), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "担当者", Location = new Point(10, 66), AutoSize = true }, lblTanRm = new Label { Name = "lblTanRm", Location = new Point(100, 66), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "得意先", Location = new Point(310, 66), AutoSize = true }, lblTokskRm = new Label { Name = "lblTokskRm", Location = new Point(400, 66), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "現場", Location = new Point(610, 66), AutoSize = true }, lblGenbaNm1 = new Label { Name = "lblGenbaNm1", Location = new Point(700, 66), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "摘要", Location = new Point(10, 92), AutoSize = true }, lblTekiNm = new Label { Name = "lblTekiNm", Location = new Point(100, 92), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "合計金額", Location = new Point(310, 92), AutoSize = true }, lblGokeikin = new Label { Name = "lblGokeikin", Location = new Point(400, 92), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "更新区分", Location = new Point(610, 92), AutoSize = true }, lblLogFl = new Label { Name = "lblLogFl", Location = new Point(700, 92), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "更新日時", Location = new Point(10, 118), AutoSize = true }, lblMntYmd = new Label { Name = "lblMntYmd", Location = new Point(100, 118), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                new Label { Text = "入力者", Location = new Point(310, 118), AutoSize = true }, lblInpmanRm = new Label { Name = "lblInpmanRm", Location = new Point(400, 118), Size = new Size(200, 20), BorderStyle = BorderStyle.FixedSingle },
                spdBody });
            lblFrmTitle.Text = MDL_DR21_Main.C_MSGBOX_TITLE;
            btnF12.Text = "終了";
            btnF5.Text = btnF6.Text = btnF7.Text = btnF8.Text = btnF9.Text = btnF10.Text = btnF11.Text = "";
            Text = MDL_DR21_Main.C_MSGBOX_TITLE;
            string[] hd = { "行", "商品コード", "商品名", "規格", "倉庫", "数量", "単位", "単価", "金額", "入荷区分", "備考" };
            for (int i = 0; i < hd.Length; i++) spdBody.ActiveSheet.Columns[i].Label = hd[i];
            txtDenNo.KeyDown += txtDenNo_KeyDown;
            btnMoveFirst.Click += btnMove_Click; btnMovePrevious.Click += btnMove_Click; btnMoveNext.Click += btnMove_Click; btnMoveLast.Click += btnMove_Click;
        }
    }
}
