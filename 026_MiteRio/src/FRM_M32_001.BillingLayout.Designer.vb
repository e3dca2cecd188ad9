Partial Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim NumberSignDisplayField1 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField1 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(-2, 159)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(745, 2)
        Me.Label16.TabIndex = 188
        '
        'cboTkaSyuruiRent
        '
        Me.cboTkaSyuruiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTkaSyuruiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTkaSyuruiRent.DropDown.AllowResize = False
        Me.cboTkaSyuruiRent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTkaSyuruiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboTkaSyuruiRent.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTkaSyuruiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTkaSyuruiRent.ListHeaderPane.Visible = False
        Me.cboTkaSyuruiRent.Location = New System.Drawing.Point(521, 24)
        Me.cboTkaSyuruiRent.Name = "cboTkaSyuruiRent"
        Me.cboTkaSyuruiRent.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTkaSyuruiRent.Size = New System.Drawing.Size(118, 19)
        Me.cboTkaSyuruiRent.TabIndex = 4
        '
        'cboNhnSeqPrnFl
        '
        Me.cboNhnSeqPrnFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboNhnSeqPrnFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboNhnSeqPrnFl.DropDown.AllowResize = False
        Me.cboNhnSeqPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNhnSeqPrnFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboNhnSeqPrnFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNhnSeqPrnFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboNhnSeqPrnFl.ListHeaderPane.Visible = False
        Me.cboNhnSeqPrnFl.Location = New System.Drawing.Point(521, 67)
        Me.cboNhnSeqPrnFl.Name = "cboNhnSeqPrnFl"
        Me.cboNhnSeqPrnFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNhnSeqPrnFl.Size = New System.Drawing.Size(70, 19)
        Me.cboNhnSeqPrnFl.TabIndex = 9
        '
        'cboTkaSyurui
        '
        Me.cboTkaSyurui.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTkaSyurui.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTkaSyurui.DropDown.AllowResize = False
        Me.cboTkaSyurui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTkaSyurui.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboTkaSyurui.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTkaSyurui.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTkaSyurui.ListHeaderPane.Visible = False
        Me.cboTkaSyurui.Location = New System.Drawing.Point(104, 24)
        Me.cboTkaSyurui.Name = "cboTkaSyurui"
        Me.cboTkaSyurui.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTkaSyurui.Size = New System.Drawing.Size(118, 19)
        Me.cboTkaSyurui.TabIndex = 2
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.chkTaxGenbaBetu)
        Me.Panel9.Controls.Add(Me.txtIraininNm)
        Me.Panel9.Controls.Add(Me.lblTitle_IraininNm)
        Me.Panel9.Controls.Add(Me.lblDaijinHjo)
        Me.Panel9.Controls.Add(Me.txtDaijinHjo)
        Me.Panel9.Controls.Add(Me.lblYayoiHjo)
        Me.Panel9.Controls.Add(Me.txtYayoiHjo)
        Me.Panel9.Controls.Add(Me.Label34)
        Me.Panel9.Controls.Add(Me.lblBugyoTorisk)
        Me.Panel9.Controls.Add(Me.cboTesuuryoFl)
        Me.Panel9.Controls.Add(Me.Label71)
        Me.Panel9.Controls.Add(Me.Label73)
        Me.Panel9.Controls.Add(Me.Label66)
        Me.Panel9.Controls.Add(Me.cboTokskSyubetu)
        Me.Panel9.Controls.Add(Me.Label80)
        Me.Panel9.Controls.Add(Me.cboSekPrnFl)
        Me.Panel9.Controls.Add(Me.txtSousaiSirskCd)
        Me.Panel9.Controls.Add(Me.txtBugyoTorisk)
        Me.Panel9.Controls.Add(Me.lblSousaiSirskRm)
        Me.Panel9.Controls.Add(Me.Label79)
        Me.Panel9.Controls.Add(Me.txtTegataSite)
        Me.Panel9.Controls.Add(Me.txtKozaCd)
        Me.Panel9.Controls.Add(Me.lblKozaNm)
        Me.Panel9.Controls.Add(Me.Label40)
        Me.Panel9.Controls.Add(Me.Label33)
        Me.Panel9.Controls.Add(Me.Label12)
        Me.Panel9.Controls.Add(Me.Label39)
        Me.Panel9.Controls.Add(Me.Label21)
        Me.Panel9.Controls.Add(Me.cboTaxProcFl)
        Me.Panel9.Controls.Add(Me.cboKngHsuFl)
        Me.Panel9.Controls.Add(Me.Label38)
        Me.Panel9.Controls.Add(Me.cboTaxHsuFl)
        Me.Panel9.Controls.Add(Me.Label64)
        Me.Panel9.Controls.Add(Me.cboGenkakeFl)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 450)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(788, 162)
        Me.Panel9.TabIndex = 2
        '
        'chkTaxGenbaBetu
        '
        Me.chkTaxGenbaBetu.AutoSize = True
        Me.chkTaxGenbaBetu.Enabled = False
        Me.chkTaxGenbaBetu.Location = New System.Drawing.Point(243, 4)
        Me.chkTaxGenbaBetu.Name = "chkTaxGenbaBetu"
        Me.chkTaxGenbaBetu.Size = New System.Drawing.Size(138, 17)
        Me.chkTaxGenbaBetu.TabIndex = 54
        Me.chkTaxGenbaBetu.Text = "現場別請求時外税"
        Me.chkTaxGenbaBetu.UseVisualStyleBackColor = True
        '
        'txtIraininNm
        '
        Me.txtIraininNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtIraininNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtIraininNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtIraininNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtIraininNm.DropDown.AllowDrop = False
        Me.txtIraininNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtIraininNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtIraininNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtIraininNm.Format = "A9@N"
        Me.txtIraininNm.HighlightText = True
        Me.txtIraininNm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtIraininNm.Location = New System.Drawing.Point(104, 131)
        Me.txtIraininNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtIraininNm.Name = "txtIraininNm"
        Me.txtIraininNm.Size = New System.Drawing.Size(394, 19)
        Me.txtIraininNm.TabIndex = 75
        '
        'lblTitle_IraininNm
        '
        Me.lblTitle_IraininNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_IraininNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle_IraininNm.ForeColor = System.Drawing.Color.Blue
        Me.lblTitle_IraininNm.Location = New System.Drawing.Point(9, 131)
        Me.lblTitle_IraininNm.Name = "lblTitle_IraininNm"
        Me.lblTitle_IraininNm.Size = New System.Drawing.Size(95, 19)
        Me.lblTitle_IraininNm.TabIndex = 236
        Me.lblTitle_IraininNm.Text = "振込依頼人名"
        Me.lblTitle_IraininNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDaijinHjo
        '
        Me.lblDaijinHjo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDaijinHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDaijinHjo.ForeColor = System.Drawing.Color.Blue
        Me.lblDaijinHjo.Location = New System.Drawing.Point(635, 109)
        Me.lblDaijinHjo.Name = "lblDaijinHjo"
        Me.lblDaijinHjo.Size = New System.Drawing.Size(95, 19)
        Me.lblDaijinHjo.TabIndex = 234
        Me.lblDaijinHjo.Text = "大蔵大臣補助"
        Me.lblDaijinHjo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDaijinHjo
        '
        Me.txtDaijinHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDaijinHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtDaijinHjo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtDaijinHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDaijinHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtDaijinHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtDaijinHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDaijinHjo.HighlightText = True
        Me.txtDaijinHjo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDaijinHjo.Location = New System.Drawing.Point(731, 109)
        Me.txtDaijinHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDaijinHjo.Name = "txtDaijinHjo"
        Me.txtDaijinHjo.Size = New System.Drawing.Size(57, 19)
        Me.txtDaijinHjo.TabIndex = 74
        Me.txtDaijinHjo.Text = "1234"
        '
        'lblYayoiHjo
        '
        Me.lblYayoiHjo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblYayoiHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblYayoiHjo.ForeColor = System.Drawing.Color.Blue
        Me.lblYayoiHjo.Location = New System.Drawing.Point(9, 109)
        Me.lblYayoiHjo.Name = "lblYayoiHjo"
        Me.lblYayoiHjo.Size = New System.Drawing.Size(95, 19)
        Me.lblYayoiHjo.TabIndex = 182
        Me.lblYayoiHjo.Text = "弥生補助"
        Me.lblYayoiHjo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtYayoiHjo
        '
        Me.txtYayoiHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtYayoiHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtYayoiHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYayoiHjo.DropDown.AllowDrop = False
        Me.txtYayoiHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtYayoiHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtYayoiHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYayoiHjo.HighlightText = True
        Me.txtYayoiHjo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtYayoiHjo.Location = New System.Drawing.Point(104, 109)
        Me.txtYayoiHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtYayoiHjo.Name = "txtYayoiHjo"
        Me.txtYayoiHjo.Size = New System.Drawing.Size(199, 19)
        Me.txtYayoiHjo.TabIndex = 71
        Me.txtYayoiHjo.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(9, 2)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(95, 19)
        Me.Label34.TabIndex = 162
        Me.Label34.Text = "税処理区分"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBugyoTorisk
        '
        Me.lblBugyoTorisk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBugyoTorisk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBugyoTorisk.ForeColor = System.Drawing.Color.Blue
        Me.lblBugyoTorisk.Location = New System.Drawing.Point(416, 109)
        Me.lblBugyoTorisk.Name = "lblBugyoTorisk"
        Me.lblBugyoTorisk.Size = New System.Drawing.Size(95, 19)
        Me.lblBugyoTorisk.TabIndex = 187
        Me.lblBugyoTorisk.Text = "奉行取引先"
        Me.lblBugyoTorisk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTesuuryoFl
        '
        Me.cboTesuuryoFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTesuuryoFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTesuuryoFl.DropDown.AllowResize = False
        Me.cboTesuuryoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTesuuryoFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboTesuuryoFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTesuuryoFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTesuuryoFl.ListHeaderPane.Visible = False
        Me.cboTesuuryoFl.Location = New System.Drawing.Point(104, 65)
        Me.cboTesuuryoFl.Name = "cboTesuuryoFl"
        Me.cboTesuuryoFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTesuuryoFl.Size = New System.Drawing.Size(135, 19)
        Me.cboTesuuryoFl.TabIndex = 60
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label71.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(9, 65)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(95, 19)
        Me.Label71.TabIndex = 177
        Me.Label71.Text = "手数料負担"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label73.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(416, 65)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(95, 19)
        Me.Label73.TabIndex = 176
        Me.Label73.Text = "手形サイト"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label66.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Blue
        Me.Label66.Location = New System.Drawing.Point(9, 44)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(95, 19)
        Me.Label66.TabIndex = 172
        Me.Label66.Text = "請求書種類"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTokskSyubetu
        '
        Me.cboTokskSyubetu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTokskSyubetu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTokskSyubetu.DropDown.AllowResize = False
        Me.cboTokskSyubetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTokskSyubetu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboTokskSyubetu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTokskSyubetu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTokskSyubetu.ListHeaderPane.Visible = False
        Me.cboTokskSyubetu.Location = New System.Drawing.Point(512, 23)
        Me.cboTokskSyubetu.Name = "cboTokskSyubetu"
        Me.cboTokskSyubetu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTokskSyubetu.Size = New System.Drawing.Size(128, 19)
        Me.cboTokskSyubetu.TabIndex = 57
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label80.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Blue
        Me.Label80.Location = New System.Drawing.Point(416, 87)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(95, 19)
        Me.Label80.TabIndex = 209
        Me.Label80.Text = "相殺仕入先"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSekPrnFl
        '
        Me.cboSekPrnFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboSekPrnFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSekPrnFl.DropDown.AllowResize = False
        Me.cboSekPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSekPrnFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboSekPrnFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSekPrnFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSekPrnFl.ListHeaderPane.Visible = False
        Me.cboSekPrnFl.Location = New System.Drawing.Point(104, 44)
        Me.cboSekPrnFl.Name = "cboSekPrnFl"
        Me.cboSekPrnFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSekPrnFl.Size = New System.Drawing.Size(135, 19)
        Me.cboSekPrnFl.TabIndex = 58
        '
        'txtSousaiSirskCd
        '
        Me.txtSousaiSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSousaiSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSousaiSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSousaiSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtSousaiSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtSousaiSirskCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSousaiSirskCd.Format = "Aa9#"
        Me.txtSousaiSirskCd.HighlightText = True
        Me.txtSousaiSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSousaiSirskCd.Location = New System.Drawing.Point(512, 87)
        Me.txtSousaiSirskCd.MaxLength = 14
        Me.txtSousaiSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSousaiSirskCd.Name = "txtSousaiSirskCd"
        Me.txtSousaiSirskCd.orgGenbaCdText = Nothing
        Me.txtSousaiSirskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSousaiSirskCd.orgHinBnrCd1Text = Nothing
        Me.txtSousaiSirskCd.orgHinBnrCd2Text = Nothing
        Me.txtSousaiSirskCd.orgHinBnrCd3Text = Nothing
        Me.txtSousaiSirskCd.orgInvalidCdClear = True
        Me.txtSousaiSirskCd.orgLabelNm1 = Nothing
        Me.txtSousaiSirskCd.orgLabelNm2 = Nothing
        Me.txtSousaiSirskCd.orgLabelRm = Me.lblSousaiSirskRm
        Me.txtSousaiSirskCd.orgNeedHinSyokeihiFl = -1
        Me.txtSousaiSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSousaiSirskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSousaiSirskCd.orgNeedValidCheck = True
        Me.txtSousaiSirskCd.orgNeedZaikoYou = False
        Me.txtSousaiSirskCd.orgNotNeedZaikoYou = False
        Me.txtSousaiSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSousaiSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSousaiSirskCd.orgTokskCdText = Nothing
        Me.txtSousaiSirskCd.Size = New System.Drawing.Size(135, 19)
        Me.txtSousaiSirskCd.TabIndex = 63
        Me.txtSousaiSirskCd.Text = "12345678901234"
        '
        'lblSousaiSirskRm
        '
        Me.lblSousaiSirskRm.AutoSize = True
        Me.lblSousaiSirskRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSousaiSirskRm.Location = New System.Drawing.Point(651, 91)
        Me.lblSousaiSirskRm.Name = "lblSousaiSirskRm"
        Me.lblSousaiSirskRm.Size = New System.Drawing.Size(105, 13)
        Me.lblSousaiSirskRm.TabIndex = 208
        Me.lblSousaiSirskRm.Text = "相殺仕入先略名"
        Me.lblSousaiSirskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBugyoTorisk
        '
        Me.txtBugyoTorisk.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtBugyoTorisk.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtBugyoTorisk.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtBugyoTorisk.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtBugyoTorisk.DropDown.AllowDrop = False
        Me.txtBugyoTorisk.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtBugyoTorisk.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtBugyoTorisk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBugyoTorisk.HighlightText = True
        Me.txtBugyoTorisk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBugyoTorisk.Location = New System.Drawing.Point(512, 109)
        Me.txtBugyoTorisk.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBugyoTorisk.Name = "txtBugyoTorisk"
        Me.txtBugyoTorisk.Size = New System.Drawing.Size(117, 19)
        Me.txtBugyoTorisk.TabIndex = 73
        Me.txtBugyoTorisk.Text = "1234567890123"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(550, 89)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(21, 13)
        Me.Label79.TabIndex = 205
        Me.Label79.Text = "日"
        '
        'txtTegataSite
        '
        Me.txtTegataSite.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTegataSite.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField1.GroupSizes = New Integer(0) {}
        Me.txtTegataSite.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField1, NumberIntegerPartDisplayField1})
        Me.txtTegataSite.DropDown.AllowDrop = False
        Me.txtTegataSite.Fields.DecimalPart.MaxDigits = 0
        Me.txtTegataSite.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtTegataSite.Fields.IntegerPart.MaxDigits = 9
        Me.txtTegataSite.Fields.IntegerPart.MinDigits = 1
        Me.txtTegataSite.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtTegataSite.HighlightText = True
        Me.txtTegataSite.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTegataSite.Location = New System.Drawing.Point(512, 65)
        Me.txtTegataSite.Name = "txtTegataSite"
        Me.txtTegataSite.orgDisableArrowKeys = False
        Me.txtTegataSite.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Select
        Me.txtTegataSite.orgMaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtTegataSite.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTegataSite.Size = New System.Drawing.Size(63, 19)
        Me.txtTegataSite.Spin.AllowSpin = False
        Me.txtTegataSite.Spin.SpinOnKeys = False
        Me.txtTegataSite.Spin.SpinOnWheel = False
        Me.txtTegataSite.TabIndex = 61
        Me.txtTegataSite.Value = New Decimal(New Integer() {999, 0, 0, 0})
        '
        'txtKozaCd
        '
        Me.txtKozaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKozaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtKozaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKozaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtKozaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtKozaCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKozaCd.Format = "Aa9"
        Me.txtKozaCd.HighlightText = True
        Me.txtKozaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKozaCd.Location = New System.Drawing.Point(104, 87)
        Me.txtKozaCd.MaxLength = 7
        Me.txtKozaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKozaCd.Name = "txtKozaCd"
        Me.txtKozaCd.orgGenbaCdText = Nothing
        Me.txtKozaCd.orgGetSoukoZaikoNotNeed = True
        Me.txtKozaCd.orgHinBnrCd1Text = Nothing
        Me.txtKozaCd.orgHinBnrCd2Text = Nothing
        Me.txtKozaCd.orgHinBnrCd3Text = Nothing
        Me.txtKozaCd.orgInvalidCdClear = True
        Me.txtKozaCd.orgLabelNm1 = Me.lblKozaNm
        Me.txtKozaCd.orgLabelNm2 = Nothing
        Me.txtKozaCd.orgLabelRm = Nothing
        Me.txtKozaCd.orgNeedHinSyokeihiFl = -1
        Me.txtKozaCd.orgNeedKeyDownSansyo = True
        Me.txtKozaCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtKozaCd.orgNeedValidCheck = True
        Me.txtKozaCd.orgNeedZaikoYou = False
        Me.txtKozaCd.orgNotNeedZaikoYou = False
        Me.txtKozaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKozaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
        Me.txtKozaCd.orgTokskCdText = Nothing
        Me.txtKozaCd.Size = New System.Drawing.Size(80, 19)
        Me.txtKozaCd.TabIndex = 62
        Me.txtKozaCd.Text = "1234"
        '
        'lblKozaNm
        '
        Me.lblKozaNm.AutoSize = True
        Me.lblKozaNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKozaNm.Location = New System.Drawing.Point(189, 90)
        Me.lblKozaNm.Name = "lblKozaNm"
        Me.lblKozaNm.Size = New System.Drawing.Size(217, 13)
        Me.lblKozaNm.TabIndex = 194
        Me.lblKozaNm.Text = "口座名４５６７８９０１２３４５"
        Me.lblKozaNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(416, 3)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(95, 19)
        Me.Label40.TabIndex = 167
        Me.Label40.Text = "金額端数区分"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label33.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(9, 87)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(95, 19)
        Me.Label33.TabIndex = 193
        Me.Label33.Text = "取引口座"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(416, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 19)
        Me.Label12.TabIndex = 87
        Me.Label12.Text = "得意先種別"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(9, 23)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(95, 19)
        Me.Label39.TabIndex = 168
        Me.Label39.Text = "税端数区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Location = New System.Drawing.Point(2, 197)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(745, 2)
        Me.Label21.TabIndex = 188
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTaxProcFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl.DropDown.AllowResize = False
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboTaxProcFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTaxProcFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl.ListHeaderPane.Visible = False
        Me.cboTaxProcFl.Location = New System.Drawing.Point(104, 2)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(135, 19)
        Me.cboTaxProcFl.TabIndex = 53
        '
        'cboKngHsuFl
        '
        Me.cboKngHsuFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKngHsuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKngHsuFl.DropDown.AllowResize = False
        Me.cboKngHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKngHsuFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboKngHsuFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKngHsuFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKngHsuFl.ListHeaderPane.Visible = False
        Me.cboKngHsuFl.Location = New System.Drawing.Point(512, 3)
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.cboKngHsuFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKngHsuFl.Size = New System.Drawing.Size(128, 19)
        Me.cboKngHsuFl.TabIndex = 55
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label38.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(416, 44)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(95, 19)
        Me.Label38.TabIndex = 169
        Me.Label38.Text = "現掛区分"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTaxHsuFl
        '
        Me.cboTaxHsuFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTaxHsuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxHsuFl.DropDown.AllowResize = False
        Me.cboTaxHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxHsuFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboTaxHsuFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTaxHsuFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxHsuFl.ListHeaderPane.Visible = False
        Me.cboTaxHsuFl.Location = New System.Drawing.Point(104, 23)
        Me.cboTaxHsuFl.Name = "cboTaxHsuFl"
        Me.cboTaxHsuFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxHsuFl.Size = New System.Drawing.Size(135, 19)
        Me.cboTaxHsuFl.TabIndex = 56
        '
        'Label64
        '
        Me.Label64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label64.Location = New System.Drawing.Point(5, 154)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(745, 2)
        Me.Label64.TabIndex = 188
        '
        'cboGenkakeFl
        '
        Me.cboGenkakeFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboGenkakeFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboGenkakeFl.DropDown.AllowResize = False
        Me.cboGenkakeFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenkakeFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboGenkakeFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboGenkakeFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboGenkakeFl.ListHeaderPane.Visible = False
        Me.cboGenkakeFl.Location = New System.Drawing.Point(512, 44)
        Me.cboGenkakeFl.Name = "cboGenkakeFl"
        Me.cboGenkakeFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboGenkakeFl.Size = New System.Drawing.Size(128, 19)
        Me.cboGenkakeFl.TabIndex = 59
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txtChuketKaisyuCd)
        Me.Panel8.Controls.Add(Me.cboNyukinGrpKbn)
        Me.Panel8.Controls.Add(Me.Label8)
        Me.Panel8.Controls.Add(Me.Label49)
        Me.Panel8.Controls.Add(Me.Label57)
        Me.Panel8.Controls.Add(Me.Label59)
        Me.Panel8.Controls.Add(Me.Label48)
        Me.Panel8.Controls.Add(Me.Label47)
        Me.Panel8.Controls.Add(Me.Label30)
        Me.Panel8.Controls.Add(Me.lblSeqskRm)
        Me.Panel8.Controls.Add(Me.txtSeqskCd)
        Me.Panel8.Controls.Add(Me.Label52)
        Me.Panel8.Controls.Add(Me.lblKaisyuTudo)
        Me.Panel8.Controls.Add(Me.Label53)
        Me.Panel8.Controls.Add(Me.txtKaisyuCdTudo)
        Me.Panel8.Controls.Add(Me.chkOyaFl)
        Me.Panel8.Controls.Add(Me.Label58)
        Me.Panel8.Controls.Add(Me.pnlSime)
        Me.Panel8.Controls.Add(Me.Label75)
        Me.Panel8.Controls.Add(Me.Label45)
        Me.Panel8.Controls.Add(Me.Label56)
        Me.Panel8.Controls.Add(Me.cboSimeYmd1)
        Me.Panel8.Controls.Add(Me.Label55)
        Me.Panel8.Controls.Add(Me.txtYsn_r_day)
        Me.Panel8.Controls.Add(Me.txtYsn_t_day)
        Me.Panel8.Controls.Add(Me.Label29)
        Me.Panel8.Controls.Add(Me.Label31)
        Me.Panel8.Controls.Add(Me.Label32)
        Me.Panel8.Controls.Add(Me.txtYsn_t_gak)
        Me.Panel8.Controls.Add(Me.cboChuketM)
        Me.Panel8.Controls.Add(Me.txtYsn_r_gak)
        Me.Panel8.Controls.Add(Me.Label37)
        Me.Panel8.Controls.Add(Me.btnYoteiKakunin)
        Me.Panel8.Controls.Add(Me.Label35)
        Me.Panel8.Controls.Add(Me.cboChuketD)
        Me.Panel8.Controls.Add(Me.cboHonketM)
        Me.Panel8.Controls.Add(Me.txtHonketKaisyuCd)
        Me.Panel8.Controls.Add(Me.Label78)
        Me.Panel8.Controls.Add(Me.Label77)
        Me.Panel8.Controls.Add(Me.cboHonketD)
        Me.Panel8.Controls.Add(Me.Label46)
        Me.Panel8.Controls.Add(Me.txtKaisyuCd1)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 287)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(788, 163)
        Me.Panel8.TabIndex = 1
        '
        'txtChuketKaisyuCd
        '
        Me.txtChuketKaisyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtChuketKaisyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtChuketKaisyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChuketKaisyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtChuketKaisyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtChuketKaisyuCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtChuketKaisyuCd.Format = "Aa9#"
        Me.txtChuketKaisyuCd.HighlightText = True
        Me.txtChuketKaisyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChuketKaisyuCd.Location = New System.Drawing.Point(416, 42)
        Me.txtChuketKaisyuCd.MaxLength = 4
        Me.txtChuketKaisyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtChuketKaisyuCd.Name = "txtChuketKaisyuCd"
        Me.txtChuketKaisyuCd.orgGenbaCdText = Nothing
        Me.txtChuketKaisyuCd.orgGetSoukoZaikoNotNeed = True
        Me.txtChuketKaisyuCd.orgHinBnrCd1Text = Nothing
        Me.txtChuketKaisyuCd.orgHinBnrCd2Text = Nothing
        Me.txtChuketKaisyuCd.orgHinBnrCd3Text = Nothing
        Me.txtChuketKaisyuCd.orgInvalidCdClear = True
        Me.txtChuketKaisyuCd.orgLabelNm1 = Nothing
        Me.txtChuketKaisyuCd.orgLabelNm2 = Nothing
        Me.txtChuketKaisyuCd.orgLabelRm = Nothing
        Me.txtChuketKaisyuCd.orgNeedHinSyokeihiFl = -1
        Me.txtChuketKaisyuCd.orgNeedKeyDownSansyo = True
        Me.txtChuketKaisyuCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtChuketKaisyuCd.orgNeedValidCheck = True
        Me.txtChuketKaisyuCd.orgNeedZaikoYou = False
        Me.txtChuketKaisyuCd.orgNotNeedZaikoYou = False
        Me.txtChuketKaisyuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtChuketKaisyuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtChuketKaisyuCd.orgTokskCdText = Nothing
        Me.txtChuketKaisyuCd.Size = New System.Drawing.Size(60, 19)
        Me.txtChuketKaisyuCd.TabIndex = 38
        Me.txtChuketKaisyuCd.Text = "1234"
        '
        'cboNyukinGrpKbn
        '
        Me.cboNyukinGrpKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboNyukinGrpKbn.DropDown.AllowResize = False
        Me.cboNyukinGrpKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.cboNyukinGrpKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNyukinGrpKbn.HighlightText = True
        Me.cboNyukinGrpKbn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboNyukinGrpKbn.ListHeaderPane.Visible = False
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(706, 21)
        Me.cboNyukinGrpKbn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(111, 19)
        Me.cboNyukinGrpKbn.TabIndex = 35
        Me.cboNyukinGrpKbn.Text = "KKKKKKKKKQ"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(9, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 19)
        Me.Label8.TabIndex = 87
        Me.Label8.Text = "請求先"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label49.Location = New System.Drawing.Point(491, 45)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(49, 13)
        Me.Label49.TabIndex = 42
        Me.Label49.Text = "本決算"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(25, 5)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(41, 12)
        Me.Label57.TabIndex = 42
        Me.Label57.Text = "（青字"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Black
        Me.Label59.Location = New System.Drawing.Point(69, 5)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(245, 12)
        Me.Label59.TabIndex = 42
        Me.Label59.Text = "は請求先として使用する得意先のみ設定可）"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label48.Location = New System.Drawing.Point(353, 45)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(63, 13)
        Me.Label48.TabIndex = 42
        Me.Label48.Text = "中間決算"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label47.Location = New System.Drawing.Point(219, 45)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(63, 13)
        Me.Label47.TabIndex = 42
        Me.Label47.Text = "都度請求"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.Location = New System.Drawing.Point(107, 45)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(35, 13)
        Me.Label30.TabIndex = 42
        Me.Label30.Text = "月締"
        '
        'lblSeqskRm
        '
        Me.lblSeqskRm.AutoSize = True
        Me.lblSeqskRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeqskRm.Location = New System.Drawing.Point(412, 23)
        Me.lblSeqskRm.Name = "lblSeqskRm"
        Me.lblSeqskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSeqskRm.TabIndex = 42
        Me.lblSeqskRm.Text = "請求先略名６７８９０"
        '
        'txtSeqskCd
        '
        Me.txtSeqskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSeqskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSeqskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtSeqskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtSeqskCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSeqskCd.Format = "Aa9#"
        Me.txtSeqskCd.HighlightText = True
        Me.txtSeqskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCd.Location = New System.Drawing.Point(281, 21)
        Me.txtSeqskCd.MaxLength = 14
        Me.txtSeqskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCd.Name = "txtSeqskCd"
        Me.txtSeqskCd.orgGenbaCdText = Nothing
        Me.txtSeqskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSeqskCd.orgHinBnrCd1Text = Nothing
        Me.txtSeqskCd.orgHinBnrCd2Text = Nothing
        Me.txtSeqskCd.orgHinBnrCd3Text = Nothing
        Me.txtSeqskCd.orgInvalidCdClear = True
        Me.txtSeqskCd.orgLabelNm1 = Nothing
        Me.txtSeqskCd.orgLabelNm2 = Nothing
        Me.txtSeqskCd.orgLabelRm = Me.lblSeqskRm
        Me.txtSeqskCd.orgNeedHinSyokeihiFl = -1
        Me.txtSeqskCd.orgNeedKeyDownSansyo = True
        Me.txtSeqskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSeqskCd.orgNeedValidCheck = False
        Me.txtSeqskCd.orgNeedZaikoYou = False
        Me.txtSeqskCd.orgNotNeedZaikoYou = False
        Me.txtSeqskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd.orgTokskCdText = Nothing
        Me.txtSeqskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtSeqskCd.TabIndex = 34
        Me.txtSeqskCd.Text = "123456"
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label52.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(9, 105)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(95, 19)
        Me.Label52.TabIndex = 123
        Me.Label52.Text = "中間決算"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaisyuTudo
        '
        Me.lblKaisyuTudo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKaisyuTudo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaisyuTudo.ForeColor = System.Drawing.Color.Blue
        Me.lblKaisyuTudo.Location = New System.Drawing.Point(9, 42)
        Me.lblKaisyuTudo.Name = "lblKaisyuTudo"
        Me.lblKaisyuTudo.Size = New System.Drawing.Size(95, 19)
        Me.lblKaisyuTudo.TabIndex = 230
        Me.lblKaisyuTudo.Text = "回収方法"
        Me.lblKaisyuTudo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label53.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(9, 125)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(95, 19)
        Me.Label53.TabIndex = 121
        Me.Label53.Text = "本決算"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKaisyuCdTudo
        '
        Me.txtKaisyuCdTudo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKaisyuCdTudo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtKaisyuCdTudo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCdTudo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtKaisyuCdTudo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2003
        Me.txtKaisyuCdTudo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCdTudo.Format = "Aa9#"
        Me.txtKaisyuCdTudo.HighlightText = True
        Me.txtKaisyuCdTudo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCdTudo.Location = New System.Drawing.Point(281, 42)
        Me.txtKaisyuCdTudo.MaxLength = 4
        Me.txtKaisyuCdTudo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCdTudo.Name = "txtKaisyuCdTudo"
        Me.txtKaisyuCdTudo.orgGenbaCdText = Nothing
        Me.txtKaisyuCdTudo.orgGetSoukoZaikoNotNeed = True
        Me.txtKaisyuCdTudo.orgHinBnrCd1Text = Nothing
        Me.txtKaisyuCdTudo.orgHinBnrCd2Text = Nothing
        Me.txtKaisyuCdTudo.orgHinBnrCd3Text = Nothing
        Me.txtKaisyuCdTudo.orgInvalidCdClear = True
        Me.txtKaisyuCdTudo.orgLabelNm1 = Nothing
        Me.txtKaisyuCdTudo.orgLabelNm2 = Nothing
        Me.txtKaisyuCdTudo.orgLabelRm = Nothing
        Me.txtKaisyuCdTudo.orgNeedHinSyokeihiFl = -1
        Me.txtKaisyuCdTudo.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCdTudo.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtKaisyuCdTudo.orgNeedValidCheck = True
        Me.txtKaisyuCdTudo.orgNeedZaikoYou = False
        Me.txtKaisyuCdTudo.orgNotNeedZaikoYou = False
        Me.txtKaisyuCdTudo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCdTudo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCdTudo.orgTokskCdText = Nothing
        Me.txtKaisyuCdTudo.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCdTudo.TabIndex = 37
        Me.txtKaisyuCdTudo.Text = "1234"
        '
        'chkOyaFl
        '
        Me.chkOyaFl.AutoSize = True
        Me.chkOyaFl.Checked = True
        Me.chkOyaFl.CheckState = System.Windows.Forms.CheckState.Checked
    End Sub

End Class
