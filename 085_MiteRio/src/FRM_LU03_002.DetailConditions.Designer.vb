Partial Class FRM_LU03_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'メモ  : プロシージャの変更には、Windows フォーム デザイナーを使用してください。
    'コードエディタは使用しないでください。

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.pnlTab2.Controls.Add(Me.txtKinFr)
        Me.pnlTab2.Controls.Add(Me.Label73)
        Me.pnlTab2.Controls.Add(Me.txtBikou)
        Me.pnlTab2.Controls.Add(Me.Label56)
        Me.pnlTab2.Controls.Add(Me.Label24)
        Me.pnlTab2.Controls.Add(Me.lblSoukoNm)
        Me.pnlTab2.Controls.Add(Me.Label25)
        Me.pnlTab2.Controls.Add(Me.lblSirskRm)
        Me.pnlTab2.Controls.Add(Me.lblHinRmTo)
        Me.pnlTab2.Controls.Add(Me.lblHinRmFr)
        Me.pnlTab2.Controls.Add(Me.Label28)
        Me.pnlTab2.Controls.Add(Me.Label36)
        Me.pnlTab2.Controls.Add(Me.Label29)
        Me.pnlTab2.Controls.Add(Me.lblSirskTitle)
        Me.pnlTab2.Controls.Add(Me.Label34)
        Me.pnlTab2.Controls.Add(Me.Label82)
        Me.pnlTab2.Controls.Add(Me.Label37)
        Me.pnlTab2.Controls.Add(Me.lblSoukoTitle)
        Me.pnlTab2.Controls.Add(Me.lblHinNm2Title)
        Me.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab2.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.Size = New System.Drawing.Size(716, 267)
        Me.pnlTab2.TabIndex = 0
        '
        'txtHenkYmdFr
        '
        Me.txtHenkYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHenkYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenkYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHenkYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHenkYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenkYmdFr.Location = New System.Drawing.Point(439, 124)
        Me.txtHenkYmdFr.Name = "txtHenkYmdFr"
        Me.txtHenkYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtHenkYmdFr.orgMaxValue = "9999/12/31"
        Me.txtHenkYmdFr.orgMinValue = "0001/01/01"
        Me.txtHenkYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHenkYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtHenkYmdFr.TabIndex = 14
        Me.txtHenkYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtHenkYmdTo
        '
        Me.txtHenkYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHenkYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenkYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHenkYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHenkYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenkYmdTo.Location = New System.Drawing.Point(572, 124)
        Me.txtHenkYmdTo.Name = "txtHenkYmdTo"
        Me.txtHenkYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtHenkYmdTo.orgMaxValue = "9999/12/31"
        Me.txtHenkYmdTo.orgMinValue = "0001/01/01"
        Me.txtHenkYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHenkYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtHenkYmdTo.TabIndex = 15
        Me.txtHenkYmdTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(545, 127)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(21, 13)
        Me.Label22.TabIndex = 70
        Me.Label22.Text = "～"
        '
        'lblHenkYmd_Title
        '
        Me.lblHenkYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHenkYmd_Title.Location = New System.Drawing.Point(362, 124)
        Me.lblHenkYmd_Title.Name = "lblHenkYmd_Title"
        Me.lblHenkYmd_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblHenkYmd_Title.TabIndex = 48
        Me.lblHenkYmd_Title.Text = "返却予定日"
        Me.lblHenkYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHinSyuRm3
        '
        Me.cboHinSyuRm3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHinSyuRm3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuRm3.DropDown.AllowResize = False
        Me.cboHinSyuRm3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuRm3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinSyuRm3.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyuRm3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHinSyuRm3.ListHeaderPane.Visible = False
        Me.cboHinSyuRm3.Location = New System.Drawing.Point(295, 146)
        Me.cboHinSyuRm3.Name = "cboHinSyuRm3"
        Me.cboHinSyuRm3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuRm3.Size = New System.Drawing.Size(99, 19)
        Me.cboHinSyuRm3.TabIndex = 18
        '
        'cboHinSyuRm2
        '
        Me.cboHinSyuRm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHinSyuRm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuRm2.DropDown.AllowResize = False
        Me.cboHinSyuRm2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuRm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinSyuRm2.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyuRm2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHinSyuRm2.ListHeaderPane.Visible = False
        Me.cboHinSyuRm2.Location = New System.Drawing.Point(190, 146)
        Me.cboHinSyuRm2.Name = "cboHinSyuRm2"
        Me.cboHinSyuRm2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuRm2.Size = New System.Drawing.Size(99, 19)
        Me.cboHinSyuRm2.TabIndex = 17
        '
        'txtHosyodayTo
        '
        Me.txtHosyodayTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHosyodayTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHosyodayTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHosyodayTo.HighlightText = True
        Me.txtHosyodayTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHosyodayTo.Location = New System.Drawing.Point(157, 168)
        Me.txtHosyodayTo.Name = "txtHosyodayTo"
        Me.txtHosyodayTo.orgDisableArrowKeys = False
        Me.txtHosyodayTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtHosyodayTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtHosyodayTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtHosyodayTo.Size = New System.Drawing.Size(40, 19)
        Me.txtHosyodayTo.TabIndex = 20
        '
        'txtHosyodayFr
        '
        Me.txtHosyodayFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHosyodayFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHosyodayFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHosyodayFr.HighlightText = True
        Me.txtHosyodayFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHosyodayFr.Location = New System.Drawing.Point(84, 168)
        Me.txtHosyodayFr.Name = "txtHosyodayFr"
        Me.txtHosyodayFr.orgDisableArrowKeys = False
        Me.txtHosyodayFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtHosyodayFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtHosyodayFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtHosyodayFr.Size = New System.Drawing.Size(40, 19)
        Me.txtHosyodayFr.TabIndex = 19
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(130, 171)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "～"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(7, 168)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 19)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "保証日数"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(7, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 19)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "伝区"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKinTo
        '
        Me.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(571, 102)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.TabIndex = 13
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboDenkuRm.BackColor = System.Drawing.Color.White
        Me.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenkuRm.DropDown.AllowResize = False
        Me.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenkuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboDenkuRm.ListHeaderPane.Visible = False
        Me.cboDenkuRm.Location = New System.Drawing.Point(84, 14)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenkuRm.Size = New System.Drawing.Size(126, 19)
        Me.cboDenkuRm.TabIndex = 0
        '
        'txtTankaTo
        '
        Me.txtTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTankaTo.HighlightText = True
        Me.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaTo.Location = New System.Drawing.Point(211, 102)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.orgDisableArrowKeys = False
        Me.txtTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaTo.TabIndex = 11
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(84, 36)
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
        Me.txtHinCdFr.orgLabelRm = Me.lblHinRmFr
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
        Me.txtHinCdFr.TabIndex = 2
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(210, 39)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRmFr.TabIndex = 7
        Me.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(362, 80)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 19)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "配達区分"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(516, 80)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(77, 19)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "返却区分"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label19.Visible = False
        '
        'txtSurTo
        '
        Me.txtSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurTo.HighlightText = True
        Me.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurTo.Location = New System.Drawing.Point(211, 80)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.orgDisableArrowKeys = False
        Me.txtSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSurTo.TabIndex = 7
        '
        'cboHenkKbn
        '
        Me.cboHenkKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHenkKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHenkKbn.DropDown.AllowResize = False
        Me.cboHenkKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHenkKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHenkKbn.ForeColor = System.Drawing.Color.Black
        Me.cboHenkKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHenkKbn.ListHeaderPane.Visible = False
        Me.cboHenkKbn.Location = New System.Drawing.Point(593, 80)
        Me.cboHenkKbn.Name = "cboHenkKbn"
        Me.cboHenkKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHenkKbn.Size = New System.Drawing.Size(71, 19)
        Me.cboHenkKbn.TabIndex = 9
        Me.cboHenkKbn.Visible = False
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(412, 36)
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
        Me.txtHinCdTo.orgLabelRm = Me.lblHinRmTo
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
        Me.txtHinCdTo.TabIndex = 3
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'lblHinRmTo
        '
        Me.lblHinRmTo.AutoSize = True
        Me.lblHinRmTo.Location = New System.Drawing.Point(544, 39)
        Me.lblHinRmTo.Name = "lblHinRmTo"
        Me.lblHinRmTo.Size = New System.Drawing.Size(63, 13)
        Me.lblHinRmTo.TabIndex = 10
        Me.lblHinRmTo.Text = "商品略名"
        '
        'cboHaitKbn
        '
        Me.cboHaitKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHaitKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHaitKbn.DropDown.AllowResize = False
        Me.cboHaitKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHaitKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHaitKbn.ForeColor = System.Drawing.Color.Black
        Me.cboHaitKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHaitKbn.ListHeaderPane.Visible = False
        Me.cboHaitKbn.Location = New System.Drawing.Point(439, 80)
        Me.cboHaitKbn.Name = "cboHaitKbn"
        Me.cboHaitKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHaitKbn.Size = New System.Drawing.Size(71, 19)
        Me.cboHaitKbn.TabIndex = 8
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(439, 168)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgGenbaCdText = Nothing
        Me.txtSirskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSirskCd.orgHinBnrCd1Text = Nothing
        Me.txtSirskCd.orgHinBnrCd2Text = Nothing
        Me.txtSirskCd.orgHinBnrCd3Text = Nothing
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
        Me.txtSirskCd.orgNeedHinSyokeihiFl = -1
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgNotNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.orgTokskCdText = Nothing
        Me.txtSirskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSirskCd.TabIndex = 21
        Me.txtSirskCd.Text = "12345678901234"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(565, 171)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 43
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(439, 14)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgGenbaCdText = Nothing
        Me.txtSoukoCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSoukoCd.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoNm
        Me.txtSoukoCd.orgNeedHinSyokeihiFl = -1
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgNotNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.orgTokskCdText = Nothing
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 1
        Me.txtSoukoCd.Text = "1234"
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(500, 16)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(49, 13)
        Me.lblSoukoNm.TabIndex = 4
        Me.lblSoukoNm.Text = "倉庫名"
        '
        'pnlMark
        '
        Me.pnlMark.Controls.Add(Me.radMarkAll)
        Me.pnlMark.Controls.Add(Me.radMarkNasi)
        Me.pnlMark.Controls.Add(Me.radMarkAri)
        Me.pnlMark.Location = New System.Drawing.Point(439, 190)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(229, 19)
        Me.pnlMark.TabIndex = 44
        '
        'radMarkAll
        '
        Me.radMarkAll.AutoSize = True
        Me.radMarkAll.Location = New System.Drawing.Point(16, 1)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAll.TabIndex = 0
        Me.radMarkAll.TabStop = True
        Me.radMarkAll.Text = "全て"
        Me.radMarkAll.UseVisualStyleBackColor = True
        '
        'radMarkNasi
        '
        Me.radMarkNasi.AutoSize = True
        Me.radMarkNasi.Location = New System.Drawing.Point(154, 1)
        Me.radMarkNasi.Name = "radMarkNasi"
        Me.radMarkNasi.Size = New System.Drawing.Size(53, 17)
        Me.radMarkNasi.TabIndex = 2
        Me.radMarkNasi.TabStop = True
        Me.radMarkNasi.Text = "なし"
        Me.radMarkNasi.UseVisualStyleBackColor = True
        '
        'radMarkAri
        '
        Me.radMarkAri.AutoSize = True
        Me.radMarkAri.Location = New System.Drawing.Point(85, 1)
        Me.radMarkAri.Name = "radMarkAri"
        Me.radMarkAri.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAri.TabIndex = 1
        Me.radMarkAri.TabStop = True
        Me.radMarkAri.Text = "あり"
        Me.radMarkAri.UseVisualStyleBackColor = True
        '
        'txtHinmei
        '
        Me.txtHinmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Control
        Me.txtHinmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinmei.HighlightText = True
        Me.txtHinmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinmei.Location = New System.Drawing.Point(84, 58)
        Me.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(150, 19)
        Me.txtHinmei.TabIndex = 4
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(238, 193)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 13)
        Me.Label55.TabIndex = 46
        Me.Label55.Text = "を含む"
        '
        'txtKikaku
        '
        Me.txtKikaku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Control
        Me.txtKikaku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku.HighlightText = True
        Me.txtKikaku.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKikaku.Location = New System.Drawing.Point(439, 58)
        Me.txtKikaku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku.Name = "txtKikaku"
        Me.txtKikaku.Size = New System.Drawing.Size(150, 19)
        Me.txtKikaku.TabIndex = 5
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(595, 61)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(49, 13)
        Me.Label57.TabIndex = 16
        Me.Label57.Text = "を含む"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(544, 105)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 13)
        Me.Label33.TabIndex = 29
        Me.Label33.Text = "～"
        '
        'cboHinSyuRm1
        '
        Me.cboHinSyuRm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHinSyuRm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuRm1.DropDown.AllowResize = False
        Me.cboHinSyuRm1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuRm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinSyuRm1.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyuRm1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHinSyuRm1.ListHeaderPane.Visible = False
        Me.cboHinSyuRm1.Location = New System.Drawing.Point(84, 146)
        Me.cboHinSyuRm1.Name = "cboHinSyuRm1"
        Me.cboHinSyuRm1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuRm1.Size = New System.Drawing.Size(99, 19)
        Me.cboHinSyuRm1.TabIndex = 16
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(187, 105)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(21, 13)
        Me.Label79.TabIndex = 25
        Me.Label79.Text = "～"
        '
        'txtSurFr
        '
        Me.txtSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurFr.HighlightText = True
        Me.txtSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurFr.Location = New System.Drawing.Point(84, 80)
        Me.txtSurFr.Name = "txtSurFr"
        Me.txtSurFr.orgDisableArrowKeys = False
        Me.txtSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSurFr.TabIndex = 6
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(187, 83)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(21, 13)
        Me.Label78.TabIndex = 19
        Me.Label78.Text = "～"
        '
        'txtTankaFr
        '
        Me.txtTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTankaFr.HighlightText = True
        Me.txtTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaFr.Location = New System.Drawing.Point(84, 102)
        Me.txtTankaFr.Name = "txtTankaFr"
        Me.txtTankaFr.orgDisableArrowKeys = False
        Me.txtTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaFr.TabIndex = 10
        '
        'txtKinFr
        '
        Me.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinFr.HighlightText = True
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinFr.Location = New System.Drawing.Point(439, 102)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.orgDisableArrowKeys = False
        Me.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKinFr.TabIndex = 12
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(385, 39)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(21, 13)
        Me.Label73.TabIndex = 8
        Me.Label73.Text = "～"
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Control
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(84, 190)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(150, 19)
        Me.txtBikou.TabIndex = 22
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(238, 61)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(49, 13)
        Me.Label56.TabIndex = 13
        Me.Label56.Text = "を含む"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(7, 36)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 19)
        Me.Label24.TabIndex = 5
        Me.Label24.Text = "商品"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(7, 58)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(7, 80)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 19)
        Me.Label28.TabIndex = 17
        Me.Label28.Text = "数量"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(362, 190)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 19)
        Me.Label36.TabIndex = 47
        Me.Label36.Text = "マーク"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(7, 102)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 19)
        Me.Label29.TabIndex = 23
        Me.Label29.Text = "単価"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirskTitle
        '
        Me.lblSirskTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirskTitle.Location = New System.Drawing.Point(362, 168)
        Me.lblSirskTitle.Name = "lblSirskTitle"
        Me.lblSirskTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSirskTitle.TabIndex = 41
        Me.lblSirskTitle.Text = "仕入先"
        Me.lblSirskTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(362, 102)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 19)
        Me.Label34.TabIndex = 27
        Me.Label34.Text = "金額"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(7, 190)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(77, 19)
        Me.Label82.TabIndex = 44
        Me.Label82.Text = "備考"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(7, 146)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(77, 19)
        Me.Label37.TabIndex = 21
        Me.Label37.Text = "商品種別"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSoukoTitle
        '
        Me.lblSoukoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSoukoTitle.Location = New System.Drawing.Point(362, 14)
        Me.lblSoukoTitle.Name = "lblSoukoTitle"
        Me.lblSoukoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSoukoTitle.TabIndex = 2
        Me.lblSoukoTitle.Text = "倉庫"
        Me.lblSoukoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinNm2Title
        '
        Me.lblHinNm2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm2Title.Location = New System.Drawing.Point(362, 58)
        Me.lblHinNm2Title.Name = "lblHinNm2Title"
        Me.lblHinNm2Title.Size = New System.Drawing.Size(77, 19)
        Me.lblHinNm2Title.TabIndex = 14
        Me.lblHinNm2Title.Text = "規格・型番"
        Me.lblHinNm2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.pnlTab3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(722, 273)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "抜粋条件(その他)"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlTab3
        '
        Me.pnlTab3.Controls.Add(Me.pnlHsk)
        Me.pnlTab3.Controls.Add(Me.Label13)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTab3.Controls.Add(Me.Label75)
        Me.pnlTab3.Controls.Add(Me.Label74)
        Me.pnlTab3.Controls.Add(Me.lblTokTanRm)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn1)
        Me.pnlTab3.Controls.Add(Me.lblTokBukaRm)
        Me.pnlTab3.Controls.Add(Me.txtTokSime)
        Me.pnlTab3.Controls.Add(Me.Label63)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn1)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn2)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn2)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn3)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn3)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn4)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn4)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn5)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn5)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTab3.Controls.Add(Me.cboTokJigyou)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTab3.Controls.Add(Me.txtTokBukaCd)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTab3.Controls.Add(Me.txtTokTanCd)
        Me.pnlTab3.Controls.Add(Me.Label43)
        Me.pnlTab3.Controls.Add(Me.Label38)
        Me.pnlTab3.Controls.Add(Me.Label44)
        Me.pnlTab3.Controls.Add(Me.Label39)
        Me.pnlTab3.Controls.Add(Me.Label45)
        Me.pnlTab3.Controls.Add(Me.Label40)
        Me.pnlTab3.Controls.Add(Me.Label42)
        Me.pnlTab3.Controls.Add(Me.Label41)
        Me.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab3.Location = New System.Drawing.Point(0, 0)
        Me.pnlTab3.Name = "pnlTab3"
        Me.pnlTab3.Size = New System.Drawing.Size(722, 273)
        Me.pnlTab3.TabIndex = 0
        '
        'pnlHsk
        '
        Me.pnlHsk.Controls.Add(Me.chkHsk_Mukou)
        Me.pnlHsk.Controls.Add(Me.chkHsk_Nyuko)
        Me.pnlHsk.Controls.Add(Me.chkHsk_Syukko)
        Me.pnlHsk.Location = New System.Drawing.Point(114, 99)
        Me.pnlHsk.Name = "pnlHsk"
        Me.pnlHsk.Size = New System.Drawing.Size(240, 20)
        Me.pnlHsk.TabIndex = 10
        '
        'chkHsk_Mukou
        '
        Me.chkHsk_Mukou.AutoSize = True
        Me.chkHsk_Mukou.Location = New System.Drawing.Point(151, 2)
        Me.chkHsk_Mukou.Name = "chkHsk_Mukou"
        Me.chkHsk_Mukou.Size = New System.Drawing.Size(54, 17)
        Me.chkHsk_Mukou.TabIndex = 2
        Me.chkHsk_Mukou.Text = "無効"
        Me.chkHsk_Mukou.UseVisualStyleBackColor = True
        '
        'chkHsk_Nyuko
        '
        Me.chkHsk_Nyuko.AutoSize = True
        Me.chkHsk_Nyuko.Location = New System.Drawing.Point(3, 2)
        Me.chkHsk_Nyuko.Name = "chkHsk_Nyuko"
        Me.chkHsk_Nyuko.Size = New System.Drawing.Size(68, 17)
        Me.chkHsk_Nyuko.TabIndex = 0
        Me.chkHsk_Nyuko.Text = "入庫時"
        Me.chkHsk_Nyuko.UseVisualStyleBackColor = True
        '
        'chkHsk_Syukko
        '
        Me.chkHsk_Syukko.AutoSize = True
        Me.chkHsk_Syukko.Location = New System.Drawing.Point(77, 2)
        Me.chkHsk_Syukko.Name = "chkHsk_Syukko"
        Me.chkHsk_Syukko.Size = New System.Drawing.Size(68, 17)
        Me.chkHsk_Syukko.TabIndex = 1
        Me.chkHsk_Syukko.Text = "出庫時"
        Me.chkHsk_Syukko.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(16, 99)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 19)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "保証請求区分"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(547, 176)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm3.TabIndex = 25
        Me.lblHinBnrNm3.Text = "商品分類名あいうえお"
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(492, 173)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgGenbaCdText = Nothing
        Me.txtHinBnrCd3.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd3.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd3.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd3.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        Me.txtHinBnrCd3.orgNeedHinSyokeihiFl = -1
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgNotNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.orgTokskCdText = Nothing
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 28
        Me.txtHinBnrCd3.Text = "1234"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(93, 173)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgGenbaCdText = Nothing
        Me.txtHinBnrCd1.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        Me.txtHinBnrCd1.orgNeedHinSyokeihiFl = -1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgNotNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.orgTokskCdText = Nothing
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 26
        Me.txtHinBnrCd1.Text = "1234"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(293, 173)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgGenbaCdText = Nothing
        Me.txtHinBnrCd2.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedHinSyokeihiFl = -1
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgNotNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.orgTokskCdText = Nothing
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 27
        Me.txtHinBnrCd2.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(347, 176)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm2.TabIndex = 24
        Me.lblHinBnrNm2.Text = "商品分類名あいうえお"
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(148, 176)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm1.TabIndex = 12
        Me.lblHinBnrNm1.Text = "商品分類名あいうえお"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(12, 136)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(105, 13)
        Me.Label75.TabIndex = 18
        Me.Label75.Text = "商品マスタ条件"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(12, 18)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(119, 13)
        Me.Label74.TabIndex = 12
        Me.Label74.Text = "得意先マスタ条件"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokTanRm
        '
        Me.lblTokTanRm.AutoSize = True
        Me.lblTokTanRm.Location = New System.Drawing.Point(596, 80)
        Me.lblTokTanRm.Name = "lblTokTanRm"
    End Sub

End Class
