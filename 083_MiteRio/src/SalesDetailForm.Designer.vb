Partial Class SalesDetailForm
	Inherits FRM_COM01_001
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.lblTanRm = New System.Windows.Forms.Label()
		Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
		Me.txtTanCd = New Ctl_GcCdBox(Me.components)
		Me.txtSimeYmdTo = New Ctl_GcColorDate(Me.components)
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.txtSimeYmdFr = New Ctl_GcColorDate(Me.components)
		Me.Label8 = New System.Windows.Forms.Label()
		Me.txtTokskCdTo = New Ctl_GcCdBox(Me.components)
		Me.lblTokskRmTo = New System.Windows.Forms.Label()
		Me.lblGotantouHukumu = New System.Windows.Forms.Label()
		Me.lblGotantouTitle = New System.Windows.Forms.Label()
		Me.txtGenbaNm = New Ctl_GcColorText(Me.components)
		Me.cboJoken = New Ctl_GcColorCombo(Me.components)
		Me.txtHinCdTo = New Ctl_GcCdBox(Me.components)
		Me.Label5 = New System.Windows.Forms.Label()
		Me.txtHinCdFr = New Ctl_GcCdBox(Me.components)
		Me.Label9 = New System.Windows.Forms.Label()
		Me.txtTokskCdFr = New Ctl_GcCdBox(Me.components)
		Me.lblTokskRmFr = New System.Windows.Forms.Label()
		Me.chkPreview = New Ctl_ColorCheck()
		Me.btnSyosai = New System.Windows.Forms.Button()
		Me.btnSearch = New System.Windows.Forms.Button()
		Me.txtDenYmdTo = New Ctl_GcColorDate(Me.components)
		Me.txtDenYmdFr = New Ctl_GcColorDate(Me.components)
		Me.cboKey3 = New Ctl_GcColorCombo(Me.components)
		Me.cboKey2 = New Ctl_GcColorCombo(Me.components)
		Me.cboKey1 = New Ctl_GcColorCombo(Me.components)
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.spdMain = New FarPoint.Win.Spread.FpSpread()
		Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
		Me.spdMain_Sheet2 = New FarPoint.Win.Spread.SheetView()
		Me.spdMain_Sheet3 = New FarPoint.Win.Spread.SheetView()
		Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
		Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.pnlFoot.SuspendLayout()
		Me.pnlTitle.SuspendLayout()
		Me.pnl1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSimeYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSimeYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.spdMain_Sheet3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'pnlFoot
		'
		Me.pnlFoot.Size = New System.Drawing.Size(809, 42)
		'
		'btnF5
		'
		Me.btnF5.Text = ""
		'
		'btnF6
		'
		Me.btnF6.Text = ""
		'
		'btnF7
		'
		Me.btnF7.Text = ""
		'
		'btnF11
		'
		Me.btnF11.Text = "エクセル"
		'
		'btnF8
		'
		Me.btnF8.Text = ""
		'
		'btnF10
		'
		Me.btnF10.Text = "印刷"
		'
		'btnF9
		'
		Me.btnF9.Text = "ｴｸｽﾎﾟｰﾄ"
		'
		'pnlTitle
		'
		Me.pnlTitle.Size = New System.Drawing.Size(809, 34)
		'
		'lblFrmTitle
		'
		Me.lblFrmTitle.Text = "売上明細表"
		'
		'pnl1
		'
		Me.pnl1.Controls.Add(Me.spdMain)
		Me.pnl1.Controls.Add(Me.Panel1)
		Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnl1.Location = New System.Drawing.Point(0, 34)
		Me.pnl1.Size = New System.Drawing.Size(809, 490)
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.Label12)
		Me.Panel1.Controls.Add(Me.Label15)
		Me.Panel1.Controls.Add(Me.lblTanRm)
		Me.Panel1.Controls.Add(Me.cboJigyou)
		Me.Panel1.Controls.Add(Me.txtTanCd)
		Me.Panel1.Controls.Add(Me.txtSimeYmdTo)
		Me.Panel1.Controls.Add(Me.Label11)
		Me.Panel1.Controls.Add(Me.Label10)
		Me.Panel1.Controls.Add(Me.txtSimeYmdFr)
		Me.Panel1.Controls.Add(Me.Label8)
		Me.Panel1.Controls.Add(Me.txtTokskCdTo)
		Me.Panel1.Controls.Add(Me.lblTokskRmTo)
		Me.Panel1.Controls.Add(Me.lblGotantouHukumu)
		Me.Panel1.Controls.Add(Me.lblGotantouTitle)
		Me.Panel1.Controls.Add(Me.txtGenbaNm)
		Me.Panel1.Controls.Add(Me.cboJoken)
		Me.Panel1.Controls.Add(Me.txtHinCdTo)
		Me.Panel1.Controls.Add(Me.Label5)
		Me.Panel1.Controls.Add(Me.txtHinCdFr)
		Me.Panel1.Controls.Add(Me.Label9)
		Me.Panel1.Controls.Add(Me.txtTokskCdFr)
		Me.Panel1.Controls.Add(Me.lblTokskRmFr)
		Me.Panel1.Controls.Add(Me.chkPreview)
		Me.Panel1.Controls.Add(Me.btnSyosai)
		Me.Panel1.Controls.Add(Me.btnSearch)
		Me.Panel1.Controls.Add(Me.txtDenYmdTo)
		Me.Panel1.Controls.Add(Me.txtDenYmdFr)
		Me.Panel1.Controls.Add(Me.cboKey3)
		Me.Panel1.Controls.Add(Me.cboKey2)
		Me.Panel1.Controls.Add(Me.cboKey1)
		Me.Panel1.Controls.Add(Me.Label4)
		Me.Panel1.Controls.Add(Me.Label3)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Controls.Add(Me.Label7)
		Me.Panel1.Controls.Add(Me.Label6)
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(805, 178)
		Me.Panel1.TabIndex = 0
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.Label12.Location = New System.Drawing.Point(43, 109)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(77, 19)
		Me.Label12.TabIndex = 81
		Me.Label12.Text = "事業所"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.Label15.Location = New System.Drawing.Point(423, 109)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(77, 19)
		Me.Label15.TabIndex = 82
		Me.Label15.Text = "担当者"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblTanRm
		'
		Me.lblTanRm.AutoSize = True
		Me.lblTanRm.Location = New System.Drawing.Point(562, 112)
		Me.lblTanRm.Name = "lblTanRm"
		Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
		Me.lblTanRm.TabIndex = 85
		Me.lblTanRm.Text = "担当略名"
		'
		'cboJigyou
		'
		Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.cboJigyou.DropDown.AllowResize = False
		Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.cboJigyou.ListHeaderPane.Visible = False
		Me.cboJigyou.Location = New System.Drawing.Point(120, 109)
		Me.cboJigyou.Name = "cboJigyou"
		Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
		Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
		Me.cboJigyou.TabIndex = 10
		'
		'txtTanCd
		'
		Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
		Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
		Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtTanCd.Format = "Aa9#"
		Me.txtTanCd.HighlightText = True
		Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtTanCd.Location = New System.Drawing.Point(501, 109)
		Me.txtTanCd.MaxLength = 4
		Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
		Me.txtTanCd.Name = "txtTanCd"
		Me.txtTanCd.orgGenbaCdText = Nothing
		Me.txtTanCd.orgGetSoukoZaikoNotNeed = True
		Me.txtTanCd.orgHinBnrCd1Text = Nothing
		Me.txtTanCd.orgHinBnrCd2Text = Nothing
		Me.txtTanCd.orgHinBnrCd3Text = Nothing
		Me.txtTanCd.orgInvalidCdClear = True
		Me.txtTanCd.orgLabelNm1 = Nothing
		Me.txtTanCd.orgLabelNm2 = Nothing
		Me.txtTanCd.orgLabelRm = Me.lblTanRm
		Me.txtTanCd.orgNeedHinSyokeihiFl = -1
		Me.txtTanCd.orgNeedKeyDownSansyo = True
		Me.txtTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
		Me.txtTanCd.orgNeedValidCheck = True
		Me.txtTanCd.orgNeedZaikoYou = False
		Me.txtTanCd.orgNotNeedZaikoYou = False
		Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
		Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
		Me.txtTanCd.orgTokskCdText = Nothing
		Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
		Me.txtTanCd.TabIndex = 11
		Me.txtTanCd.Text = "1234"
		'
		'txtSimeYmdTo
		'
		Me.txtSimeYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtSimeYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtSimeYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtSimeYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
		Me.txtSimeYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtSimeYmdTo.Location = New System.Drawing.Point(632, 43)
		Me.txtSimeYmdTo.Name = "txtSimeYmdTo"
		Me.txtSimeYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Limit
		Me.txtSimeYmdTo.orgMaxValue = "9999/12/31"
		Me.txtSimeYmdTo.orgMinValue = "0001/01/01"
		Me.txtSimeYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.txtSimeYmdTo.Size = New System.Drawing.Size(99, 19)
		Me.txtSimeYmdTo.TabIndex = 4
		Me.txtSimeYmdTo.Value = New Date(2010, 7, 8, 18, 9, 13, 0)
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Location = New System.Drawing.Point(605, 46)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(C_SPD_COLHD_HEIGHT, 13)
		Me.Label11.TabIndex = 80
		Me.Label11.Text = "～"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.Label10.Location = New System.Drawing.Point(423, 43)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(77, 19)
		Me.Label10.TabIndex = 78
		Me.Label10.Text = "請求締日"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtSimeYmdFr
		'
		Me.txtSimeYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtSimeYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtSimeYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtSimeYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
		Me.txtSimeYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtSimeYmdFr.Location = New System.Drawing.Point(500, 43)
		Me.txtSimeYmdFr.Name = "txtSimeYmdFr"
		Me.txtSimeYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Limit
		Me.txtSimeYmdFr.orgMaxValue = "9999/12/31"
		Me.txtSimeYmdFr.orgMinValue = "0001/01/01"
		Me.txtSimeYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.txtSimeYmdFr.Size = New System.Drawing.Size(99, 19)
		Me.txtSimeYmdFr.TabIndex = 3
		Me.txtSimeYmdFr.Value = New Date(2010, 7, 8, 18, 9, 13, 0)
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(399, 68)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(C_SPD_COLHD_HEIGHT, 13)
		Me.Label8.TabIndex = 77
		Me.Label8.Text = "～"
		'
		'txtTokskCdTo
		'
		Me.txtTokskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtTokskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
		Me.txtTokskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtTokskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
		Me.txtTokskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtTokskCdTo.Format = "Aa9#"
		Me.txtTokskCdTo.HighlightText = True
		Me.txtTokskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtTokskCdTo.Location = New System.Drawing.Point(423, 65)
		Me.txtTokskCdTo.MaxLength = 14
		Me.txtTokskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
		Me.txtTokskCdTo.Name = "txtTokskCdTo"
		Me.txtTokskCdTo.orgGenbaCdText = Nothing
		Me.txtTokskCdTo.orgGetSoukoZaikoNotNeed = True
		Me.txtTokskCdTo.orgHinBnrCd1Text = Nothing
		Me.txtTokskCdTo.orgHinBnrCd2Text = Nothing
		Me.txtTokskCdTo.orgHinBnrCd3Text = Nothing
		Me.txtTokskCdTo.orgInvalidCdClear = True
		Me.txtTokskCdTo.orgLabelNm1 = Nothing
		Me.txtTokskCdTo.orgLabelNm2 = Nothing
		Me.txtTokskCdTo.orgLabelRm = Me.lblTokskRmTo
		Me.txtTokskCdTo.orgNeedHinSyokeihiFl = -1
		Me.txtTokskCdTo.orgNeedKeyDownSansyo = True
		Me.txtTokskCdTo.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
		Me.txtTokskCdTo.orgNeedValidCheck = True
		Me.txtTokskCdTo.orgNeedZaikoYou = False
		Me.txtTokskCdTo.orgNotNeedZaikoYou = False
		Me.txtTokskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
		Me.txtTokskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
		Me.txtTokskCdTo.orgTokskCdText = Nothing
		Me.txtTokskCdTo.Size = New System.Drawing.Size(125, 19)
		Me.txtTokskCdTo.TabIndex = 6
		Me.txtTokskCdTo.Text = "123456"
		'
		'lblTokskRmTo
		'
		Me.lblTokskRmTo.AutoSize = True
		Me.lblTokskRmTo.Location = New System.Drawing.Point(553, 68)
		Me.lblTokskRmTo.Name = "lblTokskRmTo"
		Me.lblTokskRmTo.Size = New System.Drawing.Size(147, 13)
		Me.lblTokskRmTo.TabIndex = 76
		Me.lblTokskRmTo.Text = "得意先略名ＫＫＫＫＱ"
		'
		'lblGotantouHukumu
		'
		Me.lblGotantouHukumu.AutoSize = True
		Me.lblGotantouHukumu.Location = New System.Drawing.Point(276, 90)
		Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
		Me.lblGotantouHukumu.Size = New System.Drawing.Size(49, 13)
		Me.lblGotantouHukumu.TabIndex = 73
		Me.lblGotantouHukumu.Text = "を含む"
		'
		'lblGotantouTitle
		'
		Me.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.lblGotantouTitle.Location = New System.Drawing.Point(43, 87)
		Me.lblGotantouTitle.Name = "lblGotantouTitle"
		Me.lblGotantouTitle.Size = New System.Drawing.Size(77, 19)
		Me.lblGotantouTitle.TabIndex = 72
		Me.lblGotantouTitle.Text = "現場名"
		Me.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtGenbaNm
		'
		Me.txtGenbaNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtGenbaNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
		Me.txtGenbaNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtGenbaNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
		Me.txtGenbaNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtGenbaNm.HighlightText = True
		Me.txtGenbaNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.txtGenbaNm.Location = New System.Drawing.Point(120, 87)
		Me.txtGenbaNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
		Me.txtGenbaNm.Name = "txtGenbaNm"
		Me.txtGenbaNm.Size = New System.Drawing.Size(150, 19)
		Me.txtGenbaNm.TabIndex = 7
		Me.txtGenbaNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
		'
		'cboJoken
		'
		Me.cboJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.cboJoken.DropDown.AllowResize = False
		Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.cboJoken.ListHeaderPane.Visible = False
		Me.cboJoken.Location = New System.Drawing.Point(120, C_SPD_COLHD_HEIGHT)
		Me.cboJoken.Name = "cboJoken"
		Me.cboJoken.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
		Me.GcShortcut1.SetShortcuts(Me.cboJoken, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboJoken}, New String() {"SwitchDropDown"}))
		Me.cboJoken.Size = New System.Drawing.Size(274, 19)
		Me.cboJoken.TabIndex = 0
		'
		'txtHinCdTo
		'
		Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
		Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
		Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtHinCdTo.Format = "Aa9#"
		Me.txtHinCdTo.HighlightText = True
		Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtHinCdTo.Location = New System.Drawing.Point(657, 87)
		Me.txtHinCdTo.MaxLength = 14
		Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
		Me.txtHinCdTo.Name = "txtHinCdTo"
		Me.txtHinCdTo.orgGenbaCdText = Nothing
		Me.txtHinCdTo.orgGetSoukoZaikoNotNeed = True
		Me.txtHinCdTo.orgHinBnrCd1Text = Nothing
		Me.txtHinCdTo.orgHinBnrCd2Text = Nothing
		Me.txtHinCdTo.orgHinBnrCd3Text = Nothing
		Me.txtHinCdTo.orgInvalidCdClear = True
		Me.txtHinCdTo.orgLabelNm1 = Nothing
		Me.txtHinCdTo.orgLabelNm2 = Nothing
		Me.txtHinCdTo.orgLabelRm = Nothing
		Me.txtHinCdTo.orgNeedHinSyokeihiFl = -1
		Me.txtHinCdTo.orgNeedKeyDownSansyo = True
		Me.txtHinCdTo.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
		Me.txtHinCdTo.orgNeedValidCheck = True
		Me.txtHinCdTo.orgNeedZaikoYou = False
		Me.txtHinCdTo.orgNotNeedZaikoYou = False
		Me.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
		Me.txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
		Me.txtHinCdTo.orgTokskCdText = Nothing
		Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
		Me.txtHinCdTo.TabIndex = 9
		Me.txtHinCdTo.Text = "12345678901234"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.Label5.Location = New System.Drawing.Point(423, 87)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(77, 19)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "商品"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtHinCdFr
		'
		Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
		Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
		Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtHinCdFr.Format = "Aa9#"
		Me.txtHinCdFr.HighlightText = True
		Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtHinCdFr.Location = New System.Drawing.Point(501, 87)
		Me.txtHinCdFr.MaxLength = 14
		Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
		Me.txtHinCdFr.Name = "txtHinCdFr"
		Me.txtHinCdFr.orgGenbaCdText = Nothing
		Me.txtHinCdFr.orgGetSoukoZaikoNotNeed = True
		Me.txtHinCdFr.orgHinBnrCd1Text = Nothing
		Me.txtHinCdFr.orgHinBnrCd2Text = Nothing
		Me.txtHinCdFr.orgHinBnrCd3Text = Nothing
		Me.txtHinCdFr.orgInvalidCdClear = True
		Me.txtHinCdFr.orgLabelNm1 = Nothing
		Me.txtHinCdFr.orgLabelNm2 = Nothing
		Me.txtHinCdFr.orgLabelRm = Nothing
		Me.txtHinCdFr.orgNeedHinSyokeihiFl = -1
		Me.txtHinCdFr.orgNeedKeyDownSansyo = True
		Me.txtHinCdFr.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
		Me.txtHinCdFr.orgNeedValidCheck = True
		Me.txtHinCdFr.orgNeedZaikoYou = False
		Me.txtHinCdFr.orgNotNeedZaikoYou = False
		Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
		Me.txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
		Me.txtHinCdFr.orgTokskCdText = Nothing
		Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
		Me.txtHinCdFr.TabIndex = 8
		Me.txtHinCdFr.Text = "12345678901234"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.Label9.Location = New System.Drawing.Point(43, 65)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(77, 19)
		Me.Label9.TabIndex = 11
		Me.Label9.Text = "得意先"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtTokskCdFr
		'
		Me.txtTokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtTokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
		Me.txtTokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtTokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
		Me.txtTokskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtTokskCdFr.Format = "Aa9#"
		Me.txtTokskCdFr.HighlightText = True
		Me.txtTokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtTokskCdFr.Location = New System.Drawing.Point(120, 65)
		Me.txtTokskCdFr.MaxLength = 14
		Me.txtTokskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
		Me.txtTokskCdFr.Name = "txtTokskCdFr"
		Me.txtTokskCdFr.orgGenbaCdText = Nothing
		Me.txtTokskCdFr.orgGetSoukoZaikoNotNeed = True
		Me.txtTokskCdFr.orgHinBnrCd1Text = Nothing
		Me.txtTokskCdFr.orgHinBnrCd2Text = Nothing
		Me.txtTokskCdFr.orgHinBnrCd3Text = Nothing
		Me.txtTokskCdFr.orgInvalidCdClear = True
		Me.txtTokskCdFr.orgLabelNm1 = Nothing
		Me.txtTokskCdFr.orgLabelNm2 = Nothing
		Me.txtTokskCdFr.orgLabelRm = Me.lblTokskRmFr
		Me.txtTokskCdFr.orgNeedHinSyokeihiFl = -1
		Me.txtTokskCdFr.orgNeedKeyDownSansyo = True
		Me.txtTokskCdFr.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
		Me.txtTokskCdFr.orgNeedValidCheck = True
		Me.txtTokskCdFr.orgNeedZaikoYou = False
		Me.txtTokskCdFr.orgNotNeedZaikoYou = False
		Me.txtTokskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
		Me.txtTokskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
		Me.txtTokskCdFr.orgTokskCdText = Nothing
		Me.txtTokskCdFr.Size = New System.Drawing.Size(125, 19)
		Me.txtTokskCdFr.TabIndex = 5
		Me.txtTokskCdFr.Text = "123456"
		'
		'lblTokskRmFr
		'
		Me.lblTokskRmFr.AutoSize = True
		Me.lblTokskRmFr.Location = New System.Drawing.Point(248, 68)
		Me.lblTokskRmFr.Name = "lblTokskRmFr"
		Me.lblTokskRmFr.Size = New System.Drawing.Size(147, 13)
		Me.lblTokskRmFr.TabIndex = 13
		Me.lblTokskRmFr.Text = "得意先略名ＫＫＫＫＱ"
		'
		'chkPreview
		'
		Me.chkPreview.AutoSize = True
		Me.chkPreview.Location = New System.Drawing.Point(46, 153)
		Me.chkPreview.Name = "chkPreview"
		Me.chkPreview.Size = New System.Drawing.Size(152, 17)
		Me.chkPreview.TabIndex = 15
		Me.chkPreview.Text = "印刷プレビューあり"
		Me.chkPreview.UseVisualStyleBackColor = True
		'
		'btnSyosai
		'
		Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
		Me.btnSyosai.ForeColor = System.Drawing.Color.White
		Me.btnSyosai.Location = New System.Drawing.Point(628, 147)
		Me.btnSyosai.Name = "btnSyosai"
		Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
		Me.btnSyosai.TabIndex = C_SPD_COLHD_HEIGHT
		Me.btnSyosai.Text = "詳細設定(&S)"
		Me.btnSyosai.UseVisualStyleBackColor = False
		'
		'btnSearch
		'
		Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
		Me.btnSearch.ForeColor = System.Drawing.Color.White
		Me.btnSearch.Location = New System.Drawing.Point(522, 147)
		Me.btnSearch.Name = "btnSearch"
		Me.btnSearch.Size = New System.Drawing.Size(100, 27)
		Me.btnSearch.TabIndex = 20
		Me.btnSearch.Text = "集計(F1)"
		Me.btnSearch.UseVisualStyleBackColor = False
		'
		'txtDenYmdTo
		'
		Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
		Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtDenYmdTo.Location = New System.Drawing.Point(252, 43)
		Me.txtDenYmdTo.Name = "txtDenYmdTo"
		Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Limit
		Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
		Me.txtDenYmdTo.orgMinValue = "0001/01/01"
		Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.txtDenYmdTo.Size = New System.Drawing.Size(99, 19)
		Me.txtDenYmdTo.TabIndex = 2
		Me.txtDenYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
		'
		'txtDenYmdFr
		'
		Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
		Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtDenYmdFr.Location = New System.Drawing.Point(120, 43)
		Me.txtDenYmdFr.Name = "txtDenYmdFr"
		Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Limit
		Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
		Me.txtDenYmdFr.orgMinValue = "0001/01/01"
		Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.txtDenYmdFr.Size = New System.Drawing.Size(99, 19)
		Me.txtDenYmdFr.TabIndex = 1
		Me.txtDenYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
		'
		'cboKey3
		'
		Me.cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.cboKey3.DropDown.AllowResize = False
		Me.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.cboKey3.ListHeaderPane.Visible = False
		Me.cboKey3.Location = New System.Drawing.Point(378, 131)
		Me.cboKey3.Name = "cboKey3"
		Me.cboKey3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
		Me.cboKey3.Size = New System.Drawing.Size(120, 19)
		Me.cboKey3.TabIndex = 14
		'
		'cboKey2
		'
		Me.cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.cboKey2.DropDown.AllowResize = False
		Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.cboKey2.ListHeaderPane.Visible = False
		Me.cboKey2.Location = New System.Drawing.Point(251, 131)
		Me.cboKey2.Name = "cboKey2"
		Me.cboKey2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
		Me.cboKey2.Size = New System.Drawing.Size(120, 19)
		Me.cboKey2.TabIndex = 13
		'
		'cboKey1
		'
		Me.cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
		Me.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.cboKey1.DropDown.AllowResize = False
		Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
		Me.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.cboKey1.ListHeaderPane.Visible = False
		Me.cboKey1.Location = New System.Drawing.Point(120, 131)
		Me.cboKey1.Name = "cboKey1"
		Me.cboKey1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
		Me.cboKey1.Size = New System.Drawing.Size(126, 19)
		Me.cboKey1.TabIndex = 12
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.Label4.Location = New System.Drawing.Point(43, 131)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(77, 19)
		Me.Label4.TabIndex = 0
		Me.Label4.Text = "並べ替え"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.Label3.Location = New System.Drawing.Point(43, 43)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(77, 19)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "売上日"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.Label2.Location = New System.Drawing.Point(43, C_SPD_COLHD_HEIGHT)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(77, 19)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "帳票種類"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(630, 91)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(C_SPD_COLHD_HEIGHT, 13)
		Me.Label7.TabIndex = 0
		Me.Label7.Text = "～"
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(225, 46)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(C_SPD_COLHD_HEIGHT, 13)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "～"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(63, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "出力条件"
		'
		'spdMain
		'
		Me.spdMain.AccessibleDescription = "spdMain, Goukeihyou_Zei, Row 0, Column 0"
		Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.spdMain.Location = New System.Drawing.Point(0, 178)
		Me.spdMain.Name = "spdMain"
		Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1, Me.spdMain_Sheet2, Me.spdMain_Sheet3})
		Me.spdMain.Size = New System.Drawing.Size(805, 308)
		Me.spdMain.TabIndex = 0
		Me.spdMain.ActiveSheetIndex = 2
		Me.spdMain.SetViewportLeftColumn(0, 0, 1)
		Me.spdMain.SetActiveViewport(0, 0, -1)
		'
		'spdMain_Sheet1
		'
		Me.spdMain_Sheet1.Reset()
		Me.spdMain_Sheet1.SheetName = "Meisaihyou"
		Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
		Me.spdMain_Sheet1.ColumnCount = 13
		Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
		Me.spdMain_Sheet1.RowCount = 5
		Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
		Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
		Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
		Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "DATA_NO"
		Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
		Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
		Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
		Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet1.DefaultStyle.Locked = False
		Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
		Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
		Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
		Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
		Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
		Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.FrozenColumnCount = 1
		Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
		Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dotted, System.Drawing.Color.White)
		Me.spdMain_Sheet1.Protect = True
		Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
		Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
		Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
		Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
		Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
		Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
		Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
		Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dotted, System.Drawing.Color.White)
		Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
		'
		'spdMain_Sheet2
		'
		Me.spdMain_Sheet2.Reset()
		Me.spdMain_Sheet2.SheetName = "Goukeihyou"
		Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
		Me.spdMain_Sheet2.ColumnCount = 507
		Me.spdMain_Sheet2.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
		Me.spdMain_Sheet2.Cells.Get(0, 1).Value = "KKKKQKKKKQKKKK"
		Me.spdMain_Sheet2.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
		Me.spdMain_Sheet2.Cells.Get(0, 3).Value = "KKKKQKKKKQKKKK"
		Me.spdMain_Sheet2.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
		Me.spdMain_Sheet2.Cells.Get(0, 5).Value = "KKKKQKKKKQKKKK"
		Me.spdMain_Sheet2.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
		Me.spdMain_Sheet2.Cells.Get(0, 7).Value = 99999999999L
		Me.spdMain_Sheet2.Cells.Get(0, 8).Value = 99999999999L
		Me.spdMain_Sheet2.Cells.Get(0, 9).Value = 99999999999L
		Me.spdMain_Sheet2.Cells.Get(0, 10).Value = 99999999999L
		Me.spdMain_Sheet2.Cells.Get(0, 11).Value = 99999999999L
		Me.spdMain_Sheet2.Cells.Get(0, 12).Value = 99999999999L
		Me.spdMain_Sheet2.Cells.Get(0, 13).Value = 0.99R
		Me.spdMain_Sheet2.Cells.Get(1, 4).BackColor = System.Drawing.Color.Lavender
		Me.spdMain_Sheet2.Cells.Get(1, 4).CellType = TextCellType1
		Me.spdMain_Sheet2.Cells.Get(1, 4).Font = Nothing
		Me.spdMain_Sheet2.Cells.Get(1, 4).ForeColor = System.Drawing.Color.Blue
		Me.spdMain_Sheet2.Cells.Get(1, 4).Value = "aaaaa"
		Me.spdMain_Sheet2.Cells.Get(2, 4).BackColor = System.Drawing.Color.Lavender
		Me.spdMain_Sheet2.Cells.Get(2, 4).CellType = TextCellType2
		Me.spdMain_Sheet2.Cells.Get(2, 4).Font = Nothing
		Me.spdMain_Sheet2.Cells.Get(2, 4).ForeColor = System.Drawing.Color.Green
		Me.spdMain_Sheet2.Cells.Get(2, 4).Value = "aaaaa"
		Me.spdMain_Sheet2.Cells.Get(3, 4).BackColor = System.Drawing.Color.Lavender
		Me.spdMain_Sheet2.Cells.Get(3, 4).CellType = TextCellType3
		Me.spdMain_Sheet2.Cells.Get(3, 4).Font = Nothing
		Me.spdMain_Sheet2.Cells.Get(3, 4).ForeColor = System.Drawing.Color.Firebrick
		Me.spdMain_Sheet2.Cells.Get(3, 4).Value = "aaaaa"
		Me.spdMain_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Locked = False
		Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
		Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "計行フラグ"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "並べ替え１"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "並べ替え２"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "並べ替え３"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "数量"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "金額"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "基本料"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "合計金額"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 11).Value = "原価"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 12).Value = "税抜粗利"
		Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 13).Value = "粗利率"
		Me.spdMain_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Locked = False
		Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet2.ColumnHeader.Rows.Get(0).Height = 21.0!
		Me.spdMain_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.Columns.Get(1).Label = "並べ替え１"
		Me.spdMain_Sheet2.Columns.Get(1).Width = 110.0!
		Me.spdMain_Sheet2.Columns.Get(2).Width = 156.0!
		Me.spdMain_Sheet2.Columns.Get(3).Label = "並べ替え２"
		Me.spdMain_Sheet2.Columns.Get(3).Width = 110.0!
		Me.spdMain_Sheet2.Columns.Get(4).Width = 157.0!
		Me.spdMain_Sheet2.Columns.Get(5).Label = "並べ替え３"
		Me.spdMain_Sheet2.Columns.Get(5).Width = 110.0!
		Me.spdMain_Sheet2.Columns.Get(6).Width = 154.0!
		Me.spdMain_Sheet2.Columns.Get(7).Label = "数量"
		Me.spdMain_Sheet2.Columns.Get(7).Width = 74.0!
		Me.spdMain_Sheet2.Columns.Get(8).Label = "金額"
		Me.spdMain_Sheet2.Columns.Get(8).Width = 94.0!
		Me.spdMain_Sheet2.Columns.Get(9).Label = "基本料"
		Me.spdMain_Sheet2.Columns.Get(9).Width = 94.0!
		Me.spdMain_Sheet2.Columns.Get(10).Label = "合計金額"
		Me.spdMain_Sheet2.Columns.Get(10).Width = 94.0!
		Me.spdMain_Sheet2.Columns.Get(11).Label = "原価"
		Me.spdMain_Sheet2.Columns.Get(11).Width = 94.0!
		Me.spdMain_Sheet2.Columns.Get(12).Label = "税抜粗利"
		Me.spdMain_Sheet2.Columns.Get(12).Width = 94.0!
		Me.spdMain_Sheet2.Columns.Get(13).Label = "粗利率"
		Me.spdMain_Sheet2.Columns.Get(13).Width = 55.0!
		Me.spdMain_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
		Me.spdMain_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet2.DefaultStyle.Locked = False
		Me.spdMain_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
		Me.spdMain_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet2.FilterBar.DefaultStyle.Locked = False
		Me.spdMain_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
		Me.spdMain_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet2.FilterBarHeaderStyle.Locked = False
		Me.spdMain_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
		Me.spdMain_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
		Me.spdMain_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dotted, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.Protect = True
		Me.spdMain_Sheet2.RowHeader.Columns.Default.Resizable = False
		Me.spdMain_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet2.RowHeader.DefaultStyle.Locked = False
		Me.spdMain_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
		Me.spdMain_Sheet2.SelectionForeColor = System.Drawing.Color.White
		Me.spdMain_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet2.SheetCornerStyle.Locked = False
		Me.spdMain_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.spdMain_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dotted, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
		'
		'spdMain_Sheet3
		'
		Me.spdMain_Sheet3.Reset()
		Me.spdMain_Sheet3.SheetName = "Goukeihyou_Zei"
		Me.spdMain_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
		Me.spdMain_Sheet3.ColumnCount = 506
		Me.spdMain_Sheet3.Cells.Get(0, 1).Value = "KKKKQKKKKQKKKK"
		Me.spdMain_Sheet3.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
		Me.spdMain_Sheet3.Cells.Get(0, 3).Value = "KKKKQKKKKQKKKK"
		Me.spdMain_Sheet3.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
		Me.spdMain_Sheet3.Cells.Get(0, 5).Value = "KKKKQKKKKQKKKK"
		Me.spdMain_Sheet3.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
		Me.spdMain_Sheet3.Cells.Get(0, 7).Value = 99999999999L
		Me.spdMain_Sheet3.Cells.Get(0, 8).Value = 99999999999L
		Me.spdMain_Sheet3.Cells.Get(0, 9).Value = 99999999999L
		Me.spdMain_Sheet3.Cells.Get(0, 10).Value = 99999999999L
		Me.spdMain_Sheet3.Cells.Get(0, 11).Value = 99999999999L
		Me.spdMain_Sheet3.Cells.Get(0, 12).Value = 0.99R
		Me.spdMain_Sheet3.Cells.Get(1, 4).BackColor = System.Drawing.Color.Lavender
		Me.spdMain_Sheet3.Cells.Get(1, 4).CellType = TextCellType4
		Me.spdMain_Sheet3.Cells.Get(1, 4).Font = Nothing
		Me.spdMain_Sheet3.Cells.Get(1, 4).ForeColor = System.Drawing.Color.Blue
		Me.spdMain_Sheet3.Cells.Get(1, 4).Value = "aaaaa"
		Me.spdMain_Sheet3.Cells.Get(2, 4).BackColor = System.Drawing.Color.Lavender
		Me.spdMain_Sheet3.Cells.Get(2, 4).CellType = TextCellType5
		Me.spdMain_Sheet3.Cells.Get(2, 4).Font = Nothing
		Me.spdMain_Sheet3.Cells.Get(2, 4).ForeColor = System.Drawing.Color.Green
		Me.spdMain_Sheet3.Cells.Get(2, 4).Value = "aaaaa"
		Me.spdMain_Sheet3.Cells.Get(3, 4).BackColor = System.Drawing.Color.Lavender
		Me.spdMain_Sheet3.Cells.Get(3, 4).CellType = TextCellType6
		Me.spdMain_Sheet3.Cells.Get(3, 4).Font = Nothing
		Me.spdMain_Sheet3.Cells.Get(3, 4).ForeColor = System.Drawing.Color.Firebrick
		Me.spdMain_Sheet3.Cells.Get(3, 4).Value = "aaaaa"
		Me.spdMain_Sheet3.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.Locked = False
		Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet3.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet3.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.Locked = False
		Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet3.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 0).Value = "計行フラグ"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 1).Value = "並べ替え１"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 3).Value = "並べ替え２"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 5).Value = "並べ替え３"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 7).Value = "数量"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 8).Value = "税抜金額"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 9).Value = "消費税"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 10).Value = "原価"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 11).Value = "税抜粗利"
		Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 12).Value = "粗利率"
		Me.spdMain_Sheet3.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.Locked = False
		Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet3.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet3.ColumnHeader.Rows.Get(0).Height = 21.0!
		Me.spdMain_Sheet3.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.Columns.Get(1).Label = "並べ替え１"
		Me.spdMain_Sheet3.Columns.Get(1).Width = 110.0!
		Me.spdMain_Sheet3.Columns.Get(2).Width = 156.0!
		Me.spdMain_Sheet3.Columns.Get(3).Label = "並べ替え２"
		Me.spdMain_Sheet3.Columns.Get(3).Width = 110.0!
		Me.spdMain_Sheet3.Columns.Get(4).Width = 157.0!
		Me.spdMain_Sheet3.Columns.Get(5).Label = "並べ替え３"
		Me.spdMain_Sheet3.Columns.Get(5).Width = 110.0!
		Me.spdMain_Sheet3.Columns.Get(6).Width = 154.0!
		Me.spdMain_Sheet3.Columns.Get(7).Label = "数量"
		Me.spdMain_Sheet3.Columns.Get(7).Width = 74.0!
		Me.spdMain_Sheet3.Columns.Get(8).Label = "税抜金額"
		Me.spdMain_Sheet3.Columns.Get(8).Width = 94.0!
		Me.spdMain_Sheet3.Columns.Get(9).Label = "消費税"
		Me.spdMain_Sheet3.Columns.Get(9).Width = 94.0!
		Me.spdMain_Sheet3.Columns.Get(10).Label = "原価"
		Me.spdMain_Sheet3.Columns.Get(10).Width = 94.0!
		Me.spdMain_Sheet3.Columns.Get(11).Label = "税抜粗利"
		Me.spdMain_Sheet3.Columns.Get(11).Width = 94.0!
		Me.spdMain_Sheet3.Columns.Get(12).Label = "粗利率"
		Me.spdMain_Sheet3.Columns.Get(12).Width = 55.0!
		Me.spdMain_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White
		Me.spdMain_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet3.DefaultStyle.Locked = False
		Me.spdMain_Sheet3.DefaultStyle.Parent = "DataAreaDefault"
		Me.spdMain_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet3.FilterBar.DefaultStyle.Locked = False
		Me.spdMain_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
		Me.spdMain_Sheet3.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet3.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
		Me.spdMain_Sheet3.FilterBarHeaderStyle.Locked = False
		Me.spdMain_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
		Me.spdMain_Sheet3.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
		Me.spdMain_Sheet3.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
		Me.spdMain_Sheet3.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dotted, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.Protect = True
		Me.spdMain_Sheet3.RowHeader.Columns.Default.Resizable = False
		Me.spdMain_Sheet3.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet3.RowHeader.DefaultStyle.Locked = False
		Me.spdMain_Sheet3.RowHeader.DefaultStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet3.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet3.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet3.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
		Me.spdMain_Sheet3.SelectionForeColor = System.Drawing.Color.White
		Me.spdMain_Sheet3.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
		Me.spdMain_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
		Me.spdMain_Sheet3.SheetCornerStyle.Locked = False
		Me.spdMain_Sheet3.SheetCornerStyle.Parent = "HeaderDefault"
		Me.spdMain_Sheet3.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.spdMain_Sheet3.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet3.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dotted, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
		Me.spdMain_Sheet3.VisualStyles = FarPoint.Win.VisualStyles.Inherit
		Me.spdMain_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
		'
		'XlsxReport1
		'
		Me.XlsxReport1.TemporaryPath = Nothing
		'
		'SalesDetailForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(809, 566)
		Me.Name = "SalesDetailForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.pnlFoot.ResumeLayout(False)
		Me.pnlTitle.ResumeLayout(False)
		Me.pnlTitle.PerformLayout()
		Me.pnl1.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSimeYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSimeYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.spdMain_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
