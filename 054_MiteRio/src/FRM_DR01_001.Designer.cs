using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    partial class FRM_DR01_001
    {
        private Label _lblRentalSum_Title, _lblTokskNm2, _lblTokskNm1, _lblMntPcNm, _lblMntPgId, _lblHaitTime, _lblHaitYmd, _Label6, _Label8, _lblGotantou, _lblGotantou_Sama, _lblStartYmd, _lblGotantou_Title, _Label12,
            _lblTelNo, _lblAdr2, _lblAdr1, _lblPostNo, _Label10, _Label13, _lblGenbaNm2, _lblGenbaNm1, _lblGenbaCd, _Label14, _lblYukoKigenCd, _lblYukoKigenNm, _lblTorihikiCd, _lblTorihikiNm, _lblYukoKigen_Title,
            _lblTorihiki_Title, _lblJyuKakudo, _lblJyuKakudo_Title, _lblDenYmd, _lblMitState_Title, _lblDenYmd_Title, _lblNotice, _lblJyuRelayFl, _lblNounyuKigenCd, _lblNounyuKigenNm, _lblNounyuKigen_Title, _lblMemo,
            _lblTaxProcFl, _Label5;
        private Panel _pnlHdLine_7, _pnlHdLine_6, _pnlHdLine_5, _pnlHdLine_4, _pnlHdLine_3, _pnlHdLine_1, _pnlMitState;
        private Ctl_ColorRadio _radMitState_KariMit, _radMitState_Sit, _radMitState_Mit;
        private Ctl_GcColorText txtKnskMitNo;
        private Panel pnlHd, pnlRireki;
        private Label lblSetumei, lblRirekiPos, lblRirekiCnt, lblLogFl, lblMntYmd, lblInpManRm, lblRentalSum, lblGokeiKin;
        private Button btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast;
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main;

        private static Label T(string text, int w = 80) => new Label { Text = text, Size = new Size(w, 19), TextAlign = ContentAlignment.MiddleCenter, BackColor = Color.FromArgb(153, 221, 187) };
        private static Label V(string name, int w = 120) => new Label { Name = name, Size = new Size(w, 19), BorderStyle = BorderStyle.FixedSingle, BackColor = Color.White, TextAlign = ContentAlignment.MiddleLeft };
        private static Button B(string name, string text) => new Button { Name = name, Text = text, Size = new Size(37, 24) };

        // 子コントロールを左から順に並べた１行のパネル
        private static Panel Line(Control parent, Panel p, int y, params Control[] cs)
        {
            p.Location = new Point(4, y);
            p.Size = new Size(1240, 22);
            int x = 0;
            foreach (Control c in cs) { c.Location = new Point(x, 1); x += c.Width + 4; p.Controls.Add(c); }
            parent.Controls.Add(p);
            return p;
        }

        private void InitializeComponent()
        {
            txtKnskMitNo = new Ctl_GcColorText { Name = "txtKnskMitNo", Size = new Size(110, 19) };
            pnlHd = new Panel { Name = "pnlHd", Location = new Point(0, 30), Size = new Size(1250, 410) };
            pnl1.Controls.Add(pnlHd);
            Line(pnl1, new Panel(), 4, T("見積No"), txtKnskMitNo, T("得意先"), lblTokskNm1 = V("lblTokskNm1", 220), lblTokskNm2 = V("lblTokskNm2", 220),
                lblJyuRelayFl = new Label { Name = "lblJyuRelayFl", Text = "受注連携済", Size = new Size(90, 19), ForeColor = Color.Red, Visible = false }, lblNotice = new Label { Name = "lblNotice", Size = new Size(200, 19) });
            pnlMitState = new Panel { Name = "pnlMitState", Size = new Size(240, 20) };
            pnlMitState.Controls.AddRange(new Control[] { radMitState_Mit = new Ctl_ColorRadio { Name = "radMitState_Mit", Text = "見積", Location = new Point(0, 0), Size = new Size(70, 19), Enabled = false },
                radMitState_KariMit = new Ctl_ColorRadio { Name = "radMitState_KariMit", Text = "仮見積", Location = new Point(75, 0), Size = new Size(80, 19), Enabled = false },
                radMitState_Sit = new Ctl_ColorRadio { Name = "radMitState_Sit", Text = "失注", Location = new Point(160, 0), Size = new Size(70, 19), Enabled = false } });
            pnlHdLine_1 = Line(pnlHd, new Panel { Name = "pnlHdLine_1" }, 0, lblDenYmd_Title = T("見積日"), lblDenYmd = V("lblDenYmd", 100), lblMitState_Title = T("見積区分"), pnlMitState,
                lblJyuKakudo_Title = T("受注確度"), lblJyuKakudo = V("lblJyuKakudo", 80));
            pnlHdLine_3 = Line(pnlHd, new Panel { Name = "pnlHdLine_3" }, 24, lblTorihiki_Title = T("取引条件"), lblTorihikiCd = V("lblTorihikiCd", 50), lblTorihikiNm = V("lblTorihikiNm", 200),
                lblYukoKigen_Title = T("有効期限"), lblYukoKigenCd = V("lblYukoKigenCd", 50), lblYukoKigenNm = V("lblYukoKigenNm", 200));
            pnlHdLine_4 = Line(pnlHd, new Panel { Name = "pnlHdLine_4" }, 48, Label14 = T("現場"), lblGenbaCd = V("lblGenbaCd", 70), lblGenbaNm1 = V("lblGenbaNm1", 220), lblGenbaNm2 = V("lblGenbaNm2", 220));
            pnlHdLine_5 = Line(pnlHd, new Panel { Name = "pnlHdLine_5" }, 72, Label10 = T("住所"), lblPostNo = V("lblPostNo", 70), lblAdr1 = V("lblAdr1", 260), lblAdr2 = V("lblAdr2", 260),
                Label13 = T("TEL"), lblTelNo = V("lblTelNo", 120));
            pnlHdLine_6 = Line(pnlHd, new Panel { Name = "pnlHdLine_6" }, 96, lblGotantou_Title = T("ご担当"), lblGotantou = V("lblGotantou", 160), lblGotantou_Sama = new Label { Text = "様", Size = new Size(24, 19) },
                Label12 = T("開始日"), lblStartYmd = V("lblStartYmd", 100));
            pnlHdLine_7 = Line(pnlHd, new Panel { Name = "pnlHdLine_7" }, 120, Label6 = T("配達日"), lblHaitYmd = V("lblHaitYmd", 100), Label8 = T("配達時間"), lblHaitTime = V("lblHaitTime", 100),
                lblNounyuKigen_Title = T("納入期限"), lblNounyuKigenCd = V("lblNounyuKigenCd", 50), lblNounyuKigenNm = V("lblNounyuKigenNm", 200), Label5 = T("税処理区分", 90), lblTaxProcFl = V("lblTaxProcFl", 100));
            Line(pnlHd, new Panel(), 144, T("メモ"), lblMemo = V("lblMemo", 800));
            spd1 = new FarPoint.Win.Spread.FpSpread { Name = "spd1", Location = new Point(4, 170), Size = new Size(1240, 230) };
            spd1.Sheets.Add(spd1_Main = new FarPoint.Win.Spread.SheetView { SheetName = "Main", RowCount = 0 });
            pnlHd.Controls.Add(spd1);
            pnlRireki = Line(pnl1, new Panel { Name = "pnlRireki" }, 444, btnMoveFirst = B("btnMoveFirst", "|<"), btnMovePrevious = B("btnMovePrevious", "<"), lblRirekiPos = V("lblRirekiPos", 40), new Label { Text = "件目", Size = new Size(36, 19) },
                lblRirekiCnt = V("lblRirekiCnt", 40), new Label { Text = "件中", Size = new Size(36, 19) }, btnMoveNext = B("btnMoveNext", ">"), btnMoveLast = B("btnMoveLast", ">|"), lblLogFl = V("lblLogFl", 60),
                lblMntYmd = V("lblMntYmd", 150), lblInpManRm = V("lblInpManRm", 90), lblRentalSum_Title = T("レンタル計"), lblRentalSum = V("lblRentalSum", 110), T("合計"), lblGokeiKin = V("lblGokeiKin", 110),
                lblMntPgId = V("lblMntPgId", 60), lblMntPcNm = V("lblMntPcNm", 100));
            pnlRireki.Height = 26;
            pnlFoot.Controls.Add(lblSetumei = new Label { Name = "lblSetumei", Location = new Point(650, 4), Size = new Size(400, 19) });
            ClientSize = new Size(1264, 583);
            Name = "FRM_DR01_001";
        }
    }
}
