Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

    '''<summary>
    '''デザイン サポートに必要なメソッドです。コード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        '
        'lblKinOver_Title
        '
        Me.lblKinOver_Title.Location = New System.Drawing.Point(10, 44)
        Me.lblKinOver_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinOver_Title.Name = "lblKinOver_Title"
        Me.lblKinOver_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinOver_Title.TabIndex = 10
        Me.lblKinOver_Title.Text = "超過料金"
        Me.lblKinOver_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKinKihon_Title
        '
        Me.lblKinKihon_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinKihon_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinKihon_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinKihon_Title.Location = New System.Drawing.Point(10, 22)
        Me.lblKinKihon_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinKihon_Title.Name = "lblKinKihon_Title"
        Me.lblKinKihon_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinKihon_Title.TabIndex = 9
        Me.lblKinKihon_Title.Text = "基本料金"
        Me.lblKinKihon_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSiyoNaiyou
        '
        Me.grpSiyoNaiyou.BackColor = System.Drawing.Color.Transparent
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoInYmd)
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoOutYmd)
        Me.grpSiyoNaiyou.Controls.Add(Me.lblNoUsed11)
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoDiffKyori)
        Me.grpSiyoNaiyou.Controls.Add(Me.lblNoUsed10)
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoDiffMinute)
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoDiffHour)
        Me.grpSiyoNaiyou.Controls.Add(Me.lblNoUsed09)
        Me.grpSiyoNaiyou.Controls.Add(Me.lblNoUsed08)
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoInKyori)
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoInTime)
        Me.grpSiyoNaiyou.Controls.Add(Me.lblNoUsed07)
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoOutKyori)
        Me.grpSiyoNaiyou.Controls.Add(Me.txtSiyoOutTime)
        Me.grpSiyoNaiyou.Controls.Add(Me.lblSiyoDiff_Title)
        Me.grpSiyoNaiyou.Controls.Add(Me.lblSiyoIn_Title)
        Me.grpSiyoNaiyou.Controls.Add(Me.lblSiyoOut_Title)
        Me.grpSiyoNaiyou.Location = New System.Drawing.Point(689, 36)
        Me.grpSiyoNaiyou.Name = "grpSiyoNaiyou"
        Me.grpSiyoNaiyou.Size = New System.Drawing.Size(465, 95)
        Me.grpSiyoNaiyou.TabIndex = 10
        Me.grpSiyoNaiyou.TabStop = False
        Me.grpSiyoNaiyou.Text = "使用内容"
        '
        'lblNoUsed11
        '
        Me.lblNoUsed11.AutoSize = True
        Me.lblNoUsed11.Location = New System.Drawing.Point(425, 69)
        Me.lblNoUsed11.Name = "lblNoUsed11"
        Me.lblNoUsed11.Size = New System.Drawing.Size(35, 13)
        Me.lblNoUsed11.TabIndex = 44
        Me.lblNoUsed11.Text = "Ｋｍ"
        '
        'lblNoUsed10
        '
        Me.lblNoUsed10.AutoSize = True
        Me.lblNoUsed10.Location = New System.Drawing.Point(217, 69)
        Me.lblNoUsed10.Name = "lblNoUsed10"
        Me.lblNoUsed10.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed10.TabIndex = 42
        Me.lblNoUsed10.Text = "分"
        '
        'lblNoUsed09
        '
        Me.lblNoUsed09.AutoSize = True
        Me.lblNoUsed09.Location = New System.Drawing.Point(147, 69)
        Me.lblNoUsed09.Name = "lblNoUsed09"
        Me.lblNoUsed09.Size = New System.Drawing.Size(35, 13)
        Me.lblNoUsed09.TabIndex = 39
        Me.lblNoUsed09.Text = "時間"
        '
        'lblNoUsed08
        '
        Me.lblNoUsed08.AutoSize = True
        Me.lblNoUsed08.Location = New System.Drawing.Point(425, 47)
        Me.lblNoUsed08.Name = "lblNoUsed08"
        Me.lblNoUsed08.Size = New System.Drawing.Size(35, 13)
        Me.lblNoUsed08.TabIndex = 38
        Me.lblNoUsed08.Text = "Ｋｍ"
        '
        'lblNoUsed07
        '
        Me.lblNoUsed07.AutoSize = True
        Me.lblNoUsed07.Location = New System.Drawing.Point(425, 25)
        Me.lblNoUsed07.Name = "lblNoUsed07"
        Me.lblNoUsed07.Size = New System.Drawing.Size(35, 13)
        Me.lblNoUsed07.TabIndex = 34
        Me.lblNoUsed07.Text = "Ｋｍ"
        '
        'lblSiyoDiff_Title
        '
        Me.lblSiyoDiff_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSiyoDiff_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSiyoDiff_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSiyoDiff_Title.Location = New System.Drawing.Point(10, 66)
        Me.lblSiyoDiff_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSiyoDiff_Title.Name = "lblSiyoDiff_Title"
        Me.lblSiyoDiff_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSiyoDiff_Title.TabIndex = 11
        Me.lblSiyoDiff_Title.Text = "差引"
        Me.lblSiyoDiff_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSiyoIn_Title
        '
        Me.lblSiyoIn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSiyoIn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSiyoIn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSiyoIn_Title.Location = New System.Drawing.Point(10, 44)
        Me.lblSiyoIn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSiyoIn_Title.Name = "lblSiyoIn_Title"
        Me.lblSiyoIn_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSiyoIn_Title.TabIndex = 10
        Me.lblSiyoIn_Title.Text = "入庫"
        Me.lblSiyoIn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSiyoOut_Title
        '
        Me.lblSiyoOut_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSiyoOut_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSiyoOut_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSiyoOut_Title.Location = New System.Drawing.Point(10, 22)
        Me.lblSiyoOut_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSiyoOut_Title.Name = "lblSiyoOut_Title"
        Me.lblSiyoOut_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSiyoOut_Title.TabIndex = 9
        Me.lblSiyoOut_Title.Text = "出庫"
        Me.lblSiyoOut_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpKasiTan
        '
        Me.grpKasiTan.BackColor = System.Drawing.Color.Transparent
        Me.grpKasiTan.Controls.Add(Me.txtKasiNinTanCdIn)
        Me.grpKasiTan.Controls.Add(Me.txtKasiNinTanCdOut)
        Me.grpKasiTan.Controls.Add(Me.lblKasiNinTanNmOut)
        Me.grpKasiTan.Controls.Add(Me.lblKasiNinTanNmIn)
        Me.grpKasiTan.Controls.Add(Me.lblKasiNinTanCdIn_Title)
        Me.grpKasiTan.Controls.Add(Me.lblKasiNinTanCdOut_Title)
        Me.grpKasiTan.Location = New System.Drawing.Point(5, 532)
        Me.grpKasiTan.Name = "grpKasiTan"
        Me.grpKasiTan.Size = New System.Drawing.Size(675, 53)
        Me.grpKasiTan.TabIndex = 8
        Me.grpKasiTan.TabStop = False
        Me.grpKasiTan.Text = "貸渡人"
        '
        'txtKasiNinTanCdIn
        '
        Me.txtKasiNinTanCdIn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKasiNinTanCdIn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Focus
        Me.txtKasiNinTanCdIn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiNinTanCdIn.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKasiNinTanCdIn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiNinTanCdIn.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiNinTanCdIn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiNinTanCdIn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiNinTanCdIn.Format = "Aa9"
        Me.txtKasiNinTanCdIn.HighlightText = True
        Me.txtKasiNinTanCdIn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiNinTanCdIn.Location = New System.Drawing.Point(380, 22)
        Me.txtKasiNinTanCdIn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKasiNinTanCdIn.MaxLength = 4
        Me.txtKasiNinTanCdIn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKasiNinTanCdIn.Name = "txtKasiNinTanCdIn"
        Me.txtKasiNinTanCdIn.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtKasiNinTanCdIn.Size = New System.Drawing.Size(55, 19)
        Me.txtKasiNinTanCdIn.TabIndex = 14
        Me.txtKasiNinTanCdIn.Text = "XXXX"
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'txtKasiNinTanCdOut
        '
        Me.txtKasiNinTanCdOut.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKasiNinTanCdOut.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Focus
        Me.txtKasiNinTanCdOut.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiNinTanCdOut.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKasiNinTanCdOut.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiNinTanCdOut.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiNinTanCdOut.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiNinTanCdOut.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiNinTanCdOut.Format = "Aa9"
        Me.txtKasiNinTanCdOut.HighlightText = True
        Me.txtKasiNinTanCdOut.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiNinTanCdOut.Location = New System.Drawing.Point(90, 22)
        Me.txtKasiNinTanCdOut.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKasiNinTanCdOut.MaxLength = 4
        Me.txtKasiNinTanCdOut.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKasiNinTanCdOut.Name = "txtKasiNinTanCdOut"
        Me.txtKasiNinTanCdOut.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtKasiNinTanCdOut.Size = New System.Drawing.Size(55, 19)
        Me.txtKasiNinTanCdOut.TabIndex = 13
        Me.txtKasiNinTanCdOut.Text = "XXXX"
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'lblKasiNinTanNmOut
        '
        Me.lblKasiNinTanNmOut.AutoSize = True
        Me.lblKasiNinTanNmOut.Location = New System.Drawing.Point(145, 24)
        Me.lblKasiNinTanNmOut.Name = "lblKasiNinTanNmOut"
        Me.lblKasiNinTanNmOut.Size = New System.Drawing.Size(147, 13)
        Me.lblKasiNinTanNmOut.TabIndex = 12
        Me.lblKasiNinTanNmOut.Text = "担当者略名あああああ"
        '
        'lblKasiNinTanCdIn_Title
        '
        Me.lblKasiNinTanCdIn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiNinTanCdIn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiNinTanCdIn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiNinTanCdIn_Title.Location = New System.Drawing.Point(300, 22)
        Me.lblKasiNinTanCdIn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiNinTanCdIn_Title.Name = "lblKasiNinTanCdIn_Title"
        Me.lblKasiNinTanCdIn_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiNinTanCdIn_Title.TabIndex = 8
        Me.lblKasiNinTanCdIn_Title.Text = "着扱者"
        Me.lblKasiNinTanCdIn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiNinTanCdOut_Title
        '
        Me.lblKasiNinTanCdOut_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiNinTanCdOut_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiNinTanCdOut_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiNinTanCdOut_Title.Location = New System.Drawing.Point(11, 22)
        Me.lblKasiNinTanCdOut_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiNinTanCdOut_Title.Name = "lblKasiNinTanCdOut_Title"
        Me.lblKasiNinTanCdOut_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiNinTanCdOut_Title.TabIndex = 7
        Me.lblKasiNinTanCdOut_Title.Text = "発扱者"
        Me.lblKasiNinTanCdOut_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpKasiNaiyou
        '
        Me.grpKasiNaiyou.BackColor = System.Drawing.Color.Transparent
        Me.grpKasiNaiyou.Controls.Add(Me.cboKanriNo)
        Me.grpKasiNaiyou.Controls.Add(Me.lblCarColor)
        Me.grpKasiNaiyou.Controls.Add(Me.lblCarNm)
        Me.grpKasiNaiyou.Controls.Add(Me.lblCarSyuFlNm)
        Me.grpKasiNaiyou.Controls.Add(Me.lblCarLicenseNo)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiKikanToTime)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiKikanToYmd)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiKikanFrTime)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiKikanFrYmd)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiHinCd)
        Me.grpKasiNaiyou.Controls.Add(Me.lblNoUsed06)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiNinzu)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiNinzu_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.cboKasiMokuteki)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiMemo3)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiMemo2)
        Me.grpKasiNaiyou.Controls.Add(Me.txtKasiMemo1)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiMemo_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiMokuteki_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.cboKasiMiseNmIn)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiMiseNmIn_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.cboKasiMiseNmOut)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiMiseNmOut_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiCarColor_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiCarKbnFl_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.Label23)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiCarLicenseNo_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.lblNoUsed05)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiHinCd_Title)
        Me.grpKasiNaiyou.Controls.Add(Me.lblKasiKikan_Title)
        Me.grpKasiNaiyou.Location = New System.Drawing.Point(5, 273)
        Me.grpKasiNaiyou.Name = "grpKasiNaiyou"
        Me.grpKasiNaiyou.Size = New System.Drawing.Size(675, 248)
        Me.grpKasiNaiyou.TabIndex = 7
        Me.grpKasiNaiyou.TabStop = False
        Me.grpKasiNaiyou.Text = "貸渡内容"
        '
        'lblCarColor
        '
        Me.lblCarColor.AutoSize = True
        Me.lblCarColor.Location = New System.Drawing.Point(302, 91)
        Me.lblCarColor.Name = "lblCarColor"
        Me.lblCarColor.Size = New System.Drawing.Size(77, 13)
        Me.lblCarColor.TabIndex = 55
        Me.lblCarColor.Text = "ＫＫＫＫＱ"
        '
        'lblCarNm
        '
        Me.lblCarNm.AutoSize = True
        Me.lblCarNm.Location = New System.Drawing.Point(89, 89)
        Me.lblCarNm.Name = "lblCarNm"
        Me.lblCarNm.Size = New System.Drawing.Size(147, 13)
        Me.lblCarNm.TabIndex = 54
        Me.lblCarNm.Text = "ＫＫＫＫＫＫＫＫＫＱ"
        '
        'lblCarSyuFlNm
        '
        Me.lblCarSyuFlNm.AutoSize = True
        Me.lblCarSyuFlNm.Location = New System.Drawing.Point(302, 69)
        Me.lblCarSyuFlNm.Name = "lblCarSyuFlNm"
        Me.lblCarSyuFlNm.Size = New System.Drawing.Size(91, 13)
        Me.lblCarSyuFlNm.TabIndex = 53
        Me.lblCarSyuFlNm.Text = "マイクロバス"
        '
        'lblCarLicenseNo
        '
        Me.lblCarLicenseNo.AutoSize = True
        Me.lblCarLicenseNo.Location = New System.Drawing.Point(89, 69)
        Me.lblCarLicenseNo.Name = "lblCarLicenseNo"
        Me.lblCarLicenseNo.Size = New System.Drawing.Size(112, 13)
        Me.lblCarLicenseNo.TabIndex = 52
        Me.lblCarLicenseNo.Text = "XXXXXXXXXQXXXXX"
        '
        'txtKasiHinCd
        '
        Me.txtKasiHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKasiHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Focus
        Me.txtKasiHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiHinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiHinCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiHinCd.Format = "Aa9#"
        Me.txtKasiHinCd.HighlightText = True
        Me.txtKasiHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiHinCd.Location = New System.Drawing.Point(90, 45)
        Me.txtKasiHinCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKasiHinCd.MaxLength = 14
        Me.txtKasiHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKasiHinCd.Name = "txtKasiHinCd"
        Me.txtKasiHinCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtKasiHinCd.Size = New System.Drawing.Size(125, 19)
        Me.txtKasiHinCd.TabIndex = 4
        Me.txtKasiHinCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'lblNoUsed06
        '
        Me.lblNoUsed06.AutoSize = True
        Me.lblNoUsed06.Location = New System.Drawing.Point(392, 156)
        Me.lblNoUsed06.Name = "lblNoUsed06"
        Me.lblNoUsed06.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed06.TabIndex = 51
        Me.lblNoUsed06.Text = "人"
        '
        'lblKasiNinzu_Title
        '
        Me.lblKasiNinzu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiNinzu_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiNinzu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiNinzu_Title.Location = New System.Drawing.Point(275, 153)
        Me.lblKasiNinzu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiNinzu_Title.Name = "lblKasiNinzu_Title"
        Me.lblKasiNinzu_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiNinzu_Title.TabIndex = 49
        Me.lblKasiNinzu_Title.Text = "利用人数"
        Me.lblKasiNinzu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiMemo_Title
        '
        Me.lblKasiMemo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiMemo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiMemo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiMemo_Title.Location = New System.Drawing.Point(11, 176)
        Me.lblKasiMemo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiMemo_Title.Name = "lblKasiMemo_Title"
        Me.lblKasiMemo_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiMemo_Title.TabIndex = 45
        Me.lblKasiMemo_Title.Text = "メモ"
        Me.lblKasiMemo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiMokuteki_Title
        '
        Me.lblKasiMokuteki_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiMokuteki_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiMokuteki_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiMokuteki_Title.Location = New System.Drawing.Point(11, 154)
        Me.lblKasiMokuteki_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiMokuteki_Title.Name = "lblKasiMokuteki_Title"
        Me.lblKasiMokuteki_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiMokuteki_Title.TabIndex = 44
        Me.lblKasiMokuteki_Title.Text = "使用目的"
        Me.lblKasiMokuteki_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiMiseNmIn_Title
        '
        Me.lblKasiMiseNmIn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiMiseNmIn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiMiseNmIn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiMiseNmIn_Title.Location = New System.Drawing.Point(11, 132)
        Me.lblKasiMiseNmIn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiMiseNmIn_Title.Name = "lblKasiMiseNmIn_Title"
        Me.lblKasiMiseNmIn_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiMiseNmIn_Title.TabIndex = 42
        Me.lblKasiMiseNmIn_Title.Text = "返還事務所"
        Me.lblKasiMiseNmIn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiMiseNmOut_Title
        '
        Me.lblKasiMiseNmOut_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiMiseNmOut_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiMiseNmOut_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiMiseNmOut_Title.Location = New System.Drawing.Point(11, 110)
        Me.lblKasiMiseNmOut_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiMiseNmOut_Title.Name = "lblKasiMiseNmOut_Title"
        Me.lblKasiMiseNmOut_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiMiseNmOut_Title.TabIndex = 40
        Me.lblKasiMiseNmOut_Title.Text = "貸渡事務所"
        Me.lblKasiMiseNmOut_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiCarColor_Title
        '
        Me.lblKasiCarColor_Title.AutoSize = True
        Me.lblKasiCarColor_Title.Location = New System.Drawing.Point(264, 91)
        Me.lblKasiCarColor_Title.Name = "lblKasiCarColor_Title"
        Me.lblKasiCarColor_Title.Size = New System.Drawing.Size(35, 13)
        Me.lblKasiCarColor_Title.TabIndex = 38
        Me.lblKasiCarColor_Title.Text = "車色"
        '
        'lblKasiCarKbnFl_Title
        '
        Me.lblKasiCarKbnFl_Title.AutoSize = True
        Me.lblKasiCarKbnFl_Title.Location = New System.Drawing.Point(264, 69)
        Me.lblKasiCarKbnFl_Title.Name = "lblKasiCarKbnFl_Title"
        Me.lblKasiCarKbnFl_Title.Size = New System.Drawing.Size(35, 13)
        Me.lblKasiCarKbnFl_Title.TabIndex = 37
        Me.lblKasiCarKbnFl_Title.Text = "車区"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(52, 89)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 13)
        Me.Label23.TabIndex = 34
        Me.Label23.Text = "車名"
        '
        'lblKasiCarLicenseNo_Title
        '
        Me.lblKasiCarLicenseNo_Title.AutoSize = True
        Me.lblKasiCarLicenseNo_Title.Location = New System.Drawing.Point(28, 69)
        Me.lblKasiCarLicenseNo_Title.Name = "lblKasiCarLicenseNo_Title"
        Me.lblKasiCarLicenseNo_Title.Size = New System.Drawing.Size(63, 13)
        Me.lblKasiCarLicenseNo_Title.TabIndex = 33
        Me.lblKasiCarLicenseNo_Title.Text = "ナンバー"
        '
        'lblNoUsed05
        '
        Me.lblNoUsed05.AutoSize = True
        Me.lblNoUsed05.Location = New System.Drawing.Point(258, 25)
        Me.lblNoUsed05.Name = "lblNoUsed05"
        Me.lblNoUsed05.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed05.TabIndex = 28
        Me.lblNoUsed05.Text = "～"
        '
        'lblKasiHinCd_Title
        '
        Me.lblKasiHinCd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiHinCd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiHinCd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiHinCd_Title.Location = New System.Drawing.Point(11, 44)
        Me.lblKasiHinCd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiHinCd_Title.Name = "lblKasiHinCd_Title"
        Me.lblKasiHinCd_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiHinCd_Title.TabIndex = 10
        Me.lblKasiHinCd_Title.Text = "貸渡車両"
        Me.lblKasiHinCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiKikan_Title
        '
        Me.lblKasiKikan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKasiKikan_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiKikan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiKikan_Title.Location = New System.Drawing.Point(11, 22)
        Me.lblKasiKikan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiKikan_Title.Name = "lblKasiKikan_Title"
        Me.lblKasiKikan_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiKikan_Title.TabIndex = 7
        Me.lblKasiKikan_Title.Text = "貸渡期間"
        Me.lblKasiKikan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpUnten
        '
        Me.grpUnten.BackColor = System.Drawing.Color.Transparent
        Me.grpUnten.Controls.Add(Me.cboUntenLicenseSyu)
        Me.grpUnten.Controls.Add(Me.lblNoUsed04)
        Me.grpUnten.Controls.Add(Me.lblNoUsed03)
        Me.grpUnten.Controls.Add(Me.txtUntenLicenseLimitYmd)
        Me.grpUnten.Controls.Add(Me.txtUntenBirthDay)
        Me.grpUnten.Controls.Add(Me.lblNoUsed02)
        Me.grpUnten.Controls.Add(Me.txtUntenLicenseNo)
        Me.grpUnten.Controls.Add(Me.lblNoUsed01)
        Me.grpUnten.Controls.Add(Me.lblUntenLicense_)
        Me.grpUnten.Controls.Add(Me.cboUntenLicenceLimitNengo)
        Me.grpUnten.Controls.Add(Me.cboUntenNengo)
        Me.grpUnten.Controls.Add(Me.lblUntenBirthDay_Title)
        Me.grpUnten.Controls.Add(Me.GenderPanel)
        Me.grpUnten.Controls.Add(Me.lblSex_Title)
        Me.grpUnten.Controls.Add(Me.txtUntenAdr)
        Me.grpUnten.Controls.Add(Me.lblUntenAdr_Title)
        Me.grpUnten.Controls.Add(Me.txtUntenTel)
        Me.grpUnten.Controls.Add(Me.lblUntenTel_Title)
        Me.grpUnten.Controls.Add(Me.lblUntenNm_Title)
        Me.grpUnten.Controls.Add(Me.txtUntenNm)
        Me.grpUnten.Location = New System.Drawing.Point(5, 124)
        Me.grpUnten.Name = "grpUnten"
        Me.grpUnten.Size = New System.Drawing.Size(675, 138)
        Me.grpUnten.TabIndex = 5
        Me.grpUnten.TabStop = False
        Me.grpUnten.Text = "運転者"
        '
        'lblNoUsed04
        '
        Me.lblNoUsed04.AutoSize = True
        Me.lblNoUsed04.Location = New System.Drawing.Point(93, 113)
        Me.lblNoUsed04.Name = "lblNoUsed04"
        Me.lblNoUsed04.Size = New System.Drawing.Size(35, 13)
        Me.lblNoUsed04.TabIndex = 25
        Me.lblNoUsed04.Text = "種別"
        '
        'lblNoUsed03
        '
        Me.lblNoUsed03.AutoSize = True
        Me.lblNoUsed03.Location = New System.Drawing.Point(528, 90)
        Me.lblNoUsed03.Name = "lblNoUsed03"
        Me.lblNoUsed03.Size = New System.Drawing.Size(77, 13)
        Me.lblNoUsed03.TabIndex = 24
        Me.lblNoUsed03.Text = "日まで有効"
        '
        'lblNoUsed02
        '
        Me.lblNoUsed02.AutoSize = True
        Me.lblNoUsed02.Location = New System.Drawing.Point(214, 91)
        Me.lblNoUsed02.Name = "lblNoUsed02"
        Me.lblNoUsed02.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed02.TabIndex = 21
        Me.lblNoUsed02.Text = "号"
        '
        'lblNoUsed01
        '
        Me.lblNoUsed01.AutoSize = True
        Me.lblNoUsed01.Location = New System.Drawing.Point(93, 91)
        Me.lblNoUsed01.Name = "lblNoUsed01"
        Me.lblNoUsed01.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed01.TabIndex = 19
        Me.lblNoUsed01.Text = "第"
        '
        'lblUntenLicense_
        '
        Me.lblUntenLicense_.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUntenLicense_.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUntenLicense_.ForeColor = System.Drawing.Color.Black
        Me.lblUntenLicense_.Location = New System.Drawing.Point(11, 88)
        Me.lblUntenLicense_.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUntenLicense_.Name = "lblUntenLicense_"
        Me.lblUntenLicense_.Size = New System.Drawing.Size(80, 19)
        Me.lblUntenLicense_.TabIndex = 18
        Me.lblUntenLicense_.Text = "免許"
        Me.lblUntenLicense_.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUntenBirthDay_Title
        '
        Me.lblUntenBirthDay_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUntenBirthDay_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUntenBirthDay_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUntenBirthDay_Title.Location = New System.Drawing.Point(275, 66)
        Me.lblUntenBirthDay_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUntenBirthDay_Title.Name = "lblUntenBirthDay_Title"
        Me.lblUntenBirthDay_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblUntenBirthDay_Title.TabIndex = 15
        Me.lblUntenBirthDay_Title.Text = "生年月日"
        Me.lblUntenBirthDay_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GenderPanel
        '
        Me.GenderPanel.BackColor = System.Drawing.Color.Transparent
        Me.GenderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GenderPanel.Controls.Add(Me.radSex_Woman)
        Me.GenderPanel.Controls.Add(Me.radSex_Man)
        Me.GenderPanel.Location = New System.Drawing.Point(91, 66)
        Me.GenderPanel.Name = "pnlSex"
        Me.GenderPanel.Size = New System.Drawing.Size(123, 19)
        Me.GenderPanel.TabIndex = 3
        '
        'radSex_Woman
        '
        Me.radSex_Woman.AutoSize = True
        Me.radSex_Woman.Location = New System.Drawing.Point(63, 0)
        Me.radSex_Woman.Name = "radSex_Woman"
        Me.radSex_Woman.Size = New System.Drawing.Size(39, 17)
        Me.radSex_Woman.TabIndex = 1
        Me.radSex_Woman.Text = "女"
        Me.radSex_Woman.UseVisualStyleBackColor = True
        '
        'radSex_Man
        '
        Me.radSex_Man.AutoSize = True
        Me.radSex_Man.Checked = True
        Me.radSex_Man.Location = New System.Drawing.Point(4, 0)
        Me.radSex_Man.Name = "radSex_Man"
        Me.radSex_Man.Size = New System.Drawing.Size(39, 17)
        Me.radSex_Man.TabIndex = 0
        Me.radSex_Man.TabStop = True
        Me.radSex_Man.Text = "男"
        Me.radSex_Man.UseVisualStyleBackColor = True
        '
        'lblSex_Title
        '
        Me.lblSex_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSex_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSex_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSex_Title.Location = New System.Drawing.Point(11, 66)
        Me.lblSex_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSex_Title.Name = "lblSex_Title"
        Me.lblSex_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSex_Title.TabIndex = 12
        Me.lblSex_Title.Text = "性別"
        Me.lblSex_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUntenAdr_Title
        '
        Me.lblUntenAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUntenAdr_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUntenAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUntenAdr_Title.Location = New System.Drawing.Point(11, 44)
        Me.lblUntenAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUntenAdr_Title.Name = "lblUntenAdr_Title"
        Me.lblUntenAdr_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblUntenAdr_Title.TabIndex = 10
        Me.lblUntenAdr_Title.Text = "住所"
        Me.lblUntenAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUntenTel_Title
        '
        Me.lblUntenTel_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUntenTel_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUntenTel_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUntenTel_Title.Location = New System.Drawing.Point(381, 22)
        Me.lblUntenTel_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUntenTel_Title.Name = "lblUntenTel_Title"
        Me.lblUntenTel_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblUntenTel_Title.TabIndex = 8
        Me.lblUntenTel_Title.Text = "TEL"
        Me.lblUntenTel_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUntenNm_Title
        '
        Me.lblUntenNm_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUntenNm_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUntenNm_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUntenNm_Title.Location = New System.Drawing.Point(11, 22)
        Me.lblUntenNm_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUntenNm_Title.Name = "lblUntenNm_Title"
        Me.lblUntenNm_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblUntenNm_Title.TabIndex = 7
        Me.lblUntenNm_Title.Text = "氏名"
        Me.lblUntenNm_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLineNo
        '
        Me.lblLineNo.AutoSize = True
        Me.lblLineNo.BackColor = System.Drawing.Color.Transparent
        Me.lblLineNo.Location = New System.Drawing.Point(233, 6)
        Me.lblLineNo.Name = "lblLineNo"
        Me.lblLineNo.Size = New System.Drawing.Size(28, 13)
        Me.lblLineNo.TabIndex = 7
        Me.lblLineNo.Text = "999"
        '
        'OrderNoText
        '
        Me.OrderNoText.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.OrderNoText.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Focus
        Me.OrderNoText.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.OrderNoText.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.OrderNoText.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.OrderNoText.DisabledForeColor = System.Drawing.Color.Black
        Me.OrderNoText.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.OrderNoText.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.OrderNoText.Format = "Aa9"
        Me.OrderNoText.HighlightText = True
        Me.OrderNoText.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.OrderNoText.Location = New System.Drawing.Point(95, 4)
        Me.OrderNoText.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.OrderNoText.MaxLength = 9
        Me.OrderNoText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.OrderNoText.Name = "txtJyuNo"
        Me.OrderNoText.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.OrderNoText.Size = New System.Drawing.Size(90, 19)
        Me.OrderNoText.TabIndex = 1
        Me.OrderNoText.Text = "XXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblLineNo_Title
        '
        Me.lblLineNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblLineNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLineNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblLineNo_Title.Location = New System.Drawing.Point(185, 3)
        Me.lblLineNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblLineNo_Title.Name = "lblLineNo_Title"
        Me.lblLineNo_Title.Size = New System.Drawing.Size(45, 19)
        Me.lblLineNo_Title.TabIndex = 6
        Me.lblLineNo_Title.Text = "行No"
        Me.lblLineNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKnskJyuNo_Title
        '
        Me.lblKnskJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKnskJyuNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKnskJyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKnskJyuNo_Title.Location = New System.Drawing.Point(15, 4)
        Me.lblKnskJyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKnskJyuNo_Title.Name = "lblKnskJyuNo_Title"
        Me.lblKnskJyuNo_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKnskJyuNo_Title.TabIndex = 4
        Me.lblKnskJyuNo_Title.Text = "受注No"
        Me.lblKnskJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpKariuke
        '
        Me.grpKariuke.BackColor = System.Drawing.Color.Transparent
        Me.grpKariuke.Controls.Add(Me.txtKariAdr)
        Me.grpKariuke.Controls.Add(Me.lblKariAdr_Title)
        Me.grpKariuke.Controls.Add(Me.txtKariTel)
        Me.grpKariuke.Controls.Add(Me.lblKariTel_Title)
        Me.grpKariuke.Controls.Add(Me.lblKariNm_Title)
        Me.grpKariuke.Controls.Add(Me.txtKariNm)
        Me.grpKariuke.Location = New System.Drawing.Point(4, 36)
        Me.grpKariuke.Name = "grpKariuke"
        Me.grpKariuke.Size = New System.Drawing.Size(675, 72)
        Me.grpKariuke.TabIndex = 3
        Me.grpKariuke.TabStop = False
        Me.grpKariuke.Text = "借受人"
        '
        'lblKariAdr_Title
        '
        Me.lblKariAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKariAdr_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKariAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKariAdr_Title.Location = New System.Drawing.Point(11, 44)
        Me.lblKariAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKariAdr_Title.Name = "lblKariAdr_Title"
        Me.lblKariAdr_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKariAdr_Title.TabIndex = 10
        Me.lblKariAdr_Title.Text = "住所"
        Me.lblKariAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKariTel_Title
        '
        Me.lblKariTel_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKariTel_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKariTel_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKariTel_Title.Location = New System.Drawing.Point(381, 22)
        Me.lblKariTel_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKariTel_Title.Name = "lblKariTel_Title"
        Me.lblKariTel_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKariTel_Title.TabIndex = 8
        Me.lblKariTel_Title.Text = "TEL"
        Me.lblKariTel_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKariNm_Title
        '
        Me.lblKariNm_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKariNm_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKariNm_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKariNm_Title.Location = New System.Drawing.Point(11, 22)
        Me.lblKariNm_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKariNm_Title.Name = "lblKariNm_Title"
        Me.lblKariNm_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKariNm_Title.TabIndex = 7
        Me.lblKariNm_Title.Text = "氏名(名称)"
        Me.lblKariNm_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenpyoInfo
        '
        Me.lblDenpyoInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDenpyoInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenpyoInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDenpyoInfo.Location = New System.Drawing.Point(789, 3)
        Me.lblDenpyoInfo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoInfo.Name = "lblDenpyoInfo"
        Me.lblDenpyoInfo.Size = New System.Drawing.Size(229, 37)
        Me.lblDenpyoInfo.TabIndex = 59
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CarRentalEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1162, 773)
        Me.Controls.Add(Me.pnlSetumei)
        Me.MinimumSize = New System.Drawing.Size(500, 560)
        Me.Name = "FRM_D17_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        CType(Me.cboKanriNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariTel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUntenAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUntenTel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUntenNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUntenNengo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUntenLicenceLimitNengo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUntenLicenseNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUntenBirthDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUntenLicenseLimitYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUntenLicenseSyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKasiMiseNmOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKasiMiseNmIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiMemo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiMemo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiMemo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKasiMokuteki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiNinzu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoOutTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoOutKyori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoInKyori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoInTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoDiffHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoDiffMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoDiffKyori, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinGasKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinGasLiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOverKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinKihonKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinKihonHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOverHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinKihonTanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOverTanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOverKmKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOverKmTanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOverKmKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinGasTanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKinOtherTitle1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOtherNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOtherKin1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOtherKin2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOtherNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKinOtherTitle2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOtherKin3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOtherNm3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKinOtherTitle3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinHokenNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinGokei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinHokenKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinZeinuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinZeiRitu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinZeiKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinZeikomi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinMaeKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinSasiKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiKikanFrYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiKikanFrTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiKikanToYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiKikanToTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRyosyuYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoOutYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiyoInYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKey.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        CType(Me.txtDataNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.grpInsatu.ResumeLayout(False)
        Me.grpInsatu.PerformLayout()
        Me.grpRyokin.ResumeLayout(False)
        Me.grpRyokin.PerformLayout()
        Me.grpSiyoNaiyou.ResumeLayout(False)
        Me.grpSiyoNaiyou.PerformLayout()
        Me.grpKasiTan.ResumeLayout(False)
        Me.grpKasiTan.PerformLayout()
        CType(Me.txtKasiNinTanCdIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiNinTanCdOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKasiNaiyou.ResumeLayout(False)
        Me.grpKasiNaiyou.PerformLayout()
        CType(Me.txtKasiHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUnten.ResumeLayout(False)
        Me.grpUnten.PerformLayout()
        Me.GenderPanel.ResumeLayout(False)
        Me.GenderPanel.PerformLayout()
        CType(Me.OrderNoText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKariuke.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
