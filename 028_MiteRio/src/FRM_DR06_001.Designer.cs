namespace MiteRio
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class FRM_DR06_001 : FRM_COM01_001
    {

        // 'Windows フォーム デザイナーで必要です。
        private System.ComponentModel.IContainer components;

        // メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
        // Windows フォーム デザイナーを使用して変更できます。  
        // コード エディターを使って変更しないでください。
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            var CellType23 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType24 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType25 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType26 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType27 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType28 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType29 = new FarPoint.Win.Spread.CellType.TextCellType();
            var NumberCellType6 = new FarPoint.Win.Spread.CellType.NumberCellType();
            var NumberCellType7 = new FarPoint.Win.Spread.CellType.NumberCellType();
            var NumberCellType8 = new FarPoint.Win.Spread.CellType.NumberCellType();
            var NumberCellType9 = new FarPoint.Win.Spread.CellType.NumberCellType();
            var CellType30 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CheckBoxCellType2 = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
            var CellType31 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType32 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType33 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType34 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType35 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType36 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType37 = new FarPoint.Win.Spread.CellType.TextCellType();
            var NumberCellType10 = new FarPoint.Win.Spread.CellType.NumberCellType();
            var CellType38 = new FarPoint.Win.Spread.CellType.TextCellType();
            var NumberCellType11 = new FarPoint.Win.Spread.CellType.NumberCellType();
            var CellType39 = new FarPoint.Win.Spread.CellType.TextCellType();
            var CellType40 = new FarPoint.Win.Spread.CellType.TextCellType();
            Ani_ProgressRev1 = new Ani_ProgressRev();
            grpKey = new System.Windows.Forms.GroupBox();
            pnlKey = new System.Windows.Forms.Panel();
            lblTaxProcFl = new System.Windows.Forms.Label();
            lblSimeType = new System.Windows.Forms.Label();
            lblGenkakeFl = new System.Windows.Forms.Label();
            Label5 = new System.Windows.Forms.Label();
            lblZeiKbn_Title = new System.Windows.Forms.Label();
            lblMitNo = new System.Windows.Forms.Label();
            lblImport = new System.Windows.Forms.Label();
            lblMitNo_Title = new System.Windows.Forms.Label();
            lblTokskNm2 = new System.Windows.Forms.Label();
            txtKnskJyuNo = new Ctl_GcColorText(components);
            DropDownButton2 = new GrapeCity.Win.Editors.DropDownButton();
            lblKnskJyuNo_Title = new System.Windows.Forms.Label();
            lblTokskNm1 = new System.Windows.Forms.Label();
            lblTokskCd = new System.Windows.Forms.Label();
            lblToksk_Title = new System.Windows.Forms.Label();
            lblGenbaNm2 = new System.Windows.Forms.Label();
            lblGenbaNm1 = new System.Windows.Forms.Label();
            lblGenbaCd = new System.Windows.Forms.Label();
            lblGenba_Title = new System.Windows.Forms.Label();
            grpHd = new System.Windows.Forms.GroupBox();
            pnlHd = new System.Windows.Forms.Panel();
            pnlHdLine_filepath = new System.Windows.Forms.Panel();
            lblFilePath = new System.Windows.Forms.LinkLabel();
            Label4 = new System.Windows.Forms.Label();
            Panel2 = new System.Windows.Forms.Panel();
            lblSimeYmdFirst = new System.Windows.Forms.Label();
            pnlSimeYmdFirst = new System.Windows.Forms.Panel();
            lblSimeYmd = new System.Windows.Forms.Label();
            radSimeYmdFirst_SimeSitei = new Ctl_ColorRadio();
            radSimeYmdFirst_UriKijun = new Ctl_ColorRadio();
            Panel1 = new System.Windows.Forms.Panel();
            lblMemo = new System.Windows.Forms.Label();
            lblTekiNm = new System.Windows.Forms.Label();
            lblTekiyou_Title = new System.Windows.Forms.Label();
            lblTekiCd = new System.Windows.Forms.Label();
            btnMemo = new System.Windows.Forms.Button();
            pnlHdLine_6 = new System.Windows.Forms.Panel();
            lblKenmei = new System.Windows.Forms.Label();
            lblKenmei_Title = new System.Windows.Forms.Label();
            lblTokskTno = new System.Windows.Forms.Label();
            lblTokskTno_Title = new System.Windows.Forms.Label();
            pnlHdLine_5 = new System.Windows.Forms.Panel();
            lblTanto_Title = new System.Windows.Forms.Label();
            lblTanRm = new System.Windows.Forms.Label();
            lblJigyou_Title = new System.Windows.Forms.Label();
            lblGotantou = new System.Windows.Forms.Label();
            lblTanCd = new System.Windows.Forms.Label();
            lblJigyouRm = new System.Windows.Forms.Label();
            lblGotantou_Title = new System.Windows.Forms.Label();
            lblGotantou_Sama = new System.Windows.Forms.Label();
            pnlHdLine_3 = new System.Windows.Forms.Panel();
            Label9 = new System.Windows.Forms.Label();
            lblUnsoTanCd = new System.Windows.Forms.Label();
            lblJyuYmd_Title = new System.Windows.Forms.Label();
            lblDenYmd = new System.Windows.Forms.Label();
            lblUnsoTanNm = new System.Windows.Forms.Label();
            lblStartYmd_Title = new System.Windows.Forms.Label();
            lblStartYmd = new System.Windows.Forms.Label();
            lblHaitYmd_Title = new System.Windows.Forms.Label();
            lblHaitYmd = new System.Windows.Forms.Label();
            lblHaitTime = new System.Windows.Forms.Label();
            lblHaitTime_Title = new System.Windows.Forms.Label();
            pnlHdLine_2 = new System.Windows.Forms.Panel();
            lblAdr_Title = new System.Windows.Forms.Label();
            lblPostNo = new System.Windows.Forms.Label();
            lblAdr1 = new System.Windows.Forms.Label();
            lblAdr2 = new System.Windows.Forms.Label();
            pnlHdLine_1 = new System.Windows.Forms.Panel();
            lblTelNo = new System.Windows.Forms.Label();
            lblTelNo_Title = new System.Windows.Forms.Label();
            lblNotice = new System.Windows.Forms.Label();
            pnlSetumei = new System.Windows.Forms.Panel();
            lblSetumei = new System.Windows.Forms.Label();
            grpBd = new System.Windows.Forms.GroupBox();
            pnlBd_Spd = new System.Windows.Forms.Panel();
            spd1 = new FarPoint.Win.Spread.FpSpread();
            spd1_Main = new FarPoint.Win.Spread.SheetView();
            pnlBd_Total = new System.Windows.Forms.Panel();
            lblZeiSum = new System.Windows.Forms.Label();
            lblZeiOffSum = new System.Windows.Forms.Label();
            lblZeiOffSum_Title = new System.Windows.Forms.Label();
            lblKihonSum = new System.Windows.Forms.Label();
            lblKihonSum_Title = new System.Windows.Forms.Label();
            lblOtherSum = new System.Windows.Forms.Label();
            lblOtherSum_Title = new System.Windows.Forms.Label();
            Label3 = new System.Windows.Forms.Label();
            lblJurSum = new System.Windows.Forms.Label();
            lblJurSum_Title = new System.Windows.Forms.Label();
            lblGokeiKin = new System.Windows.Forms.Label();
            lblGokeiKin_Title = new System.Windows.Forms.Label();
            lblZeiSum_Title = new System.Windows.Forms.Label();
            lblArariRitu = new System.Windows.Forms.Label();
            lblArariRitu_Title = new System.Windows.Forms.Label();
            lblArariGak = new System.Windows.Forms.Label();
            lblArariGak_Title = new System.Windows.Forms.Label();
            lblRentalSum = new System.Windows.Forms.Label();
            lblRentalSum_Title = new System.Windows.Forms.Label();
            pnlRireki = new System.Windows.Forms.Panel();
            btnMoveLast = new System.Windows.Forms.Button();
            btnMoveNext = new System.Windows.Forms.Button();
            lblLogFl = new System.Windows.Forms.Label();
            lblMntYmd = new System.Windows.Forms.Label();
            lblInpManRm = new System.Windows.Forms.Label();
            Label1 = new System.Windows.Forms.Label();
            lblRirekiCnt = new System.Windows.Forms.Label();
            Label2 = new System.Windows.Forms.Label();
            lblRirekiPos = new System.Windows.Forms.Label();
            btnMovePrevious = new System.Windows.Forms.Button();
            btnMoveFirst = new System.Windows.Forms.Button();
            GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(components);
            lblMntPgId = new System.Windows.Forms.Label();
            lblMntPcNm = new System.Windows.Forms.Label();
            lblGotantouCd = new System.Windows.Forms.Label();
            pnlFoot.SuspendLayout();
            pnlTitle.SuspendLayout();
            pnl1.SuspendLayout();
            grpKey.SuspendLayout();
            pnlKey.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)txtKnskJyuNo).BeginInit();
            grpHd.SuspendLayout();
            pnlHd.SuspendLayout();
            pnlHdLine_filepath.SuspendLayout();
            Panel2.SuspendLayout();
            pnlSimeYmdFirst.SuspendLayout();
            Panel1.SuspendLayout();
            pnlHdLine_6.SuspendLayout();
            pnlHdLine_5.SuspendLayout();
            pnlHdLine_3.SuspendLayout();
            pnlHdLine_2.SuspendLayout();
            pnlHdLine_1.SuspendLayout();
            pnlSetumei.SuspendLayout();
            grpBd.SuspendLayout();
            pnlBd_Spd.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)spd1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)spd1_Main).BeginInit();
            pnlBd_Total.SuspendLayout();
            pnlRireki.SuspendLayout();
            SuspendLayout();
            // 
            // pnlFoot
            // 
            pnlFoot.Controls.Add(lblMntPgId);
            pnlFoot.Controls.Add(lblMntPcNm);
            pnlFoot.Controls.Add(pnlRireki);
            pnlFoot.Controls.Add(lblNotice);
            pnlFoot.Location = new System.Drawing.Point(0, 541);
            pnlFoot.Size = new System.Drawing.Size(1264, 42);
            pnlFoot.TabIndex = 3;
            pnlFoot.Controls.SetChildIndex(lblF6, 0);
            pnlFoot.Controls.SetChildIndex(lblF7, 0);
            pnlFoot.Controls.SetChildIndex(lblF8, 0);
            pnlFoot.Controls.SetChildIndex(lblF9, 0);
            pnlFoot.Controls.SetChildIndex(lblF10, 0);
            pnlFoot.Controls.SetChildIndex(lblF11, 0);
            pnlFoot.Controls.SetChildIndex(lblF12, 0);
            pnlFoot.Controls.SetChildIndex(lblF5, 0);
            pnlFoot.Controls.SetChildIndex(btnF9, 0);
            pnlFoot.Controls.SetChildIndex(btnF10, 0);
            pnlFoot.Controls.SetChildIndex(btnF8, 0);
            pnlFoot.Controls.SetChildIndex(btnF11, 0);
            pnlFoot.Controls.SetChildIndex(btnF7, 0);
            pnlFoot.Controls.SetChildIndex(btnF12, 0);
            pnlFoot.Controls.SetChildIndex(lblNotice, 0);
            pnlFoot.Controls.SetChildIndex(btnF6, 0);
            pnlFoot.Controls.SetChildIndex(btnF5, 0);
            pnlFoot.Controls.SetChildIndex(pnlRireki, 0);
            pnlFoot.Controls.SetChildIndex(lblMntPcNm, 0);
            pnlFoot.Controls.SetChildIndex(lblMntPgId, 0);
            // 
            // btnF5
            // 
            btnF5.Enabled = false;
            btnF5.Text = "";
            btnF5.Visible = false;
            // 
            // btnF7
            // 
            btnF7.Enabled = false;
            btnF7.Text = "";
            btnF7.Visible = false;
            // 
            // btnF11
            // 
            btnF11.Enabled = false;
            btnF11.Text = "";
            btnF11.Visible = false;
            // 
            // btnF8
            // 
            btnF8.Enabled = false;
            btnF8.Text = "";
            btnF8.Visible = false;
            // 
            // btnF10
            // 
            btnF10.Enabled = false;
            btnF10.Text = "";
            btnF10.Visible = false;
            // 
            // btnF9
            // 
            btnF9.Enabled = false;
            btnF9.Text = "";
            btnF9.Visible = false;
            // 
            // pnlTitle
            // 
            pnlTitle.Controls.Add(Ani_ProgressRev1);
            pnlTitle.Size = new System.Drawing.Size(1264, 34);
            pnlTitle.TabIndex = 0;
            pnlTitle.Controls.SetChildIndex(Ani_ProgressRev1, 0);
            pnlTitle.Controls.SetChildIndex(lblFrmTitle, 0);
            // 
            // lblF5
            // 
            lblF5.Visible = false;
            // 
            // lblF11
            // 
            lblF11.Visible = false;
            // 
            // lblF10
            // 
            lblF10.Visible = false;
            // 
            // lblF9
            // 
            lblF9.Visible = false;
            // 
            // lblF8
            // 
            lblF8.Visible = false;
            // 
            // lblF7
            // 
            lblF7.Visible = false;
            // 
            // lblFrmTitle
            // 
            lblFrmTitle.TabIndex = 0;
            lblFrmTitle.Text = "受注更新履歴照会";
            // 
            // pnl1
            // 
            pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            pnl1.Controls.Add(grpBd);
            pnl1.Controls.Add(grpHd);
            pnl1.Controls.Add(grpKey);
            pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
            pnl1.Location = new System.Drawing.Point(0, 34);
            pnl1.Size = new System.Drawing.Size(1264, 480);
            pnl1.TabIndex = 1;
            // 
            // Ani_ProgressRev1
            // 
            Ani_ProgressRev1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent;
            Ani_ProgressRev1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            Ani_ProgressRev1.Location = new System.Drawing.Point(1152, 12);
            Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            Ani_ProgressRev1.Size = new System.Drawing.Size(100, 15);
            Ani_ProgressRev1.StepInterval = 100;
            Ani_ProgressRev1.TabIndex = 1;
            Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed;
            Ani_ProgressRev1.Visible = false;
            // 
            // grpKey
            // 
            grpKey.BackColor = System.Drawing.Color.Transparent;
            grpKey.Controls.Add(pnlKey);
            grpKey.Dock = System.Windows.Forms.DockStyle.Top;
            grpKey.Location = new System.Drawing.Point(0, 0);
            grpKey.Name = "grpKey";
            grpKey.Size = new System.Drawing.Size(1262, 63);
            grpKey.TabIndex = 1;
            grpKey.TabStop = false;
            grpKey.Text = "伝票指定";
            // 
            // pnlKey
            // 
            pnlKey.Controls.Add(lblTaxProcFl);
            pnlKey.Controls.Add(lblSimeType);
            pnlKey.Controls.Add(lblGenkakeFl);
            pnlKey.Controls.Add(Label5);
            pnlKey.Controls.Add(lblZeiKbn_Title);
            pnlKey.Controls.Add(lblMitNo);
            pnlKey.Controls.Add(lblImport);
            pnlKey.Controls.Add(lblMitNo_Title);
            pnlKey.Controls.Add(lblTokskNm2);
            pnlKey.Controls.Add(txtKnskJyuNo);
            pnlKey.Controls.Add(lblKnskJyuNo_Title);
            pnlKey.Controls.Add(lblTokskNm1);
            pnlKey.Controls.Add(lblTokskCd);
            pnlKey.Controls.Add(lblToksk_Title);
            pnlKey.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlKey.Location = new System.Drawing.Point(3, 16);
            pnlKey.Name = "pnlKey";
            pnlKey.Size = new System.Drawing.Size(1256, 44);
            pnlKey.TabIndex = 0;
            // 
            // lblTaxProcFl
            // 
            lblTaxProcFl.BackColor = System.Drawing.Color.White;
            lblTaxProcFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTaxProcFl.ForeColor = System.Drawing.Color.Black;
            lblTaxProcFl.Location = new System.Drawing.Point(756, 1);
            lblTaxProcFl.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTaxProcFl.Name = "lblTaxProcFl";
            lblTaxProcFl.Size = new System.Drawing.Size(90, 19);
            lblTaxProcFl.TabIndex = 113;
            lblTaxProcFl.Text = "請求時外税";
            lblTaxProcFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblSimeType
            // 
            lblSimeType.BackColor = System.Drawing.Color.White;
            lblSimeType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblSimeType.ForeColor = System.Drawing.Color.Black;
            lblSimeType.Location = new System.Drawing.Point(545, 1);
            lblSimeType.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSimeType.Name = "lblSimeType";
            lblSimeType.Size = new System.Drawing.Size(90, 19);
            lblSimeType.TabIndex = 114;
            lblSimeType.Text = "月締";
            lblSimeType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGenkakeFl
            // 
            lblGenkakeFl.AutoSize = true;
            lblGenkakeFl.BackColor = System.Drawing.Color.Transparent;
            lblGenkakeFl.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblGenkakeFl.ForeColor = System.Drawing.Color.Black;
            lblGenkakeFl.Location = new System.Drawing.Point(857, 4);
            lblGenkakeFl.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGenkakeFl.Name = "lblGenkakeFl";
            lblGenkakeFl.Size = new System.Drawing.Size(49, 13);
            lblGenkakeFl.TabIndex = 110;
            lblGenkakeFl.Text = "掛売上";
            lblGenkakeFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label5
            // 
            Label5.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label5.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            Label5.ForeColor = System.Drawing.Color.Black;
            Label5.Location = new System.Drawing.Point(666, 1);
            Label5.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label5.Name = "Label5";
            Label5.Size = new System.Drawing.Size(90, 19);
            Label5.TabIndex = 111;
            Label5.Text = "税処理区分";
            Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblZeiKbn_Title
            // 
            lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblZeiKbn_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black;
            lblZeiKbn_Title.Location = new System.Drawing.Point(455, 1);
            lblZeiKbn_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblZeiKbn_Title.Name = "lblZeiKbn_Title";
            lblZeiKbn_Title.Size = new System.Drawing.Size(90, 19);
            lblZeiKbn_Title.TabIndex = 112;
            lblZeiKbn_Title.Text = "締切形式";
            lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblMitNo
            // 
            lblMitNo.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblMitNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblMitNo.ForeColor = System.Drawing.Color.Black;
            lblMitNo.Location = new System.Drawing.Point(318, 1);
            lblMitNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMitNo.Name = "lblMitNo";
            lblMitNo.Size = new System.Drawing.Size(80, 19);
            lblMitNo.TabIndex = 14;
            lblMitNo.Text = "XXXXQXXXX";
            lblMitNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            lblMitNo.UseMnemonic = false;
            // 
            // lblImport
            // 
            lblImport.ForeColor = System.Drawing.Color.Blue;
            lblImport.Location = new System.Drawing.Point(813, 22);
            lblImport.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblImport.Name = "lblImport";
            lblImport.Size = new System.Drawing.Size(80, 19);
            lblImport.TabIndex = 109;
            lblImport.Text = "インポート";
            lblImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblMitNo_Title
            // 
            lblMitNo_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblMitNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblMitNo_Title.ForeColor = System.Drawing.Color.Black;
            lblMitNo_Title.Location = new System.Drawing.Point(227, 1);
            lblMitNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMitNo_Title.Name = "lblMitNo_Title";
            lblMitNo_Title.Size = new System.Drawing.Size(90, 19);
            lblMitNo_Title.TabIndex = 13;
            lblMitNo_Title.Text = "見積No";
            lblMitNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            lblMitNo_Title.UseMnemonic = false;
            // 
            // lblTokskNm2
            // 
            lblTokskNm2.BackColor = System.Drawing.Color.White;
            lblTokskNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTokskNm2.ForeColor = System.Drawing.Color.Black;
            lblTokskNm2.Location = new System.Drawing.Point(519, 22);
            lblTokskNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskNm2.Name = "lblTokskNm2";
            lblTokskNm2.Size = new System.Drawing.Size(290, 19);
            lblTokskNm2.TabIndex = 12;
            lblTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblTokskNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            lblTokskNm2.UseMnemonic = false;
            // 
            // txtKnskJyuNo
            // 
            txtKnskJyuNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtKnskJyuNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtKnskJyuNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtKnskJyuNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            txtKnskJyuNo.DisabledBackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            txtKnskJyuNo.DisabledForeColor = System.Drawing.Color.Black;
            txtKnskJyuNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtKnskJyuNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtKnskJyuNo.Format = "Aa9";
            txtKnskJyuNo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtKnskJyuNo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtKnskJyuNo.Location = new System.Drawing.Point(91, 1);
            txtKnskJyuNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            txtKnskJyuNo.MaxLength = 9;
            txtKnskJyuNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char;
            txtKnskJyuNo.Name = "txtKnskJyuNo";
            txtKnskJyuNo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] { DropDownButton2 });
            txtKnskJyuNo.Size = new System.Drawing.Size(90, 19);
            txtKnskJyuNo.TabIndex = 3;
            txtKnskJyuNo.Text = "XXXXQXXXX";
            // 
            // DropDownButton2
            // 
            DropDownButton2.Name = "DropDownButton2";
            // 
            // lblKnskJyuNo_Title
            // 
            lblKnskJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblKnskJyuNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblKnskJyuNo_Title.ForeColor = System.Drawing.Color.Black;
            lblKnskJyuNo_Title.Location = new System.Drawing.Point(0, 1);
            lblKnskJyuNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKnskJyuNo_Title.Name = "lblKnskJyuNo_Title";
            lblKnskJyuNo_Title.Size = new System.Drawing.Size(90, 19);
            lblKnskJyuNo_Title.TabIndex = 2;
            lblKnskJyuNo_Title.Text = "受注No";
            lblKnskJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTokskNm1
            // 
            lblTokskNm1.BackColor = System.Drawing.Color.White;
            lblTokskNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTokskNm1.ForeColor = System.Drawing.Color.Black;
            lblTokskNm1.Location = new System.Drawing.Point(227, 22);
            lblTokskNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskNm1.Name = "lblTokskNm1";
            lblTokskNm1.Size = new System.Drawing.Size(290, 19);
            lblTokskNm1.TabIndex = 11;
            lblTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblTokskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            lblTokskNm1.UseMnemonic = false;
            // 
            // lblTokskCd
            // 
            lblTokskCd.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTokskCd.ForeColor = System.Drawing.Color.Black;
            lblTokskCd.Location = new System.Drawing.Point(91, 22);
            lblTokskCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskCd.Name = "lblTokskCd";
            lblTokskCd.Size = new System.Drawing.Size(136, 19);
            lblTokskCd.TabIndex = 5;
            lblTokskCd.Text = "XXXXQXXXXQXXXX";
            lblTokskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblToksk_Title
            // 
            lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblToksk_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblToksk_Title.ForeColor = System.Drawing.Color.Black;
            lblToksk_Title.Location = new System.Drawing.Point(0, 22);
            lblToksk_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblToksk_Title.Name = "lblToksk_Title";
            lblToksk_Title.Size = new System.Drawing.Size(90, 19);
            lblToksk_Title.TabIndex = 4;
            lblToksk_Title.Text = "得意先";
            lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblGenbaNm2
            // 
            lblGenbaNm2.BackColor = System.Drawing.Color.White;
            lblGenbaNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblGenbaNm2.ForeColor = System.Drawing.Color.Black;
            lblGenbaNm2.Location = new System.Drawing.Point(455, 1);
            lblGenbaNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGenbaNm2.Name = "lblGenbaNm2";
            lblGenbaNm2.Size = new System.Drawing.Size(290, 19);
            lblGenbaNm2.TabIndex = 12;
            lblGenbaNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblGenbaNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            lblGenbaNm2.UseMnemonic = false;
            // 
            // lblGenbaNm1
            // 
            lblGenbaNm1.BackColor = System.Drawing.Color.White;
            lblGenbaNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblGenbaNm1.ForeColor = System.Drawing.Color.Black;
            lblGenbaNm1.Location = new System.Drawing.Point(166, 1);
            lblGenbaNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGenbaNm1.Name = "lblGenbaNm1";
            lblGenbaNm1.Size = new System.Drawing.Size(290, 19);
            lblGenbaNm1.TabIndex = 11;
            lblGenbaNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblGenbaNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            lblGenbaNm1.UseMnemonic = false;
            // 
            // lblGenbaCd
            // 
            lblGenbaCd.BackColor = System.Drawing.Color.White;
            lblGenbaCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblGenbaCd.ForeColor = System.Drawing.Color.Black;
            lblGenbaCd.Location = new System.Drawing.Point(91, 1);
            lblGenbaCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGenbaCd.Name = "lblGenbaCd";
            lblGenbaCd.Size = new System.Drawing.Size(75, 19);
            lblGenbaCd.TabIndex = 10;
            lblGenbaCd.Text = "XXXXQX";
            lblGenbaCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGenba_Title
            // 
            lblGenba_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblGenba_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblGenba_Title.ForeColor = System.Drawing.Color.Black;
            lblGenba_Title.Location = new System.Drawing.Point(0, 1);
            lblGenba_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGenba_Title.Name = "lblGenba_Title";
            lblGenba_Title.Size = new System.Drawing.Size(90, 19);
            lblGenba_Title.TabIndex = 9;
            lblGenba_Title.Text = "現場";
            lblGenba_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // grpHd
            // 
            grpHd.BackColor = System.Drawing.Color.Transparent;
            grpHd.Controls.Add(pnlHd);
            grpHd.Dock = System.Windows.Forms.DockStyle.Top;
            grpHd.Location = new System.Drawing.Point(0, 63);
            grpHd.Name = "grpHd";
            grpHd.Size = new System.Drawing.Size(1262, 213);
            grpHd.TabIndex = 2;
            grpHd.TabStop = false;
            grpHd.Text = "基本情報";
            // 
            // pnlHd
            // 
            pnlHd.AutoScroll = true;
            pnlHd.Controls.Add(pnlHdLine_filepath);
            pnlHd.Controls.Add(Panel2);
            pnlHd.Controls.Add(Panel1);
            pnlHd.Controls.Add(pnlHdLine_6);
            pnlHd.Controls.Add(pnlHdLine_5);
            pnlHd.Controls.Add(pnlHdLine_3);
            pnlHd.Controls.Add(pnlHdLine_2);
            pnlHd.Controls.Add(pnlHdLine_1);
            pnlHd.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlHd.Location = new System.Drawing.Point(3, 16);
            pnlHd.Name = "pnlHd";
            pnlHd.Size = new System.Drawing.Size(1256, 194);
            pnlHd.TabIndex = 0;
            // 
            // pnlHdLine_filepath
            // 
            pnlHdLine_filepath.Controls.Add(lblFilePath);
            pnlHdLine_filepath.Controls.Add(Label4);
            pnlHdLine_filepath.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_filepath.Location = new System.Drawing.Point(0, 147);
            pnlHdLine_filepath.Name = "pnlHdLine_filepath";
            pnlHdLine_filepath.Size = new System.Drawing.Size(1256, 21);
            pnlHdLine_filepath.TabIndex = 103;
            // 
            // lblFilePath
            // 
            lblFilePath.AutoSize = true;
            lblFilePath.Location = new System.Drawing.Point(93, 4);
            lblFilePath.Name = "lblFilePath";
            lblFilePath.Size = new System.Drawing.Size(77, 13);
            lblFilePath.TabIndex = 17;
            lblFilePath.TabStop = true;
            lblFilePath.Text = "LinkLabel1";
            // 
            // Label4
            // 
            Label4.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label4.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            Label4.ForeColor = System.Drawing.Color.Black;
            Label4.Location = new System.Drawing.Point(0, 1);
            Label4.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label4.Name = "Label4";
            Label4.Size = new System.Drawing.Size(90, 19);
            Label4.TabIndex = 0;
            Label4.Text = "ファイル";
            Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            Label4.UseMnemonic = false;
            // 
            // Panel2
            // 
            Panel2.Controls.Add(lblSimeYmdFirst);
            Panel2.Controls.Add(pnlSimeYmdFirst);
            Panel2.Dock = System.Windows.Forms.DockStyle.Top;
            Panel2.Location = new System.Drawing.Point(0, 126);
            Panel2.Name = "Panel2";
            Panel2.Size = new System.Drawing.Size(1256, 21);
            Panel2.TabIndex = 7;
            // 
            // lblSimeYmdFirst
            // 
            lblSimeYmdFirst.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblSimeYmdFirst.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblSimeYmdFirst.ForeColor = System.Drawing.Color.Black;
            lblSimeYmdFirst.Location = new System.Drawing.Point(0, 1);
            lblSimeYmdFirst.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSimeYmdFirst.Name = "lblSimeYmdFirst";
            lblSimeYmdFirst.Size = new System.Drawing.Size(103, 19);
            lblSimeYmdFirst.TabIndex = 32;
            lblSimeYmdFirst.Text = "初回 請求締日";
            lblSimeYmdFirst.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlSimeYmdFirst
            // 
            pnlSimeYmdFirst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            pnlSimeYmdFirst.Controls.Add(lblSimeYmd);
            pnlSimeYmdFirst.Controls.Add(radSimeYmdFirst_SimeSitei);
            pnlSimeYmdFirst.Controls.Add(radSimeYmdFirst_UriKijun);
            pnlSimeYmdFirst.Location = new System.Drawing.Point(102, 1);
            pnlSimeYmdFirst.Name = "pnlSimeYmdFirst";
            pnlSimeYmdFirst.Size = new System.Drawing.Size(354, 20);
            pnlSimeYmdFirst.TabIndex = 33;
            // 
            // lblSimeYmd
            // 
            lblSimeYmd.BackColor = System.Drawing.Color.White;
            lblSimeYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblSimeYmd.ForeColor = System.Drawing.Color.Black;
            lblSimeYmd.Location = new System.Drawing.Point(243, 0);
            lblSimeYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSimeYmd.Name = "lblSimeYmd";
            lblSimeYmd.Size = new System.Drawing.Size(92, 19);
            lblSimeYmd.TabIndex = 14;
            lblSimeYmd.Text = "YYYY/MM/DD";
            lblSimeYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radSimeYmdFirst_SimeSitei
            // 
            radSimeYmdFirst_SimeSitei.AutoSize = true;
            radSimeYmdFirst_SimeSitei.Enabled = false;
            radSimeYmdFirst_SimeSitei.Location = new System.Drawing.Point(117, 1);
            radSimeYmdFirst_SimeSitei.Name = "radSimeYmdFirst_SimeSitei";
            radSimeYmdFirst_SimeSitei.Size = new System.Drawing.Size(123, 17);
            radSimeYmdFirst_SimeSitei.TabIndex = 1;
            radSimeYmdFirst_SimeSitei.TabStop = true;
            radSimeYmdFirst_SimeSitei.Text = "締日を指定する";
            radSimeYmdFirst_SimeSitei.UseVisualStyleBackColor = true;
            // 
            // radSimeYmdFirst_UriKijun
            // 
            radSimeYmdFirst_UriKijun.AutoSize = true;
            radSimeYmdFirst_UriKijun.Enabled = false;
            radSimeYmdFirst_UriKijun.Location = new System.Drawing.Point(2, 1);
            radSimeYmdFirst_UriKijun.Name = "radSimeYmdFirst_UriKijun";
            radSimeYmdFirst_UriKijun.Size = new System.Drawing.Size(109, 17);
            radSimeYmdFirst_UriKijun.TabIndex = 0;
            radSimeYmdFirst_UriKijun.TabStop = true;
            radSimeYmdFirst_UriKijun.Text = "売上日に従う";
            radSimeYmdFirst_UriKijun.UseVisualStyleBackColor = true;
            // 
            // Panel1
            // 
            Panel1.Controls.Add(lblMemo);
            Panel1.Controls.Add(lblTekiNm);
            Panel1.Controls.Add(lblTekiyou_Title);
            Panel1.Controls.Add(lblTekiCd);
            Panel1.Controls.Add(btnMemo);
            Panel1.Dock = System.Windows.Forms.DockStyle.Top;
            Panel1.Location = new System.Drawing.Point(0, 105);
            Panel1.Name = "Panel1";
            Panel1.Size = new System.Drawing.Size(1256, 21);
            Panel1.TabIndex = 6;
            // 
            // lblMemo
            // 
            lblMemo.AutoEllipsis = true;
            lblMemo.AutoSize = true;
            lblMemo.ForeColor = System.Drawing.Color.Blue;
            lblMemo.Location = new System.Drawing.Point(552, 4);
            lblMemo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMemo.MaximumSize = new System.Drawing.Size(430, 17);
            lblMemo.Name = "lblMemo";
            lblMemo.Size = new System.Drawing.Size(77, 13);
            lblMemo.TabIndex = 20;
            lblMemo.Text = "ＫＫＫＫＱ";
            lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTekiNm
            // 
            lblTekiNm.BackColor = System.Drawing.Color.White;
            lblTekiNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTekiNm.ForeColor = System.Drawing.Color.Black;
            lblTekiNm.Location = new System.Drawing.Point(166, 1);
            lblTekiNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTekiNm.Name = "lblTekiNm";
            lblTekiNm.Size = new System.Drawing.Size(290, 19);
            lblTekiNm.TabIndex = 18;
            lblTekiNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblTekiNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTekiyou_Title
            // 
            lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTekiyou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblTekiyou_Title.ForeColor = System.Drawing.Color.Black;
            lblTekiyou_Title.Location = new System.Drawing.Point(0, 1);
            lblTekiyou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTekiyou_Title.Name = "lblTekiyou_Title";
            lblTekiyou_Title.Size = new System.Drawing.Size(90, 19);
            lblTekiyou_Title.TabIndex = 0;
            lblTekiyou_Title.Text = "摘要";
            lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTekiCd
            // 
            lblTekiCd.BackColor = System.Drawing.Color.White;
            lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTekiCd.ForeColor = System.Drawing.Color.Black;
            lblTekiCd.Location = new System.Drawing.Point(91, 1);
            lblTekiCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTekiCd.Name = "lblTekiCd";
            lblTekiCd.Size = new System.Drawing.Size(75, 19);
            lblTekiCd.TabIndex = 17;
            lblTekiCd.Text = "XXXXQXX";
            lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnMemo
            // 
            btnMemo.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMemo.ForeColor = System.Drawing.Color.White;
            btnMemo.Location = new System.Drawing.Point(455, 0);
            btnMemo.Name = "btnMemo";
            btnMemo.Size = new System.Drawing.Size(94, 21);
            btnMemo.TabIndex = 4;
            btnMemo.Text = "メモ 有";
            btnMemo.UseVisualStyleBackColor = false;
            // 
            // pnlHdLine_6
            // 
            pnlHdLine_6.Controls.Add(lblKenmei);
            pnlHdLine_6.Controls.Add(lblKenmei_Title);
            pnlHdLine_6.Controls.Add(lblTokskTno);
            pnlHdLine_6.Controls.Add(lblTokskTno_Title);
            pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_6.Location = new System.Drawing.Point(0, 84);
            pnlHdLine_6.Name = "pnlHdLine_6";
            pnlHdLine_6.Size = new System.Drawing.Size(1256, 21);
            pnlHdLine_6.TabIndex = 5;
            // 
            // lblKenmei
            // 
            lblKenmei.BackColor = System.Drawing.Color.White;
            lblKenmei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblKenmei.ForeColor = System.Drawing.Color.Black;
            lblKenmei.Location = new System.Drawing.Point(91, 1);
            lblKenmei.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKenmei.Name = "lblKenmei";
            lblKenmei.Size = new System.Drawing.Size(290, 19);
            lblKenmei.TabIndex = 18;
            lblKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblKenmei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblKenmei_Title
            // 
            lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblKenmei_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblKenmei_Title.ForeColor = System.Drawing.Color.Black;
            lblKenmei_Title.Location = new System.Drawing.Point(0, 1);
            lblKenmei_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKenmei_Title.Name = "lblKenmei_Title";
            lblKenmei_Title.Size = new System.Drawing.Size(90, 19);
            lblKenmei_Title.TabIndex = 5;
            lblKenmei_Title.Text = "件名";
            lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTokskTno
            // 
            lblTokskTno.BackColor = System.Drawing.Color.White;
            lblTokskTno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTokskTno.ForeColor = System.Drawing.Color.Black;
            lblTokskTno.Location = new System.Drawing.Point(545, 1);
            lblTokskTno.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskTno.Name = "lblTokskTno";
            lblTokskTno.Size = new System.Drawing.Size(150, 19);
            lblTokskTno.TabIndex = 17;
            lblTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ";
            lblTokskTno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTokskTno_Title
            // 
            lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTokskTno_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblTokskTno_Title.ForeColor = System.Drawing.Color.Black;
            lblTokskTno_Title.Location = new System.Drawing.Point(455, 1);
            lblTokskTno_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskTno_Title.Name = "lblTokskTno_Title";
            lblTokskTno_Title.Size = new System.Drawing.Size(90, 19);
            lblTokskTno_Title.TabIndex = 3;
            lblTokskTno_Title.Text = "先方注文No";
            lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_5
            // 
            pnlHdLine_5.Controls.Add(lblGotantouCd);
            pnlHdLine_5.Controls.Add(lblTanto_Title);
            pnlHdLine_5.Controls.Add(lblTanRm);
            pnlHdLine_5.Controls.Add(lblJigyou_Title);
            pnlHdLine_5.Controls.Add(lblGotantou);
            pnlHdLine_5.Controls.Add(lblTanCd);
            pnlHdLine_5.Controls.Add(lblJigyouRm);
            pnlHdLine_5.Controls.Add(lblGotantou_Title);
            pnlHdLine_5.Controls.Add(lblGotantou_Sama);
            pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_5.Location = new System.Drawing.Point(0, 63);
            pnlHdLine_5.Name = "pnlHdLine_5";
            pnlHdLine_5.Size = new System.Drawing.Size(1256, 21);
            pnlHdLine_5.TabIndex = 4;
            // 
            // lblTanto_Title
            // 
            lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTanto_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblTanto_Title.ForeColor = System.Drawing.Color.Black;
            lblTanto_Title.Location = new System.Drawing.Point(0, 1);
            lblTanto_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTanto_Title.Name = "lblTanto_Title";
            lblTanto_Title.Size = new System.Drawing.Size(90, 19);
            lblTanto_Title.TabIndex = 0;
            lblTanto_Title.Text = "担当者";
            lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTanRm
            // 
            lblTanRm.ForeColor = System.Drawing.Color.Black;
            lblTanRm.Location = new System.Drawing.Point(147, 1);
            lblTanRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTanRm.Name = "lblTanRm";
            lblTanRm.Size = new System.Drawing.Size(80, 19);
            lblTanRm.TabIndex = 2;
            lblTanRm.Text = "ＫＫＫＫＱ";
            lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJigyou_Title
            // 
            lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblJigyou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblJigyou_Title.ForeColor = System.Drawing.Color.Black;
            lblJigyou_Title.Location = new System.Drawing.Point(227, 1);
            lblJigyou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblJigyou_Title.Name = "lblJigyou_Title";
            lblJigyou_Title.Size = new System.Drawing.Size(90, 19);
            lblJigyou_Title.TabIndex = 3;
            lblJigyou_Title.Text = "事業所";
            lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblGotantou
            // 
            lblGotantou.BackColor = System.Drawing.Color.White;
            lblGotantou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblGotantou.ForeColor = System.Drawing.Color.Black;
            lblGotantou.Location = new System.Drawing.Point(601, 1);
            lblGotantou.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGotantou.Name = "lblGotantou";
            lblGotantou.Size = new System.Drawing.Size(150, 19);
            lblGotantou.TabIndex = 15;
            lblGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            lblGotantou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTanCd
            // 
            lblTanCd.BackColor = System.Drawing.Color.White;
            lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTanCd.ForeColor = System.Drawing.Color.Black;
            lblTanCd.Location = new System.Drawing.Point(91, 1);
            lblTanCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTanCd.Name = "lblTanCd";
            lblTanCd.Size = new System.Drawing.Size(55, 19);
            lblTanCd.TabIndex = 14;
            lblTanCd.Text = "XXXX";
            lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJigyouRm
            // 
            lblJigyouRm.ForeColor = System.Drawing.Color.Black;
            lblJigyouRm.Location = new System.Drawing.Point(318, 1);
            lblJigyouRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblJigyouRm.Name = "lblJigyouRm";
            lblJigyouRm.Size = new System.Drawing.Size(80, 19);
            lblJigyouRm.TabIndex = 4;
            lblJigyouRm.Text = "ＫＫＫＫＱ";
            lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGotantou_Title
            // 
            lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblGotantou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblGotantou_Title.ForeColor = System.Drawing.Color.Black;
            lblGotantou_Title.Location = new System.Drawing.Point(455, 1);
            lblGotantou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGotantou_Title.Name = "lblGotantou_Title";
            lblGotantou_Title.Size = new System.Drawing.Size(90, 19);
            lblGotantou_Title.TabIndex = 5;
            lblGotantou_Title.Text = "先方担当者";
            lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblGotantou_Sama
            // 
            lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent;
            lblGotantou_Sama.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblGotantou_Sama.ForeColor = System.Drawing.Color.Black;
            lblGotantou_Sama.Location = new System.Drawing.Point(756, 1);
            lblGotantou_Sama.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGotantou_Sama.Name = "lblGotantou_Sama";
            lblGotantou_Sama.Size = new System.Drawing.Size(20, 19);
            lblGotantou_Sama.TabIndex = 7;
            lblGotantou_Sama.Text = "様";
            lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlHdLine_3
            // 
            pnlHdLine_3.Controls.Add(Label9);
            pnlHdLine_3.Controls.Add(lblUnsoTanCd);
            pnlHdLine_3.Controls.Add(lblJyuYmd_Title);
            pnlHdLine_3.Controls.Add(lblDenYmd);
            pnlHdLine_3.Controls.Add(lblUnsoTanNm);
            pnlHdLine_3.Controls.Add(lblStartYmd_Title);
            pnlHdLine_3.Controls.Add(lblStartYmd);
            pnlHdLine_3.Controls.Add(lblHaitYmd_Title);
            pnlHdLine_3.Controls.Add(lblHaitYmd);
            pnlHdLine_3.Controls.Add(lblHaitTime);
            pnlHdLine_3.Controls.Add(lblHaitTime_Title);
            pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_3.Location = new System.Drawing.Point(0, 42);
            pnlHdLine_3.Name = "pnlHdLine_3";
            pnlHdLine_3.Size = new System.Drawing.Size(1256, 21);
            pnlHdLine_3.TabIndex = 2;
            // 
            // Label9
            // 
            Label9.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label9.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            Label9.ForeColor = System.Drawing.Color.Black;
            Label9.Location = new System.Drawing.Point(771, 1);
            Label9.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label9.Name = "Label9";
            Label9.Size = new System.Drawing.Size(90, 19);
            Label9.TabIndex = 17;
            Label9.Text = "運送担当者";
            Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblUnsoTanCd
            // 
            lblUnsoTanCd.BackColor = System.Drawing.Color.White;
            lblUnsoTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblUnsoTanCd.ForeColor = System.Drawing.Color.Black;
            lblUnsoTanCd.Location = new System.Drawing.Point(861, 1);
            lblUnsoTanCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblUnsoTanCd.Name = "lblUnsoTanCd";
            lblUnsoTanCd.Size = new System.Drawing.Size(55, 19);
            lblUnsoTanCd.TabIndex = 16;
            lblUnsoTanCd.Text = "XXXX";
            lblUnsoTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJyuYmd_Title
            // 
            lblJyuYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblJyuYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblJyuYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblJyuYmd_Title.Location = new System.Drawing.Point(0, 1);
            lblJyuYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblJyuYmd_Title.Name = "lblJyuYmd_Title";
            lblJyuYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblJyuYmd_Title.TabIndex = 5;
            lblJyuYmd_Title.Text = "受注日";
            lblJyuYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblDenYmd
            // 
            lblDenYmd.BackColor = System.Drawing.Color.White;
            lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblDenYmd.ForeColor = System.Drawing.Color.Black;
            lblDenYmd.Location = new System.Drawing.Point(91, 1);
            lblDenYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblDenYmd.Name = "lblDenYmd";
            lblDenYmd.Size = new System.Drawing.Size(95, 19);
            lblDenYmd.TabIndex = 13;
            lblDenYmd.Text = "YYYY/MM/DD";
            lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblUnsoTanNm
            // 
            lblUnsoTanNm.ForeColor = System.Drawing.Color.Black;
            lblUnsoTanNm.Location = new System.Drawing.Point(916, 1);
            lblUnsoTanNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblUnsoTanNm.Name = "lblUnsoTanNm";
            lblUnsoTanNm.Size = new System.Drawing.Size(80, 19);
            lblUnsoTanNm.TabIndex = 15;
            lblUnsoTanNm.Text = "ＫＫＫＫＱ";
            lblUnsoTanNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblStartYmd_Title
            // 
            lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblStartYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblStartYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblStartYmd_Title.Location = new System.Drawing.Point(227, 1);
            lblStartYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblStartYmd_Title.Name = "lblStartYmd_Title";
            lblStartYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblStartYmd_Title.TabIndex = 19;
            lblStartYmd_Title.Text = "開始日";
            lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblStartYmd
            // 
            lblStartYmd.BackColor = System.Drawing.Color.White;
            lblStartYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblStartYmd.ForeColor = System.Drawing.Color.Black;
            lblStartYmd.Location = new System.Drawing.Point(318, 1);
            lblStartYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblStartYmd.Name = "lblStartYmd";
            lblStartYmd.Size = new System.Drawing.Size(120, 19);
            lblStartYmd.TabIndex = 14;
            lblStartYmd.Text = "YYYY/MM/DD(Ｋ)";
            lblStartYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHaitYmd_Title
            // 
            lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblHaitYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblHaitYmd_Title.Location = new System.Drawing.Point(455, 1);
            lblHaitYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitYmd_Title.Name = "lblHaitYmd_Title";
            lblHaitYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblHaitYmd_Title.TabIndex = 20;
            lblHaitYmd_Title.Text = "配達日";
            lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitYmd
            // 
            lblHaitYmd.BackColor = System.Drawing.Color.White;
            lblHaitYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHaitYmd.ForeColor = System.Drawing.Color.Black;
            lblHaitYmd.Location = new System.Drawing.Point(545, 1);
            lblHaitYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitYmd.Name = "lblHaitYmd";
            lblHaitYmd.Size = new System.Drawing.Size(120, 19);
            lblHaitYmd.TabIndex = 23;
            lblHaitYmd.Text = "YYYY/MM/DD(Ｋ)";
            lblHaitYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHaitTime
            // 
            lblHaitTime.BackColor = System.Drawing.Color.White;
            lblHaitTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHaitTime.ForeColor = System.Drawing.Color.Black;
            lblHaitTime.Location = new System.Drawing.Point(709, 1);
            lblHaitTime.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitTime.Name = "lblHaitTime";
            lblHaitTime.Size = new System.Drawing.Size(50, 19);
            lblHaitTime.TabIndex = 24;
            lblHaitTime.Text = "99:99";
            lblHaitTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitTime_Title
            // 
            lblHaitTime_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblHaitTime_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblHaitTime_Title.ForeColor = System.Drawing.Color.Black;
            lblHaitTime_Title.Location = new System.Drawing.Point(666, 1);
            lblHaitTime_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitTime_Title.Name = "lblHaitTime_Title";
            lblHaitTime_Title.Size = new System.Drawing.Size(45, 19);
            lblHaitTime_Title.TabIndex = 31;
            lblHaitTime_Title.Text = "時刻";
            lblHaitTime_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_2
            // 
            pnlHdLine_2.Controls.Add(lblAdr_Title);
            pnlHdLine_2.Controls.Add(lblPostNo);
            pnlHdLine_2.Controls.Add(lblAdr1);
            pnlHdLine_2.Controls.Add(lblAdr2);
            pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_2.Location = new System.Drawing.Point(0, 21);
            pnlHdLine_2.Name = "pnlHdLine_2";
            pnlHdLine_2.Size = new System.Drawing.Size(1256, 21);
            pnlHdLine_2.TabIndex = 1;
            // 
            // lblAdr_Title
            // 
            lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblAdr_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblAdr_Title.ForeColor = System.Drawing.Color.Black;
            lblAdr_Title.Location = new System.Drawing.Point(0, 1);
            lblAdr_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblAdr_Title.Name = "lblAdr_Title";
            lblAdr_Title.Size = new System.Drawing.Size(90, 19);
            lblAdr_Title.TabIndex = 0;
            lblAdr_Title.Text = "現場住所";
            lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblPostNo
            // 
            lblPostNo.BackColor = System.Drawing.Color.White;
            lblPostNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblPostNo.ForeColor = System.Drawing.Color.Black;
            lblPostNo.Location = new System.Drawing.Point(91, 1);
            lblPostNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblPostNo.Name = "lblPostNo";
            lblPostNo.Size = new System.Drawing.Size(75, 19);
            lblPostNo.TabIndex = 15;
            lblPostNo.Text = "XXXXQXXX";
            lblPostNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblAdr1
            // 
            lblAdr1.BackColor = System.Drawing.Color.White;
            lblAdr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblAdr1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblAdr1.ForeColor = System.Drawing.Color.Black;
            lblAdr1.Location = new System.Drawing.Point(166, 1);
            lblAdr1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblAdr1.Name = "lblAdr1";
            lblAdr1.Size = new System.Drawing.Size(290, 19);
            lblAdr1.TabIndex = 16;
            lblAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblAdr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblAdr2
            // 
            lblAdr2.BackColor = System.Drawing.Color.White;
            lblAdr2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblAdr2.Font = new System.Drawing.Font("ＭＳ ゴシック", 9f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblAdr2.ForeColor = System.Drawing.Color.Black;
            lblAdr2.Location = new System.Drawing.Point(455, 1);
            lblAdr2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblAdr2.Name = "lblAdr2";
            lblAdr2.Size = new System.Drawing.Size(290, 19);
            lblAdr2.TabIndex = 17;
            lblAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblAdr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlHdLine_1
            // 
            pnlHdLine_1.Controls.Add(lblTelNo);
            pnlHdLine_1.Controls.Add(lblGenbaNm2);
            pnlHdLine_1.Controls.Add(lblGenbaNm1);
            pnlHdLine_1.Controls.Add(lblTelNo_Title);
            pnlHdLine_1.Controls.Add(lblGenbaCd);
            pnlHdLine_1.Controls.Add(lblGenba_Title);
            pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_1.Location = new System.Drawing.Point(0, 0);
            pnlHdLine_1.Name = "pnlHdLine_1";
            pnlHdLine_1.Size = new System.Drawing.Size(1256, 21);
            pnlHdLine_1.TabIndex = 0;
            // 
            // lblTelNo
            // 
            lblTelNo.BackColor = System.Drawing.Color.White;
            lblTelNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTelNo.ForeColor = System.Drawing.Color.Black;
            lblTelNo.Location = new System.Drawing.Point(817, 1);
            lblTelNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTelNo.Name = "lblTelNo";
            lblTelNo.Size = new System.Drawing.Size(115, 19);
            lblTelNo.TabIndex = 18;
            lblTelNo.Text = "XXXXQXXXXQXXXXQ";
            lblTelNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTelNo_Title
            // 
            lblTelNo_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTelNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblTelNo_Title.ForeColor = System.Drawing.Color.Black;
            lblTelNo_Title.Location = new System.Drawing.Point(771, 1);
            lblTelNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTelNo_Title.Name = "lblTelNo_Title";
            lblTelNo_Title.Size = new System.Drawing.Size(45, 19);
            lblTelNo_Title.TabIndex = 4;
            lblTelNo_Title.Text = "TEL";
            lblTelNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblNotice
            // 
            lblNotice.ForeColor = System.Drawing.Color.Red;
            lblNotice.Location = new System.Drawing.Point(782, 4);
            lblNotice.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblNotice.Name = "lblNotice";
            lblNotice.Size = new System.Drawing.Size(290, 38);
            lblNotice.TabIndex = 30;
            lblNotice.Text = "※この伝票は既に削除されています。\r\n\u3000最終履歴データの内容を表示しています。";
            lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            lblNotice.Visible = false;
            // 
            // pnlSetumei
            // 
            pnlSetumei.BackColor = System.Drawing.Color.Transparent;
            pnlSetumei.Controls.Add(lblSetumei);
            pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom;
            pnlSetumei.Location = new System.Drawing.Point(0, 514);
            pnlSetumei.Name = "pnlSetumei";
            pnlSetumei.Size = new System.Drawing.Size(1264, 27);
            pnlSetumei.TabIndex = 2;
            // 
            // lblSetumei
            // 
            lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill;
            lblSetumei.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblSetumei.Location = new System.Drawing.Point(0, 0);
            lblSetumei.Name = "lblSetumei";
            lblSetumei.Size = new System.Drawing.Size(1264, 27);
            lblSetumei.TabIndex = 22;
            lblSetumei.Text = "項目説明文";
            lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // grpBd
            // 
            grpBd.BackColor = System.Drawing.Color.Transparent;
            grpBd.Controls.Add(pnlBd_Spd);
            grpBd.Controls.Add(pnlBd_Total);
            grpBd.Dock = System.Windows.Forms.DockStyle.Fill;
            grpBd.Location = new System.Drawing.Point(0, 276);
            grpBd.Name = "grpBd";
            grpBd.Size = new System.Drawing.Size(1262, 202);
            grpBd.TabIndex = 3;
            grpBd.TabStop = false;
            grpBd.Text = "明細情報";
            // 
            // pnlBd_Spd
            // 
            pnlBd_Spd.Controls.Add(spd1);
            pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlBd_Spd.Location = new System.Drawing.Point(3, 16);
            pnlBd_Spd.Name = "pnlBd_Spd";
            pnlBd_Spd.Size = new System.Drawing.Size(1256, 143);
            pnlBd_Spd.TabIndex = 0;
            // 
            // spd1
            // 
            spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, ＫＫＫ";
            spd1.AllowUserZoom = false;
            spd1.AutoClipboard = false;
            spd1.BackColor = System.Drawing.Color.LightSkyBlue;
            spd1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            spd1.Dock = System.Windows.Forms.DockStyle.Fill;
            spd1.Location = new System.Drawing.Point(0, 0);
            spd1.Name = "spd1";
            spd1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None;
            spd1.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] { spd1_Main });
            spd1.Size = new System.Drawing.Size(1256, 143);
            spd1.TabIndex = 8;
            spd1.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1.SetViewportLeftColumn(0, 0, 2);
            spd1.SetActiveViewport(0, 0, -1);
            // 
            // spd1_Main
            // 
            spd1_Main.Reset();
            spd1_Main.SheetName = "Main";
            // Formulas and custom names must be loaded with R1C1 reference style
            spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            spd1_Main.ColumnCount = 52;
            spd1_Main.ColumnHeader.RowCount = 2;
            spd1_Main.RowCount = 48;

            spd1_Main.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 0).CellType = CellType23;
            spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 0).Locked = true;
            spd1_Main.Cells.Get(0, 0).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ";
            spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 1).CellType = CellType24;
            spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 1).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXXQXXXX";
            spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 2).CellType = CellType25;
            spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 2).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 3).CellType = CellType26;
            spd1_Main.Cells.Get(0, 3).ColumnSpan = 2;
            spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 3).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＫ";
            spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 4).CellType = CellType27;
            spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 4).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 5).CellType = CellType28;
            spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 5).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫ";
            spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 6).CellType = CellType29;
            spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 6).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 6).Value = "ＫＫ";
            spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 7).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 7).Value = 999;
            spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 8).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 8).Value = 999;
            spd1_Main.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            NumberCellType6.DecimalPlaces = 4;
            NumberCellType6.ShowSeparator = true;
            spd1_Main.Cells.Get(0, 9).CellType = NumberCellType6;
            spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 9).Value = 9.9999999999e+06;
            spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            NumberCellType7.DecimalPlaces = 0;
            NumberCellType7.ShowSeparator = true;
            spd1_Main.Cells.Get(0, 10).CellType = NumberCellType7;
            spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 10).Value = 999999999;
            spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            NumberCellType8.DecimalPlaces = 4;
            NumberCellType8.ShowSeparator = true;
            spd1_Main.Cells.Get(0, 11).CellType = NumberCellType8;
            spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 11).Value = 9.9999999999e+06;
            spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            NumberCellType9.DecimalPlaces = 0;
            NumberCellType9.ShowSeparator = true;
            spd1_Main.Cells.Get(0, 12).CellType = NumberCellType9;
            spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 12).Value = 999999999;
            spd1_Main.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 13).CellType = CellType30;
            spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 13).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(0, 14).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 14).CellType = CheckBoxCellType2;
            spd1_Main.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Cells.Get(0, 14).Value = false;
            spd1_Main.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 0).CellType = CellType31;
            spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Cells.Get(1, 0).Locked = true;
            spd1_Main.Cells.Get(1, 0).Value = "ＫＫ";
            spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 1).CellType = CellType32;
            spd1_Main.Cells.Get(1, 1).ColumnSpan = 2;
            spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 1).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 3).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 3).CellType = CellType33;
            spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 3).Locked = true;
            spd1_Main.Cells.Get(1, 3).Value = "9,999,999.9999";
            spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 4).CellType = CellType34;
            spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 4).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 4).Value = "ＫＫ";
            spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 5).CellType = CellType35;
            spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Cells.Get(1, 5).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 5).Value = "YYYY/MM/DD";
            spd1_Main.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Cells.Get(1, 6).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 6).CellType = CellType36;
            spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 6).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 6).Value = "ＫＫ";
            spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 7).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 7).Value = 999;
            spd1_Main.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 8).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 8).Value = 999;
            spd1_Main.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Cells.Get(1, 9).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 9).CellType = CellType37;
            spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 9).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 9).Value = "9,999,999.9999";
            spd1_Main.Cells.Get(1, 10).BackColor = System.Drawing.Color.White;
            NumberCellType10.DecimalPlaces = 0;
            NumberCellType10.ShowSeparator = true;
            spd1_Main.Cells.Get(1, 10).CellType = NumberCellType10;
            spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 10).Value = 999999999;
            spd1_Main.Cells.Get(1, 11).CellType = CellType38;
            spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 11).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 11).Value = "9,999,999.9999";
            NumberCellType11.DecimalPlaces = 0;
            NumberCellType11.ShowSeparator = true;
            spd1_Main.Cells.Get(1, 12).CellType = NumberCellType11;
            spd1_Main.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 12).Value = 999999999;
            spd1_Main.Cells.Get(1, 13).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 13).CellType = CellType39;
            spd1_Main.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 13).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 13).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(1, 14).CellType = CellType40;
            spd1_Main.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 14).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 14).Value = "ＫＫ";
            spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spd1_Main.ColumnFooter.DefaultStyle.Locked = false;
            spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            spd1_Main.ColumnFooterSheetCornerStyle.Locked = false;
            spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区";
            spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "商品コード";
            spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "型番・規格";
            spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2;
            spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "倉庫";
            spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "種別";
            spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "配区";
            spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "月数";
            spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "遊休区分";
            spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "受注原単価";
            spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "受注原価";
            spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "基本料原単";
            spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "基本料原価";
            spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "仕入先";
            spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 14).Value = "ﾏｰｸ";
            spd1_Main.ColumnHeader.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "出荷";
            spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 1).ColumnSpan = 2;
            spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "品名";
            spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 3).BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "数量";
            spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "単位";
            spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "返却予定日";
            spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = " ";
            spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "日数";
            spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "保証日数";
            spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "受注単価";
            spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "受注金額";
            spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "基本料単価";
            spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "基本料金額";
            spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "備考";
            spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = "税区分";
            spd1_Main.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.ColumnHeader.DefaultStyle.Locked = false;
            spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.ColumnHeader.Rows.Get(0).Height = 21f;
            spd1_Main.ColumnHeader.Rows.Get(1).Height = 21f;
            spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Columns.Get(0).Label = "出荷";
            spd1_Main.Columns.Get(0).Locked = false;
            spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Columns.Get(0).Width = 50f;
            spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Columns.Get(1).Label = "品名";
            spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Columns.Get(1).Width = 140f;
            spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Columns.Get(2).Width = 150f;
            spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Columns.Get(3).Label = "数量";
            spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Columns.Get(3).Width = 45f;
            spd1_Main.Columns.Get(4).Label = "単位";
            spd1_Main.Columns.Get(4).Width = 40f;
            spd1_Main.Columns.Get(5).Label = "返却予定日";
            spd1_Main.Columns.Get(5).Width = 85f;
            spd1_Main.Columns.Get(6).Label = " ";
            spd1_Main.Columns.Get(6).Width = 45f;
            spd1_Main.Columns.Get(7).Label = "日数";
            spd1_Main.Columns.Get(7).Width = 50f;
            spd1_Main.Columns.Get(8).Label = "保証日数";
            spd1_Main.Columns.Get(8).Width = 71f;
            spd1_Main.Columns.Get(9).Label = "受注単価";
            spd1_Main.Columns.Get(9).Width = 90f;
            spd1_Main.Columns.Get(10).Label = "受注金額";
            spd1_Main.Columns.Get(10).Width = 90f;
            spd1_Main.Columns.Get(11).Label = "基本料単価";
            spd1_Main.Columns.Get(11).Width = 90f;
            spd1_Main.Columns.Get(12).Label = "基本料金額";
            spd1_Main.Columns.Get(12).Width = 90f;
            spd1_Main.Columns.Get(13).Label = "備考";
            spd1_Main.Columns.Get(13).Width = 279f;
            spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White;
            spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.DefaultStyle.Locked = false;
            spd1_Main.DefaultStyle.Parent = "DataAreaDefault";
            spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spd1_Main.FilterBar.DefaultStyle.Locked = false;
            spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced";
            spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty;
            spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            spd1_Main.FilterBarHeaderStyle.Locked = false;
            spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced";
            spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.FrozenColumnCount = 2;
            spd1_Main.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            spd1_Main.Protect = true;
            spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2;
            spd1_Main.RowHeader.Columns.Default.Resizable = false;
            spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.RowHeader.Columns.Get(0).Width = 36f;
            spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.RowHeader.DefaultStyle.Locked = false;
            spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51);
            spd1_Main.SelectionForeColor = System.Drawing.Color.White;
            spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single;
            spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.SheetCornerStyle.Locked = false;
            spd1_Main.SheetCornerStyle.Parent = "HeaderDefault";
            spd1_Main.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            // 
            // pnlBd_Total
            // 
            pnlBd_Total.BackColor = System.Drawing.Color.Transparent;
            pnlBd_Total.Controls.Add(lblZeiSum);
            pnlBd_Total.Controls.Add(lblZeiOffSum);
            pnlBd_Total.Controls.Add(lblZeiOffSum_Title);
            pnlBd_Total.Controls.Add(lblKihonSum);
            pnlBd_Total.Controls.Add(lblKihonSum_Title);
            pnlBd_Total.Controls.Add(lblOtherSum);
            pnlBd_Total.Controls.Add(lblOtherSum_Title);
            pnlBd_Total.Controls.Add(Label3);
            pnlBd_Total.Controls.Add(lblJurSum);
            pnlBd_Total.Controls.Add(lblJurSum_Title);
            pnlBd_Total.Controls.Add(lblGokeiKin);
            pnlBd_Total.Controls.Add(lblGokeiKin_Title);
            pnlBd_Total.Controls.Add(lblZeiSum_Title);
            pnlBd_Total.Controls.Add(lblArariRitu);
            pnlBd_Total.Controls.Add(lblArariRitu_Title);
            pnlBd_Total.Controls.Add(lblArariGak);
            pnlBd_Total.Controls.Add(lblArariGak_Title);
            pnlBd_Total.Controls.Add(lblRentalSum);
            pnlBd_Total.Controls.Add(lblRentalSum_Title);
            pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom;
            pnlBd_Total.Location = new System.Drawing.Point(3, 159);
            pnlBd_Total.Name = "pnlBd_Total";
            pnlBd_Total.Size = new System.Drawing.Size(1256, 40);
            pnlBd_Total.TabIndex = 2;
            // 
            // lblZeiSum
            // 
            lblZeiSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblZeiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblZeiSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblZeiSum.ForeColor = System.Drawing.Color.Black;
            lblZeiSum.Location = new System.Drawing.Point(702, 20);
            lblZeiSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblZeiSum.Name = "lblZeiSum";
            lblZeiSum.Size = new System.Drawing.Size(100, 19);
            lblZeiSum.TabIndex = 40;
            lblZeiSum.Text = "99,999,999";
            lblZeiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            lblZeiSum.UseMnemonic = false;
            // 
            // lblZeiOffSum
            // 
            lblZeiOffSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblZeiOffSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblZeiOffSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblZeiOffSum.ForeColor = System.Drawing.Color.Black;
            lblZeiOffSum.Location = new System.Drawing.Point(592, 20);
            lblZeiOffSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblZeiOffSum.Name = "lblZeiOffSum";
            lblZeiOffSum.Size = new System.Drawing.Size(110, 19);
            lblZeiOffSum.TabIndex = 39;
            lblZeiOffSum.Text = "99,999,999,999";
            lblZeiOffSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblZeiOffSum_Title
            // 
            lblZeiOffSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblZeiOffSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblZeiOffSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblZeiOffSum_Title.ForeColor = System.Drawing.Color.Black;
            lblZeiOffSum_Title.Location = new System.Drawing.Point(592, 1);
            lblZeiOffSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblZeiOffSum_Title.Name = "lblZeiOffSum_Title";
            lblZeiOffSum_Title.Size = new System.Drawing.Size(110, 19);
            lblZeiOffSum_Title.TabIndex = 38;
            lblZeiOffSum_Title.Text = "税抜合計";
            lblZeiOffSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblKihonSum
            // 
            lblKihonSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblKihonSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblKihonSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblKihonSum.ForeColor = System.Drawing.Color.Black;
            lblKihonSum.Location = new System.Drawing.Point(358, 20);
            lblKihonSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblKihonSum.Name = "lblKihonSum";
            lblKihonSum.Size = new System.Drawing.Size(110, 19);
            lblKihonSum.TabIndex = 24;
            lblKihonSum.Text = "99,999,999,999";
            lblKihonSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblKihonSum_Title
            // 
            lblKihonSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblKihonSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblKihonSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblKihonSum_Title.ForeColor = System.Drawing.Color.Black;
            lblKihonSum_Title.Location = new System.Drawing.Point(358, 1);
            lblKihonSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblKihonSum_Title.Name = "lblKihonSum_Title";
            lblKihonSum_Title.Size = new System.Drawing.Size(110, 19);
            lblKihonSum_Title.TabIndex = 23;
            lblKihonSum_Title.Text = "基本料合計";
            lblKihonSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblOtherSum
            // 
            lblOtherSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblOtherSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblOtherSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblOtherSum.ForeColor = System.Drawing.Color.Black;
            lblOtherSum.Location = new System.Drawing.Point(270, 20);
            lblOtherSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblOtherSum.Name = "lblOtherSum";
            lblOtherSum.Size = new System.Drawing.Size(90, 19);
            lblOtherSum.TabIndex = 22;
            lblOtherSum.Text = "999,999,999";
            lblOtherSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblOtherSum_Title
            // 
            lblOtherSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblOtherSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblOtherSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblOtherSum_Title.ForeColor = System.Drawing.Color.Black;
            lblOtherSum_Title.Location = new System.Drawing.Point(270, 1);
            lblOtherSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblOtherSum_Title.Name = "lblOtherSum_Title";
            lblOtherSum_Title.Size = new System.Drawing.Size(90, 19);
            lblOtherSum_Title.TabIndex = 21;
            lblOtherSum_Title.Text = "その他計";
            lblOtherSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label3
            // 
            Label3.BackColor = System.Drawing.Color.Transparent;
            Label3.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            Label3.ForeColor = System.Drawing.Color.Black;
            Label3.Location = new System.Drawing.Point(1024, 20);
            Label3.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label3.Name = "Label3";
            Label3.Size = new System.Drawing.Size(25, 19);
            Label3.TabIndex = 18;
            Label3.Text = "Kg";
            Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJurSum
            // 
            lblJurSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblJurSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblJurSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblJurSum.ForeColor = System.Drawing.Color.Black;
            lblJurSum.Location = new System.Drawing.Point(944, 20);
            lblJurSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblJurSum.Name = "lblJurSum";
            lblJurSum.Size = new System.Drawing.Size(80, 19);
            lblJurSum.TabIndex = 17;
            lblJurSum.Text = "99,999.99";
            lblJurSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblJurSum_Title
            // 
            lblJurSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblJurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblJurSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblJurSum_Title.ForeColor = System.Drawing.Color.Black;
            lblJurSum_Title.Location = new System.Drawing.Point(944, 1);
            lblJurSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblJurSum_Title.Name = "lblJurSum_Title";
            lblJurSum_Title.Size = new System.Drawing.Size(80, 19);
            lblJurSum_Title.TabIndex = 16;
            lblJurSum_Title.Text = "総重量";
            lblJurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblGokeiKin
            // 
            lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblGokeiKin.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblGokeiKin.ForeColor = System.Drawing.Color.Black;
            lblGokeiKin.Location = new System.Drawing.Point(802, 20);
            lblGokeiKin.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblGokeiKin.Name = "lblGokeiKin";
            lblGokeiKin.Size = new System.Drawing.Size(110, 19);
            lblGokeiKin.TabIndex = 15;
            lblGokeiKin.Text = "99,999,999,999";
            lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblGokeiKin_Title
            // 
            lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblGokeiKin_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black;
            lblGokeiKin_Title.Location = new System.Drawing.Point(802, 1);
            lblGokeiKin_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblGokeiKin_Title.Name = "lblGokeiKin_Title";
            lblGokeiKin_Title.Size = new System.Drawing.Size(110, 19);
            lblGokeiKin_Title.TabIndex = 14;
            lblGokeiKin_Title.Text = "合計金額";
            lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblZeiSum_Title
            // 
            lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblZeiSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblZeiSum_Title.ForeColor = System.Drawing.Color.Black;
            lblZeiSum_Title.Location = new System.Drawing.Point(702, 1);
            lblZeiSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblZeiSum_Title.Name = "lblZeiSum_Title";
            lblZeiSum_Title.Size = new System.Drawing.Size(100, 19);
            lblZeiSum_Title.TabIndex = 12;
            lblZeiSum_Title.Text = "外税計";
            lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblArariRitu
            // 
            lblArariRitu.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblArariRitu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblArariRitu.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblArariRitu.ForeColor = System.Drawing.Color.Black;
            lblArariRitu.Location = new System.Drawing.Point(110, 20);
            lblArariRitu.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblArariRitu.Name = "lblArariRitu";
            lblArariRitu.Size = new System.Drawing.Size(40, 19);
            lblArariRitu.TabIndex = 9;
            lblArariRitu.Text = "999%";
            lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblArariRitu_Title
            // 
            lblArariRitu_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblArariRitu_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblArariRitu_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblArariRitu_Title.ForeColor = System.Drawing.Color.Black;
            lblArariRitu_Title.Location = new System.Drawing.Point(110, 1);
            lblArariRitu_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblArariRitu_Title.Name = "lblArariRitu_Title";
            lblArariRitu_Title.Size = new System.Drawing.Size(40, 19);
            lblArariRitu_Title.TabIndex = 8;
            lblArariRitu_Title.Text = "率";
            lblArariRitu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblArariGak
            // 
            lblArariGak.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblArariGak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblArariGak.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblArariGak.ForeColor = System.Drawing.Color.Black;
            lblArariGak.Location = new System.Drawing.Point(0, 20);
            lblArariGak.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblArariGak.Name = "lblArariGak";
            lblArariGak.Size = new System.Drawing.Size(110, 19);
            lblArariGak.TabIndex = 7;
            lblArariGak.Text = "99,999,999,999";
            lblArariGak.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblArariGak_Title
            // 
            lblArariGak_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblArariGak_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblArariGak_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblArariGak_Title.ForeColor = System.Drawing.Color.Black;
            lblArariGak_Title.Location = new System.Drawing.Point(0, 1);
            lblArariGak_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblArariGak_Title.Name = "lblArariGak_Title";
            lblArariGak_Title.Size = new System.Drawing.Size(110, 19);
            lblArariGak_Title.TabIndex = 6;
            lblArariGak_Title.Text = "粗利";
            lblArariGak_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblRentalSum
            // 
            lblRentalSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblRentalSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblRentalSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblRentalSum.ForeColor = System.Drawing.Color.Black;
            lblRentalSum.Location = new System.Drawing.Point(160, 20);
            lblRentalSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblRentalSum.Name = "lblRentalSum";
            lblRentalSum.Size = new System.Drawing.Size(110, 19);
            lblRentalSum.TabIndex = 5;
            lblRentalSum.Text = "99,999,999,999";
            lblRentalSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblRentalSum_Title
            // 
            lblRentalSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblRentalSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblRentalSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblRentalSum_Title.ForeColor = System.Drawing.Color.Black;
            lblRentalSum_Title.Location = new System.Drawing.Point(160, 1);
            lblRentalSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblRentalSum_Title.Name = "lblRentalSum_Title";
            lblRentalSum_Title.Size = new System.Drawing.Size(110, 19);
            lblRentalSum_Title.TabIndex = 4;
            lblRentalSum_Title.Text = "レンタル計";
            lblRentalSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlRireki
            // 
            pnlRireki.Controls.Add(btnMoveLast);
            pnlRireki.Controls.Add(btnMoveNext);
            pnlRireki.Controls.Add(lblLogFl);
            pnlRireki.Controls.Add(lblMntYmd);
            pnlRireki.Controls.Add(lblInpManRm);
            pnlRireki.Controls.Add(Label1);
            pnlRireki.Controls.Add(lblRirekiCnt);
            pnlRireki.Controls.Add(Label2);
            pnlRireki.Controls.Add(lblRirekiPos);
            pnlRireki.Controls.Add(btnMovePrevious);
            pnlRireki.Controls.Add(btnMoveFirst);
            pnlRireki.Location = new System.Drawing.Point(244, 0);
            pnlRireki.Name = "pnlRireki";
            pnlRireki.Size = new System.Drawing.Size(394, 42);
            pnlRireki.TabIndex = 0;
            // 
            // btnMoveLast
            // 
            btnMoveLast.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMoveLast.Font = new System.Drawing.Font("ＭＳ ゴシック", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 128);
            btnMoveLast.ForeColor = System.Drawing.Color.White;
            btnMoveLast.Location = new System.Drawing.Point(350, 3);
            btnMoveLast.Name = "btnMoveLast";
            btnMoveLast.Size = new System.Drawing.Size(37, 35);
            btnMoveLast.TabIndex = 18;
            btnMoveLast.Text = ">|";
            btnMoveLast.UseVisualStyleBackColor = false;
            // 
            // btnMoveNext
            // 
            btnMoveNext.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMoveNext.Font = new System.Drawing.Font("ＭＳ ゴシック", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 128);
            btnMoveNext.ForeColor = System.Drawing.Color.White;
            btnMoveNext.Location = new System.Drawing.Point(312, 3);
            btnMoveNext.Name = "btnMoveNext";
            btnMoveNext.Size = new System.Drawing.Size(37, 35);
            btnMoveNext.TabIndex = 17;
            btnMoveNext.Text = ">";
            btnMoveNext.UseVisualStyleBackColor = false;
            // 
            // lblLogFl
            // 
            lblLogFl.BackColor = System.Drawing.Color.White;
            lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblLogFl.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblLogFl.ForeColor = System.Drawing.Color.Black;
            lblLogFl.Location = new System.Drawing.Point(250, 21);
            lblLogFl.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblLogFl.Name = "lblLogFl";
            lblLogFl.Size = new System.Drawing.Size(57, 19);
            lblLogFl.TabIndex = 16;
            lblLogFl.Text = "ＫＫＫ";
            lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblMntYmd
            // 
            lblMntYmd.BackColor = System.Drawing.Color.White;
            lblMntYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblMntYmd.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblMntYmd.ForeColor = System.Drawing.Color.Black;
            lblMntYmd.Location = new System.Drawing.Point(89, 21);
            lblMntYmd.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblMntYmd.Name = "lblMntYmd";
            lblMntYmd.Size = new System.Drawing.Size(148, 19);
            lblMntYmd.TabIndex = 15;
            lblMntYmd.Text = "YYYY/DD/DD HH:MM:SS";
            lblMntYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblInpManRm
            // 
            lblInpManRm.BackColor = System.Drawing.Color.White;
            lblInpManRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblInpManRm.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblInpManRm.ForeColor = System.Drawing.Color.Black;
            lblInpManRm.Location = new System.Drawing.Point(227, 1);
            lblInpManRm.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblInpManRm.Name = "lblInpManRm";
            lblInpManRm.Size = new System.Drawing.Size(80, 19);
            lblInpManRm.TabIndex = 14;
            lblInpManRm.Text = "ＫＫＫＫＱ";
            lblInpManRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label1
            // 
            Label1.ForeColor = System.Drawing.Color.Black;
            Label1.Location = new System.Drawing.Point(189, 1);
            Label1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label1.Name = "Label1";
            Label1.Size = new System.Drawing.Size(36, 19);
            Label1.TabIndex = 13;
            Label1.Text = "件中";
            Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblRirekiCnt
            // 
            lblRirekiCnt.BackColor = System.Drawing.Color.White;
            lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblRirekiCnt.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblRirekiCnt.ForeColor = System.Drawing.Color.Black;
            lblRirekiCnt.Location = new System.Drawing.Point(157, 1);
            lblRirekiCnt.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblRirekiCnt.Name = "lblRirekiCnt";
            lblRirekiCnt.Size = new System.Drawing.Size(32, 19);
            lblRirekiCnt.TabIndex = 12;
            lblRirekiCnt.Text = "999";
            lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // Label2
            // 
            Label2.ForeColor = System.Drawing.Color.Black;
            Label2.Location = new System.Drawing.Point(121, 1);
            Label2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label2.Name = "Label2";
            Label2.Size = new System.Drawing.Size(36, 19);
            Label2.TabIndex = 11;
            Label2.Text = "件目";
            Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblRirekiPos
            // 
            lblRirekiPos.BackColor = System.Drawing.Color.White;
            lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblRirekiPos.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblRirekiPos.ForeColor = System.Drawing.Color.Black;
            lblRirekiPos.Location = new System.Drawing.Point(89, 1);
            lblRirekiPos.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblRirekiPos.Name = "lblRirekiPos";
            lblRirekiPos.Size = new System.Drawing.Size(32, 19);
            lblRirekiPos.TabIndex = 10;
            lblRirekiPos.Text = "999";
            lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // btnMovePrevious
            // 
            btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMovePrevious.Font = new System.Drawing.Font("ＭＳ ゴシック", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 128);
            btnMovePrevious.ForeColor = System.Drawing.Color.White;
            btnMovePrevious.Location = new System.Drawing.Point(46, 3);
            btnMovePrevious.Name = "btnMovePrevious";
            btnMovePrevious.Size = new System.Drawing.Size(37, 35);
            btnMovePrevious.TabIndex = 6;
            btnMovePrevious.Text = "<";
            btnMovePrevious.UseVisualStyleBackColor = false;
            // 
            // btnMoveFirst
            // 
            btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMoveFirst.Font = new System.Drawing.Font("ＭＳ ゴシック", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 128);
            btnMoveFirst.ForeColor = System.Drawing.Color.White;
            btnMoveFirst.Location = new System.Drawing.Point(8, 3);
            btnMoveFirst.Name = "btnMoveFirst";
            btnMoveFirst.Size = new System.Drawing.Size(37, 35);
            btnMoveFirst.TabIndex = 5;
            btnMoveFirst.Text = "|<";
            btnMoveFirst.UseVisualStyleBackColor = false;
            // 
            // lblMntPgId
            // 
            lblMntPgId.AutoSize = true;
            lblMntPgId.BackColor = System.Drawing.Color.Transparent;
            lblMntPgId.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblMntPgId.ForeColor = System.Drawing.Color.DimGray;
            lblMntPgId.Location = new System.Drawing.Point(1089, 4);
            lblMntPgId.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMntPgId.Name = "lblMntPgId";
            lblMntPgId.Size = new System.Drawing.Size(63, 13);
            lblMntPgId.TabIndex = 7;
            lblMntPgId.Text = "更新PGID";
            lblMntPgId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblMntPcNm
            // 
            lblMntPcNm.AutoSize = true;
            lblMntPcNm.BackColor = System.Drawing.Color.Transparent;
            lblMntPcNm.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 128);
            lblMntPcNm.ForeColor = System.Drawing.Color.DimGray;
            lblMntPcNm.Location = new System.Drawing.Point(1089, 21);
            lblMntPcNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMntPcNm.Name = "lblMntPcNm";
            lblMntPcNm.Size = new System.Drawing.Size(63, 13);
            lblMntPcNm.TabIndex = 7;
            lblMntPcNm.Text = "更新PC名";
            lblMntPcNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGotantouCd
            // 
            lblGotantouCd.BackColor = System.Drawing.Color.White;
            lblGotantouCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblGotantouCd.ForeColor = System.Drawing.Color.Black;
            lblGotantouCd.Location = new System.Drawing.Point(545, 1);
            lblGotantouCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGotantouCd.Name = "lblGotantouCd";
            lblGotantouCd.Size = new System.Drawing.Size(55, 19);
            lblGotantouCd.TabIndex = 16;
            lblGotantouCd.Text = "XXXX";
            lblGotantouCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // FRM_DR06_001
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(7f, 13f);
            ClientSize = new System.Drawing.Size(1264, 583);
            Controls.Add(pnlSetumei);
            MinimumSize = new System.Drawing.Size(500, 560);
            Name = "FRM_DR06_001";
            Text = "受注更新履歴照会";
            Controls.SetChildIndex(pnlTitle, 0);
            Controls.SetChildIndex(pnlFoot, 0);
            Controls.SetChildIndex(pnlSetumei, 0);
            Controls.SetChildIndex(pnl1, 0);
            pnlFoot.ResumeLayout(false);
            pnlFoot.PerformLayout();
            pnlTitle.ResumeLayout(false);
            pnlTitle.PerformLayout();
            pnl1.ResumeLayout(false);
            grpKey.ResumeLayout(false);
            pnlKey.ResumeLayout(false);
            pnlKey.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)txtKnskJyuNo).EndInit();
            grpHd.ResumeLayout(false);
            pnlHd.ResumeLayout(false);
            pnlHdLine_filepath.ResumeLayout(false);
            pnlHdLine_filepath.PerformLayout();
            Panel2.ResumeLayout(false);
            pnlSimeYmdFirst.ResumeLayout(false);
            pnlSimeYmdFirst.PerformLayout();
            Panel1.ResumeLayout(false);
            Panel1.PerformLayout();
            pnlHdLine_6.ResumeLayout(false);
            pnlHdLine_5.ResumeLayout(false);
            pnlHdLine_3.ResumeLayout(false);
            pnlHdLine_2.ResumeLayout(false);
            pnlHdLine_1.ResumeLayout(false);
            pnlSetumei.ResumeLayout(false);
            grpBd.ResumeLayout(false);
            pnlBd_Spd.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)spd1).EndInit();
            ((System.ComponentModel.ISupportInitialize)spd1_Main).EndInit();
            pnlBd_Total.ResumeLayout(false);
            pnlRireki.ResumeLayout(false);
            ResumeLayout(false);
        }
    }
}
