Partial Class CarRentalEntryForm
    Inherits FRM_COM01_001

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim DateDisplayField1 As GrapeCity.Win.Editors.Fields.DateHourDisplayField = New GrapeCity.Win.Editors.Fields.DateHourDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDisplayField2 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateField1 As GrapeCity.Win.Editors.Fields.DateHourField = New GrapeCity.Win.Editors.Fields.DateHourField()
        Dim DateLiteralField1 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateField2 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Dim DateDisplayField3 As GrapeCity.Win.Editors.Fields.DateHourDisplayField = New GrapeCity.Win.Editors.Fields.DateHourDisplayField()
        Dim DateLiteralDisplayField2 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDisplayField4 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateField3 As GrapeCity.Win.Editors.Fields.DateHourField = New GrapeCity.Win.Editors.Fields.DateHourField()
        Dim DateLiteralField2 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateField4 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Me.cboKasiMokuteki.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKasiMokuteki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKasiMokuteki.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKasiMokuteki.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKasiMokuteki.DropDown.AllowResize = False
        Me.cboKasiMokuteki.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKasiMokuteki.HighlightText = True
        Me.cboKasiMokuteki.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboKasiMokuteki.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKasiMokuteki.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKasiMokuteki.ListHeaderPane.Visible = False
        Me.cboKasiMokuteki.Location = New System.Drawing.Point(91, 154)
        Me.cboKasiMokuteki.MaxLength = 4
        Me.cboKasiMokuteki.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.cboKasiMokuteki.Name = "cboKasiMokuteki"
        Me.cboKasiMokuteki.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKasiMokuteki.Size = New System.Drawing.Size(70, 19)
        Me.cboKasiMokuteki.TabIndex = 11
        Me.cboKasiMokuteki.Text = "業務"
        '
        'txtKasiNinzu
        '
        Me.txtKasiNinzu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKasiNinzu.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKasiNinzu.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiNinzu.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiNinzu.Fields.IntegerPart.MinDigits = 1
        Me.txtKasiNinzu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKasiNinzu.HighlightText = True
        Me.txtKasiNinzu.Location = New System.Drawing.Point(355, 153)
        Me.txtKasiNinzu.Name = "txtKasiNinzu"
        Me.txtKasiNinzu.orgDisableArrowKeys = False
        Me.txtKasiNinzu.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKasiNinzu.orgMaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.txtKasiNinzu.orgMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtKasiNinzu.Size = New System.Drawing.Size(35, 19)
        Me.txtKasiNinzu.TabIndex = 12
        Me.txtKasiNinzu.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'txtSiyoOutTime
        '
        Me.txtSiyoOutTime.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSiyoOutTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSiyoOutTime.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoOutTime.DisabledForeColor = System.Drawing.Color.Black
        DateDisplayField1.ShowLeadingZero = True
        DateLiteralDisplayField1.Text = ":"
        DateDisplayField2.ShowLeadingZero = True
        Me.txtSiyoOutTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateDisplayField1, DateLiteralDisplayField1, DateDisplayField2})
        Me.txtSiyoOutTime.DropDown.AllowDrop = False
        DateLiteralField1.Text = ":"
        Me.txtSiyoOutTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateField1, DateLiteralField1, DateField2})
        Me.txtSiyoOutTime.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSiyoOutTime.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtSiyoOutTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSiyoOutTime.Location = New System.Drawing.Point(241, 22)
        Me.txtSiyoOutTime.Name = "txtSiyoOutTime"
        Me.txtSiyoOutTime.orgDisableArrowKeys = False
        Me.txtSiyoOutTime.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSiyoOutTime.orgMaxValue = "9999/12/31"
        Me.txtSiyoOutTime.orgMinValue = "0001/01/01"
        Me.txtSiyoOutTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSiyoOutTime.Size = New System.Drawing.Size(50, 19)
        Me.txtSiyoOutTime.TabIndex = 1
        Me.txtSiyoOutTime.Value = New Date(2011, 4, 18, 22, 46, 6, 0)
        '
        'txtSiyoOutKyori
        '
        Me.txtSiyoOutKyori.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSiyoOutKyori.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSiyoOutKyori.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoOutKyori.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSiyoOutKyori.Fields.IntegerPart.MinDigits = 1
        Me.txtSiyoOutKyori.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSiyoOutKyori.HighlightText = True
        Me.txtSiyoOutKyori.Location = New System.Drawing.Point(348, 22)
        Me.txtSiyoOutKyori.Name = "txtSiyoOutKyori"
        Me.txtSiyoOutKyori.orgDisableArrowKeys = False
        Me.txtSiyoOutKyori.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSiyoOutKyori.orgMaxValue = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.txtSiyoOutKyori.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSiyoOutKyori.Size = New System.Drawing.Size(75, 19)
        Me.txtSiyoOutKyori.TabIndex = 2
        Me.txtSiyoOutKyori.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtSiyoInKyori
        '
        Me.txtSiyoInKyori.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSiyoInKyori.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSiyoInKyori.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoInKyori.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSiyoInKyori.Fields.IntegerPart.MinDigits = 1
        Me.txtSiyoInKyori.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSiyoInKyori.HighlightText = True
        Me.txtSiyoInKyori.Location = New System.Drawing.Point(348, 44)
        Me.txtSiyoInKyori.Name = "txtSiyoInKyori"
        Me.txtSiyoInKyori.orgDisableArrowKeys = False
        Me.txtSiyoInKyori.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSiyoInKyori.orgMaxValue = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.txtSiyoInKyori.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSiyoInKyori.Size = New System.Drawing.Size(75, 19)
        Me.txtSiyoInKyori.TabIndex = 5
        Me.txtSiyoInKyori.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtSiyoInTime
        '
        Me.txtSiyoInTime.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSiyoInTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSiyoInTime.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoInTime.DisabledForeColor = System.Drawing.Color.Black
        DateDisplayField3.ShowLeadingZero = True
        DateLiteralDisplayField2.Text = ":"
        DateDisplayField4.ShowLeadingZero = True
        Me.txtSiyoInTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateDisplayField3, DateLiteralDisplayField2, DateDisplayField4})
        Me.txtSiyoInTime.DropDown.AllowDrop = False
        DateLiteralField2.Text = ":"
        Me.txtSiyoInTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateField3, DateLiteralField2, DateField4})
        Me.txtSiyoInTime.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSiyoInTime.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtSiyoInTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSiyoInTime.Location = New System.Drawing.Point(241, 44)
        Me.txtSiyoInTime.Name = "txtSiyoInTime"
        Me.txtSiyoInTime.orgDisableArrowKeys = False
        Me.txtSiyoInTime.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSiyoInTime.orgMaxValue = "9999/12/31"
        Me.txtSiyoInTime.orgMinValue = "0001/01/01"
        Me.txtSiyoInTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSiyoInTime.Size = New System.Drawing.Size(50, 19)
        Me.txtSiyoInTime.TabIndex = 4
        Me.txtSiyoInTime.Value = New Date(2011, 4, 18, 22, 46, 6, 0)
        '
        'txtSiyoDiffHour
        '
        Me.txtSiyoDiffHour.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSiyoDiffHour.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSiyoDiffHour.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoDiffHour.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSiyoDiffHour.Fields.IntegerPart.MinDigits = 1
        Me.txtSiyoDiffHour.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSiyoDiffHour.HighlightText = True
        Me.txtSiyoDiffHour.Location = New System.Drawing.Point(90, 66)
        Me.txtSiyoDiffHour.Name = "txtSiyoDiffHour"
        Me.txtSiyoDiffHour.orgDisableArrowKeys = False
        Me.txtSiyoDiffHour.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSiyoDiffHour.orgMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtSiyoDiffHour.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSiyoDiffHour.Size = New System.Drawing.Size(55, 19)
        Me.txtSiyoDiffHour.TabIndex = 6
        Me.txtSiyoDiffHour.Value = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtSiyoDiffMinute
        '
        Me.txtSiyoDiffMinute.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSiyoDiffMinute.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSiyoDiffMinute.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoDiffMinute.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSiyoDiffMinute.Fields.IntegerPart.MinDigits = 1
        Me.txtSiyoDiffMinute.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSiyoDiffMinute.HighlightText = True
        Me.txtSiyoDiffMinute.Location = New System.Drawing.Point(185, 66)
        Me.txtSiyoDiffMinute.Name = "txtSiyoDiffMinute"
        Me.txtSiyoDiffMinute.orgDisableArrowKeys = False
        Me.txtSiyoDiffMinute.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSiyoDiffMinute.orgMaxValue = New Decimal(New Integer() {59, 0, 0, 0})
        Me.txtSiyoDiffMinute.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSiyoDiffMinute.Size = New System.Drawing.Size(30, 19)
        Me.txtSiyoDiffMinute.TabIndex = 7
        Me.txtSiyoDiffMinute.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'txtSiyoDiffKyori
        '
        Me.txtSiyoDiffKyori.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSiyoDiffKyori.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSiyoDiffKyori.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoDiffKyori.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSiyoDiffKyori.Fields.IntegerPart.MinDigits = 1
        Me.txtSiyoDiffKyori.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSiyoDiffKyori.HighlightText = True
        Me.txtSiyoDiffKyori.Location = New System.Drawing.Point(348, 66)
        Me.txtSiyoDiffKyori.Name = "txtSiyoDiffKyori"
        Me.txtSiyoDiffKyori.orgDisableArrowKeys = False
        Me.txtSiyoDiffKyori.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSiyoDiffKyori.orgMaxValue = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.txtSiyoDiffKyori.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSiyoDiffKyori.Size = New System.Drawing.Size(75, 19)
        Me.txtSiyoDiffKyori.TabIndex = 8
        Me.txtSiyoDiffKyori.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtKinGasKin
        '
        Me.txtKinGasKin.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinGasKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinGasKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinGasKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinGasKin.Fields.IntegerPart.MinDigits = 1
        Me.txtKinGasKin.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinGasKin.HighlightText = True
        Me.txtKinGasKin.Location = New System.Drawing.Point(348, 88)
        Me.txtKinGasKin.Name = "txtKinGasKin"
        Me.txtKinGasKin.orgDisableArrowKeys = False
        Me.txtKinGasKin.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinGasKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinGasKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinGasKin.Size = New System.Drawing.Size(90, 19)
        Me.txtKinGasKin.TabIndex = 11
        Me.txtKinGasKin.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinGasLiter
        '
        Me.txtKinGasLiter.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinGasLiter.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinGasLiter.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinGasLiter.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinGasLiter.Fields.IntegerPart.MinDigits = 1
        Me.txtKinGasLiter.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinGasLiter.HighlightText = True
        Me.txtKinGasLiter.Location = New System.Drawing.Point(90, 88)
        Me.txtKinGasLiter.Name = "txtKinGasLiter"
        Me.txtKinGasLiter.orgDisableArrowKeys = False
        Me.txtKinGasLiter.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinGasLiter.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinGasLiter.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinGasLiter.Size = New System.Drawing.Size(75, 19)
        Me.txtKinGasLiter.TabIndex = 9
        Me.txtKinGasLiter.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtKinOverKin
        '
        Me.txtKinOverKin.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOverKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOverKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOverKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOverKin.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOverKin.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOverKin.HighlightText = True
        Me.txtKinOverKin.Location = New System.Drawing.Point(348, 44)
        Me.txtKinOverKin.Name = "txtKinOverKin"
        Me.txtKinOverKin.orgDisableArrowKeys = False
        Me.txtKinOverKin.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOverKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOverKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOverKin.Size = New System.Drawing.Size(90, 19)
        Me.txtKinOverKin.TabIndex = 5
        Me.txtKinOverKin.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinKihonKin
        '
        Me.txtKinKihonKin.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinKihonKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinKihonKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinKihonKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinKihonKin.Fields.IntegerPart.MinDigits = 1
        Me.txtKinKihonKin.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinKihonKin.HighlightText = True
        Me.txtKinKihonKin.Location = New System.Drawing.Point(348, 22)
        Me.txtKinKihonKin.Name = "txtKinKihonKin"
        Me.txtKinKihonKin.orgDisableArrowKeys = False
        Me.txtKinKihonKin.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinKihonKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinKihonKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinKihonKin.Size = New System.Drawing.Size(90, 19)
        Me.txtKinKihonKin.TabIndex = 2
        Me.txtKinKihonKin.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinKihonHour
        '
        Me.txtKinKihonHour.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinKihonHour.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinKihonHour.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinKihonHour.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinKihonHour.Fields.IntegerPart.MinDigits = 1
        Me.txtKinKihonHour.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinKihonHour.HighlightText = True
        Me.txtKinKihonHour.Location = New System.Drawing.Point(90, 22)
        Me.txtKinKihonHour.Name = "txtKinKihonHour"
        Me.txtKinKihonHour.orgDisableArrowKeys = False
        Me.txtKinKihonHour.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinKihonHour.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinKihonHour.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinKihonHour.Size = New System.Drawing.Size(75, 19)
        Me.txtKinKihonHour.TabIndex = 0
        Me.txtKinKihonHour.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtKinOverHour
        '
        Me.txtKinOverHour.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOverHour.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOverHour.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOverHour.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOverHour.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOverHour.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOverHour.HighlightText = True
        Me.txtKinOverHour.Location = New System.Drawing.Point(90, 44)
        Me.txtKinOverHour.Name = "txtKinOverHour"
        Me.txtKinOverHour.orgDisableArrowKeys = False
        Me.txtKinOverHour.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOverHour.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOverHour.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOverHour.Size = New System.Drawing.Size(75, 19)
        Me.txtKinOverHour.TabIndex = 3
        Me.txtKinOverHour.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtKinKihonTanka
        '
        Me.txtKinKihonTanka.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinKihonTanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinKihonTanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinKihonTanka.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinKihonTanka.Fields.IntegerPart.MinDigits = 1
        Me.txtKinKihonTanka.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinKihonTanka.HighlightText = True
        Me.txtKinKihonTanka.Location = New System.Drawing.Point(226, 22)
        Me.txtKinKihonTanka.Name = "txtKinKihonTanka"
        Me.txtKinKihonTanka.orgDisableArrowKeys = False
        Me.txtKinKihonTanka.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinKihonTanka.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinKihonTanka.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinKihonTanka.Size = New System.Drawing.Size(90, 19)
        Me.txtKinKihonTanka.TabIndex = 1
        Me.txtKinKihonTanka.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtKinOverTanka
        '
        Me.txtKinOverTanka.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOverTanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOverTanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOverTanka.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOverTanka.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOverTanka.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOverTanka.HighlightText = True
        Me.txtKinOverTanka.Location = New System.Drawing.Point(226, 44)
        Me.txtKinOverTanka.Name = "txtKinOverTanka"
        Me.txtKinOverTanka.orgDisableArrowKeys = False
        Me.txtKinOverTanka.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOverTanka.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOverTanka.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOverTanka.Size = New System.Drawing.Size(90, 19)
        Me.txtKinOverTanka.TabIndex = 4
        Me.txtKinOverTanka.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtKinOverKmKm
        '
        Me.txtKinOverKmKm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOverKmKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOverKmKm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOverKmKm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOverKmKm.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOverKmKm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOverKmKm.HighlightText = True
        Me.txtKinOverKmKm.Location = New System.Drawing.Point(91, 66)
        Me.txtKinOverKmKm.Name = "txtKinOverKmKm"
        Me.txtKinOverKmKm.orgDisableArrowKeys = False
        Me.txtKinOverKmKm.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOverKmKm.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOverKmKm.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOverKmKm.Size = New System.Drawing.Size(75, 19)
        Me.txtKinOverKmKm.TabIndex = 6
        Me.txtKinOverKmKm.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtKinOverKmTanka
        '
        Me.txtKinOverKmTanka.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOverKmTanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOverKmTanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOverKmTanka.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOverKmTanka.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOverKmTanka.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOverKmTanka.HighlightText = True
        Me.txtKinOverKmTanka.Location = New System.Drawing.Point(226, 66)
        Me.txtKinOverKmTanka.Name = "txtKinOverKmTanka"
        Me.txtKinOverKmTanka.orgDisableArrowKeys = False
        Me.txtKinOverKmTanka.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOverKmTanka.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOverKmTanka.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOverKmTanka.Size = New System.Drawing.Size(90, 19)
        Me.txtKinOverKmTanka.TabIndex = 7
        Me.txtKinOverKmTanka.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'txtKinOverKmKin
        '
        Me.txtKinOverKmKin.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOverKmKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOverKmKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOverKmKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOverKmKin.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOverKmKin.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOverKmKin.HighlightText = True
        Me.txtKinOverKmKin.Location = New System.Drawing.Point(348, 66)
        Me.txtKinOverKmKin.Name = "txtKinOverKmKin"
        Me.txtKinOverKmKin.orgDisableArrowKeys = False
        Me.txtKinOverKmKin.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOverKmKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOverKmKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOverKmKin.Size = New System.Drawing.Size(90, 19)
        Me.txtKinOverKmKin.TabIndex = 8
        Me.txtKinOverKmKin.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinGasTanka
        '
        Me.txtKinGasTanka.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinGasTanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinGasTanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinGasTanka.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinGasTanka.Fields.IntegerPart.MinDigits = 1
        Me.txtKinGasTanka.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinGasTanka.HighlightText = True
        Me.txtKinGasTanka.Location = New System.Drawing.Point(226, 88)
        Me.txtKinGasTanka.Name = "txtKinGasTanka"
        Me.txtKinGasTanka.orgDisableArrowKeys = False
        Me.txtKinGasTanka.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinGasTanka.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinGasTanka.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinGasTanka.Size = New System.Drawing.Size(90, 19)
        Me.txtKinGasTanka.TabIndex = 10
        Me.txtKinGasTanka.Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'cboKinOtherTitle1
        '
        Me.cboKinOtherTitle1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKinOtherTitle1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKinOtherTitle1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKinOtherTitle1.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKinOtherTitle1.DropDown.AllowResize = False
        Me.cboKinOtherTitle1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKinOtherTitle1.HighlightText = True
        Me.cboKinOtherTitle1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboKinOtherTitle1.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKinOtherTitle1.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKinOtherTitle1.ListHeaderPane.Visible = False
        Me.cboKinOtherTitle1.Location = New System.Drawing.Point(10, 111)
        Me.cboKinOtherTitle1.MaxLength = 10
        Me.cboKinOtherTitle1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.cboKinOtherTitle1.Name = "cboKinOtherTitle1"
        Me.cboKinOtherTitle1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKinOtherTitle1.Size = New System.Drawing.Size(99, 19)
        Me.cboKinOtherTitle1.TabIndex = 12
        Me.cboKinOtherTitle1.Text = "ＫＫＫＫＱ"
        '
        'txtKinOtherNm1
        '
        Me.txtKinOtherNm1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOtherNm1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKinOtherNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKinOtherNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOtherNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOtherNm1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKinOtherNm1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOtherNm1.HighlightText = True
        Me.txtKinOtherNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKinOtherNm1.Location = New System.Drawing.Point(105, 111)
        Me.txtKinOtherNm1.MaxLength = 30
        Me.txtKinOtherNm1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKinOtherNm1.Name = "txtKinOtherNm1"
        Me.txtKinOtherNm1.Size = New System.Drawing.Size(220, 19)
        Me.txtKinOtherNm1.TabIndex = 13
        Me.txtKinOtherNm1.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        '
        'txtKinOtherKin1
        '
        Me.txtKinOtherKin1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOtherKin1.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOtherKin1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOtherKin1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOtherKin1.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOtherKin1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOtherKin1.HighlightText = True
        Me.txtKinOtherKin1.Location = New System.Drawing.Point(348, 110)
        Me.txtKinOtherKin1.Name = "txtKinOtherKin1"
        Me.txtKinOtherKin1.orgDisableArrowKeys = False
        Me.txtKinOtherKin1.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOtherKin1.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOtherKin1.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOtherKin1.Size = New System.Drawing.Size(90, 19)
        Me.txtKinOtherKin1.TabIndex = 14
        Me.txtKinOtherKin1.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinOtherKin2
        '
        Me.txtKinOtherKin2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOtherKin2.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOtherKin2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOtherKin2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOtherKin2.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOtherKin2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOtherKin2.HighlightText = True
        Me.txtKinOtherKin2.Location = New System.Drawing.Point(348, 132)
        Me.txtKinOtherKin2.Name = "txtKinOtherKin2"
        Me.txtKinOtherKin2.orgDisableArrowKeys = False
        Me.txtKinOtherKin2.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOtherKin2.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOtherKin2.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOtherKin2.Size = New System.Drawing.Size(90, 19)
        Me.txtKinOtherKin2.TabIndex = 17
        Me.txtKinOtherKin2.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinOtherNm2
        '
        Me.txtKinOtherNm2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOtherNm2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKinOtherNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKinOtherNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOtherNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOtherNm2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKinOtherNm2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOtherNm2.HighlightText = True
        Me.txtKinOtherNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKinOtherNm2.Location = New System.Drawing.Point(105, 133)
        Me.txtKinOtherNm2.MaxLength = 30
        Me.txtKinOtherNm2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKinOtherNm2.Name = "txtKinOtherNm2"
        Me.txtKinOtherNm2.Size = New System.Drawing.Size(220, 19)
        Me.txtKinOtherNm2.TabIndex = 16
        Me.txtKinOtherNm2.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        '
        'cboKinOtherTitle2
        '
        Me.cboKinOtherTitle2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKinOtherTitle2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKinOtherTitle2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKinOtherTitle2.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKinOtherTitle2.DropDown.AllowResize = False
        Me.cboKinOtherTitle2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKinOtherTitle2.HighlightText = True
        Me.cboKinOtherTitle2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKinOtherTitle2.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKinOtherTitle2.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKinOtherTitle2.ListHeaderPane.Visible = False
        Me.cboKinOtherTitle2.Location = New System.Drawing.Point(10, 133)
        Me.cboKinOtherTitle2.MaxLength = 10
        Me.cboKinOtherTitle2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.cboKinOtherTitle2.Name = "cboKinOtherTitle2"
        Me.cboKinOtherTitle2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKinOtherTitle2.Size = New System.Drawing.Size(99, 19)
        Me.cboKinOtherTitle2.TabIndex = 15
        Me.cboKinOtherTitle2.Text = "ＫＫＫＫＱ"
        '
        'txtKinOtherKin3
        '
        Me.txtKinOtherKin3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOtherKin3.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinOtherKin3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOtherKin3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOtherKin3.Fields.IntegerPart.MinDigits = 1
        Me.txtKinOtherKin3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOtherKin3.HighlightText = True
        Me.txtKinOtherKin3.Location = New System.Drawing.Point(348, 154)
        Me.txtKinOtherKin3.Name = "txtKinOtherKin3"
        Me.txtKinOtherKin3.orgDisableArrowKeys = False
        Me.txtKinOtherKin3.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinOtherKin3.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinOtherKin3.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinOtherKin3.Size = New System.Drawing.Size(90, 19)
        Me.txtKinOtherKin3.TabIndex = 20
        Me.txtKinOtherKin3.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinOtherNm3
        '
        Me.txtKinOtherNm3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinOtherNm3.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKinOtherNm3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKinOtherNm3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinOtherNm3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinOtherNm3.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKinOtherNm3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinOtherNm3.HighlightText = True
        Me.txtKinOtherNm3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKinOtherNm3.Location = New System.Drawing.Point(105, 155)
        Me.txtKinOtherNm3.MaxLength = 30
        Me.txtKinOtherNm3.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKinOtherNm3.Name = "txtKinOtherNm3"
        Me.txtKinOtherNm3.Size = New System.Drawing.Size(220, 19)
        Me.txtKinOtherNm3.TabIndex = 19
        Me.txtKinOtherNm3.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        '
        'cboKinOtherTitle3
        '
        Me.cboKinOtherTitle3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKinOtherTitle3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKinOtherTitle3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKinOtherTitle3.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKinOtherTitle3.DropDown.AllowResize = False
        Me.cboKinOtherTitle3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKinOtherTitle3.HighlightText = True
        Me.cboKinOtherTitle3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKinOtherTitle3.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKinOtherTitle3.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKinOtherTitle3.ListHeaderPane.Visible = False
        Me.cboKinOtherTitle3.Location = New System.Drawing.Point(10, 155)
        Me.cboKinOtherTitle3.MaxLength = 10
        Me.cboKinOtherTitle3.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.cboKinOtherTitle3.Name = "cboKinOtherTitle3"
        Me.cboKinOtherTitle3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKinOtherTitle3.Size = New System.Drawing.Size(99, 19)
        Me.cboKinOtherTitle3.TabIndex = 18
        Me.cboKinOtherTitle3.Text = "ＫＫＫＫＱ"
        '
        'txtKinHokenNm
        '
        Me.txtKinHokenNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinHokenNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKinHokenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKinHokenNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinHokenNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinHokenNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKinHokenNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinHokenNm.HighlightText = True
        Me.txtKinHokenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKinHokenNm.Location = New System.Drawing.Point(90, 243)
        Me.txtKinHokenNm.MaxLength = 30
        Me.txtKinHokenNm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKinHokenNm.Name = "txtKinHokenNm"
        Me.txtKinHokenNm.Size = New System.Drawing.Size(220, 19)
        Me.txtKinHokenNm.TabIndex = 25
        Me.txtKinHokenNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        '
        'txtKinGokei
        '
        Me.txtKinGokei.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinGokei.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinGokei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinGokei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinGokei.Fields.IntegerPart.MinDigits = 1
        Me.txtKinGokei.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinGokei.HighlightText = True
        Me.txtKinGokei.Location = New System.Drawing.Point(347, 265)
        Me.txtKinGokei.Name = "txtKinGokei"
        Me.txtKinGokei.orgDisableArrowKeys = False
        Me.txtKinGokei.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinGokei.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinGokei.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinGokei.Size = New System.Drawing.Size(90, 19)
        Me.txtKinGokei.TabIndex = 27
        Me.txtKinGokei.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinHokenKin
        '
        Me.txtKinHokenKin.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinHokenKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinHokenKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinHokenKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinHokenKin.Fields.IntegerPart.MinDigits = 1
        Me.txtKinHokenKin.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinHokenKin.HighlightText = True
        Me.txtKinHokenKin.Location = New System.Drawing.Point(348, 243)
        Me.txtKinHokenKin.Name = "txtKinHokenKin"
        Me.txtKinHokenKin.orgDisableArrowKeys = False
        Me.txtKinHokenKin.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinHokenKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinHokenKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinHokenKin.Size = New System.Drawing.Size(90, 19)
        Me.txtKinHokenKin.TabIndex = 26
        Me.txtKinHokenKin.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinZeinuki
        '
        Me.txtKinZeinuki.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinZeinuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinZeinuki.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinZeinuki.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinZeinuki.Fields.IntegerPart.MinDigits = 1
        Me.txtKinZeinuki.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinZeinuki.HighlightText = True
        Me.txtKinZeinuki.Location = New System.Drawing.Point(348, 177)
        Me.txtKinZeinuki.Name = "txtKinZeinuki"
        Me.txtKinZeinuki.orgDisableArrowKeys = False
        Me.txtKinZeinuki.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinZeinuki.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinZeinuki.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinZeinuki.Size = New System.Drawing.Size(90, 19)
        Me.txtKinZeinuki.TabIndex = 21
        Me.txtKinZeinuki.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinZeiRitu
        '
        Me.txtKinZeiRitu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinZeiRitu.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinZeiRitu.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinZeiRitu.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinZeiRitu.Fields.IntegerPart.MinDigits = 1
        Me.txtKinZeiRitu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinZeiRitu.HighlightText = True
        Me.txtKinZeiRitu.Location = New System.Drawing.Point(90, 199)
        Me.txtKinZeiRitu.Name = "txtKinZeiRitu"
        Me.txtKinZeiRitu.orgDisableArrowKeys = False
        Me.txtKinZeiRitu.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinZeiRitu.orgMaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.txtKinZeiRitu.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKinZeiRitu.Size = New System.Drawing.Size(40, 19)
        Me.txtKinZeiRitu.TabIndex = 22
        Me.txtKinZeiRitu.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'txtKinZeiKin
        '
        Me.txtKinZeiKin.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinZeiKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinZeiKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinZeiKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinZeiKin.Fields.IntegerPart.MinDigits = 1
        Me.txtKinZeiKin.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinZeiKin.HighlightText = True
        Me.txtKinZeiKin.Location = New System.Drawing.Point(348, 199)
        Me.txtKinZeiKin.Name = "txtKinZeiKin"
        Me.txtKinZeiKin.orgDisableArrowKeys = False
        Me.txtKinZeiKin.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinZeiKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinZeiKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinZeiKin.Size = New System.Drawing.Size(90, 19)
        Me.txtKinZeiKin.TabIndex = 23
        Me.txtKinZeiKin.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKinZeikomi
        '
        Me.txtKinZeikomi.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinZeikomi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinZeikomi.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinZeikomi.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinZeikomi.Fields.IntegerPart.MinDigits = 1
        Me.txtKinZeikomi.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinZeikomi.HighlightText = True
        Me.txtKinZeikomi.Location = New System.Drawing.Point(348, 221)
        Me.txtKinZeikomi.Name = "txtKinZeikomi"
        Me.txtKinZeikomi.orgDisableArrowKeys = False
        Me.txtKinZeikomi.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
    End Sub

End Class
