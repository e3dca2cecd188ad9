Partial Class GenbaRegistrationForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle33 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType19 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle34 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType20 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType3 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenbaRegistrationForm))
        Dim DateTimeCellType4 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtItiranYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranKm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranMstCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtItiranStr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlKobetu = New System.Windows.Forms.Panel()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblMode = New System.Windows.Forms.Label()
        Me.pnlKobetuBody = New System.Windows.Forms.Panel()
        Me.UsageCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblCnter = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ModifiedDateLabel = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMail3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMail2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMail1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.KanaBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTel3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTel2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTel1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.pnlItiranJoken = New System.Windows.Forms.Panel()
        Me.btnJokenSyosai = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.grpJokenSyosai = New System.Windows.Forms.GroupBox()
        Me.txtFindTel = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtFindAdr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkFindSiyoKbnOnTeisi = New MiteRio.Ctl_ColorCheck()
        Me.chkFindSiyoKbnOff = New MiteRio.Ctl_ColorCheck()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.radSearchKm = New MiteRio.Ctl_ColorRadio()
        Me.lblFindTokskRm = New System.Windows.Forms.Label()
        Me.radSearchNm = New MiteRio.Ctl_ColorRadio()
        Me.txtFindTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.radSearchCd = New MiteRio.Ctl_ColorRadio()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtJoken = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCurrentName = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtItiranYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetuBody.SuspendLayout()
        CType(Me.UsageCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KanaBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItiranHead.SuspendLayout()
        Me.pnlItiranJoken.SuspendLayout()
        Me.grpJokenSyosai.SuspendLayout()
        CType(Me.txtFindTel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.txtFindTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 496)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "複写"
        '
        'btnF8
        '
        Me.btnF8.Text = "表示変更"
        '
        'btnF10
        '
        Me.btnF10.Text = "出力"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "現場登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(3, 113)
        Me.pnl1.Size = New System.Drawing.Size(896, 348)
        Me.pnl1.TabIndex = 1
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtItiranYmd)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Location = New System.Drawing.Point(24, 170)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(867, 201)
        Me.pnlItiran.TabIndex = 1
        '
        'txtItiranYmd
        '
        Me.txtItiranYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtItiranYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtItiranYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtItiranYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranYmd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranYmd.Location = New System.Drawing.Point(417, 24)
        Me.txtItiranYmd.Name = "txtItiranYmd"
        Me.txtItiranYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ChangeToNull
        Me.txtItiranYmd.orgMaxValue = "9999/12/31"
        Me.txtItiranYmd.orgMinValue = "0001/01/01"
        Me.txtItiranYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranYmd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F3}, New Object() {Me.txtItiranYmd, Me.txtItiranYmd}, New String() {"SwitchDropDown", "SetNow"}))
        Me.txtItiranYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtItiranYmd.Spin.AllowSpin = False
        Me.txtItiranYmd.Spin.SpinOnKeys = False
        Me.txtItiranYmd.Spin.SpinOnWheel = False
        Me.txtItiranYmd.Spin.Wrap = False
        Me.txtItiranYmd.TabIndex = 7
        Me.txtItiranYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.txtItiranYmd.Visible = False
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.Fields.IntegerPart.MinDigits = 1
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(231, 4)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ChangeToNull
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtItiranNum, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtItiranNum, Me.txtItiranNum, Me.txtItiranNum, Me.txtItiranNum}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtItiranNum.Size = New System.Drawing.Size(120, 19)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 6
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(3, 3)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(120, 20)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 0
        '
        'txtItiranKm
        '
        Me.txtItiranKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranKm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranKm.DropDown.AllowDrop = False
        Me.txtItiranKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranKm.Format = "aA9K"
        Me.txtItiranKm.HighlightText = True
        Me.txtItiranKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtItiranKm.Location = New System.Drawing.Point(194, 24)
        Me.txtItiranKm.MaxLength = 30
        Me.txtItiranKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtItiranKm.Size = New System.Drawing.Size(221, 20)
        Me.txtItiranKm.TabIndex = 4
        Me.txtItiranKm.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        Me.txtItiranKm.Visible = False
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranMstCd.Format = "Aa9#"
        Me.txtItiranMstCd.HighlightText = True
        Me.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranMstCd.Location = New System.Drawing.Point(129, 3)
        Me.txtItiranMstCd.MaxLength = 4
        Me.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.orgGenbaCdText = Nothing
        Me.txtItiranMstCd.orgGetSoukoZaikoNotNeed = True
        Me.txtItiranMstCd.orgHinBnrCd1Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd2Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd3Text = Nothing
        Me.txtItiranMstCd.orgInvalidCdClear = True
        Me.txtItiranMstCd.orgLabelNm1 = Nothing
        Me.txtItiranMstCd.orgLabelNm2 = Nothing
        Me.txtItiranMstCd.orgLabelRm = Nothing
        Me.txtItiranMstCd.orgNeedHinSyokeihiFl = -1
        Me.txtItiranMstCd.orgNeedKeyDownSansyo = True
        Me.txtItiranMstCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtItiranMstCd.orgNeedValidCheck = False
        Me.txtItiranMstCd.orgNeedZaikoYou = False
        Me.txtItiranMstCd.orgNotNeedZaikoYou = False
        Me.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranMstCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtItiranMstCd.orgTokskCdText = Nothing
        Me.txtItiranMstCd.Size = New System.Drawing.Size(80, 20)
        Me.txtItiranMstCd.TabIndex = 1
        Me.txtItiranMstCd.Text = "1234"
        Me.txtItiranMstCd.Visible = False
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.DropDown.AllowDrop = False
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranStr.Location = New System.Drawing.Point(95, 29)
        Me.txtItiranStr.MaxLength = 20
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranStr.TabIndex = 3
        Me.txtItiranStr.Text = "分類名"
        Me.txtItiranStr.Visible = False
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.DropDown.AllowDrop = False
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(14, 29)
        Me.txtItiranCd.MaxLength = 4
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranCd.TabIndex = 2
        Me.txtItiranCd.Text = "9999"
        Me.txtItiranCd.Visible = False
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(14, 65)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle33.BackColor = System.Drawing.Color.Empty
        NamedStyle33.CellType = CheckBoxCellType19
        NamedStyle33.ForeColor = System.Drawing.Color.Empty
        NamedStyle33.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle33.Locked = False
        NamedStyle33.Renderer = CheckBoxCellType19
        NamedStyle34.BackColor = System.Drawing.Color.Empty
        NamedStyle34.CellType = TextCellType18
        NamedStyle34.ForeColor = System.Drawing.Color.Empty
        NamedStyle34.Locked = True
        NamedStyle34.Renderer = TextCellType18
        NamedStyle34.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle33, NamedStyle34})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 100)
        Me.spdMaster.TabIndex = 5
        Me.spdMaster.SetViewportLeftColumn(0, 0, 5)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 501
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType20
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = 1234567
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        DateTimeCellType3.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType3.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType3.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType3.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType3.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType3.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 4).CellType = DateTimeCellType3
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType4.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType4.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType4.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType4.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType4.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType4.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 5).CellType = DateTimeCellType4
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "入力担当者"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 31.0!
        Me.spdMaster_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "名称"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 291.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 120.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 120.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "入力担当者"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 70.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FrozenColumnCount = 5
        Me.spdMaster_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.BothFlat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlKobetu
        '
        Me.pnlKobetu.AutoScroll = True
        Me.pnlKobetu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKobetu.Controls.Add(Me.lblTokskRm)
        Me.pnlKobetu.Controls.Add(Me.Label25)
        Me.pnlKobetu.Controls.Add(Me.txtTokskCd)
        Me.pnlKobetu.Controls.Add(Me.txtCd)
        Me.pnlKobetu.Controls.Add(Me.lblMode)
        Me.pnlKobetu.Controls.Add(Me.pnlKobetuBody)
        Me.pnlKobetu.Controls.Add(Me.Label1)
        Me.pnlKobetu.Controls.Add(Me.Label3)
        Me.pnlKobetu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlKobetu.Location = New System.Drawing.Point(49, 40)
        Me.pnlKobetu.Name = "pnlKobetu"
        Me.pnlKobetu.Size = New System.Drawing.Size(707, 430)
        Me.pnlKobetu.TabIndex = 0
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(284, 13)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskRm.TabIndex = 52
        Me.lblTokskRm.Text = "得意先略名"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(237, 34)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(371, 13)
        Me.Label25.TabIndex = 52
        Me.Label25.Text = "登録済みの現場コードを指定すると修正モードになります"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(159, 10)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgGenbaCdText = Me.txtCd
        Me.txtTokskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTokskCd.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedHinSyokeihiFl = -1
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgNotNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.orgTokskCdText = Nothing
        Me.txtTokskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd.TabIndex = 0
        Me.txtTokskCd.Text = "123456"
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(159, 31)
        Me.txtCd.MaxLength = 6
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtCd.Name = "txtCd"
        Me.txtCd.orgGenbaCdText = Nothing
        Me.txtCd.orgGetSoukoZaikoNotNeed = True
        Me.txtCd.orgHinBnrCd1Text = Nothing
        Me.txtCd.orgHinBnrCd2Text = Nothing
        Me.txtCd.orgHinBnrCd3Text = Nothing
        Me.txtCd.orgInvalidCdClear = True
        Me.txtCd.orgLabelNm1 = Nothing
        Me.txtCd.orgLabelNm2 = Nothing
        Me.txtCd.orgLabelRm = Nothing
        Me.txtCd.orgNeedHinSyokeihiFl = -1
        Me.txtCd.orgNeedKeyDownSansyo = True
        Me.txtCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.orgNeedZaikoYou = False
        Me.txtCd.orgNotNeedZaikoYou = False
        Me.txtCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Genba
        Me.txtCd.orgTokskCdText = Me.txtTokskCd
        Me.txtCd.Size = New System.Drawing.Size(72, 19)
        Me.txtCd.TabIndex = 1
        Me.txtCd.Text = "123456"
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(11, 10)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(63, 18)
        Me.lblMode.TabIndex = 51
        Me.lblMode.Text = "新規"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKobetuBody
        '
        Me.pnlKobetuBody.Controls.Add(Me.UsageCombo)
        Me.pnlKobetuBody.Controls.Add(Me.Label27)
        Me.pnlKobetuBody.Controls.Add(Me.lblCnter)
        Me.pnlKobetuBody.Controls.Add(Me.Label24)
        Me.pnlKobetuBody.Controls.Add(Me.txtPostNo)
        Me.pnlKobetuBody.Controls.Add(Me.Label18)
        Me.pnlKobetuBody.Controls.Add(Me.Label15)
        Me.pnlKobetuBody.Controls.Add(Me.Label13)
        Me.pnlKobetuBody.Controls.Add(Me.Label12)
        Me.pnlKobetuBody.Controls.Add(Me.Label11)
        Me.pnlKobetuBody.Controls.Add(Me.Label10)
        Me.pnlKobetuBody.Controls.Add(Me.Label9)
        Me.pnlKobetuBody.Controls.Add(Me.Label8)
        Me.pnlKobetuBody.Controls.Add(Me.Label14)
        Me.pnlKobetuBody.Controls.Add(Me.Label7)
        Me.pnlKobetuBody.Controls.Add(Me.ModifiedDateLabel)
        Me.pnlKobetuBody.Controls.Add(Me.Label6)
        Me.pnlKobetuBody.Controls.Add(Me.lblInpman)
        Me.pnlKobetuBody.Controls.Add(Me.Label2)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm2)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm1)
        Me.pnlKobetuBody.Controls.Add(Me.txtRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label4)
        Me.pnlKobetuBody.Controls.Add(Me.txtMail3)
        Me.pnlKobetuBody.Controls.Add(Me.Label5)
        Me.pnlKobetuBody.Controls.Add(Me.txtMail2)
        Me.pnlKobetuBody.Controls.Add(Me.txtMail1)
        Me.pnlKobetuBody.Controls.Add(Me.KanaBox)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou)
        Me.pnlKobetuBody.Controls.Add(Me.txtTel3)
        Me.pnlKobetuBody.Controls.Add(Me.txtAdr1)
        Me.pnlKobetuBody.Controls.Add(Me.txtTel2)
        Me.pnlKobetuBody.Controls.Add(Me.txtAdr2)
        Me.pnlKobetuBody.Controls.Add(Me.txtTel1)
        Me.pnlKobetuBody.Location = New System.Drawing.Point(4, 56)
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.pnlKobetuBody.Size = New System.Drawing.Size(657, 369)
        Me.pnlKobetuBody.TabIndex = 2
        '
        'UsageCombo
        '
        Me.UsageCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.UsageCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.UsageCombo.DropDown.AllowResize = False
        Me.UsageCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UsageCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.UsageCombo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UsageCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.UsageCombo.ListHeaderPane.Visible = False
        Me.UsageCombo.Location = New System.Drawing.Point(86, 233)
        Me.UsageCombo.Name = "cboSiyoKbn"
        Me.UsageCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.UsageCombo.Size = New System.Drawing.Size(98, 19)
        Me.UsageCombo.TabIndex = 17
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(8, 233)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(79, 19)
        Me.Label27.TabIndex = 89
        Me.Label27.Text = "使用区分"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCnter
        '
        Me.lblCnter.AutoSize = True
        Me.lblCnter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCnter.Location = New System.Drawing.Point(384, 299)
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Size = New System.Drawing.Size(105, 13)
        Me.lblCnter.TabIndex = 64
        Me.lblCnter.Text = "更新回数非表示"
        Me.lblCnter.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(197, 321)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "更新日時"
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtPostNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DropDown.AllowDrop = False
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPostNo.Location = New System.Drawing.Point(88, 66)
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(72, 19)
        Me.txtPostNo.TabIndex = 4
        Me.txtPostNo.Text = "123-4567"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 321)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 13)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "登録担当者"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(248, 190)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 19)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "ﾒｰﾙｱﾄﾞﾚｽ３"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(248, 169)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 19)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "ﾒｰﾙｱﾄﾞﾚｽ２"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(248, 148)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 19)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "ﾒｰﾙｱﾄﾞﾚｽ１"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(9, 190)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 19)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "連絡先３"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(9, 169)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 19)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "連絡先２"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(9, 148)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 19)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "連絡先１"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(9, 127)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 19)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "先方担当者"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(9, 211)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 19)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "備考"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(9, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "住所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ModifiedDateLabel
        '
        Me.ModifiedDateLabel.AutoSize = True
        Me.ModifiedDateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ModifiedDateLabel.Location = New System.Drawing.Point(280, 321)
        Me.ModifiedDateLabel.Name = "lblMntYmd"
        Me.ModifiedDateLabel.Size = New System.Drawing.Size(63, 13)
        Me.ModifiedDateLabel.TabIndex = 54
        Me.ModifiedDateLabel.Text = "更新日時"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(9, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 19)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "郵便番号"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpman
        '
        Me.lblInpman.AutoSize = True
        Me.lblInpman.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpman.Location = New System.Drawing.Point(96, 321)
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Size = New System.Drawing.Size(77, 13)
        Me.lblInpman.TabIndex = 16
        Me.lblInpman.Text = "登録担当者"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(9, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "名称"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNm2
        '
        Me.txtNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm2.DropDown.AllowDrop = False
        Me.txtNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNm2.HighlightText = True
        Me.txtNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm2.Location = New System.Drawing.Point(88, 25)
        Me.txtNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNm2.Name = "txtNm2"
        Me.txtNm2.Size = New System.Drawing.Size(297, 19)
        Me.txtNm2.TabIndex = 1
        Me.txtNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNm1
        '
        Me.txtNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm1.DropDown.AllowDrop = False
        Me.txtNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNm1.HighlightText = True
        Me.txtNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm1.Location = New System.Drawing.Point(88, 5)
        Me.txtNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNm1.Name = "txtNm1"
        Me.txtNm1.Size = New System.Drawing.Size(297, 19)
        Me.txtNm1.TabIndex = 0
        Me.txtNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtRm
        '
        Me.txtRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtRm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRm.DropDown.AllowDrop = False
        Me.txtRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtRm.HighlightText = True
        Me.txtRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRm.Location = New System.Drawing.Point(88, 45)
        Me.txtRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Size = New System.Drawing.Size(158, 19)
        Me.txtRm.TabIndex = 2
        Me.txtRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(9, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 19)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "略名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMail3
        '
        Me.txtMail3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMail3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMail3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtMail3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMail3.DropDown.AllowDrop = False
        Me.txtMail3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMail3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMail3.HighlightText = True
        Me.txtMail3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMail3.Location = New System.Drawing.Point(327, 190)
        Me.txtMail3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtMail3.Name = "txtMail3"
        Me.txtMail3.Size = New System.Drawing.Size(359, 19)
        Me.txtMail3.TabIndex = 15
        Me.txtMail3.Text = "1234567-1234567"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(262, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 19)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "カナ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMail2
        '
        Me.txtMail2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMail2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMail2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtMail2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMail2.DropDown.AllowDrop = False
        Me.txtMail2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMail2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMail2.HighlightText = True
        Me.txtMail2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMail2.Location = New System.Drawing.Point(327, 169)
        Me.txtMail2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtMail2.Name = "txtMail2"
        Me.txtMail2.Size = New System.Drawing.Size(359, 19)
        Me.txtMail2.TabIndex = 13
        Me.txtMail2.Text = "1234567-1234567"
        '
        'txtMail1
        '
        Me.txtMail1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMail1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMail1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtMail1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMail1.DropDown.AllowDrop = False
        Me.txtMail1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMail1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMail1.HighlightText = True
        Me.txtMail1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMail1.Location = New System.Drawing.Point(327, 148)
        Me.txtMail1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtMail1.Name = "txtMail1"
        Me.txtMail1.Size = New System.Drawing.Size(359, 19)
        Me.txtMail1.TabIndex = 11
        Me.txtMail1.Text = "11111111112222222222333333333344444444445555555555"
        '
        'KanaBox
        '
        Me.KanaBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.KanaBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.KanaBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.KanaBox.DropDown.AllowDrop = False
        Me.KanaBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.KanaBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.KanaBox.HighlightText = True
        Me.KanaBox.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.KanaBox.Location = New System.Drawing.Point(317, 45)
        Me.KanaBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.KanaBox.Name = "txtKm"
        Me.KanaBox.Size = New System.Drawing.Size(224, 19)
        Me.KanaBox.TabIndex = 3
        Me.KanaBox.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DropDown.AllowDrop = False
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(88, 127)
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(154, 19)
        Me.txtGotantou.TabIndex = 7
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.DropDown.AllowDrop = False
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(88, 211)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(297, 19)
        Me.txtBikou.TabIndex = 16
        Me.txtBikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTel3
        '
        Me.txtTel3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTel3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTel3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTel3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTel3.DropDown.AllowDrop = False
        Me.txtTel3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTel3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTel3.HighlightText = True
        Me.txtTel3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTel3.Location = New System.Drawing.Point(88, 190)
        Me.txtTel3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTel3.Name = "txtTel3"
        Me.txtTel3.Size = New System.Drawing.Size(118, 19)
        Me.txtTel3.TabIndex = 14
        Me.txtTel3.Text = "123456789012345"
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DropDown.AllowDrop = False
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(88, 87)
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(297, 19)
        Me.txtAdr1.TabIndex = 5
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTel2
        '
        Me.txtTel2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTel2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTel2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTel2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTel2.DropDown.AllowDrop = False
        Me.txtTel2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTel2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTel2.HighlightText = True
        Me.txtTel2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTel2.Location = New System.Drawing.Point(88, 169)
        Me.txtTel2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTel2.Name = "txtTel2"
        Me.txtTel2.Size = New System.Drawing.Size(118, 19)
        Me.txtTel2.TabIndex = 12
        Me.txtTel2.Text = "123456789012345"
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DropDown.AllowDrop = False
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(88, 107)
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(297, 19)
        Me.txtAdr2.TabIndex = 6
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTel1
        '
        Me.txtTel1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTel1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTel1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTel1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTel1.DropDown.AllowDrop = False
        Me.txtTel1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTel1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTel1.HighlightText = True
        Me.txtTel1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTel1.Location = New System.Drawing.Point(88, 148)
        Me.txtTel1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTel1.Name = "txtTel1"
        Me.txtTel1.Size = New System.Drawing.Size(118, 19)
        Me.txtTel1.TabIndex = 10
        Me.txtTel1.Text = "123456789012345"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(80, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "現場"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(80, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 19)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Controls.Add(Me.pnlItiranJoken)
        Me.pnlItiranHead.Controls.Add(Me.Panel1)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(894, 164)
        Me.pnlItiranHead.TabIndex = 0
        '
        'pnlItiranJoken
        '
        Me.pnlItiranJoken.Controls.Add(Me.btnJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.Label19)
        Me.pnlItiranJoken.Controls.Add(Me.grpJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchKm)
        Me.pnlItiranJoken.Controls.Add(Me.lblFindTokskRm)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchNm)
        Me.pnlItiranJoken.Controls.Add(Me.txtFindTokskCd)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchCd)
        Me.pnlItiranJoken.Controls.Add(Me.Label21)
        Me.pnlItiranJoken.Controls.Add(Me.btnHyoji)
        Me.pnlItiranJoken.Controls.Add(Me.Label17)
        Me.pnlItiranJoken.Controls.Add(Me.txtJoken)
        Me.pnlItiranJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItiranJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Size = New System.Drawing.Size(894, 142)
        Me.pnlItiranJoken.TabIndex = 84
        '
        'btnJokenSyosai
        '
        Me.btnJokenSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenSyosai.ForeColor = System.Drawing.Color.White
        Me.btnJokenSyosai.Location = New System.Drawing.Point(10, 57)
        Me.btnJokenSyosai.Name = "btnJokenSyosai"
        Me.btnJokenSyosai.Size = New System.Drawing.Size(99, 23)
        Me.btnJokenSyosai.TabIndex = 6
        Me.btnJokenSyosai.Text = "詳細条件(&S)"
        Me.btnJokenSyosai.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(17, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(63, 13)
        Me.Label19.TabIndex = 76
        Me.Label19.Text = "検索条件"
        '
        'grpJokenSyosai
        '
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTel)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindAdr)
        Me.grpJokenSyosai.Controls.Add(Me.Panel5)
        Me.grpJokenSyosai.Controls.Add(Me.Label23)
        Me.grpJokenSyosai.Controls.Add(Me.Label72)
        Me.grpJokenSyosai.Controls.Add(Me.Label22)
        Me.grpJokenSyosai.Controls.Add(Me.Label70)
        Me.grpJokenSyosai.Controls.Add(Me.Label69)
        Me.grpJokenSyosai.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpJokenSyosai.Location = New System.Drawing.Point(0, 62)
        Me.grpJokenSyosai.Name = "grpJokenSyosai"
        Me.grpJokenSyosai.Size = New System.Drawing.Size(894, 80)
        Me.grpJokenSyosai.TabIndex = 83
        Me.grpJokenSyosai.TabStop = False
        '
        'txtFindTel
        '
        Me.txtFindTel.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindTel.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFindTel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindTel.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindTel.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFindTel.HighlightText = True
        Me.txtFindTel.Location = New System.Drawing.Point(89, 46)
        Me.txtFindTel.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFindTel.Name = "txtFindTel"
        Me.txtFindTel.Size = New System.Drawing.Size(146, 19)
        Me.txtFindTel.TabIndex = 8
        '
        'txtFindAdr
        '
        Me.txtFindAdr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindAdr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFindAdr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindAdr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindAdr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFindAdr.HighlightText = True
        Me.txtFindAdr.Location = New System.Drawing.Point(89, 25)
        Me.txtFindAdr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFindAdr.Name = "txtFindAdr"
        Me.GcShortcut1.SetShortcuts(Me.txtFindAdr, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtFindAdr}, New String() {"ShortcutClear"}))
        Me.txtFindAdr.Size = New System.Drawing.Size(146, 19)
        Me.txtFindAdr.TabIndex = 7
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.chkFindSiyoKbnOnTeisi)
        Me.Panel5.Controls.Add(Me.chkFindSiyoKbnOff)
        Me.Panel5.Location = New System.Drawing.Point(386, 25)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(238, 19)
        Me.Panel5.TabIndex = 9
        '
        'chkFindSiyoKbnOnTeisi
        '
        Me.chkFindSiyoKbnOnTeisi.AutoSize = True
        Me.chkFindSiyoKbnOnTeisi.Location = New System.Drawing.Point(3, 2)
        Me.chkFindSiyoKbnOnTeisi.Name = "chkFindSiyoKbnOnTeisi"
        Me.chkFindSiyoKbnOnTeisi.Size = New System.Drawing.Size(54, 17)
        Me.chkFindSiyoKbnOnTeisi.TabIndex = 0
        Me.chkFindSiyoKbnOnTeisi.Text = "する"
        Me.chkFindSiyoKbnOnTeisi.UseVisualStyleBackColor = True
        '
        'chkFindSiyoKbnOff
        '
        Me.chkFindSiyoKbnOff.AutoSize = True
        Me.chkFindSiyoKbnOff.Location = New System.Drawing.Point(75, 2)
        Me.chkFindSiyoKbnOff.Name = "chkFindSiyoKbnOff"
        Me.chkFindSiyoKbnOff.Size = New System.Drawing.Size(68, 17)
        Me.chkFindSiyoKbnOff.TabIndex = 1
        Me.chkFindSiyoKbnOff.Text = "しない"
        Me.chkFindSiyoKbnOff.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(238, 50)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 77
        Me.Label23.Text = "を含む"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(238, 29)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(49, 13)
        Me.Label72.TabIndex = 77
        Me.Label72.Text = "を含む"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(21, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 19)
        Me.Label22.TabIndex = 75
        Me.Label22.Text = "連絡先"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label70.Location = New System.Drawing.Point(21, 25)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(70, 19)
        Me.Label70.TabIndex = 75
        Me.Label70.Text = "住所"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label69.Location = New System.Drawing.Point(307, 25)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(80, 19)
        Me.Label69.TabIndex = 75
        Me.Label69.Text = "使用区分"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radSearchKm
        '
        Me.radSearchKm.AutoSize = True
        Me.radSearchKm.Location = New System.Drawing.Point(231, 27)
        Me.radSearchKm.Name = "radSearchKm"
        Me.radSearchKm.Size = New System.Drawing.Size(53, 17)
        Me.radSearchKm.TabIndex = 3
        Me.radSearchKm.TabStop = True
        Me.radSearchKm.Text = "カナ"
        Me.radSearchKm.UseVisualStyleBackColor = True
        '
        'lblFindTokskRm
        '
        Me.lblFindTokskRm.AutoSize = True
        Me.lblFindTokskRm.Location = New System.Drawing.Point(298, 8)
        Me.lblFindTokskRm.Name = "lblFindTokskRm"
        Me.lblFindTokskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblFindTokskRm.TabIndex = 81
        Me.lblFindTokskRm.Text = "得意先略名"
        '
        'radSearchNm
        '
        Me.radSearchNm.AutoSize = True
        Me.radSearchNm.Location = New System.Drawing.Point(167, 27)
        Me.radSearchNm.Name = "radSearchNm"
        Me.radSearchNm.Size = New System.Drawing.Size(53, 17)
        Me.radSearchNm.TabIndex = 2
        Me.radSearchNm.TabStop = True
        Me.radSearchNm.Text = "名称"
        Me.radSearchNm.UseVisualStyleBackColor = True
        '
        'txtFindTokskCd
        '
        Me.txtFindTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFindTokskCd.Format = "Aa9#"
        Me.txtFindTokskCd.HighlightText = True
        Me.txtFindTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindTokskCd.Location = New System.Drawing.Point(170, 5)
        Me.txtFindTokskCd.MaxLength = 14
        Me.txtFindTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFindTokskCd.Name = "txtFindTokskCd"
        Me.txtFindTokskCd.orgGenbaCdText = Nothing
        Me.txtFindTokskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtFindTokskCd.orgHinBnrCd1Text = Nothing
        Me.txtFindTokskCd.orgHinBnrCd2Text = Nothing
        Me.txtFindTokskCd.orgHinBnrCd3Text = Nothing
        Me.txtFindTokskCd.orgInvalidCdClear = True
        Me.txtFindTokskCd.orgLabelNm1 = Nothing
        Me.txtFindTokskCd.orgLabelNm2 = Nothing
        Me.txtFindTokskCd.orgLabelRm = Me.lblFindTokskRm
        Me.txtFindTokskCd.orgNeedHinSyokeihiFl = -1
        Me.txtFindTokskCd.orgNeedKeyDownSansyo = True
        Me.txtFindTokskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtFindTokskCd.orgNeedValidCheck = True
        Me.txtFindTokskCd.orgNeedZaikoYou = False
        Me.txtFindTokskCd.orgNotNeedZaikoYou = False
        Me.txtFindTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtFindTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtFindTokskCd.orgTokskCdText = Nothing
        Me.txtFindTokskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtFindTokskCd.TabIndex = 0
        Me.txtFindTokskCd.Text = "123456"
        '
        'radSearchCd
        '
        Me.radSearchCd.AutoSize = True
        Me.radSearchCd.Location = New System.Drawing.Point(94, 27)
        Me.radSearchCd.Name = "radSearchCd"
        Me.radSearchCd.Size = New System.Drawing.Size(67, 17)
        Me.radSearchCd.TabIndex = 1
        Me.radSearchCd.TabStop = True
        Me.radSearchCd.Text = "コード"
        Me.radSearchCd.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(91, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(79, 19)
        Me.Label21.TabIndex = 80
        Me.Label21.Text = "得意先"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHyoji
        '
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(521, 9)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(100, 30)
        Me.btnHyoji.TabIndex = 5
        Me.btnHyoji.Text = "表示(F1)"
        Me.btnHyoji.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(446, 28)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 77
        Me.Label17.Text = "を含む"
        '
        'txtJoken
        '
        Me.txtJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJoken.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJoken.DropDown.AllowDrop = False
        Me.txtJoken.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJoken.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJoken.Format = "Aa9"
        Me.txtJoken.HighlightText = True
        Me.txtJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJoken.Location = New System.Drawing.Point(304, 25)
        Me.txtJoken.MaxLength = 80
        Me.txtJoken.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtJoken.Name = "txtJoken"
        Me.txtJoken.Size = New System.Drawing.Size(136, 19)
        Me.txtJoken.TabIndex = 4
        Me.txtJoken.Text = "9999"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblCurrentName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 142)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(894, 22)
        Me.Panel1.TabIndex = 84
        '
        'lblCurrentName
        '
        Me.lblCurrentName.AutoSize = True
        Me.lblCurrentName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentName.ForeColor = System.Drawing.Color.Navy
        Me.lblCurrentName.Location = New System.Drawing.Point(8, 4)
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Size = New System.Drawing.Size(232, 16)
        Me.lblCurrentName.TabIndex = 73
        Me.lblCurrentName.Text = "1234567 現場名１、現場名２"
        Me.lblCurrentName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 538)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 28)
        Me.pnlSetumei.TabIndex = 49
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'GenbaRegistrationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlKobetu)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_M33_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlKobetu, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        CType(Me.txtItiranYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu.ResumeLayout(False)
        Me.pnlKobetu.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetuBody.ResumeLayout(False)
        Me.pnlKobetuBody.PerformLayout()
        CType(Me.UsageCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KanaBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItiranHead.ResumeLayout(False)
        Me.pnlItiranJoken.ResumeLayout(False)
        Me.pnlItiranJoken.PerformLayout()
        Me.grpJokenSyosai.ResumeLayout(False)
        Me.grpJokenSyosai.PerformLayout()
        CType(Me.txtFindTel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.txtFindTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
