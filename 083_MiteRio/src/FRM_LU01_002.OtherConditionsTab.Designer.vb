Partial Class FRM_LU01_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        '  
        'pnlMark
        '  
        Me.pnlMark.Controls.Add(Me.radMarkNasi)
        Me.pnlMark.Controls.Add(Me.radMarkAri)
        Me.pnlMark.Location = New System.Drawing.Point(440, 212)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(229, 19)
        Me.pnlMark.TabIndex = 42
        '  
        'radMarkAll
        '  
        Me.radMarkAll.AutoSize = True
        Me.radMarkAll.Location = New System.Drawing.Point(16, 1)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAll.TabIndex = 21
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
        Me.radMarkNasi.TabIndex = 23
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
        Me.radMarkAri.TabIndex = 22
        Me.radMarkAri.TabStop = True
        Me.radMarkAri.Text = "あり"
        Me.radMarkAri.UseVisualStyleBackColor = True
        '  
        'Label55
        '  
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(238, 215)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 13)
        Me.Label55.TabIndex = 22
        Me.Label55.Text = "を含む"
        '  
        'txtKikaku
        '  
        Me.txtKikaku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKikaku.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtKikaku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtKikaku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku.HighlightText = True
        Me.txtKikaku.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKikaku.Location = New System.Drawing.Point(439, 58)
        Me.txtKikaku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku.Name = "txtKikaku"
        Me.txtKikaku.Size = New System.Drawing.Size(150, 19)
        Me.txtKikaku.TabIndex = 9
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
        'Label26
        '  
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(544, 105)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(21, 13)
        Me.Label26.TabIndex = 14
        Me.Label26.Text = "～"
        '  
        'Label33
        '  
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(544, 83)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 13)
        Me.Label33.TabIndex = 14
        Me.Label33.Text = "～"
        '  
        'cboHinSyuRm1
        '  
        Me.cboHinSyuRm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboHinSyuRm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuRm1.DropDown.AllowResize = False
        Me.cboHinSyuRm1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuRm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinSyuRm1.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyuRm1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboHinSyuRm1.ListHeaderPane.Visible = False
        Me.cboHinSyuRm1.Location = New System.Drawing.Point(84, 146)
        Me.cboHinSyuRm1.Name = "cboHinSyuRm1"
        Me.cboHinSyuRm1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuRm1.Size = New System.Drawing.Size(99, 19)
        Me.cboHinSyuRm1.TabIndex = 21
        '  
        'Label79
        '  
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(189, 105)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(21, 13)
        Me.Label79.TabIndex = 14
        Me.Label79.Text = "～"
        '  
        'txtSurFr
        '  
        Me.txtSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurFr.HighlightText = True
        Me.txtSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurFr.Location = New System.Drawing.Point(84, 80)
        Me.txtSurFr.Name = "txtSurFr"
        Me.txtSurFr.orgDisableArrowKeys = False
        Me.txtSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSurFr.TabIndex = 10
        '  
        'Label78
        '  
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(189, 83)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(21, 13)
        Me.Label78.TabIndex = 14
        Me.Label78.Text = "～"
        '  
        'txtTankaFr
        '  
        Me.txtTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTankaFr.HighlightText = True
        Me.txtTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaFr.Location = New System.Drawing.Point(84, 102)
        Me.txtTankaFr.Name = "txtTankaFr"
        Me.txtTankaFr.orgDisableArrowKeys = False
        Me.txtTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaFr.TabIndex = 14
        '  
        'txtGenkaFr
        '  
        Me.txtGenkaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtGenkaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGenkaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenkaFr.HighlightText = True
        Me.txtGenkaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGenkaFr.Location = New System.Drawing.Point(439, 102)
        Me.txtGenkaFr.Name = "txtGenkaFr"
        Me.txtGenkaFr.orgDisableArrowKeys = False
        Me.txtGenkaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtGenkaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGenkaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGenkaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGenkaFr.TabIndex = 16
        '  
        'txtKinFr
        '  
        Me.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinFr.HighlightText = True
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinFr.Location = New System.Drawing.Point(439, 80)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.orgDisableArrowKeys = False
        Me.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKinFr.TabIndex = 12
        '  
        'Label73
        '  
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(363, 39)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(21, 13)
        Me.Label73.TabIndex = 14
        Me.Label73.Text = "～"
        '  
        'txtBikou
        '  
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(84, 212)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(150, 19)
        Me.txtBikou.TabIndex = 41
        '  
        'Label56
        '  
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(238, 61)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(49, 13)
        Me.Label56.TabIndex = 14
        Me.Label56.Text = "を含む"
        '  
        'Label24
        '  
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(7, 36)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 19)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "商品"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'Label25
        '  
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(7, 58)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'Label28
        '  
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(7, 80)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 19)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "数量"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'Label36
        '  
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(362, 212)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 19)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "マーク"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'Label29
        '  
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(7, 102)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 19)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "単価"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'lblSirskTitle
        '  
        Me.lblSirskTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirskTitle.Location = New System.Drawing.Point(362, 124)
        Me.lblSirskTitle.Name = "lblSirskTitle"
        Me.lblSirskTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSirskTitle.TabIndex = 1
        Me.lblSirskTitle.Text = "仕入先"
        Me.lblSirskTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'Label22
        '  
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(362, 102)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(77, 19)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "原価"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'Label34
        '  
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(362, 80)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 19)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "金額"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'Label82
        '  
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(7, 212)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(77, 19)
        Me.Label82.TabIndex = 1
        Me.Label82.Text = "備考"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'Label37
        '  
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(7, 146)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(77, 19)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "商品種別"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'lblSoukoTitle
        '  
        Me.lblSoukoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSoukoTitle.Location = New System.Drawing.Point(362, 14)
        Me.lblSoukoTitle.Name = "lblSoukoTitle"
        Me.lblSoukoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSoukoTitle.TabIndex = 1
        Me.lblSoukoTitle.Text = "倉庫"
        Me.lblSoukoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'lblHinNm2Title
        '  
        Me.lblHinNm2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm2Title.Location = New System.Drawing.Point(362, 58)
        Me.lblHinNm2Title.Name = "lblHinNm2Title"
        Me.lblHinNm2Title.Size = New System.Drawing.Size(77, 19)
        Me.lblHinNm2Title.TabIndex = 1
        Me.lblHinNm2Title.Text = "規格・型番"
        Me.lblHinNm2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'txtHinmei
        '  
        Me.txtHinmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinmei.HighlightText = True
        Me.txtHinmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinmei.Location = New System.Drawing.Point(84, 58)
        Me.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(150, 19)
        Me.txtHinmei.TabIndex = 8
        '  
        'TabPage5
        '  
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.pnlTab5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(722, 273)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "抜粋条件(その他)"
        Me.TabPage5.UseVisualStyleBackColor = True
        '  
        'pnlTab5
        '  
        Me.pnlTab5.Controls.Add(Me.pnlHsk)
        Me.pnlTab5.Controls.Add(Me.Label65)
        Me.pnlTab5.Controls.Add(Me.cboNyukinGrpKbn)
        Me.pnlTab5.Controls.Add(Me.Label8)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTab5.Controls.Add(Me.Label75)
        Me.pnlTab5.Controls.Add(Me.Label74)
        Me.pnlTab5.Controls.Add(Me.lblTokTanRm)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn1)
        Me.pnlTab5.Controls.Add(Me.lblTokBukaRm)
        Me.pnlTab5.Controls.Add(Me.txtTokSime)
        Me.pnlTab5.Controls.Add(Me.Label63)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn1)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn2)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn2)
        Me.pnlTab5.Controls.Add(Me.lblTokBnrNm)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn3)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn3)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn4)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn4)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn5)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn5)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTab5.Controls.Add(Me.txtTokBnrCd)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTab5.Controls.Add(Me.cboTokJigyou)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTab5.Controls.Add(Me.txtTokBukaCd)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTab5.Controls.Add(Me.txtTokTanCd)
        Me.pnlTab5.Controls.Add(Me.Label43)
        Me.pnlTab5.Controls.Add(Me.Label38)
        Me.pnlTab5.Controls.Add(Me.Label44)
        Me.pnlTab5.Controls.Add(Me.Label39)
        Me.pnlTab5.Controls.Add(Me.Label45)
        Me.pnlTab5.Controls.Add(Me.Label40)
        Me.pnlTab5.Controls.Add(Me.Label42)
        Me.pnlTab5.Controls.Add(Me.Label41)
        Me.pnlTab5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab5.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab5.Name = "pnlTab5"
        Me.pnlTab5.Size = New System.Drawing.Size(716, 267)
        Me.pnlTab5.TabIndex = 19
        '  
        'pnlHsk
        '  
        Me.pnlHsk.Controls.Add(Me.chkHsk_Mukou)
        Me.pnlHsk.Controls.Add(Me.chkHsk_Nyuko)
        Me.pnlHsk.Controls.Add(Me.chkHsk_Syukko)
        Me.pnlHsk.Location = New System.Drawing.Point(114, 121)
        Me.pnlHsk.Name = "pnlHsk"
        Me.pnlHsk.Size = New System.Drawing.Size(240, 20)
        Me.pnlHsk.TabIndex = 11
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
        'Label65
        '  
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label65.Location = New System.Drawing.Point(16, 121)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(97, 19)
        Me.Label65.TabIndex = 43
        Me.Label65.Text = "保証請求区分"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'cboNyukinGrpKbn
        '  
        Me.cboNyukinGrpKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboNyukinGrpKbn.DropDown.AllowResize = False
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNyukinGrpKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboNyukinGrpKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboNyukinGrpKbn.ListHeaderPane.Visible = False
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(386, 77)
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(126, 19)
        Me.cboNyukinGrpKbn.TabIndex = 7
        '  
        'Label8
        '  
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(309, 77)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "入金ｸﾞﾙｰﾌﾟ"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'lblHinBnrNm3
        '  
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(547, 201)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm3.TabIndex = 25
        Me.lblHinBnrNm3.Text = "商品分類名１２"
        '  
        'txtHinBnrCd3
        '  
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(492, 198)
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
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(93, 198)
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
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(293, 198)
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
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(347, 201)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm2.TabIndex = 24
        Me.lblHinBnrNm2.Text = "商品分類名１２"
        '  
        'lblHinBnrNm1
        '  
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(148, 201)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm1.TabIndex = 12
        Me.lblHinBnrNm1.Text = "商品分類名１２"
        '  
        'Label75
        '  
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(12, 161)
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
        Me.lblTokTanRm.Location = New System.Drawing.Point(596, 102)
        Me.lblTokTanRm.Name = "lblTokTanRm"
        Me.lblTokTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTokTanRm.TabIndex = 16
        Me.lblTokTanRm.Text = "担当略名"
        '  
        'txtTokskKbn1
        '  
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(177, 33)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 0
        '  
        'lblTokBukaRm
        '  
        Me.lblTokBukaRm.AutoSize = True
        Me.lblTokBukaRm.Location = New System.Drawing.Point(370, 102)
        Me.lblTokBukaRm.Name = "lblTokBukaRm"
        Me.lblTokBukaRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokBukaRm.TabIndex = 17
        Me.lblTokBukaRm.Text = "部課略名Ｑ"
        '  
        'txtTokSime
        '  
        Me.txtTokSime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokSime.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokSime.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokSime.BackColor = System.Drawing.Color.White
        Me.txtTokSime.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokSime.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokSime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokSime.ForeColor = System.Drawing.Color.Black
        Me.txtTokSime.Format = "9"
        Me.txtTokSime.HighlightText = True
        Me.txtTokSime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokSime.Location = New System.Drawing.Point(94, 77)
        Me.txtTokSime.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokSime.Name = "txtTokSime"
        Me.txtTokSime.Size = New System.Drawing.Size(28, 19)
        Me.txtTokSime.TabIndex = 6
        Me.txtTokSime.Text = "99"
        '  
        'Label63
        '  
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(123, 80)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(161, 13)
        Me.Label63.TabIndex = 12
        Me.Label63.Text = "(月末=99、都度請求=0）"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '  
        'txtHinKbn1
        '  
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(177, 174)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 21
        '  
        'txtTokskKbn2
        '  
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(287, 33)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 1
        '  
        'txtHinKbn2
        '  
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(287, 174)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 22
        '  
        'lblTokBnrNm
        '  
        Me.lblTokBnrNm.AutoSize = True
        Me.lblTokBnrNm.Location = New System.Drawing.Point(154, 58)
        Me.lblTokBnrNm.Name = "lblTokBnrNm"
        Me.lblTokBnrNm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokBnrNm.TabIndex = 12
        Me.lblTokBnrNm.Text = "分類名ＫＱ"
        '  
        'txtTokskKbn3
        '  
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(401, 33)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 2
        '  
        'lblHinKbnNm5
        '  
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(559, 177)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm5.TabIndex = 9
        Me.lblHinKbnNm5.Text = "ＫＫＫＫＱ"
        '  
        'txtHinKbn3
        '  
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(401, 174)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 23
        '  
        'lblTokskKbnNm5
        '  
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(559, 36)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 9
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '  
        'txtTokskKbn4
        '  
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn4.Location = New System.Drawing.Point(520, 33)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 3
        '  
        'lblHinKbnNm4
        '  
        Me.lblHinKbnNm4.AutoSize = True
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(437, 177)
        Me.lblHinKbnNm4.Name = "lblHinKbnNm4"
        Me.lblHinKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm4.TabIndex = 9
        Me.lblHinKbnNm4.Text = "ＫＫＫＫＱ"
        '  
        'txtHinKbn4
        '  
        Me.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(520, 174)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 24
        '  
        'lblTokskKbnNm4
        '  
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(437, 36)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 9
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '  
        'txtTokskKbn5
        '  
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn5.Location = New System.Drawing.Point(642, 33)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 4
        '  
        'lblHinKbnNm3
        '  
        Me.lblHinKbnNm3.AutoSize = True
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(322, 177)
        Me.lblHinKbnNm3.Name = "lblHinKbnNm3"
        Me.lblHinKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm3.TabIndex = 9
        Me.lblHinKbnNm3.Text = "ＫＫＫＫＱ"
        '  
        'txtHinKbn5
        '  
        Me.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(642, 174)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 25
        '  
        'lblTokskKbnNm3
        '  
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(322, 36)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 9
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '  
        'txtTokBnrCd
        '  
        Me.txtTokBnrCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokBnrCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokBnrCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokBnrCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBnrCd.Format = "Aa9#"
        Me.txtTokBnrCd.HighlightText = True
        Me.txtTokBnrCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd.Location = New System.Drawing.Point(93, 55)
        Me.txtTokBnrCd.MaxLength = 4
        Me.txtTokBnrCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd.Name = "txtTokBnrCd"
        Me.txtTokBnrCd.orgGenbaCdText = Nothing
        Me.txtTokBnrCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTokBnrCd.orgHinBnrCd1Text = Nothing
        Me.txtTokBnrCd.orgHinBnrCd2Text = Nothing
        Me.txtTokBnrCd.orgHinBnrCd3Text = Nothing
        Me.txtTokBnrCd.orgInvalidCdClear = True
        Me.txtTokBnrCd.orgLabelNm1 = Nothing
        Me.txtTokBnrCd.orgLabelNm2 = Nothing
        Me.txtTokBnrCd.orgLabelRm = Me.lblTokBnrNm
        Me.txtTokBnrCd.orgNeedHinSyokeihiFl = -1
        Me.txtTokBnrCd.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTokBnrCd.orgNeedValidCheck = True
        Me.txtTokBnrCd.orgNeedZaikoYou = False
        Me.txtTokBnrCd.orgNotNeedZaikoYou = False
        Me.txtTokBnrCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokBnrCd.orgTokskCdText = Nothing
        Me.txtTokBnrCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd.TabIndex = 5
        Me.txtTokBnrCd.Text = "1234"
        '  
        'lblHinKbnNm2
        '  
        Me.lblHinKbnNm2.AutoSize = True
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(207, 177)
        Me.lblHinKbnNm2.Name = "lblHinKbnNm2"
        Me.lblHinKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm2.TabIndex = 9
        Me.lblHinKbnNm2.Text = "ＫＫＫＫＱ"
        '  
        'lblTokskKbnNm2
        '  
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(207, 36)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 9
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '  
        'cboTokJigyou
        '  
        Me.cboTokJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTokJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTokJigyou.DropDown.AllowResize = False
        Me.cboTokJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTokJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTokJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTokJigyou.ListHeaderPane.Visible = False
        Me.cboTokJigyou.Location = New System.Drawing.Point(93, 99)
        Me.cboTokJigyou.Name = "cboTokJigyou"
        Me.cboTokJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTokJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboTokJigyou.TabIndex = 8
        '  
        'lblHinKbnNm1
        '  
        Me.lblHinKbnNm1.AutoSize = True
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(99, 177)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm1.TabIndex = 7
        Me.lblHinKbnNm1.Text = "ＫＫＫＫＱ"
        '  
        'txtTokBukaCd
        '  
        Me.txtTokBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBukaCd.Format = "Aa9#"
        Me.txtTokBukaCd.HighlightText = True
        Me.txtTokBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBukaCd.Location = New System.Drawing.Point(312, 99)
        Me.txtTokBukaCd.MaxLength = 4
        Me.txtTokBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBukaCd.Name = "txtTokBukaCd"
        Me.txtTokBukaCd.orgGenbaCdText = Nothing
        Me.txtTokBukaCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTokBukaCd.orgHinBnrCd1Text = Nothing
        Me.txtTokBukaCd.orgHinBnrCd2Text = Nothing
        Me.txtTokBukaCd.orgHinBnrCd3Text = Nothing
        Me.txtTokBukaCd.orgInvalidCdClear = True
        Me.txtTokBukaCd.orgLabelNm1 = Nothing
        Me.txtTokBukaCd.orgLabelNm2 = Nothing
        Me.txtTokBukaCd.orgLabelRm = Me.lblTokBukaRm
        Me.txtTokBukaCd.orgNeedHinSyokeihiFl = -1
        Me.txtTokBukaCd.orgNeedKeyDownSansyo = True
        Me.txtTokBukaCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTokBukaCd.orgNeedValidCheck = True
        Me.txtTokBukaCd.orgNeedZaikoYou = False
        Me.txtTokBukaCd.orgNotNeedZaikoYou = False
        Me.txtTokBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtTokBukaCd.orgTokskCdText = Nothing
        Me.txtTokBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBukaCd.TabIndex = 9
        Me.txtTokBukaCd.Text = "1234"
        '  
        'lblTokskKbnNm1
        '  
        Me.lblTokskKbnNm1.AutoSize = True
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(99, 36)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm1.TabIndex = 7
        Me.lblTokskKbnNm1.Text = "ＫＫＫＫＱ"
        '  
        'txtTokTanCd
        '  
        Me.txtTokTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.All
        Me.txtTokTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokTanCd.Format = "Aa9#"
        Me.txtTokTanCd.HighlightText = True
        Me.txtTokTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokTanCd.Location = New System.Drawing.Point(535, 99)
        Me.txtTokTanCd.MaxLength = 4
        Me.txtTokTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokTanCd.Name = "txtTokTanCd"
        Me.txtTokTanCd.orgGenbaCdText = Nothing
        Me.txtTokTanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTokTanCd.orgHinBnrCd1Text = Nothing
        Me.txtTokTanCd.orgHinBnrCd2Text = Nothing
        Me.txtTokTanCd.orgHinBnrCd3Text = Nothing
        Me.txtTokTanCd.orgInvalidCdClear = True
        Me.txtTokTanCd.orgLabelNm1 = Nothing
        Me.txtTokTanCd.orgLabelNm2 = Nothing
        Me.txtTokTanCd.orgLabelRm = Me.lblTokTanRm
        Me.txtTokTanCd.orgNeedHinSyokeihiFl = -1
        Me.txtTokTanCd.orgNeedKeyDownSansyo = True
        Me.txtTokTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTokTanCd.orgNeedValidCheck = True
        Me.txtTokTanCd.orgNeedZaikoYou = False
        Me.txtTokTanCd.orgNotNeedZaikoYou = False
        Me.txtTokTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTokTanCd.orgTokskCdText = Nothing
        Me.txtTokTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTokTanCd.TabIndex = 10
        Me.txtTokTanCd.Text = "1234"
        '  
        'Label43
        '  
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))

    End Sub
    End Class
