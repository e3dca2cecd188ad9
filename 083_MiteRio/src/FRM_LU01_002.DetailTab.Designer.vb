Partial Class FRM_LU01_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.txtTekiyou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Insert
        Me.txtTekiyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiyou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtTekiyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiyou.HighlightText = True
        Me.txtTekiyou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiyou.Location = New System.Drawing.Point(86, 120)
        Me.txtTekiyou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiyou.Name = "txtTekiyou"
        Me.txtTekiyou.Size = New System.Drawing.Size(150, 19)
        Me.txtTekiyou.TabIndex = 15
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(9, 76)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 19)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "現場名"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKenmeiTitle
        '
        Me.lblKenmeiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmeiTitle.Location = New System.Drawing.Point(9, 98)
        Me.lblKenmeiTitle.Name = "lblKenmeiTitle"
        Me.lblKenmeiTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblKenmeiTitle.TabIndex = 0
        Me.lblKenmeiTitle.Text = "件名"
        Me.lblKenmeiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMemoHukumu
        '
        Me.lblMemoHukumu.AutoSize = True
        Me.lblMemoHukumu.Location = New System.Drawing.Point(594, 123)
        Me.lblMemoHukumu.Name = "lblMemoHukumu"
        Me.lblMemoHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblMemoHukumu.TabIndex = 13
        Me.lblMemoHukumu.Text = "を含む"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(240, 79)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(49, 13)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "を含む"
        '
        'lblMemoTitle
        '
        Me.lblMemoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMemoTitle.Location = New System.Drawing.Point(360, 120)
        Me.lblMemoTitle.Name = "lblMemoTitle"
        Me.lblMemoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblMemoTitle.TabIndex = 0
        Me.lblMemoTitle.Text = "メモ"
        Me.lblMemoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKenmeiHukumu
        '
        Me.lblKenmeiHukumu.AutoSize = True
        Me.lblKenmeiHukumu.Location = New System.Drawing.Point(243, 101)
        Me.lblKenmeiHukumu.Name = "lblKenmeiHukumu"
        Me.lblKenmeiHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblKenmeiHukumu.TabIndex = 12
        Me.lblKenmeiHukumu.Text = "を含む"
        '
        'lblGotantouHukumu
        '
        Me.lblGotantouHukumu.AutoSize = True
        Me.lblGotantouHukumu.Location = New System.Drawing.Point(591, 79)
        Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
        Me.lblGotantouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblGotantouHukumu.TabIndex = 11
        Me.lblGotantouHukumu.Text = "を含む"
        '
        'lblGotantouTitle
        '
        Me.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantouTitle.Location = New System.Drawing.Point(360, 76)
        Me.lblGotantouTitle.Name = "lblGotantouTitle"
        Me.lblGotantouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblGotantouTitle.TabIndex = 0
        Me.lblGotantouTitle.Text = "先方担当者"
        Me.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo
        '
        Me.txtMemo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtMemo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Insert
        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtMemo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMemo.HighlightText = True
        Me.txtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo.Location = New System.Drawing.Point(438, 120)
        Me.txtMemo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(150, 19)
        Me.txtMemo.TabIndex = 16
        '
        'txtGenbaNm
        '
        Me.txtGenbaNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtGenbaNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Insert
        Me.txtGenbaNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtGenbaNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaNm.HighlightText = True
        Me.txtGenbaNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm.Location = New System.Drawing.Point(86, 76)
        Me.txtGenbaNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGenbaNm.Name = "txtGenbaNm"
        Me.txtGenbaNm.Size = New System.Drawing.Size(150, 19)
        Me.txtGenbaNm.TabIndex = 9
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Insert
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtKenmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(87, 98)
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(150, 19)
        Me.txtKenmei.TabIndex = 12
        '
        'lblTekiyouTitle
        '
        Me.lblTekiyouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyouTitle.Location = New System.Drawing.Point(9, 120)
        Me.lblTekiyouTitle.Name = "lblTekiyouTitle"
        Me.lblTekiyouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTekiyouTitle.TabIndex = 0
        Me.lblTekiyouTitle.Text = "摘要"
        Me.lblTekiyouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(9, 209)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "入力者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Insert
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(437, 76)
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(150, 19)
        Me.txtGotantou.TabIndex = 11
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(585, 35)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 8
        Me.lblTanRm.Text = "担当略名"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(86, 32)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 3
        '
        'txtTokskCdFr
        '
        Me.txtTokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtTokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtTokskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCdFr.Format = "Aa9#"
        Me.txtTokskCdFr.HighlightText = True
        Me.txtTokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdFr.Location = New System.Drawing.Point(86, 54)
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
        Me.txtTokskCdFr.TabIndex = 7
        Me.txtTokskCdFr.Text = "123456"
        '
        'lblTokskRmFr
        '
        Me.lblTokskRmFr.AutoSize = True
        Me.lblTokskRmFr.Location = New System.Drawing.Point(214, 57)
        Me.lblTokskRmFr.Name = "lblTokskRmFr"
        Me.lblTokskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmFr.TabIndex = 8
        Me.lblTokskRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblBukaRm
        '
        Me.lblBukaRm.AutoSize = True
        Me.lblBukaRm.Location = New System.Drawing.Point(352, 35)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblBukaRm.TabIndex = 8
        Me.lblBukaRm.Text = "部課略名"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(295, 32)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.orgGenbaCdText = Nothing
        Me.txtBukaCd.orgGetSoukoZaikoNotNeed = True
        Me.txtBukaCd.orgHinBnrCd1Text = Nothing
        Me.txtBukaCd.orgHinBnrCd2Text = Nothing
        Me.txtBukaCd.orgHinBnrCd3Text = Nothing
        Me.txtBukaCd.orgInvalidCdClear = True
        Me.txtBukaCd.orgLabelNm1 = Nothing
        Me.txtBukaCd.orgLabelNm2 = Nothing
        Me.txtBukaCd.orgLabelRm = Me.lblBukaRm
        Me.txtBukaCd.orgNeedHinSyokeihiFl = -1
        Me.txtBukaCd.orgNeedKeyDownSansyo = True
        Me.txtBukaCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtBukaCd.orgNeedValidCheck = True
        Me.txtBukaCd.orgNeedZaikoYou = False
        Me.txtBukaCd.orgNotNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.orgTokskCdText = Nothing
        Me.txtBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtBukaCd.TabIndex = 4
        Me.txtBukaCd.Text = "1234"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(524, 32)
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
        Me.txtTanCd.TabIndex = 6
        Me.txtTanCd.Text = "1234"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.pnlTab4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(722, 273)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "抜粋条件(明細情報)"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'pnlTab4
        '
        Me.pnlTab4.Controls.Add(Me.txtIdleNissuTo)
        Me.pnlTab4.Controls.Add(Me.txtIdleNissuFr)
        Me.pnlTab4.Controls.Add(Me.Label61)
        Me.pnlTab4.Controls.Add(Me.Label62)
        Me.pnlTab4.Controls.Add(Me.txtHosyoNissuTo)
        Me.pnlTab4.Controls.Add(Me.txtHosyoNissuFr)
        Me.pnlTab4.Controls.Add(Me.Label59)
        Me.pnlTab4.Controls.Add(Me.Label60)
        Me.pnlTab4.Controls.Add(Me.cboHinSyuRm3)
        Me.pnlTab4.Controls.Add(Me.cboHinSyuRm2)
        Me.pnlTab4.Controls.Add(Me.txtKadouNissuTo)
        Me.pnlTab4.Controls.Add(Me.txtKadouNissuFr)
        Me.pnlTab4.Controls.Add(Me.Label19)
        Me.pnlTab4.Controls.Add(Me.Label58)
        Me.pnlTab4.Controls.Add(Me.txtKikanToTo)
        Me.pnlTab4.Controls.Add(Me.txtKikanToFr)
        Me.pnlTab4.Controls.Add(Me.Label20)
        Me.pnlTab4.Controls.Add(Me.Label32)
        Me.pnlTab4.Controls.Add(Me.txtKikanFromTo)
        Me.pnlTab4.Controls.Add(Me.txtKikanFromFr)
        Me.pnlTab4.Controls.Add(Me.Label47)
        Me.pnlTab4.Controls.Add(Me.Label48)
        Me.pnlTab4.Controls.Add(Me.Label23)
        Me.pnlTab4.Controls.Add(Me.cboHaitKbn)
        Me.pnlTab4.Controls.Add(Me.txtGenkaTo)
        Me.pnlTab4.Controls.Add(Me.txtKinTo)
        Me.pnlTab4.Controls.Add(Me.cboDenkuRm)
        Me.pnlTab4.Controls.Add(Me.Label70)
        Me.pnlTab4.Controls.Add(Me.txtTankaTo)
        Me.pnlTab4.Controls.Add(Me.txtHinCdFr)
        Me.pnlTab4.Controls.Add(Me.txtSurTo)
        Me.pnlTab4.Controls.Add(Me.txtHinCdTo)
        Me.pnlTab4.Controls.Add(Me.txtSirskCd)
        Me.pnlTab4.Controls.Add(Me.txtSoukoCd)
        Me.pnlTab4.Controls.Add(Me.pnlMark)
        Me.pnlTab4.Controls.Add(Me.Label55)
        Me.pnlTab4.Controls.Add(Me.txtKikaku)
        Me.pnlTab4.Controls.Add(Me.Label57)
        Me.pnlTab4.Controls.Add(Me.Label26)
        Me.pnlTab4.Controls.Add(Me.Label33)
        Me.pnlTab4.Controls.Add(Me.cboHinSyuRm1)
        Me.pnlTab4.Controls.Add(Me.Label79)
        Me.pnlTab4.Controls.Add(Me.txtSurFr)
        Me.pnlTab4.Controls.Add(Me.Label78)
        Me.pnlTab4.Controls.Add(Me.txtTankaFr)
        Me.pnlTab4.Controls.Add(Me.txtGenkaFr)
        Me.pnlTab4.Controls.Add(Me.txtKinFr)
        Me.pnlTab4.Controls.Add(Me.Label73)
        Me.pnlTab4.Controls.Add(Me.txtBikou)
        Me.pnlTab4.Controls.Add(Me.Label56)
        Me.pnlTab4.Controls.Add(Me.Label24)
        Me.pnlTab4.Controls.Add(Me.lblSoukoNm)
        Me.pnlTab4.Controls.Add(Me.Label25)
        Me.pnlTab4.Controls.Add(Me.lblSirskRm)
        Me.pnlTab4.Controls.Add(Me.lblHinRmTo)
        Me.pnlTab4.Controls.Add(Me.lblHinRmFr)
        Me.pnlTab4.Controls.Add(Me.Label28)
        Me.pnlTab4.Controls.Add(Me.Label36)
        Me.pnlTab4.Controls.Add(Me.Label29)
        Me.pnlTab4.Controls.Add(Me.lblSirskTitle)
        Me.pnlTab4.Controls.Add(Me.Label22)
        Me.pnlTab4.Controls.Add(Me.Label34)
        Me.pnlTab4.Controls.Add(Me.Label82)
        Me.pnlTab4.Controls.Add(Me.Label37)
        Me.pnlTab4.Controls.Add(Me.lblSoukoTitle)
        Me.pnlTab4.Controls.Add(Me.lblHinNm2Title)
        Me.pnlTab4.Controls.Add(Me.txtHinmei)
        Me.pnlTab4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab4.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab4.Name = "pnlTab4"
        Me.pnlTab4.Size = New System.Drawing.Size(716, 267)
        Me.pnlTab4.TabIndex = 32
        '
        'txtIdleNissuTo
        '
        Me.txtIdleNissuTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtIdleNissuTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIdleNissuTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtIdleNissuTo.HighlightText = True
        Me.txtIdleNissuTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIdleNissuTo.Location = New System.Drawing.Point(566, 190)
        Me.txtIdleNissuTo.Name = "txtIdleNissuTo"
        Me.txtIdleNissuTo.orgDisableArrowKeys = False
        Me.txtIdleNissuTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtIdleNissuTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIdleNissuTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIdleNissuTo.Size = New System.Drawing.Size(40, 19)
        Me.txtIdleNissuTo.TabIndex = 36
        '
        'txtIdleNissuFr
        '
        Me.txtIdleNissuFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtIdleNissuFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIdleNissuFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtIdleNissuFr.HighlightText = True
        Me.txtIdleNissuFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIdleNissuFr.Location = New System.Drawing.Point(493, 190)
        Me.txtIdleNissuFr.Name = "txtIdleNissuFr"
        Me.txtIdleNissuFr.orgDisableArrowKeys = False
        Me.txtIdleNissuFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtIdleNissuFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIdleNissuFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIdleNissuFr.Size = New System.Drawing.Size(40, 19)
        Me.txtIdleNissuFr.TabIndex = 35
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(539, 193)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(21, 13)
        Me.Label61.TabIndex = 77
        Me.Label61.Text = "～"
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label62.Location = New System.Drawing.Point(416, 190)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(77, 19)
        Me.Label62.TabIndex = 76
        Me.Label62.Text = "遊休日数"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHosyoNissuTo
        '
        Me.txtHosyoNissuTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtHosyoNissuTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHosyoNissuTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHosyoNissuTo.HighlightText = True
        Me.txtHosyoNissuTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHosyoNissuTo.Location = New System.Drawing.Point(363, 190)
        Me.txtHosyoNissuTo.Name = "txtHosyoNissuTo"
        Me.txtHosyoNissuTo.orgDisableArrowKeys = False
        Me.txtHosyoNissuTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtHosyoNissuTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtHosyoNissuTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtHosyoNissuTo.Size = New System.Drawing.Size(40, 19)
        Me.txtHosyoNissuTo.TabIndex = 34
        '
        'txtHosyoNissuFr
        '
        Me.txtHosyoNissuFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtHosyoNissuFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHosyoNissuFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHosyoNissuFr.HighlightText = True
        Me.txtHosyoNissuFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHosyoNissuFr.Location = New System.Drawing.Point(290, 190)
        Me.txtHosyoNissuFr.Name = "txtHosyoNissuFr"
        Me.txtHosyoNissuFr.orgDisableArrowKeys = False
        Me.txtHosyoNissuFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtHosyoNissuFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtHosyoNissuFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtHosyoNissuFr.Size = New System.Drawing.Size(40, 19)
        Me.txtHosyoNissuFr.TabIndex = 33
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(336, 193)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(21, 13)
        Me.Label59.TabIndex = 73
        Me.Label59.Text = "～"
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label60.Location = New System.Drawing.Point(213, 190)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(77, 19)
        Me.Label60.TabIndex = 72
        Me.Label60.Text = "保証日数"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHinSyuRm3
        '
        Me.cboHinSyuRm3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.cboHinSyuRm3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuRm3.DropDown.AllowResize = False
        Me.cboHinSyuRm3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuRm3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinSyuRm3.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyuRm3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHinSyuRm3.ListHeaderPane.Visible = False
        Me.cboHinSyuRm3.Location = New System.Drawing.Point(294, 147)
        Me.cboHinSyuRm3.Name = "cboHinSyuRm3"
        Me.cboHinSyuRm3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuRm3.Size = New System.Drawing.Size(99, 19)
        Me.cboHinSyuRm3.TabIndex = 23
        '
        'cboHinSyuRm2
        '
        Me.cboHinSyuRm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.cboHinSyuRm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuRm2.DropDown.AllowResize = False
        Me.cboHinSyuRm2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuRm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinSyuRm2.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyuRm2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHinSyuRm2.ListHeaderPane.Visible = False
        Me.cboHinSyuRm2.Location = New System.Drawing.Point(189, 147)
        Me.cboHinSyuRm2.Name = "cboHinSyuRm2"
        Me.cboHinSyuRm2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuRm2.Size = New System.Drawing.Size(99, 19)
        Me.cboHinSyuRm2.TabIndex = 22
        '
        'txtKadouNissuTo
        '
        Me.txtKadouNissuTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtKadouNissuTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKadouNissuTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKadouNissuTo.HighlightText = True
        Me.txtKadouNissuTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKadouNissuTo.Location = New System.Drawing.Point(157, 190)
        Me.txtKadouNissuTo.Name = "txtKadouNissuTo"
        Me.txtKadouNissuTo.orgDisableArrowKeys = False
        Me.txtKadouNissuTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtKadouNissuTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKadouNissuTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKadouNissuTo.Size = New System.Drawing.Size(40, 19)
        Me.txtKadouNissuTo.TabIndex = 32
        '
        'txtKadouNissuFr
        '
        Me.txtKadouNissuFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtKadouNissuFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKadouNissuFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKadouNissuFr.HighlightText = True
        Me.txtKadouNissuFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKadouNissuFr.Location = New System.Drawing.Point(84, 190)
        Me.txtKadouNissuFr.Name = "txtKadouNissuFr"
        Me.txtKadouNissuFr.orgDisableArrowKeys = False
        Me.txtKadouNissuFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtKadouNissuFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKadouNissuFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKadouNissuFr.Size = New System.Drawing.Size(40, 19)
        Me.txtKadouNissuFr.TabIndex = 31
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(130, 193)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(21, 13)
        Me.Label19.TabIndex = 67
        Me.Label19.Text = "～"
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label58.Location = New System.Drawing.Point(7, 190)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(77, 19)
        Me.Label58.TabIndex = 66
        Me.Label58.Text = "稼働日数"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanToTo
        '
        Me.txtKikanToTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtKikanToTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanToTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanToTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanToTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanToTo.Location = New System.Drawing.Point(571, 168)
        Me.txtKikanToTo.Name = "txtKikanToTo"
        Me.txtKikanToTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtKikanToTo.orgMaxValue = "9999/12/31"
        Me.txtKikanToTo.orgMinValue = "0001/01/01"
        Me.txtKikanToTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanToTo.Size = New System.Drawing.Size(97, 19)
        Me.txtKikanToTo.TabIndex = 27
        Me.txtKikanToTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'txtKikanToFr
        '
        Me.txtKikanToFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtKikanToFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanToFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanToFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanToFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanToFr.Location = New System.Drawing.Point(439, 168)
        Me.txtKikanToFr.Name = "txtKikanToFr"
        Me.txtKikanToFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtKikanToFr.orgMaxValue = "9999/12/31"
        Me.txtKikanToFr.orgMinValue = "0001/01/01"
        Me.txtKikanToFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanToFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanToFr.TabIndex = 26
        Me.txtKikanToFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(362, 168)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 19)
        Me.Label20.TabIndex = 60
        Me.Label20.Text = "期間TO"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(544, 168)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(21, 13)
        Me.Label32.TabIndex = 61
        Me.Label32.Text = "～"
        '
        'txtKikanFromTo
        '
        Me.txtKikanFromTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtKikanFromTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFromTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanFromTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFromTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFromTo.Location = New System.Drawing.Point(216, 168)
        Me.txtKikanFromTo.Name = "txtKikanFromTo"
        Me.txtKikanFromTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtKikanFromTo.orgMaxValue = "9999/12/31"
        Me.txtKikanFromTo.orgMinValue = "0001/01/01"
        Me.txtKikanFromTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFromTo.Size = New System.Drawing.Size(97, 19)
        Me.txtKikanFromTo.TabIndex = 25
        Me.txtKikanFromTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'txtKikanFromFr
        '
        Me.txtKikanFromFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtKikanFromFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFromFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanFromFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFromFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFromFr.Location = New System.Drawing.Point(84, 168)
        Me.txtKikanFromFr.Name = "txtKikanFromFr"
        Me.txtKikanFromFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtKikanFromFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFromFr.orgMinValue = "0001/01/01"
        Me.txtKikanFromFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFromFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFromFr.TabIndex = 24
        Me.txtKikanFromFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label47.Location = New System.Drawing.Point(7, 168)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(77, 19)
        Me.Label47.TabIndex = 58
        Me.Label47.Text = "期間FROM"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(189, 168)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(21, 13)
        Me.Label48.TabIndex = 59
        Me.Label48.Text = "～"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(7, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 19)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "伝区"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHaitKbn
        '
        Me.cboHaitKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.cboHaitKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHaitKbn.DropDown.AllowResize = False
        Me.cboHaitKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHaitKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHaitKbn.ForeColor = System.Drawing.Color.Black
        Me.cboHaitKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHaitKbn.ListHeaderPane.Visible = False
        Me.cboHaitKbn.Location = New System.Drawing.Point(85, 124)
        Me.cboHaitKbn.Name = "cboHaitKbn"
        Me.cboHaitKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHaitKbn.Size = New System.Drawing.Size(71, 19)
        Me.cboHaitKbn.TabIndex = 18
        '
        'txtGenkaTo
        '
        Me.txtGenkaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtGenkaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGenkaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenkaTo.HighlightText = True
        Me.txtGenkaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGenkaTo.Location = New System.Drawing.Point(568, 102)
        Me.txtGenkaTo.Name = "txtGenkaTo"
        Me.txtGenkaTo.orgDisableArrowKeys = False
        Me.txtGenkaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtGenkaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGenkaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGenkaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGenkaTo.TabIndex = 17
        '
        'txtKinTo
        '
        Me.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(568, 80)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.TabIndex = 13
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.cboDenkuRm.BackColor = System.Drawing.Color.White
        Me.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenkuRm.DropDown.AllowResize = False
        Me.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenkuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDenkuRm.ListHeaderPane.Visible = False
        Me.cboDenkuRm.Location = New System.Drawing.Point(84, 14)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenkuRm.Size = New System.Drawing.Size(126, 19)
        Me.cboDenkuRm.TabIndex = 0
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label70.Location = New System.Drawing.Point(7, 124)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(77, 19)
        Me.Label70.TabIndex = 0
        Me.Label70.Text = "配達区分"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTankaTo
        '
        Me.txtTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTankaTo.HighlightText = True
        Me.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaTo.Location = New System.Drawing.Point(211, 102)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.orgDisableArrowKeys = False
        Me.txtTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaTo.TabIndex = 15
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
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
        Me.txtHinCdFr.TabIndex = 6
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(210, 39)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRmFr.TabIndex = 10
        Me.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtSurTo
        '
        Me.txtSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurTo.HighlightText = True
        Me.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurTo.Location = New System.Drawing.Point(211, 80)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.orgDisableArrowKeys = False
        Me.txtSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearAndNotify
        Me.txtSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSurTo.TabIndex = 11
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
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
        Me.txtHinCdTo.TabIndex = 7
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
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(440, 124)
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
        Me.txtSirskCd.TabIndex = 20
        Me.txtSirskCd.Text = "12345678901234"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(565, 127)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 10
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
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
        Me.txtSoukoCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSoukoCd.TabIndex = 1
        Me.txtSoukoCd.Text = "1234"
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(565, 17)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(49, 13)
        Me.lblSoukoNm.TabIndex = 12
        Me.lblSoukoNm.Text = "倉庫名"
        '
        'pnlMark
        '
        Me.pnlMark.Controls.Add(Me.radMarkAll)
    End Sub

End Class
