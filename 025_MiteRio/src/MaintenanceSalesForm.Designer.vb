Partial Class MaintenanceSalesForm
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.lblKensyuNo = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTokskNm2 = New System.Windows.Forms.Label()
        Me.lblTokskNm1 = New System.Windows.Forms.Label()
        Me.lblGenbaNm2 = New System.Windows.Forms.Label()
        Me.lblTokskCd = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.lblGenbaNm1 = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.lblGenba_Title = New System.Windows.Forms.Label()
        Me.lblGenbaCd = New System.Windows.Forms.Label()
        Me.lblSoukoCd = New System.Windows.Forms.Label()
        Me.lblSoukoRm = New System.Windows.Forms.Label()
        Me.lblHikSouko_Title = New System.Windows.Forms.Label()
        Me.HeaderGroup = New System.Windows.Forms.GroupBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.lblHenkYmd = New System.Windows.Forms.Label()
        Me.lblHenkYmd_Title = New System.Windows.Forms.Label()
        Me.lblTanCd = New System.Windows.Forms.Label()
        Me.lblUriYmd = New System.Windows.Forms.Label()
        Me.BusinessNameLabel = New System.Windows.Forms.Label()
        Me.lblUriYmd_Title = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblKensyuYmd = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.lblKensyuYmd_Title = New System.Windows.Forms.Label()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.lblLeaseEndYmd = New System.Windows.Forms.Label()
        Me.lblLeaseEndYmd_Title = New System.Windows.Forms.Label()
        Me.BodyGroup = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.Spread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.HistoryPanel = New System.Windows.Forms.Panel()
        Me.btnMoveLast = New System.Windows.Forms.Button()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.lblLogFl = New System.Windows.Forms.Label()
        Me.MaintenanceDateLabel = New System.Windows.Forms.Label()
        Me.InputPersonNoteLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRirekiCnt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRirekiPos = New System.Windows.Forms.Label()
        Me.btnMovePrevious = New System.Windows.Forms.Button()
        Me.btnMoveFirst = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.MaintenancePageIdLabel = New System.Windows.Forms.Label()
        Me.MaintenanceComputerNameLabel = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.pnlHdLine_2.SuspendLayout()
        Me.pnlHdLine_1.SuspendLayout()
        Me.BodyGroup.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.Spread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HistoryPanel.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.MaintenancePageIdLabel)
        Me.pnlFoot.Controls.Add(Me.MaintenanceComputerNameLabel)
        Me.pnlFoot.Controls.Add(Me.HistoryPanel)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 519)
        Me.pnlFoot.Size = New System.Drawing.Size(1346, 42)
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
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.HistoryPanel, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.MaintenanceComputerNameLabel, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.MaintenancePageIdLabel, 0)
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
        Me.pnlTitle.Size = New System.Drawing.Size(1346, 34)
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
        Me.lblFrmTitle.Text = "整備売上更新履歴照会"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.BodyGroup)
        Me.pnl1.Controls.Add(Me.HeaderGroup)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1346, 458)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1234, 12)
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
        Me.grpKey.Size = New System.Drawing.Size(1344, 84)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblKensyuNo)
        Me.pnlKey.Controls.Add(Me.Label5)
        Me.pnlKey.Controls.Add(Me.lblTokskNm2)
        Me.pnlKey.Controls.Add(Me.lblTokskNm1)
        Me.pnlKey.Controls.Add(Me.lblGenbaNm2)
        Me.pnlKey.Controls.Add(Me.lblTokskCd)
        Me.pnlKey.Controls.Add(Me.lblToksk_Title)
        Me.pnlKey.Controls.Add(Me.lblGenbaNm1)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Controls.Add(Me.lblGenba_Title)
        Me.pnlKey.Controls.Add(Me.lblGenbaCd)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1338, 65)
        Me.pnlKey.TabIndex = 0
        '
        'lblKensyuNo
        '
        Me.lblKensyuNo.BackColor = System.Drawing.Color.White
        Me.lblKensyuNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKensyuNo.ForeColor = System.Drawing.Color.Black
        Me.lblKensyuNo.Location = New System.Drawing.Point(321, 1)
        Me.lblKensyuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKensyuNo.Name = "lblKensyuNo"
        Me.lblKensyuNo.Size = New System.Drawing.Size(95, 19)
        Me.lblKensyuNo.TabIndex = 24
        Me.lblKensyuNo.Text = "999999999"
        Me.lblKensyuNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(230, 1)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 19)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "検収No"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskNm2
        '
        Me.lblTokskNm2.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm2.Location = New System.Drawing.Point(505, 22)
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
        Me.lblTokskNm1.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1.Location = New System.Drawing.Point(215, 22)
        Me.lblTokskNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm1.Name = "lblTokskNm1"
        Me.lblTokskNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm1.TabIndex = 17
        Me.lblTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskNm1.UseMnemonic = False
        '
        'lblGenbaNm2
        '
        Me.lblGenbaNm2.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGenbaNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenbaNm2.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaNm2.Location = New System.Drawing.Point(474, 43)
        Me.lblGenbaNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenbaNm2.Name = "lblGenbaNm2"
        Me.lblGenbaNm2.Size = New System.Drawing.Size(290, 19)
        Me.lblGenbaNm2.TabIndex = 16
        Me.lblGenbaNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGenbaNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGenbaNm2.UseMnemonic = False
        '
        'lblTokskCd
        '
        Me.lblTokskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskCd.ForeColor = System.Drawing.Color.Black
        Me.lblTokskCd.Location = New System.Drawing.Point(91, 22)
        Me.lblTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskCd.Name = "lblTokskCd"
        Me.lblTokskCd.Size = New System.Drawing.Size(125, 19)
        Me.lblTokskCd.TabIndex = 7
        Me.lblTokskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblTokskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'lblGenbaNm1
        '
        Me.lblGenbaNm1.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGenbaNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenbaNm1.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaNm1.Location = New System.Drawing.Point(184, 43)
        Me.lblGenbaNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenbaNm1.Name = "lblGenbaNm1"
        Me.lblGenbaNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblGenbaNm1.TabIndex = 15
        Me.lblGenbaNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGenbaNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGenbaNm1.UseMnemonic = False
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
        Me.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.UltraFlat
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
        Me.lblDenNo_Title.Text = "整備売上No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenba_Title
        '
        Me.lblGenba_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenba_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenba_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGenba_Title.Location = New System.Drawing.Point(0, 43)
        Me.lblGenba_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenba_Title.Name = "lblGenba_Title"
        Me.lblGenba_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGenba_Title.TabIndex = 13
        Me.lblGenba_Title.Text = "現場"
        Me.lblGenba_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenbaCd
        '
        Me.lblGenbaCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGenbaCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenbaCd.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaCd.Location = New System.Drawing.Point(91, 43)
        Me.lblGenbaCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenbaCd.Name = "lblGenbaCd"
        Me.lblGenbaCd.Size = New System.Drawing.Size(90, 19)
        Me.lblGenbaCd.TabIndex = 14
        Me.lblGenbaCd.Text = "XXXXQX"
        Me.lblGenbaCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSoukoCd
        '
        Me.lblSoukoCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSoukoCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSoukoCd.ForeColor = System.Drawing.Color.Black
        Me.lblSoukoCd.Location = New System.Drawing.Point(91, 1)
        Me.lblSoukoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSoukoCd.Name = "lblSoukoCd"
        Me.lblSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.lblSoukoCd.TabIndex = 25
        Me.lblSoukoCd.Text = "XXXX"
        Me.lblSoukoCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.lblSoukoRm.Location = New System.Drawing.Point(147, 1)
        Me.lblSoukoRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Size = New System.Drawing.Size(80, 19)
        Me.lblSoukoRm.TabIndex = 24
        Me.lblSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHikSouko_Title
        '
        Me.lblHikSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHikSouko_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHikSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHikSouko_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblHikSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHikSouko_Title.Name = "lblHikSouko_Title"
        Me.lblHikSouko_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHikSouko_Title.TabIndex = 23
        Me.lblHikSouko_Title.Text = "倉庫"
        Me.lblHikSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeaderGroup
        '
        Me.HeaderGroup.BackColor = System.Drawing.Color.Transparent
        Me.HeaderGroup.Controls.Add(Me.HeaderPanel)
        Me.HeaderGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 84)
        Me.HeaderGroup.Name = "grpHd"
        Me.HeaderGroup.Size = New System.Drawing.Size(1344, 95)
        Me.HeaderGroup.TabIndex = 2
        Me.HeaderGroup.TabStop = False
        Me.HeaderGroup.Text = "基本情報"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoScroll = True
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_2)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_1)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(3, 16)
        Me.HeaderPanel.Name = "pnlHd"
        Me.HeaderPanel.Size = New System.Drawing.Size(1338, 76)
        Me.HeaderPanel.TabIndex = 0
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_2.Controls.Add(Me.lblHikSouko_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblSoukoRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblSoukoCd)
        Me.pnlHdLine_2.Controls.Add(Me.btnMemo)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 44)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1338, 21)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblMemo
        '
        Me.lblMemo.AutoEllipsis = True
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(563, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 26
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(474, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(94, 21)
        Me.btnMemo.TabIndex = 4
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.lblHenkYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblHenkYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblTanCd)
        Me.pnlHdLine_1.Controls.Add(Me.lblUriYmd)
        Me.pnlHdLine_1.Controls.Add(Me.BusinessNameLabel)
        Me.pnlHdLine_1.Controls.Add(Me.lblUriYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblKensyuYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_1.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblKensyuYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblNotice)
        Me.pnlHdLine_1.Controls.Add(Me.lblLeaseEndYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblLeaseEndYmd_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1338, 44)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'lblHenkYmd
        '
        Me.lblHenkYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHenkYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHenkYmd.ForeColor = System.Drawing.Color.Black
        Me.lblHenkYmd.Location = New System.Drawing.Point(91, 23)
        Me.lblHenkYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHenkYmd.Name = "lblHenkYmd"
        Me.lblHenkYmd.Size = New System.Drawing.Size(95, 19)
        Me.lblHenkYmd.TabIndex = 48
        Me.lblHenkYmd.Text = "YYYY/MM/DD"
        Me.lblHenkYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHenkYmd_Title
        '
        Me.lblHenkYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHenkYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHenkYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHenkYmd_Title.Location = New System.Drawing.Point(0, 23)
        Me.lblHenkYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHenkYmd_Title.Name = "lblHenkYmd_Title"
        Me.lblHenkYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHenkYmd_Title.TabIndex = 47
        Me.lblHenkYmd_Title.Text = "返却日"
        Me.lblHenkYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanCd
        '
        Me.lblTanCd.BackColor = System.Drawing.Color.White
        Me.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd.Location = New System.Drawing.Point(321, 1)
        Me.lblTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanCd.Name = "lblTanCd"
        Me.lblTanCd.Size = New System.Drawing.Size(55, 19)
        Me.lblTanCd.TabIndex = 14
        Me.lblTanCd.Text = "XXXX"
        Me.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUriYmd
        '
        Me.lblUriYmd.BackColor = System.Drawing.Color.White
        Me.lblUriYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUriYmd.ForeColor = System.Drawing.Color.Black
        Me.lblUriYmd.Location = New System.Drawing.Point(91, 1)
        Me.lblUriYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriYmd.Name = "lblUriYmd"
        Me.lblUriYmd.Size = New System.Drawing.Size(95, 19)
        Me.lblUriYmd.TabIndex = 46
        Me.lblUriYmd.Text = "YYYY/MM/DD"
        Me.lblUriYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BusinessNameLabel
        '
        Me.BusinessNameLabel.ForeColor = System.Drawing.Color.Black
        Me.BusinessNameLabel.Location = New System.Drawing.Point(563, 1)
        Me.BusinessNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BusinessNameLabel.Name = "lblJigyouRm"
        Me.BusinessNameLabel.Size = New System.Drawing.Size(80, 19)
        Me.BusinessNameLabel.TabIndex = 4
        Me.BusinessNameLabel.Text = "ＫＫＫＫＱ"
        Me.BusinessNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUriYmd_Title
        '
        Me.lblUriYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUriYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUriYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblUriYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriYmd_Title.Name = "lblUriYmd_Title"
        Me.lblUriYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblUriYmd_Title.TabIndex = 45
        Me.lblUriYmd_Title.Text = "売上日"
        Me.lblUriYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(474, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKensyuYmd
        '
        Me.lblKensyuYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKensyuYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKensyuYmd.ForeColor = System.Drawing.Color.Black
        Me.lblKensyuYmd.Location = New System.Drawing.Point(563, 23)
        Me.lblKensyuYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKensyuYmd.Name = "lblKensyuYmd"
        Me.lblKensyuYmd.Size = New System.Drawing.Size(95, 19)
        Me.lblKensyuYmd.TabIndex = 44
        Me.lblKensyuYmd.Text = "YYYY/MM/DD"
        Me.lblKensyuYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(378, 1)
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
        Me.lblTanto_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKensyuYmd_Title
        '
        Me.lblKensyuYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKensyuYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKensyuYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKensyuYmd_Title.Location = New System.Drawing.Point(474, 23)
        Me.lblKensyuYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKensyuYmd_Title.Name = "lblKensyuYmd_Title"
        Me.lblKensyuYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKensyuYmd_Title.TabIndex = 43
        Me.lblKensyuYmd_Title.Text = "検収日"
        Me.lblKensyuYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNotice
        '
        Me.lblNotice.ForeColor = System.Drawing.Color.Red
        Me.lblNotice.Location = New System.Drawing.Point(664, 4)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(290, 38)
        Me.lblNotice.TabIndex = 42
        Me.lblNotice.Text = "※この伝票は既に削除されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　最終履歴データの内容を表示しています。"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNotice.Visible = False
        '
        'lblLeaseEndYmd
        '
        Me.lblLeaseEndYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblLeaseEndYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLeaseEndYmd.ForeColor = System.Drawing.Color.Black
        Me.lblLeaseEndYmd.Location = New System.Drawing.Point(321, 23)
        Me.lblLeaseEndYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblLeaseEndYmd.Name = "lblLeaseEndYmd"
        Me.lblLeaseEndYmd.Size = New System.Drawing.Size(95, 19)
        Me.lblLeaseEndYmd.TabIndex = 13
        Me.lblLeaseEndYmd.Text = "YYYY/MM/DD"
        Me.lblLeaseEndYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLeaseEndYmd_Title
        '
        Me.lblLeaseEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblLeaseEndYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLeaseEndYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblLeaseEndYmd_Title.Location = New System.Drawing.Point(230, 23)
        Me.lblLeaseEndYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblLeaseEndYmd_Title.Name = "lblLeaseEndYmd_Title"
        Me.lblLeaseEndYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblLeaseEndYmd_Title.TabIndex = 5
        Me.lblLeaseEndYmd_Title.Text = "ﾘｰｽ止日"
        Me.lblLeaseEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BodyGroup
        '
        Me.BodyGroup.BackColor = System.Drawing.Color.Transparent
        Me.BodyGroup.Controls.Add(Me.pnlBd_Spd)
        Me.BodyGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyGroup.Location = New System.Drawing.Point(0, 179)
        Me.BodyGroup.Name = "grpBd"
        Me.BodyGroup.Size = New System.Drawing.Size(1344, 277)
        Me.BodyGroup.TabIndex = 3
        Me.BodyGroup.TabStop = False
        Me.BodyGroup.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.Spread)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1338, 258)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'Spread
        '
        Me.Spread.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.Spread.AllowUserZoom = False
        Me.Spread.AutoClipboard = False
        Me.Spread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Spread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Spread.Location = New System.Drawing.Point(0, 0)
        Me.Spread.Name = "spd1"
        Me.Spread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Spread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.Spread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.Spread.Size = New System.Drawing.Size(1338, 258)
        Me.Spread.TabIndex = 8
        Me.Spread.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.Spread.SetViewportLeftColumn(0, 0, 3)
        Me.Spread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 29
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 4
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 0).ColumnSpan = 3
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 0).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 3).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 5).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = "'9999/99/99"
        Me.spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 8).Value = "'-,---,--9.---9"
        Me.spd1_Main.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 9).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 10).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 2).Value = "ＫＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 3).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 4).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 5).Value = "'-,---,--9.---9"
        Me.spd1_Main.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 7).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 7).Value = "'-,---,--9.---9"
        Me.spd1_Main.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 8).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 8).Value = "'-,---,--9.---9"
        Me.spd1_Main.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 9).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 9).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 10).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 10).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        CType(Me.spd1_Main.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.ColumnFooter.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.Empty
        CType(Me.spd1_Main.ColumnFooter.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Empty
        CType(Me.spd1_Main.ColumnFooter.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.ColumnFooterSheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.Empty
        CType(Me.spd1_Main.ColumnFooterSheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Empty
        CType(Me.spd1_Main.ColumnFooterSheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 3
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "　"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "管理番号"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "リース止日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "今回返却数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "仕入先略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "処理済"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "請求する"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "　"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "品名/整備名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "原単価"
        CType(Me.spd1_Main.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.spd1_Main.ColumnHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        CType(Me.spd1_Main.ColumnHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Black
        CType(Me.spd1_Main.ColumnHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.spd1_Main.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = "処理済"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "請求する"
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(2).Label = "　"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 61.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(3).Label = "商品コード"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 120.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(4).Label = "品名/整備名"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 277.0!
        Me.spd1_Main.Columns.Get(5).Label = "数量"
        Me.spd1_Main.Columns.Get(5).Width = 145.0!
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Label = "単位"
        Me.spd1_Main.Columns.Get(6).Width = 50.0!
        Me.spd1_Main.Columns.Get(7).Label = "単価"
        Me.spd1_Main.Columns.Get(7).Width = 105.0!
        Me.spd1_Main.Columns.Get(8).Label = "原単価"
        Me.spd1_Main.Columns.Get(8).Width = 105.0!
        Me.spd1_Main.Columns.Get(9).Width = 145.0!
        Me.spd1_Main.Columns.Get(10).Width = 145.0!
        CType(Me.spd1_Main.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.White
        CType(Me.spd1_Main.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Black
        CType(Me.spd1_Main.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        CType(Me.spd1_Main.FilterBar.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.Empty
        CType(Me.spd1_Main.FilterBar.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Empty
        CType(Me.spd1_Main.FilterBar.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefaultEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.FilterBarHeaderStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.Empty
        CType(Me.spd1_Main.FilterBarHeaderStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Empty
        CType(Me.spd1_Main.FilterBarHeaderStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FrozenColumnCount = 3
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        CType(Me.spd1_Main.RowHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        CType(Me.spd1_Main.RowHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        CType(Me.spd1_Main.RowHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.spd1_Main.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        CType(Me.spd1_Main.SheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        CType(Me.spd1_Main.SheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Black
        CType(Me.spd1_Main.SheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'HistoryPanel
        '
        Me.HistoryPanel.Controls.Add(Me.btnMoveLast)
        Me.HistoryPanel.Controls.Add(Me.btnMoveNext)
        Me.HistoryPanel.Controls.Add(Me.lblLogFl)
        Me.HistoryPanel.Controls.Add(Me.MaintenanceDateLabel)
        Me.HistoryPanel.Controls.Add(Me.InputPersonNoteLabel)
        Me.HistoryPanel.Controls.Add(Me.Label1)
        Me.HistoryPanel.Controls.Add(Me.lblRirekiCnt)
        Me.HistoryPanel.Controls.Add(Me.Label2)
        Me.HistoryPanel.Controls.Add(Me.lblRirekiPos)
        Me.HistoryPanel.Controls.Add(Me.btnMovePrevious)
        Me.HistoryPanel.Controls.Add(Me.btnMoveFirst)
        Me.HistoryPanel.Location = New System.Drawing.Point(244, 0)
        Me.HistoryPanel.Name = "pnlRireki"
        Me.HistoryPanel.Size = New System.Drawing.Size(394, 42)
        Me.HistoryPanel.TabIndex = 0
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
        'MaintenanceDateLabel
        '
        Me.MaintenanceDateLabel.BackColor = System.Drawing.Color.White
        Me.MaintenanceDateLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MaintenanceDateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintenanceDateLabel.ForeColor = System.Drawing.Color.Black
        Me.MaintenanceDateLabel.Location = New System.Drawing.Point(89, 21)
        Me.MaintenanceDateLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.MaintenanceDateLabel.Name = "lblMntYmd"
        Me.MaintenanceDateLabel.Size = New System.Drawing.Size(148, 19)
        Me.MaintenanceDateLabel.TabIndex = 15
        Me.MaintenanceDateLabel.Text = "YYYY/DD/DD HH:MM:SS"
        Me.MaintenanceDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'InputPersonNoteLabel
        '
        Me.InputPersonNoteLabel.BackColor = System.Drawing.Color.White
        Me.InputPersonNoteLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.InputPersonNoteLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InputPersonNoteLabel.ForeColor = System.Drawing.Color.Black
        Me.InputPersonNoteLabel.Location = New System.Drawing.Point(227, 1)
        Me.InputPersonNoteLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.InputPersonNoteLabel.Name = "lblInpManRm"
        Me.InputPersonNoteLabel.Size = New System.Drawing.Size(80, 19)
        Me.InputPersonNoteLabel.TabIndex = 14
        Me.InputPersonNoteLabel.Text = "ＫＫＫＫＱ"
        Me.InputPersonNoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 492)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1346, 27)
        Me.pnlSetumei.TabIndex = 5
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1346, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaintenancePageIdLabel
        '
        Me.MaintenancePageIdLabel.AutoSize = True
        Me.MaintenancePageIdLabel.BackColor = System.Drawing.Color.Transparent
        Me.MaintenancePageIdLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintenancePageIdLabel.ForeColor = System.Drawing.Color.DimGray
        Me.MaintenancePageIdLabel.Location = New System.Drawing.Point(930, 4)
        Me.MaintenancePageIdLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.MaintenancePageIdLabel.Name = "lblMntPgId"
        Me.MaintenancePageIdLabel.Size = New System.Drawing.Size(63, 13)
        Me.MaintenancePageIdLabel.TabIndex = 59
        Me.MaintenancePageIdLabel.Text = "更新PGID"
        Me.MaintenancePageIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaintenanceComputerNameLabel
        '
        Me.MaintenanceComputerNameLabel.AutoSize = True
        Me.MaintenanceComputerNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.MaintenanceComputerNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintenanceComputerNameLabel.ForeColor = System.Drawing.Color.DimGray
        Me.MaintenanceComputerNameLabel.Location = New System.Drawing.Point(930, 21)
        Me.MaintenanceComputerNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.MaintenanceComputerNameLabel.Name = "lblMntPcNm"
        Me.MaintenanceComputerNameLabel.Size = New System.Drawing.Size(63, 13)
        Me.MaintenanceComputerNameLabel.TabIndex = 60
        Me.MaintenanceComputerNameLabel.Text = "更新PC名"
        Me.MaintenanceComputerNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaintenanceSalesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1346, 561)
        Me.Controls.Add(Me.pnlSetumei)
        Me.MinimumSize = New System.Drawing.Size(600, 560)
        Me.Name = "FRM_DR57_001"
        Me.Text = "整備売上更新履歴照会"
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
        Me.HeaderGroup.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_2.PerformLayout()
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.BodyGroup.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.Spread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HistoryPanel.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
