Partial Class FRM_M32_001
    Inherits FRM_COM01_001

    '''<summary>
    '''デザイナ サポートに必要なメソッドです。このメソッドの内容を
    '''コード エディタで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Me.Label76.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.Black
        Me.Label76.Location = New System.Drawing.Point(9, 201)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(95, 19)
        Me.Label76.TabIndex = 237
        Me.Label76.Text = "備考2"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(9, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "名称"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSiyoKbn
        '
        Me.cboSiyoKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSiyoKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSiyoKbn.DropDown.AllowResize = False
        Me.cboSiyoKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSiyoKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSiyoKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSiyoKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSiyoKbn.ListHeaderPane.Visible = False
        Me.cboSiyoKbn.Location = New System.Drawing.Point(103, 251)
        Me.cboSiyoKbn.Name = "cboSiyoKbn"
        Me.cboSiyoKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSiyoKbn.Size = New System.Drawing.Size(98, 19)
        Me.cboSiyoKbn.TabIndex = 18
        '
        'cboKeisyoNm
        '
        Me.cboKeisyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKeisyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKeisyoNm.DropDown.AllowResize = False
        Me.cboKeisyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKeisyoNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKeisyoNm.HighlightText = True
        Me.cboKeisyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboKeisyoNm.ListHeaderPane.Visible = False
        Me.cboKeisyoNm.Location = New System.Drawing.Point(745, 11)
        Me.cboKeisyoNm.Name = "cboKeisyoNm"
        Me.cboKeisyoNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKeisyoNm.Size = New System.Drawing.Size(61, 19)
        Me.cboKeisyoNm.TabIndex = 2
        Me.cboKeisyoNm.Text = "ＫＫ"
        '
        'txtTelno
        '
        Me.txtTelno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTelno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTelno.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTelno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelno.DropDown.AllowDrop = False
        Me.txtTelno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTelno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTelno.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTelno.HighlightText = True
        Me.txtTelno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelno.Location = New System.Drawing.Point(104, 116)
        Me.txtTelno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTelno.Name = "txtTelno"
        Me.txtTelno.Size = New System.Drawing.Size(133, 19)
        Me.txtTelno.TabIndex = 10
        Me.txtTelno.Text = "123456789012345"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(403, 53)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 19)
        Me.Label14.TabIndex = 87
        Me.Label14.Text = "事業所"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEigTntCd
        '
        Me.txtEigTntCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEigTntCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtEigTntCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEigTntCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEigTntCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEigTntCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtEigTntCd.Format = "Aa9#"
        Me.txtEigTntCd.HighlightText = True
        Me.txtEigTntCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEigTntCd.Location = New System.Drawing.Point(104, 53)
        Me.txtEigTntCd.MaxLength = 4
        Me.txtEigTntCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtEigTntCd.Name = "txtEigTntCd"
        Me.txtEigTntCd.orgGenbaCdText = Nothing
        Me.txtEigTntCd.orgGetSoukoZaikoNotNeed = True
        Me.txtEigTntCd.orgHinBnrCd1Text = Nothing
        Me.txtEigTntCd.orgHinBnrCd2Text = Nothing
        Me.txtEigTntCd.orgHinBnrCd3Text = Nothing
        Me.txtEigTntCd.orgInvalidCdClear = True
        Me.txtEigTntCd.orgLabelNm1 = Nothing
        Me.txtEigTntCd.orgLabelNm2 = Nothing
        Me.txtEigTntCd.orgLabelRm = Me.lblTanRm
        Me.txtEigTntCd.orgNeedHinSyokeihiFl = -1
        Me.txtEigTntCd.orgNeedKeyDownSansyo = True
        Me.txtEigTntCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtEigTntCd.orgNeedValidCheck = True
        Me.txtEigTntCd.orgNeedZaikoYou = False
        Me.txtEigTntCd.orgNotNeedZaikoYou = False
        Me.txtEigTntCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtEigTntCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtEigTntCd.orgTokskCdText = Nothing
        Me.txtEigTntCd.Size = New System.Drawing.Size(60, 19)
        Me.txtEigTntCd.TabIndex = 5
        Me.txtEigTntCd.Text = "1234"
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label60.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Black
        Me.Label60.Location = New System.Drawing.Point(403, 250)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(95, 19)
        Me.Label60.TabIndex = 236
        Me.Label60.Text = "先方担当者"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFaxno
        '
        Me.txtFaxno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFaxno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFaxno.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFaxno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFaxno.DropDown.AllowDrop = False
        Me.txtFaxno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFaxno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFaxno.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFaxno.HighlightText = True
        Me.txtFaxno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFaxno.Location = New System.Drawing.Point(499, 116)
        Me.txtFaxno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFaxno.Name = "txtFaxno"
        Me.txtFaxno.Size = New System.Drawing.Size(133, 19)
        Me.txtFaxno.TabIndex = 11
        Me.txtFaxno.Text = "123456789012345"
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DropDown.AllowDrop = False
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGotantou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(499, 251)
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(154, 19)
        Me.txtGotantou.TabIndex = 19
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DropDown.AllowDrop = False
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(388, 95)
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(297, 19)
        Me.txtAdr2.TabIndex = 9
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DropDown.AllowDrop = False
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(104, 95)
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(297, 19)
        Me.txtAdr1.TabIndex = 8
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKm
        '
        Me.txtKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKm.DropDown.AllowDrop = False
        Me.txtKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKm.HighlightText = True
        Me.txtKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKm.Location = New System.Drawing.Point(499, 32)
        Me.txtKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKm.Name = "txtKm"
        Me.txtKm.Size = New System.Drawing.Size(231, 19)
        Me.txtKm.TabIndex = 4
        Me.txtKm.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'txtMail
        '
        Me.txtMail.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMail.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMail.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMail.DropDown.AllowDrop = False
        Me.txtMail.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMail.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMail.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMail.HighlightText = True
        Me.txtMail.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMail.Location = New System.Drawing.Point(104, 137)
        Me.txtMail.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(364, 19)
        Me.txtMail.TabIndex = 12
        Me.txtMail.Text = "11111222223333344444555556666677777888889999900000"
        '
        'txtUrl
        '
        Me.txtUrl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUrl.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtUrl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUrl.DropDown.AllowDrop = False
        Me.txtUrl.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtUrl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUrl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUrl.HighlightText = True
        Me.txtUrl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUrl.Location = New System.Drawing.Point(104, 158)
        Me.txtUrl.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(364, 19)
        Me.txtUrl.TabIndex = 13
        Me.txtUrl.Text = "11111222223333344444555556666677777888889999900000"
        '
        'txtRm
        '
        Me.txtRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtRm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRm.DropDown.AllowDrop = False
        Me.txtRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRm.HighlightText = True
        Me.txtRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRm.Location = New System.Drawing.Point(104, 32)
        Me.txtRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Size = New System.Drawing.Size(158, 19)
        Me.txtRm.TabIndex = 3
        Me.txtRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(9, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 19)
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "営業担当者"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(499, 53)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(135, 19)
        Me.cboJigyou.TabIndex = 6
        '
        'txtNm1
        '
        Me.txtNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm1.DropDown.AllowDrop = False
        Me.txtNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNm1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNm1.HighlightText = True
        Me.txtNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm1.Location = New System.Drawing.Point(104, 11)
        Me.txtNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm1.Name = "txtNm1"
        Me.txtNm1.Size = New System.Drawing.Size(297, 19)
        Me.txtNm1.TabIndex = 0
        Me.txtNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNm2
        '
        Me.txtNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm2.DropDown.AllowDrop = False
        Me.txtNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNm2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNm2.HighlightText = True
        Me.txtNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm2.Location = New System.Drawing.Point(403, 11)
        Me.txtNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm2.Name = "txtNm2"
        Me.txtNm2.Size = New System.Drawing.Size(297, 19)
        Me.txtNm2.TabIndex = 1
        Me.txtNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtPostNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DropDown.AllowDrop = False
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPostNo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo.Location = New System.Drawing.Point(104, 74)
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(76, 19)
        Me.txtPostNo.TabIndex = 7
        Me.txtPostNo.Text = "123-4567"
        '
        'btnMail
        '
        Me.btnMail.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMail.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMail.ForeColor = System.Drawing.Color.White
        Me.btnMail.Location = New System.Drawing.Point(471, 135)
        Me.btnMail.Name = "btnMail"
        Me.btnMail.Size = New System.Drawing.Size(44, 21)
        Me.btnMail.TabIndex = 61
        Me.btnMail.TabStop = False
        Me.btnMail.Text = "..."
        Me.btnMail.UseVisualStyleBackColor = False
        '
        'btnUrl
        '
        Me.btnUrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUrl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUrl.ForeColor = System.Drawing.Color.White
        Me.btnUrl.Location = New System.Drawing.Point(471, 158)
        Me.btnUrl.Name = "btnUrl"
        Me.btnUrl.Size = New System.Drawing.Size(44, 21)
        Me.btnUrl.TabIndex = 61
        Me.btnUrl.TabStop = False
        Me.btnUrl.Text = "..."
        Me.btnUrl.UseVisualStyleBackColor = False
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.DropDown.AllowDrop = False
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBikou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(104, 179)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(297, 19)
        Me.txtBikou.TabIndex = 16
        Me.txtBikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label43.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(9, 32)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(95, 19)
        Me.Label43.TabIndex = 81
        Me.Label43.Text = "略名"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(403, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 19)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "カナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(704, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(40, 19)
        Me.Label42.TabIndex = 82
        Me.Label42.Text = "敬称"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(9, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 19)
        Me.Label5.TabIndex = 83
        Me.Label5.Text = "郵便番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(9, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 19)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "住所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(9, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 19)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "電話番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(403, 116)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 19)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "FAX"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(9, 137)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 19)
        Me.Label10.TabIndex = 87
        Me.Label10.Text = "メール"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(9, 158)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(95, 19)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "URL"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(9, 179)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 19)
        Me.Label23.TabIndex = 87
        Me.Label23.Text = "備考"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(9, 250)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(95, 19)
        Me.Label27.TabIndex = 87
        Me.Label27.Text = "使用区分"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKeisyoNm
        '
        Me.txtKeisyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKeisyoNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKeisyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKeisyoNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKeisyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKeisyoNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKeisyoNm.HighlightText = True
        Me.txtKeisyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKeisyoNm.Location = New System.Drawing.Point(650, 120)
        Me.txtKeisyoNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKeisyoNm.Name = "txtKeisyoNm"
        Me.txtKeisyoNm.Size = New System.Drawing.Size(158, 29)
        Me.txtKeisyoNm.TabIndex = 3
        Me.txtKeisyoNm.Text = "敬称　長さ検証用非表示"
        Me.txtKeisyoNm.Visible = False
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(3, 279)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(745, 2)
        Me.Label15.TabIndex = 188
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblMode)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.txtCd)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(828, 36)
        Me.Panel2.TabIndex = 0
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(10, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(63, 17)
        Me.lblMode.TabIndex = 51
        Me.lblMode.Text = "新規"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(79, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "コード"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(290, 11)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(385, 13)
        Me.Label25.TabIndex = 52
        Me.Label25.Text = "登録済みの得意先コードを指定すると修正モードになります"
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(130, 8)
        Me.txtCd.MaxLength = 14
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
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
        Me.txtCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtCd.orgTokskCdText = Nothing
        Me.txtCd.Size = New System.Drawing.Size(129, 19)
        Me.txtCd.TabIndex = 0
        Me.txtCd.Text = "123456"
        '
        'lblSetumei
        '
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
        Me.pnlItiranHead.Controls.Add(Me.Panel3)
        Me.pnlItiranHead.Controls.Add(Me.pnlItiranJoken)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(894, 176)
        Me.pnlItiranHead.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblCurrentName)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 155)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(894, 22)
        Me.Panel3.TabIndex = 80
        '
        'lblCurrentName
        '
        Me.lblCurrentName.AutoSize = True
        Me.lblCurrentName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentName.ForeColor = System.Drawing.Color.Navy
        Me.lblCurrentName.Location = New System.Drawing.Point(6, 2)
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Size = New System.Drawing.Size(266, 16)
        Me.lblCurrentName.TabIndex = 73
        Me.lblCurrentName.Text = "1234567 得意先名１、得意先名２"
        Me.lblCurrentName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItiranJoken
        '
        Me.pnlItiranJoken.Controls.Add(Me.btnJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.grpJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchCd)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchKm)
        Me.pnlItiranJoken.Controls.Add(Me.cboItiranJigyou)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchNm)
        Me.pnlItiranJoken.Controls.Add(Me.Label17)
        Me.pnlItiranJoken.Controls.Add(Me.btnHyoji)
        Me.pnlItiranJoken.Controls.Add(Me.txtJoken)
        Me.pnlItiranJoken.Controls.Add(Me.Label3)
        Me.pnlItiranJoken.Controls.Add(Me.Label19)
        Me.pnlItiranJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Size = New System.Drawing.Size(894, 155)
        Me.pnlItiranJoken.TabIndex = 81
        '
        'btnJokenSyosai
        '
        Me.btnJokenSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenSyosai.ForeColor = System.Drawing.Color.White
        Me.btnJokenSyosai.Location = New System.Drawing.Point(9, 50)
        Me.btnJokenSyosai.Name = "btnJokenSyosai"
        Me.btnJokenSyosai.Size = New System.Drawing.Size(99, 23)
        Me.btnJokenSyosai.TabIndex = 6
        Me.btnJokenSyosai.Text = "詳細条件(&S)"
        Me.btnJokenSyosai.UseVisualStyleBackColor = False
        '
        'grpJokenSyosai
        '
        Me.grpJokenSyosai.Controls.Add(Me.txtFindAdr)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSimebi)
        Me.grpJokenSyosai.Controls.Add(Me.Panel5)
        Me.grpJokenSyosai.Controls.Add(Me.Panel4)
        Me.grpJokenSyosai.Controls.Add(Me.Label72)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSeqskCd)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindEigTntCd)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTokskBnrCd)
        Me.grpJokenSyosai.Controls.Add(Me.Label70)
        Me.grpJokenSyosai.Controls.Add(Me.Label69)
        Me.grpJokenSyosai.Controls.Add(Me.Label68)
        Me.grpJokenSyosai.Controls.Add(Me.Label67)
        Me.grpJokenSyosai.Controls.Add(Me.Label62)
        Me.grpJokenSyosai.Controls.Add(Me.Label26)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr1)
        Me.grpJokenSyosai.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpJokenSyosai.Location = New System.Drawing.Point(0, 56)
        Me.grpJokenSyosai.Name = "grpJokenSyosai"
        Me.grpJokenSyosai.Size = New System.Drawing.Size(894, 99)
        Me.grpJokenSyosai.TabIndex = 7
        Me.grpJokenSyosai.TabStop = False
        '
        'txtFindAdr
        '
        Me.txtFindAdr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindAdr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFindAdr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindAdr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindAdr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFindAdr.HighlightText = True
        Me.txtFindAdr.Location = New System.Drawing.Point(351, 26)
        Me.txtFindAdr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFindAdr.Name = "txtFindAdr"
        Me.GcShortcut1.SetShortcuts(Me.txtFindAdr, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtFindAdr}, New String() {"ShortcutClear"}))
        Me.txtFindAdr.Size = New System.Drawing.Size(146, 19)
        Me.txtFindAdr.TabIndex = 3
        '
        'txtFindSimebi
        '
        Me.txtFindSimebi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindSimebi.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFindSimebi.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindSimebi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSimebi.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSimebi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFindSimebi.Format = "9"
        Me.txtFindSimebi.HighlightText = True
        Me.txtFindSimebi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSimebi.Location = New System.Drawing.Point(96, 47)
        Me.txtFindSimebi.MaxLength = 2
        Me.txtFindSimebi.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFindSimebi.Name = "txtFindSimebi"
        Me.GcShortcut1.SetShortcuts(Me.txtFindSimebi, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtFindSimebi}, New String() {"ShortcutClear"}))
        Me.txtFindSimebi.Size = New System.Drawing.Size(48, 19)
        Me.txtFindSimebi.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.chkFindTaxProcNasi)
        Me.Panel5.Controls.Add(Me.chkFindTaxProcIkkatu)
        Me.Panel5.Controls.Add(Me.chkFindTaxProcDenSoto)
        Me.Panel5.Location = New System.Drawing.Point(351, 47)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(276, 19)
        Me.Panel5.TabIndex = 4
        '
        'chkFindTaxProcNasi
        '
        Me.chkFindTaxProcNasi.AutoSize = True
        Me.chkFindTaxProcNasi.Location = New System.Drawing.Point(172, 3)
        Me.chkFindTaxProcNasi.Name = "chkFindTaxProcNasi"
        Me.chkFindTaxProcNasi.Size = New System.Drawing.Size(96, 17)
        Me.chkFindTaxProcNasi.TabIndex = 2
        Me.chkFindTaxProcNasi.Text = "税計算なし"
        Me.chkFindTaxProcNasi.UseVisualStyleBackColor = True
        '
        'chkFindTaxProcIkkatu
        '
        Me.chkFindTaxProcIkkatu.AutoSize = True
        Me.chkFindTaxProcIkkatu.Location = New System.Drawing.Point(3, 3)
        Me.chkFindTaxProcIkkatu.Name = "chkFindTaxProcIkkatu"
        Me.chkFindTaxProcIkkatu.Size = New System.Drawing.Size(68, 17)
        Me.chkFindTaxProcIkkatu.TabIndex = 0
        Me.chkFindTaxProcIkkatu.Text = "請求時"
        Me.chkFindTaxProcIkkatu.UseVisualStyleBackColor = True
        '
        'chkFindTaxProcDenSoto
        '
        Me.chkFindTaxProcDenSoto.AutoSize = True
        Me.chkFindTaxProcDenSoto.Location = New System.Drawing.Point(71, 3)
        Me.chkFindTaxProcDenSoto.Name = "chkFindTaxProcDenSoto"
        Me.chkFindTaxProcDenSoto.Size = New System.Drawing.Size(96, 17)
        Me.chkFindTaxProcDenSoto.TabIndex = 1
        Me.chkFindTaxProcDenSoto.Text = "伝票毎外税"
        Me.chkFindTaxProcDenSoto.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkFindSimeTudo)
        Me.Panel4.Controls.Add(Me.chkFindSimeTuki)
        Me.Panel4.Location = New System.Drawing.Point(96, 26)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(170, 19)
        Me.Panel4.TabIndex = 0
        '
        'chkFindSimeTudo
        '
        Me.chkFindSimeTudo.AutoSize = True
        Me.chkFindSimeTudo.Location = New System.Drawing.Point(65, 2)
        Me.chkFindSimeTudo.Name = "chkFindSimeTudo"
        Me.chkFindSimeTudo.Size = New System.Drawing.Size(82, 17)
        Me.chkFindSimeTudo.TabIndex = 2
        Me.chkFindSimeTudo.Text = "都度請求"
        Me.chkFindSimeTudo.UseVisualStyleBackColor = True
        '
        'chkFindSimeTuki
        '
        Me.chkFindSimeTuki.AutoSize = True
        Me.chkFindSimeTuki.Location = New System.Drawing.Point(5, 2)
        Me.chkFindSimeTuki.Name = "chkFindSimeTuki"
        Me.chkFindSimeTuki.Size = New System.Drawing.Size(54, 17)
        Me.chkFindSimeTuki.TabIndex = 0
        Me.chkFindSimeTuki.Text = "月締"
        Me.chkFindSimeTuki.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(503, 30)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(49, 13)
        Me.Label72.TabIndex = 77
        Me.Label72.Text = "を含む"
        '
        'txtFindSeqskCd
        '
        Me.txtFindSeqskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindSeqskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindSeqskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSeqskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSeqskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFindSeqskCd.Format = "Aa9#"
        Me.txtFindSeqskCd.HighlightText = True
        Me.txtFindSeqskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSeqskCd.Location = New System.Drawing.Point(96, 68)
        Me.txtFindSeqskCd.MaxLength = 14
        Me.txtFindSeqskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFindSeqskCd.Name = "txtFindSeqskCd"
        Me.txtFindSeqskCd.orgGenbaCdText = Nothing
        Me.txtFindSeqskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtFindSeqskCd.orgHinBnrCd1Text = Nothing
        Me.txtFindSeqskCd.orgHinBnrCd2Text = Nothing
        Me.txtFindSeqskCd.orgHinBnrCd3Text = Nothing
        Me.txtFindSeqskCd.orgInvalidCdClear = True
        Me.txtFindSeqskCd.orgLabelNm1 = Nothing
        Me.txtFindSeqskCd.orgLabelNm2 = Nothing
        Me.txtFindSeqskCd.orgLabelRm = Nothing
        Me.txtFindSeqskCd.orgNeedHinSyokeihiFl = -1
        Me.txtFindSeqskCd.orgNeedKeyDownSansyo = True
        Me.txtFindSeqskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtFindSeqskCd.orgNeedValidCheck = False
        Me.txtFindSeqskCd.orgNeedZaikoYou = False
        Me.txtFindSeqskCd.orgNotNeedZaikoYou = False
        Me.txtFindSeqskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindSeqskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtFindSeqskCd.orgTokskCdText = Nothing
        Me.txtFindSeqskCd.Size = New System.Drawing.Size(81, 19)
        Me.txtFindSeqskCd.TabIndex = 2
        Me.txtFindSeqskCd.Text = "123456"
        '
        'txtFindEigTntCd
        '
        Me.txtFindEigTntCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindEigTntCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindEigTntCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindEigTntCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindEigTntCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFindEigTntCd.Format = "Aa9#"
        Me.txtFindEigTntCd.HighlightText = True
        Me.txtFindEigTntCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindEigTntCd.Location = New System.Drawing.Point(727, 47)
        Me.txtFindEigTntCd.MaxLength = 4
        Me.txtFindEigTntCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFindEigTntCd.Name = "txtFindEigTntCd"
        Me.txtFindEigTntCd.orgGenbaCdText = Nothing
        Me.txtFindEigTntCd.orgGetSoukoZaikoNotNeed = True
        Me.txtFindEigTntCd.orgHinBnrCd1Text = Nothing
        Me.txtFindEigTntCd.orgHinBnrCd2Text = Nothing
        Me.txtFindEigTntCd.orgHinBnrCd3Text = Nothing
        Me.txtFindEigTntCd.orgInvalidCdClear = True
        Me.txtFindEigTntCd.orgLabelNm1 = Nothing
        Me.txtFindEigTntCd.orgLabelNm2 = Nothing
        Me.txtFindEigTntCd.orgLabelRm = Nothing
        Me.txtFindEigTntCd.orgNeedHinSyokeihiFl = -1
        Me.txtFindEigTntCd.orgNeedKeyDownSansyo = True
        Me.txtFindEigTntCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtFindEigTntCd.orgNeedValidCheck = False
        Me.txtFindEigTntCd.orgNeedZaikoYou = False
        Me.txtFindEigTntCd.orgNotNeedZaikoYou = False
        Me.txtFindEigTntCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindEigTntCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtFindEigTntCd.orgTokskCdText = Nothing
        Me.txtFindEigTntCd.Size = New System.Drawing.Size(53, 19)
        Me.txtFindEigTntCd.TabIndex = 7
        Me.txtFindEigTntCd.Text = "1234"
        '
        'txtFindTokskBnrCd
        '
        Me.txtFindTokskBnrCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindTokskBnrCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindTokskBnrCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindTokskBnrCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindTokskBnrCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFindTokskBnrCd.Format = "Aa9#"
        Me.txtFindTokskBnrCd.HighlightText = True
        Me.txtFindTokskBnrCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindTokskBnrCd.Location = New System.Drawing.Point(727, 26)
        Me.txtFindTokskBnrCd.MaxLength = 4
        Me.txtFindTokskBnrCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFindTokskBnrCd.Name = "txtFindTokskBnrCd"
        Me.txtFindTokskBnrCd.orgGenbaCdText = Nothing
        Me.txtFindTokskBnrCd.orgGetSoukoZaikoNotNeed = True
        Me.txtFindTokskBnrCd.orgHinBnrCd1Text = Nothing
        Me.txtFindTokskBnrCd.orgHinBnrCd2Text = Nothing
        Me.txtFindTokskBnrCd.orgHinBnrCd3Text = Nothing
        Me.txtFindTokskBnrCd.orgInvalidCdClear = True
        Me.txtFindTokskBnrCd.orgLabelNm1 = Nothing
        Me.txtFindTokskBnrCd.orgLabelNm2 = Nothing
        Me.txtFindTokskBnrCd.orgLabelRm = Nothing
        Me.txtFindTokskBnrCd.orgNeedHinSyokeihiFl = -1
        Me.txtFindTokskBnrCd.orgNeedKeyDownSansyo = True
        Me.txtFindTokskBnrCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtFindTokskBnrCd.orgNeedValidCheck = False
        Me.txtFindTokskBnrCd.orgNeedZaikoYou = False
        Me.txtFindTokskBnrCd.orgNotNeedZaikoYou = False
        Me.txtFindTokskBnrCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindTokskBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtFindTokskBnrCd.orgTokskCdText = Nothing
        Me.txtFindTokskBnrCd.Size = New System.Drawing.Size(53, 19)
        Me.txtFindTokskBnrCd.TabIndex = 6
        Me.txtFindTokskBnrCd.Text = "1234"
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label70.Location = New System.Drawing.Point(272, 26)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(80, 19)
        Me.Label70.TabIndex = 75
        Me.Label70.Text = "住所"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label69.Location = New System.Drawing.Point(272, 47)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(80, 19)
        Me.Label69.TabIndex = 75
        Me.Label69.Text = "税処理区分"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
    End Sub

End Class
