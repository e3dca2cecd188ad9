Partial Class FRM_DR11_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim CellDataModelCultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType6 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.lblKensyuNo = New System.Windows.Forms.Label()
        Me.lblKensyuNo_Title = New System.Windows.Forms.Label()
        Me.lblTokskNm2 = New System.Windows.Forms.Label()
        Me.lblTokskNm1 = New System.Windows.Forms.Label()
        Me.lblJyuNo = New System.Windows.Forms.Label()
        Me.lblJyuNo_Title = New System.Windows.Forms.Label()
        Me.lblTokskCd = New System.Windows.Forms.Label()
        Me.lblZeiKbn = New System.Windows.Forms.Label()
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.lblGenbaNm2 = New System.Windows.Forms.Label()
        Me.lblGenbaNm1 = New System.Windows.Forms.Label()
        Me.lblGenbaCd = New System.Windows.Forms.Label()
        Me.lblGenba_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.lblTekiNm = New System.Windows.Forms.Label()
        Me.lblTekiCd = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.lblKenmei = New System.Windows.Forms.Label()
        Me.lblTokskTno = New System.Windows.Forms.Label()
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.lblTokskTno_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblTanCd = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.lblDenpyoSyu = New System.Windows.Forms.Label()
        Me.lblGotantou = New System.Windows.Forms.Label()
        Me.lblTelNo = New System.Windows.Forms.Label()
        Me.lblHaitTime_Title = New System.Windows.Forms.Label()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblAdr2 = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.lblHaitTime = New System.Windows.Forms.Label()
        Me.lblAdr1 = New System.Windows.Forms.Label()
        Me.lblPostNo = New System.Windows.Forms.Label()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.lblTelNo_Title = New System.Windows.Forms.Label()
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.lblHaitYmd = New System.Windows.Forms.Label()
        Me.lblHaitYmd_Title = New System.Windows.Forms.Label()
        Me.chkKeijoFl = New MiteRio.Ctl_ColorCheck()
        Me.lblSimeYmd = New System.Windows.Forms.Label()
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.lblJyuYmd_Title = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblZeiSum = New System.Windows.Forms.Label()
        Me.lblZeiOffSum = New System.Windows.Forms.Label()
        Me.lblZeiOffSum_Title = New System.Windows.Forms.Label()
        Me.lblKihonSum = New System.Windows.Forms.Label()
        Me.lblKihonSum_Title = New System.Windows.Forms.Label()
        Me.lblOtherSum = New System.Windows.Forms.Label()
        Me.lblOtherSum_Title = New System.Windows.Forms.Label()
        Me.lblJurSum_Kg = New System.Windows.Forms.Label()
        Me.lblJurSum = New System.Windows.Forms.Label()
        Me.lblJurSum_Title = New System.Windows.Forms.Label()
        Me.lblGokeiKin = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblZeiSum_Title = New System.Windows.Forms.Label()
        Me.lblArariRitu = New System.Windows.Forms.Label()
        Me.lblArariRitu_Title = New System.Windows.Forms.Label()
        Me.lblArariGak = New System.Windows.Forms.Label()
        Me.lblArariGak_Title = New System.Windows.Forms.Label()
        Me.lblRentalSum = New System.Windows.Forms.Label()
        Me.lblRentalSum_Title = New System.Windows.Forms.Label()
        Me.pnlRireki = New System.Windows.Forms.Panel()
        Me.btnMoveLast = New System.Windows.Forms.Button()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.lblLogFl = New System.Windows.Forms.Label()
        Me.lblMntYmd = New System.Windows.Forms.Label()
        Me.lblInpManRm = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRirekiCnt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRirekiPos = New System.Windows.Forms.Label()
        Me.btnMovePrevious = New System.Windows.Forms.Button()
        Me.btnMoveFirst = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.lblMntPgId = New System.Windows.Forms.Label()
        Me.lblMntPcNm = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_5.SuspendLayout()
        Me.pnlHdLine_4.SuspendLayout()
        Me.pnlHdLine_2.SuspendLayout()
        Me.pnlHdLine_1.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.pnlRireki.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblMntPgId)
        Me.pnlFoot.Controls.Add(Me.lblMntPcNm)
        Me.pnlFoot.Controls.Add(Me.pnlRireki)
        Me.pnlFoot.Controls.Add(Me.lblNotice)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 521)
        Me.pnlFoot.Size = New System.Drawing.Size(1264, 42)
        Me.pnlFoot.TabIndex = 3
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblNotice, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.pnlRireki, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblMntPcNm, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblMntPgId, 0)
        '
        'btnF5
        '
        Me.btnF5.Enabled = False
        Me.btnF5.Text = ""
        Me.btnF5.Visible = False
        '
        'btnF7
        '
        Me.btnF7.Enabled = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        '
        'btnF11
        '
        Me.btnF11.Enabled = False
        Me.btnF11.Text = ""
        Me.btnF11.Visible = False
        '
        'btnF8
        '
        Me.btnF8.Enabled = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        '
        'btnF10
        '
        Me.btnF10.Enabled = False
        Me.btnF10.Text = ""
        Me.btnF10.Visible = False
        '
        'btnF9
        '
        Me.btnF9.Enabled = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1264, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblF5
        '
        Me.lblF5.Visible = False
        '
        'lblF11
        '
        Me.lblF11.Visible = False
        '
        'lblF10
        '
        Me.lblF10.Visible = False
        '
        'lblF9
        '
        Me.lblF9.Visible = False
        '
        'lblF8
        '
        Me.lblF8.Visible = False
        '
        'lblF7
        '
        Me.lblF7.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "売上更新履歴照会"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1264, 460)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1152, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(1262, 63)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblDenpyoSyu)
        Me.pnlKey.Controls.Add(Me.lblKensyuNo)
        Me.pnlKey.Controls.Add(Me.lblKensyuNo_Title)
        Me.pnlKey.Controls.Add(Me.lblTokskNm2)
        Me.pnlKey.Controls.Add(Me.lblTokskNm1)
        Me.pnlKey.Controls.Add(Me.lblJyuNo)
        Me.pnlKey.Controls.Add(Me.lblJyuNo_Title)
        Me.pnlKey.Controls.Add(Me.lblTokskCd)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.lblToksk_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1256, 44)
        Me.pnlKey.TabIndex = 0
        '
        'lblKensyuNo
        '
        Me.lblKensyuNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKensyuNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKensyuNo.ForeColor = System.Drawing.Color.Black
        Me.lblKensyuNo.Location = New System.Drawing.Point(607, 1)
        Me.lblKensyuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKensyuNo.Name = "lblKensyuNo"
        Me.lblKensyuNo.Size = New System.Drawing.Size(90, 19)
        Me.lblKensyuNo.TabIndex = 20
        Me.lblKensyuNo.Text = "XXXXQXXXX"
        Me.lblKensyuNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKensyuNo_Title
        '
        Me.lblKensyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKensyuNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKensyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKensyuNo_Title.Location = New System.Drawing.Point(517, 1)
        Me.lblKensyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKensyuNo_Title.Name = "lblKensyuNo_Title"
        Me.lblKensyuNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKensyuNo_Title.TabIndex = 19
        Me.lblKensyuNo_Title.Text = "検収No"
        Me.lblKensyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskNm2
        '
        Me.lblTokskNm2.BackColor = System.Drawing.Color.White
        Me.lblTokskNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm2.Location = New System.Drawing.Point(517, 22)
        Me.lblTokskNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm2.Name = "lblTokskNm2"
        Me.lblTokskNm2.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm2.TabIndex = 18
        Me.lblTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskNm2.UseMnemonic = False
        '
        'lblTokskNm1
        '
        Me.lblTokskNm1.BackColor = System.Drawing.Color.White
        Me.lblTokskNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1.Location = New System.Drawing.Point(227, 22)
        Me.lblTokskNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm1.Name = "lblTokskNm1"
        Me.lblTokskNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm1.TabIndex = 17
        Me.lblTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskNm1.UseMnemonic = False
        '
        'lblJyuNo
        '
        Me.lblJyuNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblJyuNo.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo.Location = New System.Drawing.Point(380, 1)
        Me.lblJyuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo.Name = "lblJyuNo"
        Me.lblJyuNo.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuNo.TabIndex = 9
        Me.lblJyuNo.Text = "XXXXQXXXX"
        Me.lblJyuNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJyuNo_Title
        '
        Me.lblJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title.Location = New System.Drawing.Point(289, 1)
        Me.lblJyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo_Title.Name = "lblJyuNo_Title"
        Me.lblJyuNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuNo_Title.TabIndex = 8
        Me.lblJyuNo_Title.Text = "受注No"
        Me.lblJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskCd
        '
        Me.lblTokskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskCd.ForeColor = System.Drawing.Color.Black
        Me.lblTokskCd.Location = New System.Drawing.Point(91, 22)
        Me.lblTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskCd.Name = "lblTokskCd"
        Me.lblTokskCd.Size = New System.Drawing.Size(135, 19)
        Me.lblTokskCd.TabIndex = 7
        Me.lblTokskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblTokskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZeiKbn
        '
        Me.lblZeiKbn.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn.Location = New System.Drawing.Point(911, 22)
        Me.lblZeiKbn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn.Name = "lblZeiKbn"
        Me.lblZeiKbn.Size = New System.Drawing.Size(150, 19)
        Me.lblZeiKbn.TabIndex = 3
        Me.lblZeiKbn.Text = "ＫＫＫ－ＫＫＫ－ＫＫ"
        Me.lblZeiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZeiKbn_Title
        '
        Me.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiKbn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(821, 22)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 2
        Me.lblZeiKbn_Title.Text = "税区分等"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 4
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(91, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(90, 19)
        Me.txtDenNo.TabIndex = 1
        Me.txtDenNo.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenbaNm2
        '
        Me.lblGenbaNm2.BackColor = System.Drawing.Color.White
        Me.lblGenbaNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenbaNm2.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaNm2.Location = New System.Drawing.Point(458, 0)
        Me.lblGenbaNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenbaNm2.Name = "lblGenbaNm2"
        Me.lblGenbaNm2.Size = New System.Drawing.Size(290, 19)
        Me.lblGenbaNm2.TabIndex = 16
        Me.lblGenbaNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGenbaNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGenbaNm2.UseMnemonic = False
        '
        'lblGenbaNm1
        '
        Me.lblGenbaNm1.BackColor = System.Drawing.Color.White
        Me.lblGenbaNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenbaNm1.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaNm1.Location = New System.Drawing.Point(168, 0)
        Me.lblGenbaNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenbaNm1.Name = "lblGenbaNm1"
        Me.lblGenbaNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblGenbaNm1.TabIndex = 15
        Me.lblGenbaNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGenbaNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGenbaNm1.UseMnemonic = False
        '
        'lblGenbaCd
        '
        Me.lblGenbaCd.BackColor = System.Drawing.Color.White
        Me.lblGenbaCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenbaCd.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaCd.Location = New System.Drawing.Point(91, 0)
        Me.lblGenbaCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenbaCd.Name = "lblGenbaCd"
        Me.lblGenbaCd.Size = New System.Drawing.Size(75, 19)
        Me.lblGenbaCd.TabIndex = 14
        Me.lblGenbaCd.Text = "XXXXQX"
        Me.lblGenbaCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenba_Title
        '
        Me.lblGenba_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenba_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenba_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGenba_Title.Location = New System.Drawing.Point(0, 0)
        Me.lblGenba_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenba_Title.Name = "lblGenba_Title"
        Me.lblGenba_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGenba_Title.TabIndex = 13
        Me.lblGenba_Title.Text = "現場"
        Me.lblGenba_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 63)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1262, 153)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.Panel2)
        Me.pnlHd.Controls.Add(Me.Panel1)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_5)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_4)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1256, 134)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Controls.Add(Me.lblGotantou)
        Me.pnlHdLine_5.Controls.Add(Me.lblTanCd)
        Me.pnlHdLine_5.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_5.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_5.Controls.Add(Me.lblGotantou_Sama)
        Me.pnlHdLine_5.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_5.Controls.Add(Me.lblGotantou_Title)
        Me.pnlHdLine_5.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1256, 21)
        Me.pnlHdLine_5.TabIndex = 5
        '
        'lblTekiNm
        '
        Me.lblTekiNm.BackColor = System.Drawing.Color.White
        Me.lblTekiNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm.Location = New System.Drawing.Point(168, 1)
        Me.lblTekiNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm.Name = "lblTekiNm"
        Me.lblTekiNm.Size = New System.Drawing.Size(290, 19)
        Me.lblTekiNm.TabIndex = 18
        Me.lblTekiNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiCd
        '
        Me.lblTekiCd.BackColor = System.Drawing.Color.White
        Me.lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiCd.ForeColor = System.Drawing.Color.Black
        Me.lblTekiCd.Location = New System.Drawing.Point(91, 1)
        Me.lblTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiCd.Name = "lblTekiCd"
        Me.lblTekiCd.Size = New System.Drawing.Size(75, 19)
        Me.lblTekiCd.TabIndex = 17
        Me.lblTekiCd.Text = "XXXXQXX"
        Me.lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(517, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(94, 21)
        Me.btnMemo.TabIndex = 4
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.lblJyuYmd_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblHaitTime_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblSimeYmd_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblHaitTime)
        Me.pnlHdLine_4.Controls.Add(Me.lblDenYmd)
        Me.pnlHdLine_4.Controls.Add(Me.lblSimeYmd)
        Me.pnlHdLine_4.Controls.Add(Me.chkKeijoFl)
        Me.pnlHdLine_4.Controls.Add(Me.lblHaitYmd_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblHaitYmd)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1256, 21)
        Me.pnlHdLine_4.TabIndex = 4
        '
        'lblKenmei
        '
        Me.lblKenmei.BackColor = System.Drawing.Color.White
        Me.lblKenmei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKenmei.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei.Location = New System.Drawing.Point(91, 1)
        Me.lblKenmei.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei.Name = "lblKenmei"
        Me.lblKenmei.Size = New System.Drawing.Size(290, 19)
        Me.lblKenmei.TabIndex = 18
        Me.lblKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKenmei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskTno
        '
        Me.lblTokskTno.BackColor = System.Drawing.Color.White
        Me.lblTokskTno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskTno.ForeColor = System.Drawing.Color.Black
        Me.lblTokskTno.Location = New System.Drawing.Point(607, 1)
        Me.lblTokskTno.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskTno.Name = "lblTokskTno"
        Me.lblTokskTno.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskTno.TabIndex = 17
        Me.lblTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ"
        Me.lblTokskTno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKenmei_Title.TabIndex = 5
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskTno_Title
        '
        Me.lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTno_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskTno_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTokskTno_Title.Location = New System.Drawing.Point(517, 1)
        Me.lblTokskTno_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskTno_Title.Name = "lblTokskTno_Title"
        Me.lblTokskTno_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTokskTno_Title.TabIndex = 3
        Me.lblTokskTno_Title.Text = "先方注文No"
        Me.lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblAdr_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblPostNo)
        Me.pnlHdLine_2.Controls.Add(Me.lblAdr1)
        Me.pnlHdLine_2.Controls.Add(Me.lblAdr2)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1256, 21)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblTanCd
        '
        Me.lblTanCd.BackColor = System.Drawing.Color.White
        Me.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd.Location = New System.Drawing.Point(91, 1)
        Me.lblTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanCd.Name = "lblTanCd"
        Me.lblTanCd.Size = New System.Drawing.Size(55, 19)
        Me.lblTanCd.TabIndex = 14
        Me.lblTanCd.Text = "XXXX"
        Me.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(380, 1)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(289, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(146, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.lblTelNo)
        Me.pnlHdLine_1.Controls.Add(Me.lblGenbaNm2)
        Me.pnlHdLine_1.Controls.Add(Me.lblTelNo_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblGenbaNm1)
        Me.pnlHdLine_1.Controls.Add(Me.lblGenbaCd)
        Me.pnlHdLine_1.Controls.Add(Me.lblGenba_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1256, 21)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'lblDenpyoSyu
        '
        Me.lblDenpyoSyu.ForeColor = System.Drawing.Color.Blue
        Me.lblDenpyoSyu.Location = New System.Drawing.Point(778, 1)
        Me.lblDenpyoSyu.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoSyu.Name = "lblDenpyoSyu"
        Me.lblDenpyoSyu.Size = New System.Drawing.Size(80, 19)
        Me.lblDenpyoSyu.TabIndex = 109
        Me.lblDenpyoSyu.Text = "インポート"
        Me.lblDenpyoSyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotantou
        '
        Me.lblGotantou.BackColor = System.Drawing.Color.White
        Me.lblGotantou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGotantou.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou.Location = New System.Drawing.Point(607, 1)
        Me.lblGotantou.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou.Name = "lblGotantou"
        Me.lblGotantou.Size = New System.Drawing.Size(150, 19)
        Me.lblGotantou.TabIndex = 15
        Me.lblGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGotantou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTelNo
        '
        Me.lblTelNo.BackColor = System.Drawing.Color.White
        Me.lblTelNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTelNo.ForeColor = System.Drawing.Color.Black
        Me.lblTelNo.Location = New System.Drawing.Point(796, 0)
        Me.lblTelNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(115, 19)
        Me.lblTelNo.TabIndex = 18
        Me.lblTelNo.Text = "XXXXQXXXXQXXXXQ"
        Me.lblTelNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHaitTime_Title
        '
        Me.lblHaitTime_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitTime_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHaitTime_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitTime_Title.Location = New System.Drawing.Point(751, 1)
        Me.lblHaitTime_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitTime_Title.Name = "lblHaitTime_Title"
        Me.lblHaitTime_Title.Size = New System.Drawing.Size(45, 19)
        Me.lblHaitTime_Title.TabIndex = 46
        Me.lblHaitTime_Title.Text = "時刻"
        Me.lblHaitTime_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(757, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 7
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAdr2
        '
        Me.lblAdr2.BackColor = System.Drawing.Color.White
        Me.lblAdr2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdr2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr2.ForeColor = System.Drawing.Color.Black
        Me.lblAdr2.Location = New System.Drawing.Point(458, 1)
        Me.lblAdr2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr2.Name = "lblAdr2"
        Me.lblAdr2.Size = New System.Drawing.Size(290, 19)
        Me.lblAdr2.TabIndex = 17
        Me.lblAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblAdr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(517, 1)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotantou_Title.TabIndex = 5
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaitTime
        '
        Me.lblHaitTime.BackColor = System.Drawing.Color.White
        Me.lblHaitTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHaitTime.ForeColor = System.Drawing.Color.Black
        Me.lblHaitTime.Location = New System.Drawing.Point(796, 1)
        Me.lblHaitTime.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitTime.Name = "lblHaitTime"
        Me.lblHaitTime.Size = New System.Drawing.Size(50, 19)
        Me.lblHaitTime.TabIndex = 44
        Me.lblHaitTime.Text = "99:99"
        Me.lblHaitTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAdr1
        '
        Me.lblAdr1.BackColor = System.Drawing.Color.White
        Me.lblAdr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdr1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr1.ForeColor = System.Drawing.Color.Black
        Me.lblAdr1.Location = New System.Drawing.Point(168, 1)
        Me.lblAdr1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr1.Name = "lblAdr1"
        Me.lblAdr1.Size = New System.Drawing.Size(290, 19)
        Me.lblAdr1.TabIndex = 16
        Me.lblAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblAdr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPostNo
        '
        Me.lblPostNo.BackColor = System.Drawing.Color.White
        Me.lblPostNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPostNo.ForeColor = System.Drawing.Color.Black
        Me.lblPostNo.Location = New System.Drawing.Point(91, 1)
        Me.lblPostNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblPostNo.Name = "lblPostNo"
        Me.lblPostNo.Size = New System.Drawing.Size(75, 19)
        Me.lblPostNo.TabIndex = 15
        Me.lblPostNo.Text = "XXXXQXXX"
        Me.lblPostNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNotice
        '
        Me.lblNotice.ForeColor = System.Drawing.Color.Red
        Me.lblNotice.Location = New System.Drawing.Point(781, 2)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(290, 38)
        Me.lblNotice.TabIndex = 42
        Me.lblNotice.Text = "※この伝票は既に削除されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　最終履歴データの内容を表示してい" &
    "ます。"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNotice.Visible = False
        '
        'lblTelNo_Title
        '
        Me.lblTelNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTelNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTelNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTelNo_Title.Location = New System.Drawing.Point(751, 0)
        Me.lblTelNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelNo_Title.Name = "lblTelNo_Title"
        Me.lblTelNo_Title.Size = New System.Drawing.Size(45, 19)
        Me.lblTelNo_Title.TabIndex = 4
        Me.lblTelNo_Title.Text = "TEL"
        Me.lblTelNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "現場住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaitYmd
        '
        Me.lblHaitYmd.BackColor = System.Drawing.Color.White
        Me.lblHaitYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHaitYmd.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd.Location = New System.Drawing.Point(607, 1)
        Me.lblHaitYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd.Name = "lblHaitYmd"
        Me.lblHaitYmd.Size = New System.Drawing.Size(120, 19)
        Me.lblHaitYmd.TabIndex = 35
        Me.lblHaitYmd.Text = "YYYY/MM/DD(Ｋ)"
        Me.lblHaitYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHaitYmd_Title
        '
        Me.lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd_Title.Location = New System.Drawing.Point(517, 1)
        Me.lblHaitYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd_Title.Name = "lblHaitYmd_Title"
        Me.lblHaitYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHaitYmd_Title.TabIndex = 32
        Me.lblHaitYmd_Title.Text = "配達日"
        Me.lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkKeijoFl
        '
        Me.chkKeijoFl.Enabled = False
        Me.chkKeijoFl.Location = New System.Drawing.Point(192, 3)
        Me.chkKeijoFl.Name = "chkKeijoFl"
        Me.chkKeijoFl.Size = New System.Drawing.Size(55, 17)
        Me.chkKeijoFl.TabIndex = 15
        Me.chkKeijoFl.Text = "計上"
        Me.chkKeijoFl.UseVisualStyleBackColor = True
        '
        'lblSimeYmd
        '
        Me.lblSimeYmd.BackColor = System.Drawing.Color.White
        Me.lblSimeYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeYmd.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd.Location = New System.Drawing.Point(380, 1)
        Me.lblSimeYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd.Name = "lblSimeYmd"
        Me.lblSimeYmd.Size = New System.Drawing.Size(95, 19)
        Me.lblSimeYmd.TabIndex = 14
        Me.lblSimeYmd.Text = "YYYY/MM/DD"
        Me.lblSimeYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenYmd
        '
        Me.lblDenYmd.BackColor = System.Drawing.Color.White
        Me.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenYmd.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.lblDenYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(95, 19)
        Me.lblDenYmd.TabIndex = 13
        Me.lblDenYmd.Text = "YYYY/MM/DD"
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSimeYmd_Title
        '
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(289, 1)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd_Title.TabIndex = 7
        Me.lblSimeYmd_Title.Text = "請求締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuYmd_Title
        '
        Me.lblJyuYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblJyuYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuYmd_Title.Name = "lblJyuYmd_Title"
        Me.lblJyuYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuYmd_Title.TabIndex = 5
        Me.lblJyuYmd_Title.Text = "売上日"
        Me.lblJyuYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 216)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1262, 242)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1256, 183)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, ＫＫＫ"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1256, 183)
        Me.spd1.TabIndex = 8
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1.SetViewportLeftColumn(0, 0, 3)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.spd1_Main.ColumnCount = 49
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 0).Locked = True
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 0).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 3).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 6).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 6).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).Value = "～"
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 9).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 9).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 9).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 10).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 10).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 10).Value = 999
        Me.spd1_Main.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType1.DecimalPlaces = 4
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 11).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 11).Value = 9999999.9999
        Me.spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 12).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 12).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType3.DecimalPlaces = 4
        NumberCellType3.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 13).CellType = NumberCellType3
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 13).Value = 9999999.9999
        Me.spd1_Main.Cells.Get(0, 14).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 14).CellType = NumberCellType4
        Me.spd1_Main.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 14).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 15).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 15).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 15).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 15).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 15).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 16).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 17).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 18).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 18).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 18).Value = False
        Me.spd1_Main.Cells.Get(0, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 19).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 19).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 19).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 19).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 19).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 19).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 0).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).Locked = True
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 1).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 1).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(1, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 3).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 3).Locked = True
        Me.spd1_Main.Cells.Get(1, 3).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 4).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(1, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 4).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 7).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 7).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 7).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(1, 8).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 9).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 9).Value = " "
        Me.spd1_Main.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 10).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(1, 10).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 10).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 10).Value = 999
        Me.spd1_Main.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 11).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 11).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 11).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(1, 11).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 11).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 11).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 12).BackColor = System.Drawing.Color.White
        NumberCellType5.DecimalPlaces = 0
        NumberCellType5.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 12).CellType = NumberCellType5
        Me.spd1_Main.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 12).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 13).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 13).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(1, 13).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 13).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 13).Value = "9,999,999.9999"
        NumberCellType6.DecimalPlaces = 0
        NumberCellType6.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 14).CellType = NumberCellType6
        Me.spd1_Main.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 14).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 15).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 15).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 15).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(1, 15).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 15).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 15).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 17).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 17).CellType = TextCellType18
        Me.spd1_Main.Cells.Get(1, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 17).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(1, 17).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 17).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 17).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 18).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 19).CellType = TextCellType19
        Me.spd1_Main.Cells.Get(1, 19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 19).ParseFormatInfo = CType(CellDataModelCultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(1, 19).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 19).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 19).Value = "ＫＫ"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "倉庫"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "種別"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).ColumnSpan = 3
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "請求期間"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "受注期間"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "配区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "月数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "原単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "売上原価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "基本料原単"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).Value = "基本料原価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).Value = "仕入先"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 16).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 17).Value = "整備対象商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 18).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 19).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "日数"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "売上金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "基本料単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = "基本料金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 16).Value = "遊休日数"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 17).Value = "整備対象略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 18).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 19).Value = "補税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = " "
        Me.spd1_Main.Columns.Get(0).Locked = False
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 50.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "品名"
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 140.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 150.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Label = "数量"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 45.0!
        Me.spd1_Main.Columns.Get(4).Label = "単位"
        Me.spd1_Main.Columns.Get(4).Width = 40.0!
        Me.spd1_Main.Columns.Get(5).Label = " "
        Me.spd1_Main.Columns.Get(5).Width = 85.0!
        Me.spd1_Main.Columns.Get(6).Width = 25.0!
        Me.spd1_Main.Columns.Get(8).Width = 26.0!
        Me.spd1_Main.Columns.Get(9).Label = " "
        Me.spd1_Main.Columns.Get(9).Width = 50.0!
        Me.spd1_Main.Columns.Get(10).Label = "日数"
        Me.spd1_Main.Columns.Get(10).Width = 50.0!
        Me.spd1_Main.Columns.Get(11).Label = "単価"
        Me.spd1_Main.Columns.Get(11).Width = 90.0!
        Me.spd1_Main.Columns.Get(12).Label = "売上金額"
        Me.spd1_Main.Columns.Get(12).Width = 90.0!
        Me.spd1_Main.Columns.Get(13).Label = "基本料単価"
        Me.spd1_Main.Columns.Get(13).Width = 90.0!
        Me.spd1_Main.Columns.Get(14).Label = "基本料金額"
        Me.spd1_Main.Columns.Get(14).Width = 90.0!
        Me.spd1_Main.Columns.Get(15).Label = "備考"
        Me.spd1_Main.Columns.Get(15).Width = 165.0!
        Me.spd1_Main.Columns.Get(17).Label = "整備対象略名"
        Me.spd1_Main.Columns.Get(17).Width = 165.0!
        Me.spd1_Main.Columns.Get(18).Label = " "
        Me.spd1_Main.Columns.Get(18).Width = 37.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FrozenColumnCount = 3
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiOffSum)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiOffSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblKihonSum)
        Me.pnlBd_Total.Controls.Add(Me.lblKihonSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblOtherSum)
        Me.pnlBd_Total.Controls.Add(Me.lblOtherSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum_Kg)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblArariRitu)
        Me.pnlBd_Total.Controls.Add(Me.lblArariRitu_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblArariGak)
        Me.pnlBd_Total.Controls.Add(Me.lblArariGak_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblRentalSum)
        Me.pnlBd_Total.Controls.Add(Me.lblRentalSum_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 199)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1256, 40)
        Me.pnlBd_Total.TabIndex = 3
        '
        'lblZeiSum
        '
        Me.lblZeiSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblZeiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiSum.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum.Location = New System.Drawing.Point(610, 20)
        Me.lblZeiSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblZeiSum.Name = "lblZeiSum"
        Me.lblZeiSum.Size = New System.Drawing.Size(100, 19)
        Me.lblZeiSum.TabIndex = 40
        Me.lblZeiSum.Text = "99,999,999"
        Me.lblZeiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblZeiSum.UseMnemonic = False
        '
        'lblZeiOffSum
        '
        Me.lblZeiOffSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblZeiOffSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiOffSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiOffSum.ForeColor = System.Drawing.Color.Black
        Me.lblZeiOffSum.Location = New System.Drawing.Point(500, 20)
        Me.lblZeiOffSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblZeiOffSum.Name = "lblZeiOffSum"
        Me.lblZeiOffSum.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiOffSum.TabIndex = 39
        Me.lblZeiOffSum.Text = "999,999,999"
        Me.lblZeiOffSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZeiOffSum_Title
        '
        Me.lblZeiOffSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiOffSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiOffSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiOffSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiOffSum_Title.Location = New System.Drawing.Point(500, 1)
        Me.lblZeiOffSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiOffSum_Title.Name = "lblZeiOffSum_Title"
        Me.lblZeiOffSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiOffSum_Title.TabIndex = 38
        Me.lblZeiOffSum_Title.Text = "税抜合計"
        Me.lblZeiOffSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKihonSum
        '
        Me.lblKihonSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKihonSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKihonSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKihonSum.ForeColor = System.Drawing.Color.Black
        Me.lblKihonSum.Location = New System.Drawing.Point(380, 20)
        Me.lblKihonSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKihonSum.Name = "lblKihonSum"
        Me.lblKihonSum.Size = New System.Drawing.Size(110, 19)
        Me.lblKihonSum.TabIndex = 24
        Me.lblKihonSum.Text = "999,999,999"
        Me.lblKihonSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKihonSum_Title
        '
        Me.lblKihonSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKihonSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKihonSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKihonSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKihonSum_Title.Location = New System.Drawing.Point(380, 1)
        Me.lblKihonSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKihonSum_Title.Name = "lblKihonSum_Title"
        Me.lblKihonSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKihonSum_Title.TabIndex = 23
        Me.lblKihonSum_Title.Text = "基本料合計"
        Me.lblKihonSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOtherSum
        '
        Me.lblOtherSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblOtherSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOtherSum.ForeColor = System.Drawing.Color.Black
        Me.lblOtherSum.Location = New System.Drawing.Point(270, 20)
        Me.lblOtherSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblOtherSum.Name = "lblOtherSum"
        Me.lblOtherSum.Size = New System.Drawing.Size(110, 19)
        Me.lblOtherSum.TabIndex = 22
        Me.lblOtherSum.Text = "999,999,999"
        Me.lblOtherSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOtherSum_Title
        '
        Me.lblOtherSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblOtherSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOtherSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblOtherSum_Title.Location = New System.Drawing.Point(270, 1)
        Me.lblOtherSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblOtherSum_Title.Name = "lblOtherSum_Title"
        Me.lblOtherSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblOtherSum_Title.TabIndex = 21
        Me.lblOtherSum_Title.Text = "その他計"
        Me.lblOtherSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJurSum_Kg
        '
        Me.lblJurSum_Kg.BackColor = System.Drawing.Color.Transparent
        Me.lblJurSum_Kg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJurSum_Kg.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum_Kg.Location = New System.Drawing.Point(911, 20)
        Me.lblJurSum_Kg.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJurSum_Kg.Name = "lblJurSum_Kg"
        Me.lblJurSum_Kg.Size = New System.Drawing.Size(25, 19)
        Me.lblJurSum_Kg.TabIndex = 18
        Me.lblJurSum_Kg.Text = "Kg"
        Me.lblJurSum_Kg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJurSum
        '
        Me.lblJurSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJurSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJurSum.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum.Location = New System.Drawing.Point(831, 20)
        Me.lblJurSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJurSum.Name = "lblJurSum"
        Me.lblJurSum.Size = New System.Drawing.Size(80, 19)
        Me.lblJurSum.TabIndex = 17
        Me.lblJurSum.Text = "99,999.99"
        Me.lblJurSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJurSum_Title
        '
        Me.lblJurSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJurSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum_Title.Location = New System.Drawing.Point(831, 1)
        Me.lblJurSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJurSum_Title.Name = "lblJurSum_Title"
        Me.lblJurSum_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblJurSum_Title.TabIndex = 16
        Me.lblJurSum_Title.Text = "総重量"
        Me.lblJurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGokeiKin
        '
        Me.lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiKin.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin.Location = New System.Drawing.Point(710, 20)
        Me.lblGokeiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGokeiKin.Name = "lblGokeiKin"
        Me.lblGokeiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin.TabIndex = 15
        Me.lblGokeiKin.Text = "999,999,999"
        Me.lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGokeiKin_Title
        '
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(710, 1)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 14
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiSum_Title
        '
        Me.lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum_Title.Location = New System.Drawing.Point(610, 1)
        Me.lblZeiSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiSum_Title.Name = "lblZeiSum_Title"
        Me.lblZeiSum_Title.Size = New System.Drawing.Size(100, 19)
        Me.lblZeiSum_Title.TabIndex = 12
        Me.lblZeiSum_Title.Text = "外税計"
        Me.lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariRitu
        '
        Me.lblArariRitu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariRitu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblArariRitu.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu.Location = New System.Drawing.Point(110, 20)
        Me.lblArariRitu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariRitu.Name = "lblArariRitu"
        Me.lblArariRitu.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu.TabIndex = 9
        Me.lblArariRitu.Text = "999%"
        Me.lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArariRitu_Title
        '
        Me.lblArariRitu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblArariRitu_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblArariRitu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu_Title.Location = New System.Drawing.Point(110, 1)
        Me.lblArariRitu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariRitu_Title.Name = "lblArariRitu_Title"
        Me.lblArariRitu_Title.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu_Title.TabIndex = 8
        Me.lblArariRitu_Title.Text = "率"
        Me.lblArariRitu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariGak
        '
        Me.lblArariGak.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariGak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblArariGak.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak.Location = New System.Drawing.Point(0, 20)
        Me.lblArariGak.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariGak.Name = "lblArariGak"
        Me.lblArariGak.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak.TabIndex = 7
        Me.lblArariGak.Text = "999,999,999"
        Me.lblArariGak.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArariGak_Title
        '
        Me.lblArariGak_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblArariGak_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblArariGak_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblArariGak_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariGak_Title.Name = "lblArariGak_Title"
        Me.lblArariGak_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak_Title.TabIndex = 6
        Me.lblArariGak_Title.Text = "粗利"
        Me.lblArariGak_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRentalSum
        '
        Me.lblRentalSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblRentalSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRentalSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRentalSum.ForeColor = System.Drawing.Color.Black
        Me.lblRentalSum.Location = New System.Drawing.Point(160, 20)
        Me.lblRentalSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRentalSum.Name = "lblRentalSum"
        Me.lblRentalSum.Size = New System.Drawing.Size(110, 19)
        Me.lblRentalSum.TabIndex = 5
        Me.lblRentalSum.Text = "999,999,999"
        Me.lblRentalSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRentalSum_Title
        '
        Me.lblRentalSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRentalSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRentalSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRentalSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRentalSum_Title.Location = New System.Drawing.Point(160, 1)
        Me.lblRentalSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblRentalSum_Title.Name = "lblRentalSum_Title"
        Me.lblRentalSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblRentalSum_Title.TabIndex = 4
        Me.lblRentalSum_Title.Text = "レンタル計"
        Me.lblRentalSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlRireki
        '
        Me.pnlRireki.Controls.Add(Me.btnMoveLast)
        Me.pnlRireki.Controls.Add(Me.btnMoveNext)
        Me.pnlRireki.Controls.Add(Me.lblLogFl)
        Me.pnlRireki.Controls.Add(Me.lblMntYmd)
        Me.pnlRireki.Controls.Add(Me.lblInpManRm)
        Me.pnlRireki.Controls.Add(Me.Label1)
        Me.pnlRireki.Controls.Add(Me.lblRirekiCnt)
        Me.pnlRireki.Controls.Add(Me.Label2)
        Me.pnlRireki.Controls.Add(Me.lblRirekiPos)
        Me.pnlRireki.Controls.Add(Me.btnMovePrevious)
        Me.pnlRireki.Controls.Add(Me.btnMoveFirst)
        Me.pnlRireki.Location = New System.Drawing.Point(244, 0)
        Me.pnlRireki.Name = "pnlRireki"
        Me.pnlRireki.Size = New System.Drawing.Size(394, 42)
        Me.pnlRireki.TabIndex = 0
        '
        'btnMoveLast
        '
        Me.btnMoveLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLast.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveLast.ForeColor = System.Drawing.Color.White
        Me.btnMoveLast.Location = New System.Drawing.Point(350, 3)
        Me.btnMoveLast.Name = "btnMoveLast"
        Me.btnMoveLast.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveLast.TabIndex = 18
        Me.btnMoveLast.Text = ">|"
        Me.btnMoveLast.UseVisualStyleBackColor = False
        '
        'btnMoveNext
        '
        Me.btnMoveNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveNext.ForeColor = System.Drawing.Color.White
        Me.btnMoveNext.Location = New System.Drawing.Point(312, 3)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveNext.TabIndex = 17
        Me.btnMoveNext.Text = ">"
        Me.btnMoveNext.UseVisualStyleBackColor = False
        '
        'lblLogFl
        '
        Me.lblLogFl.BackColor = System.Drawing.Color.White
        Me.lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLogFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogFl.ForeColor = System.Drawing.Color.Black
        Me.lblLogFl.Location = New System.Drawing.Point(250, 21)
        Me.lblLogFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblLogFl.Name = "lblLogFl"
        Me.lblLogFl.Size = New System.Drawing.Size(57, 19)
        Me.lblLogFl.TabIndex = 16
        Me.lblLogFl.Text = "ＫＫＫ"
        Me.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMntYmd
        '
        Me.lblMntYmd.BackColor = System.Drawing.Color.White
        Me.lblMntYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMntYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntYmd.ForeColor = System.Drawing.Color.Black
        Me.lblMntYmd.Location = New System.Drawing.Point(89, 21)
        Me.lblMntYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Size = New System.Drawing.Size(148, 19)
        Me.lblMntYmd.TabIndex = 15
        Me.lblMntYmd.Text = "YYYY/DD/DD HH:MM:SS"
        Me.lblMntYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpManRm
        '
        Me.lblInpManRm.BackColor = System.Drawing.Color.White
        Me.lblInpManRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpManRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpManRm.ForeColor = System.Drawing.Color.Black
        Me.lblInpManRm.Location = New System.Drawing.Point(227, 1)
        Me.lblInpManRm.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblInpManRm.Name = "lblInpManRm"
        Me.lblInpManRm.Size = New System.Drawing.Size(80, 19)
        Me.lblInpManRm.TabIndex = 14
        Me.lblInpManRm.Text = "ＫＫＫＫＱ"
        Me.lblInpManRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(189, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 19)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "件中"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRirekiCnt
        '
        Me.lblRirekiCnt.BackColor = System.Drawing.Color.White
        Me.lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiCnt.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiCnt.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiCnt.Location = New System.Drawing.Point(157, 1)
        Me.lblRirekiCnt.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiCnt.Name = "lblRirekiCnt"
        Me.lblRirekiCnt.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiCnt.TabIndex = 12
        Me.lblRirekiCnt.Text = "999"
        Me.lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(121, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "件目"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRirekiPos
        '
        Me.lblRirekiPos.BackColor = System.Drawing.Color.White
        Me.lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiPos.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiPos.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiPos.Location = New System.Drawing.Point(89, 1)
        Me.lblRirekiPos.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiPos.Name = "lblRirekiPos"
        Me.lblRirekiPos.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiPos.TabIndex = 10
        Me.lblRirekiPos.Text = "999"
        Me.lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnMovePrevious
        '
        Me.btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMovePrevious.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMovePrevious.ForeColor = System.Drawing.Color.White
        Me.btnMovePrevious.Location = New System.Drawing.Point(46, 3)
        Me.btnMovePrevious.Name = "btnMovePrevious"
        Me.btnMovePrevious.Size = New System.Drawing.Size(37, 35)
        Me.btnMovePrevious.TabIndex = 6
        Me.btnMovePrevious.Text = "<"
        Me.btnMovePrevious.UseVisualStyleBackColor = False
        '
        'btnMoveFirst
        '
        Me.btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveFirst.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveFirst.ForeColor = System.Drawing.Color.White
        Me.btnMoveFirst.Location = New System.Drawing.Point(8, 3)
        Me.btnMoveFirst.Name = "btnMoveFirst"
        Me.btnMoveFirst.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveFirst.TabIndex = 5
        Me.btnMoveFirst.Text = "|<"
        Me.btnMoveFirst.UseVisualStyleBackColor = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 494)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1264, 27)
        Me.pnlSetumei.TabIndex = 5
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1264, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMntPgId
        '
        Me.lblMntPgId.AutoSize = True
        Me.lblMntPgId.BackColor = System.Drawing.Color.Transparent
        Me.lblMntPgId.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntPgId.ForeColor = System.Drawing.Color.DimGray
        Me.lblMntPgId.Location = New System.Drawing.Point(1071, 4)
        Me.lblMntPgId.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMntPgId.Name = "lblMntPgId"
        Me.lblMntPgId.Size = New System.Drawing.Size(63, 13)
        Me.lblMntPgId.TabIndex = 59
        Me.lblMntPgId.Text = "更新PGID"
        Me.lblMntPgId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMntPcNm
        '
        Me.lblMntPcNm.AutoSize = True
        Me.lblMntPcNm.BackColor = System.Drawing.Color.Transparent
        Me.lblMntPcNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntPcNm.ForeColor = System.Drawing.Color.DimGray
        Me.lblMntPcNm.Location = New System.Drawing.Point(1071, 21)
        Me.lblMntPcNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMntPcNm.Name = "lblMntPcNm"
        Me.lblMntPcNm.Size = New System.Drawing.Size(63, 13)
        Me.lblMntPcNm.TabIndex = 60
        Me.lblMntPcNm.Text = "更新PC名"
        Me.lblMntPcNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblKenmei)
        Me.Panel1.Controls.Add(Me.lblKenmei_Title)
        Me.Panel1.Controls.Add(Me.lblTokskTno_Title)
        Me.Panel1.Controls.Add(Me.lblTokskTno)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 84)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1256, 21)
        Me.Panel1.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblMemo)
        Me.Panel2.Controls.Add(Me.lblTekiNm)
        Me.Panel2.Controls.Add(Me.lblTekiyou_Title)
        Me.Panel2.Controls.Add(Me.btnMemo)
        Me.Panel2.Controls.Add(Me.lblTekiCd)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 105)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1256, 21)
        Me.Panel2.TabIndex = 7
        '
        'lblMemo
        '
        Me.lblMemo.AutoEllipsis = True
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(614, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 20
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMemo.Visible = False
        '
        'FRM_DR11_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1264, 563)
        Me.Controls.Add(Me.pnlSetumei)
        Me.MinimumSize = New System.Drawing.Size(600, 560)
        Me.Name = "FRM_DR11_001"
        Me.Text = "売上更新履歴照会"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlFoot.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_5.ResumeLayout(False)
        Me.pnlHdLine_4.ResumeLayout(False)
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.pnlRireki.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
