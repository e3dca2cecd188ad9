Partial Class CarRentalEntryForm
    Inherits MiteRio.FRM_COM01_001

    '''<summary>
    '''デザイナー サポートに必要なメソッドです。
    '''このメソッドの内容を
    '''コード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim DateYearDisplayField13 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField13 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField13 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField14 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDayDisplayField13 As GrapeCity.Win.Editors.Fields.DateDayDisplayField = New GrapeCity.Win.Editors.Fields.DateDayDisplayField()
        Dim DateLiteralDisplayField15 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField13 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim DateMonthField13 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim DateDayField13 As GrapeCity.Win.Editors.Fields.DateDayField = New GrapeCity.Win.Editors.Fields.DateDayField()
        Dim DateHourDisplayField13 As GrapeCity.Win.Editors.Fields.DateHourDisplayField = New GrapeCity.Win.Editors.Fields.DateHourDisplayField()
        Dim DateLiteralDisplayField16 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMinuteDisplayField13 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateHourField13 As GrapeCity.Win.Editors.Fields.DateHourField = New GrapeCity.Win.Editors.Fields.DateHourField()
        Dim DateLiteralField13 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateMinuteField13 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Dim DateYearDisplayField14 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField17 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField14 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField18 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDayDisplayField14 As GrapeCity.Win.Editors.Fields.DateDayDisplayField = New GrapeCity.Win.Editors.Fields.DateDayDisplayField()
        Dim DateLiteralDisplayField19 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField14 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim DateMonthField14 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim DateDayField14 As GrapeCity.Win.Editors.Fields.DateDayField = New GrapeCity.Win.Editors.Fields.DateDayField()
        Dim DateHourDisplayField14 As GrapeCity.Win.Editors.Fields.DateHourDisplayField = New GrapeCity.Win.Editors.Fields.DateHourDisplayField()
        Dim DateLiteralDisplayField20 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMinuteDisplayField14 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateHourField14 As GrapeCity.Win.Editors.Fields.DateHourField = New GrapeCity.Win.Editors.Fields.DateHourField()
        Dim DateLiteralField14 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateMinuteField14 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Dim DateYearDisplayField15 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField21 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField15 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField22 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDayDisplayField15 As GrapeCity.Win.Editors.Fields.DateDayDisplayField = New GrapeCity.Win.Editors.Fields.DateDayDisplayField()
        Dim DateLiteralDisplayField23 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField15 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim DateMonthField15 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim DateDayField15 As GrapeCity.Win.Editors.Fields.DateDayField = New GrapeCity.Win.Editors.Fields.DateDayField()
        Dim DateYearDisplayField16 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField24 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField16 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField25 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDayDisplayField16 As GrapeCity.Win.Editors.Fields.DateDayDisplayField = New GrapeCity.Win.Editors.Fields.DateDayDisplayField()
        Dim DateLiteralDisplayField26 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField16 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim DateMonthField16 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim DateDayField16 As GrapeCity.Win.Editors.Fields.DateDayField = New GrapeCity.Win.Editors.Fields.DateDayField()
        Dim DateYearDisplayField17 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField27 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField17 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField28 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDayDisplayField17 As GrapeCity.Win.Editors.Fields.DateDayDisplayField = New GrapeCity.Win.Editors.Fields.DateDayDisplayField()
        Dim DateLiteralDisplayField29 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField17 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim DateMonthField17 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim DateDayField17 As GrapeCity.Win.Editors.Fields.DateDayField = New GrapeCity.Win.Editors.Fields.DateDayField()
        Me.txtKinZeikomi.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinZeikomi.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinZeikomi.Size = New System.Drawing.Size(90, 19)
        Me.txtKinZeikomi.TabIndex = 24
        Me.txtKinZeikomi.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKinMaeKin.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinMaeKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinMaeKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinMaeKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinMaeKin.Fields.IntegerPart.MinDigits = 1
        Me.txtKinMaeKin.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinMaeKin.HighlightText = True
        Me.txtKinMaeKin.Location = New System.Drawing.Point(348, 295)
        Me.txtKinMaeKin.Name = "txtKinMaeKin"
        Me.txtKinMaeKin.orgDisableArrowKeys = False
        Me.txtKinMaeKin.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtKinMaeKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinMaeKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinMaeKin.Size = New System.Drawing.Size(90, 19)
        Me.txtKinMaeKin.TabIndex = 28
        Me.txtKinMaeKin.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKinSasiKin.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinSasiKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinSasiKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKinSasiKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKinSasiKin.Fields.IntegerPart.MinDigits = 1
        Me.txtKinSasiKin.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinSasiKin.HighlightText = True
        Me.txtKinSasiKin.Location = New System.Drawing.Point(348, 317)
        Me.txtKinSasiKin.Name = "txtKinSasiKin"
        Me.txtKinSasiKin.orgDisableArrowKeys = False
        Me.txtKinSasiKin.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtKinSasiKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinSasiKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinSasiKin.Size = New System.Drawing.Size(90, 19)
        Me.txtKinSasiKin.TabIndex = 29
        Me.txtKinSasiKin.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKasiKikanFrYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKasiKikanFrYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiKikanFrYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiKikanFrYmd.DisabledForeColor = System.Drawing.Color.Black
        DateYearDisplayField13.ShowLeadingZero = True
        DateLiteralDisplayField13.Text = "年"
        DateMonthDisplayField13.ShowLeadingZero = True
        DateLiteralDisplayField14.Text = "月"
        DateDayDisplayField13.ShowLeadingZero = True
        DateLiteralDisplayField15.Text = "日"
        Me.txtKasiKikanFrYmd.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField13, DateLiteralDisplayField13, DateMonthDisplayField13, DateLiteralDisplayField14, DateDayDisplayField13, DateLiteralDisplayField15})
        Me.txtKasiKikanFrYmd.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField13, DateMonthField13, DateDayField13})
        Me.txtKasiKikanFrYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKasiKikanFrYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiKikanFrYmd.Location = New System.Drawing.Point(90, 22)
        Me.txtKasiKikanFrYmd.Name = "txtKasiKikanFrYmd"
        Me.txtKasiKikanFrYmd.orgDisableArrowKeys = False
        Me.txtKasiKikanFrYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtKasiKikanFrYmd.orgMaxValue = "9999/12/31"
        Me.txtKasiKikanFrYmd.orgMinValue = "0001/01/01"
        Me.txtKasiKikanFrYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKasiKikanFrYmd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {DropDownButton8})
        Me.txtKasiKikanFrYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtKasiKikanFrYmd.TabIndex = 0
        Me.txtKasiKikanFrYmd.Value = New Date(2013, 12, 25, 17, 8, 22, 0)
        DropDownButton8.Name = "DropDownButton8"
        Me.txtKasiKikanFrTime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKasiKikanFrTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKasiKikanFrTime.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiKikanFrTime.DisabledForeColor = System.Drawing.Color.Black
        DateHourDisplayField13.ShowLeadingZero = True
        DateLiteralDisplayField16.Text = ":"
        DateMinuteDisplayField13.ShowLeadingZero = True
        Me.txtKasiKikanFrTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateHourDisplayField13, DateLiteralDisplayField16, DateMinuteDisplayField13})
        Me.txtKasiKikanFrTime.DropDown.AllowDrop = False
        DateLiteralField13.Text = ":"
        Me.txtKasiKikanFrTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateHourField13, DateLiteralField13, DateMinuteField13})
        Me.txtKasiKikanFrTime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKasiKikanFrTime.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKasiKikanFrTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiKikanFrTime.Location = New System.Drawing.Point(206, 22)
        Me.txtKasiKikanFrTime.Name = "txtKasiKikanFrTime"
        Me.txtKasiKikanFrTime.orgDisableArrowKeys = False
        Me.txtKasiKikanFrTime.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtKasiKikanFrTime.orgMaxValue = "9999/12/31"
        Me.txtKasiKikanFrTime.orgMinValue = "0001/01/01"
        Me.txtKasiKikanFrTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKasiKikanFrTime.Size = New System.Drawing.Size(50, 19)
        Me.txtKasiKikanFrTime.TabIndex = 1
        Me.txtKasiKikanFrTime.Value = New Date(2011, 4, 18, 22, 46, 6, 0)
        Me.txtKasiKikanToYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKasiKikanToYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiKikanToYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiKikanToYmd.DisabledForeColor = System.Drawing.Color.Black
        DateYearDisplayField14.ShowLeadingZero = True
        DateLiteralDisplayField17.Text = "年"
        DateMonthDisplayField14.ShowLeadingZero = True
        DateLiteralDisplayField18.Text = "月"
        DateDayDisplayField14.ShowLeadingZero = True
        DateLiteralDisplayField19.Text = "日"
        Me.txtKasiKikanToYmd.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField14, DateLiteralDisplayField17, DateMonthDisplayField14, DateLiteralDisplayField18, DateDayDisplayField14, DateLiteralDisplayField19})
        Me.txtKasiKikanToYmd.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField14, DateMonthField14, DateDayField14})
        Me.txtKasiKikanToYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKasiKikanToYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiKikanToYmd.Location = New System.Drawing.Point(281, 22)
        Me.txtKasiKikanToYmd.Name = "txtKasiKikanToYmd"
        Me.txtKasiKikanToYmd.orgDisableArrowKeys = False
        Me.txtKasiKikanToYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtKasiKikanToYmd.orgMaxValue = "9999/12/31"
        Me.txtKasiKikanToYmd.orgMinValue = "0001/01/01"
        Me.txtKasiKikanToYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKasiKikanToYmd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {DropDownButton9})
        Me.txtKasiKikanToYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtKasiKikanToYmd.TabIndex = 2
        Me.txtKasiKikanToYmd.Value = New Date(2013, 12, 25, 17, 8, 22, 0)
        DropDownButton9.Name = "DropDownButton9"
        Me.txtKasiKikanToTime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKasiKikanToTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKasiKikanToTime.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiKikanToTime.DisabledForeColor = System.Drawing.Color.Black
        DateHourDisplayField14.ShowLeadingZero = True
        DateLiteralDisplayField20.Text = ":"
        DateMinuteDisplayField14.ShowLeadingZero = True
        Me.txtKasiKikanToTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateHourDisplayField14, DateLiteralDisplayField20, DateMinuteDisplayField14})
        Me.txtKasiKikanToTime.DropDown.AllowDrop = False
        DateLiteralField14.Text = ":"
        Me.txtKasiKikanToTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateHourField14, DateLiteralField14, DateMinuteField14})
        Me.txtKasiKikanToTime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKasiKikanToTime.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKasiKikanToTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiKikanToTime.Location = New System.Drawing.Point(397, 22)
        Me.txtKasiKikanToTime.Name = "txtKasiKikanToTime"
        Me.txtKasiKikanToTime.orgDisableArrowKeys = False
        Me.txtKasiKikanToTime.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtKasiKikanToTime.orgMaxValue = "9999/12/31"
        Me.txtKasiKikanToTime.orgMinValue = "0001/01/01"
        Me.txtKasiKikanToTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKasiKikanToTime.Size = New System.Drawing.Size(50, 19)
        Me.txtKasiKikanToTime.TabIndex = 3
        Me.txtKasiKikanToTime.Value = New Date(2011, 4, 18, 22, 46, 6, 0)
        Me.txtRyosyuYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtRyosyuYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRyosyuYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRyosyuYmd.DisabledForeColor = System.Drawing.Color.Black
        DateYearDisplayField15.ShowLeadingZero = True
        DateLiteralDisplayField21.Text = "年"
        DateMonthDisplayField15.ShowLeadingZero = True
        DateLiteralDisplayField22.Text = "月"
        DateDayDisplayField15.ShowLeadingZero = True
        DateLiteralDisplayField23.Text = "日"
        Me.txtRyosyuYmd.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField15, DateLiteralDisplayField21, DateMonthDisplayField15, DateLiteralDisplayField22, DateDayDisplayField15, DateLiteralDisplayField23})
        Me.txtRyosyuYmd.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField15, DateMonthField15, DateDayField15})
        Me.txtRyosyuYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRyosyuYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRyosyuYmd.Location = New System.Drawing.Point(90, 348)
        Me.txtRyosyuYmd.Name = "txtRyosyuYmd"
        Me.txtRyosyuYmd.orgDisableArrowKeys = False
        Me.txtRyosyuYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtRyosyuYmd.orgMaxValue = "9999/12/31"
        Me.txtRyosyuYmd.orgMinValue = "0001/01/01"
        Me.txtRyosyuYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRyosyuYmd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {DropDownButton10})
        Me.txtRyosyuYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtRyosyuYmd.TabIndex = 96
        Me.txtRyosyuYmd.Value = New Date(2013, 12, 25, 17, 8, 22, 0)
        DropDownButton10.Name = "DropDownButton10"
        Me.txtSiyoOutYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSiyoOutYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSiyoOutYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoOutYmd.DisabledForeColor = System.Drawing.Color.Black
        DateYearDisplayField16.ShowLeadingZero = True
        DateLiteralDisplayField24.Text = "年"
        DateMonthDisplayField16.ShowLeadingZero = True
        DateLiteralDisplayField25.Text = "月"
        DateDayDisplayField16.ShowLeadingZero = True
        DateLiteralDisplayField26.Text = "日"
        Me.txtSiyoOutYmd.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField16, DateLiteralDisplayField24, DateMonthDisplayField16, DateLiteralDisplayField25, DateDayDisplayField16, DateLiteralDisplayField26})
        Me.txtSiyoOutYmd.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField16, DateMonthField16, DateDayField16})
        Me.txtSiyoOutYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSiyoOutYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSiyoOutYmd.Location = New System.Drawing.Point(90, 22)
        Me.txtSiyoOutYmd.Name = "txtSiyoOutYmd"
        Me.txtSiyoOutYmd.orgDisableArrowKeys = False
        Me.txtSiyoOutYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtSiyoOutYmd.orgMaxValue = "9999/12/31"
        Me.txtSiyoOutYmd.orgMinValue = "0001/01/01"
        Me.txtSiyoOutYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSiyoOutYmd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {DropDownButton11})
        Me.txtSiyoOutYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtSiyoOutYmd.TabIndex = 0
        Me.txtSiyoOutYmd.Value = New Date(2013, 12, 25, 17, 8, 22, 0)
        DropDownButton11.Name = "DropDownButton11"
        Me.txtSiyoInYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSiyoInYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSiyoInYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoInYmd.DisabledForeColor = System.Drawing.Color.Black
        DateYearDisplayField17.ShowLeadingZero = True
        DateLiteralDisplayField27.Text = "年"
        DateMonthDisplayField17.ShowLeadingZero = True
        DateLiteralDisplayField28.Text = "月"
        DateDayDisplayField17.ShowLeadingZero = True
        DateLiteralDisplayField29.Text = "日"
        Me.txtSiyoInYmd.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField17, DateLiteralDisplayField27, DateMonthDisplayField17, DateLiteralDisplayField28, DateDayDisplayField17, DateLiteralDisplayField29})
        Me.txtSiyoInYmd.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField17, DateMonthField17, DateDayField17})
        Me.txtSiyoInYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSiyoInYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSiyoInYmd.Location = New System.Drawing.Point(90, 44)
        Me.txtSiyoInYmd.Name = "txtSiyoInYmd"
        Me.txtSiyoInYmd.orgDisableArrowKeys = False
        Me.txtSiyoInYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Inherit
        Me.txtSiyoInYmd.orgMaxValue = "9999/12/31"
        Me.txtSiyoInYmd.orgMinValue = "0001/01/01"
        Me.txtSiyoInYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSiyoInYmd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {DropDownButton12})
        Me.txtSiyoInYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtSiyoInYmd.TabIndex = 3
        Me.txtSiyoInYmd.Value = New Date(2013, 12, 25, 17, 8, 22, 0)
        DropDownButton12.Name = "DropDownButton12"
        Me.lblKasiNinTanNmIn.AutoSize = True
        Me.lblKasiNinTanNmIn.Location = New System.Drawing.Point(434, 24)
        Me.lblKasiNinTanNmIn.Name = "lblKasiNinTanNmIn"
        Me.lblKasiNinTanNmIn.Size = New System.Drawing.Size(147, 13)
        Me.lblKasiNinTanNmIn.TabIndex = 10
        Me.lblKasiNinTanNmIn.Text = "担当者略名あああああ"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.grpKey)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKey.Location = New System.Drawing.Point(0, 0)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1160, 55)
        Me.pnlKey.TabIndex = 0
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.txtDataNo)
        Me.grpKey.Controls.Add(Me.lblDenNo_Title)
        Me.grpKey.Location = New System.Drawing.Point(4, 4)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(196, 45)
        Me.grpKey.TabIndex = 0
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'txtDataNo
        '
        Me.txtDataNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDataNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDataNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDataNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDataNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDataNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDataNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDataNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDataNo.Format = "Aa9"
        Me.txtDataNo.HighlightText = True
        Me.txtDataNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDataNo.Location = New System.Drawing.Point(90, 17)
        Me.txtDataNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDataNo.MaxLength = 9
        Me.txtDataNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDataNo.Name = "txtDataNo"
        Me.txtDataNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {DropDownButton1})
        Me.txtDataNo.Size = New System.Drawing.Size(90, 19)
        Me.txtDataNo.TabIndex = 6
        Me.txtDataNo.Text = "XXXXQXXXX"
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
        Me.lblDenNo_Title.Location = New System.Drawing.Point(10, 17)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblDenNo_Title.TabIndex = 1
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMain
        '
        Me.pnlMain.AutoScroll = True
        Me.pnlMain.Controls.Add(Me.btnPutToksk)
        Me.pnlMain.Controls.Add(Me.btnPutOutYmd)
        Me.pnlMain.Controls.Add(Me.btnPutKasiwatasi)
        Me.pnlMain.Controls.Add(Me.btnCopyKariuke)
        Me.pnlMain.Controls.Add(Me.grpInsatu)
        Me.pnlMain.Controls.Add(Me.grpRyokin)
        Me.pnlMain.Controls.Add(Me.grpSiyoNaiyou)
        Me.pnlMain.Controls.Add(Me.grpKasiTan)
        Me.pnlMain.Controls.Add(Me.grpKasiNaiyou)
        Me.pnlMain.Controls.Add(Me.grpUnten)
        Me.pnlMain.Controls.Add(Me.lblLineNo)
        Me.pnlMain.Controls.Add(Me.OrderNoText)
        Me.pnlMain.Controls.Add(Me.lblLineNo_Title)
        Me.pnlMain.Controls.Add(Me.lblKnskJyuNo_Title)
        Me.pnlMain.Controls.Add(Me.grpKariuke)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 55)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1160, 603)
        Me.pnlMain.TabIndex = 2
        '
        'btnPutToksk
        '
        Me.btnPutToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPutToksk.ForeColor = System.Drawing.Color.White
        Me.btnPutToksk.Location = New System.Drawing.Point(96, 29)
        Me.btnPutToksk.Name = "btnPutToksk"
        Me.btnPutToksk.Size = New System.Drawing.Size(200, 24)
        Me.btnPutToksk.TabIndex = 2
        Me.btnPutToksk.Text = "受注から得意先反映(&T)"
        Me.btnPutToksk.UseVisualStyleBackColor = False
        '
        'btnPutOutYmd
        '
        Me.btnPutOutYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPutOutYmd.ForeColor = System.Drawing.Color.White
        Me.btnPutOutYmd.Location = New System.Drawing.Point(779, 29)
        Me.btnPutOutYmd.Name = "btnPutOutYmd"
        Me.btnPutOutYmd.Size = New System.Drawing.Size(200, 24)
        Me.btnPutOutYmd.TabIndex = 9
        Me.btnPutOutYmd.Text = "受注から出庫日反映(&T)"
        Me.btnPutOutYmd.UseVisualStyleBackColor = False
        '
        'btnPutKasiwatasi
        '
        Me.btnPutKasiwatasi.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPutKasiwatasi.ForeColor = System.Drawing.Color.White
        Me.btnPutKasiwatasi.Location = New System.Drawing.Point(97, 267)
        Me.btnPutKasiwatasi.Name = "btnPutKasiwatasi"
        Me.btnPutKasiwatasi.Size = New System.Drawing.Size(200, 24)
        Me.btnPutKasiwatasi.TabIndex = 6
        Me.btnPutKasiwatasi.Text = "受注から貸渡反映(&T)"
        Me.btnPutKasiwatasi.UseVisualStyleBackColor = False
        '
        'btnCopyKariuke
        '
        Me.btnCopyKariuke.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCopyKariuke.ForeColor = System.Drawing.Color.White
        Me.btnCopyKariuke.Location = New System.Drawing.Point(96, 117)
        Me.btnCopyKariuke.Name = "btnCopyKariuke"
        Me.btnCopyKariuke.Size = New System.Drawing.Size(200, 24)
        Me.btnCopyKariuke.TabIndex = 4
        Me.btnCopyKariuke.Text = "同上(&C)"
        Me.btnCopyKariuke.UseVisualStyleBackColor = False
        '
        'grpInsatu
        '
        Me.grpInsatu.BackColor = System.Drawing.Color.Transparent
        Me.grpInsatu.Controls.Add(Me.chkInziRyosyuYmd)
        Me.grpInsatu.Controls.Add(Me.chkKasiwatasibo)
        Me.grpInsatu.Controls.Add(Me.chkRyosyu)
        Me.grpInsatu.Controls.Add(Me.chkKasiwatasisyou)
        Me.grpInsatu.Location = New System.Drawing.Point(689, 532)
        Me.grpInsatu.Name = "grpInsatu"
        Me.grpInsatu.Size = New System.Drawing.Size(465, 69)
        Me.grpInsatu.TabIndex = 12
        Me.grpInsatu.TabStop = False
        Me.grpInsatu.Text = "印刷対象"
        '
        'chkInziRyosyuYmd
        '
        Me.chkInziRyosyuYmd.AutoSize = True
        Me.chkInziRyosyuYmd.Location = New System.Drawing.Point(105, 45)
        Me.chkInziRyosyuYmd.Name = "chkInziRyosyuYmd"
        Me.chkInziRyosyuYmd.Size = New System.Drawing.Size(194, 17)
        Me.chkInziRyosyuYmd.TabIndex = 3
        Me.chkInziRyosyuYmd.Text = "領収書に領収日を印字する"
        Me.chkInziRyosyuYmd.UseVisualStyleBackColor = True
        '
        'chkKasiwatasibo
        '
        Me.chkKasiwatasibo.AutoSize = True
        Me.chkKasiwatasibo.Location = New System.Drawing.Point(190, 22)
        Me.chkKasiwatasibo.Name = "chkKasiwatasibo"
        Me.chkKasiwatasibo.Size = New System.Drawing.Size(68, 17)
        Me.chkKasiwatasibo.TabIndex = 2
        Me.chkKasiwatasibo.Text = C_XLS_SHEET_NM_KASIWATASIBO
        Me.chkKasiwatasibo.UseVisualStyleBackColor = True
        '
        'chkRyosyu
        '
        Me.chkRyosyu.AutoSize = True
        Me.chkRyosyu.Location = New System.Drawing.Point(105, 22)
        Me.chkRyosyu.Name = "chkRyosyu"
        Me.chkRyosyu.Size = New System.Drawing.Size(68, 17)
        Me.chkRyosyu.TabIndex = 1
        Me.chkRyosyu.Text = C_XLS_SHEET_NM_RYOSYU
        Me.chkRyosyu.UseVisualStyleBackColor = True
        '
        'chkKasiwatasisyou
        '
        Me.chkKasiwatasisyou.AutoSize = True
        Me.chkKasiwatasisyou.Location = New System.Drawing.Point(13, 22)
        Me.chkKasiwatasisyou.Name = "chkKasiwatasisyou"
        Me.chkKasiwatasisyou.Size = New System.Drawing.Size(68, 17)
        Me.chkKasiwatasisyou.TabIndex = 0
        Me.chkKasiwatasisyou.Text = C_XLS_SHEET_NM_KASIWATASISYOU
        Me.chkKasiwatasisyou.UseVisualStyleBackColor = True
        '
        'grpRyokin
        '
        Me.grpRyokin.BackColor = System.Drawing.Color.Transparent
        Me.grpRyokin.Controls.Add(Me.txtRyosyuYmd)
        Me.grpRyokin.Controls.Add(Me.Label2)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed34)
        Me.grpRyokin.Controls.Add(Me.txtKinSasiKin)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed33)
        Me.grpRyokin.Controls.Add(Me.txtKinMaeKin)
        Me.grpRyokin.Controls.Add(Me.lblKinSasi_Title)
        Me.grpRyokin.Controls.Add(Me.lblKinMae_Title)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed32)
        Me.grpRyokin.Controls.Add(Me.txtKinZeikomi)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed31)
        Me.grpRyokin.Controls.Add(Me.txtKinZeiKin)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed30)
        Me.grpRyokin.Controls.Add(Me.txtKinZeiRitu)
        Me.grpRyokin.Controls.Add(Me.lblKinZeikomi_Title)
        Me.grpRyokin.Controls.Add(Me.lblKinZeiritu_Title)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed29)
        Me.grpRyokin.Controls.Add(Me.txtKinZeinuki)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed28)
        Me.grpRyokin.Controls.Add(Me.txtKinHokenKin)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed27)
        Me.grpRyokin.Controls.Add(Me.txtKinGokei)
        Me.grpRyokin.Controls.Add(Me.txtKinHokenNm)
        Me.grpRyokin.Controls.Add(Me.lblKinZeinuki_Title)
        Me.grpRyokin.Controls.Add(Me.lblKinHoken_Title)
        Me.grpRyokin.Controls.Add(Me.lblKinGokei_Title)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed26)
        Me.grpRyokin.Controls.Add(Me.txtKinOtherKin3)
        Me.grpRyokin.Controls.Add(Me.txtKinOtherNm3)
        Me.grpRyokin.Controls.Add(Me.cboKinOtherTitle3)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed25)
        Me.grpRyokin.Controls.Add(Me.txtKinOtherKin2)
        Me.grpRyokin.Controls.Add(Me.txtKinOtherNm2)
        Me.grpRyokin.Controls.Add(Me.cboKinOtherTitle2)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed24)
        Me.grpRyokin.Controls.Add(Me.txtKinOtherKin1)
        Me.grpRyokin.Controls.Add(Me.txtKinOtherNm1)
        Me.grpRyokin.Controls.Add(Me.cboKinOtherTitle1)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed22)
        Me.grpRyokin.Controls.Add(Me.txtKinGasTanka)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed20)
        Me.grpRyokin.Controls.Add(Me.txtKinOverKmKin)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed19)
        Me.grpRyokin.Controls.Add(Me.txtKinOverKmTanka)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed18)
        Me.grpRyokin.Controls.Add(Me.txtKinOverKmKm)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed16)
        Me.grpRyokin.Controls.Add(Me.txtKinOverTanka)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed13)
        Me.grpRyokin.Controls.Add(Me.txtKinKihonTanka)
        Me.grpRyokin.Controls.Add(Me.txtKinOverHour)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed15)
        Me.grpRyokin.Controls.Add(Me.txtKinKihonHour)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed12)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed23)
        Me.grpRyokin.Controls.Add(Me.txtKinGasKin)
        Me.grpRyokin.Controls.Add(Me.txtKinGasLiter)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed21)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed17)
        Me.grpRyokin.Controls.Add(Me.txtKinOverKin)
        Me.grpRyokin.Controls.Add(Me.lblNoUsed14)
        Me.grpRyokin.Controls.Add(Me.txtKinKihonKin)
        Me.grpRyokin.Controls.Add(Me.lblKinGas_Title)
        Me.grpRyokin.Controls.Add(Me.lblKinOver_Title)
        Me.grpRyokin.Controls.Add(Me.lblKinKihon_Title)
        Me.grpRyokin.Location = New System.Drawing.Point(689, 146)
        Me.grpRyokin.Name = "grpRyokin"
        Me.grpRyokin.Size = New System.Drawing.Size(465, 375)
        Me.grpRyokin.TabIndex = 11
        Me.grpRyokin.TabStop = False
        Me.grpRyokin.Text = "料金計算"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(10, 348)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "領収日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoUsed34
        '
        Me.lblNoUsed34.AutoSize = True
        Me.lblNoUsed34.Location = New System.Drawing.Point(440, 320)
        Me.lblNoUsed34.Name = "lblNoUsed34"
        Me.lblNoUsed34.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed34.TabIndex = 94
        Me.lblNoUsed34.Text = "円"
        '
        'lblNoUsed33
        '
        Me.lblNoUsed33.AutoSize = True
        Me.lblNoUsed33.Location = New System.Drawing.Point(440, 298)
        Me.lblNoUsed33.Name = "lblNoUsed33"
        Me.lblNoUsed33.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed33.TabIndex = 92
        Me.lblNoUsed33.Text = "円"
        '
        'lblKinSasi_Title
        '
        Me.lblKinSasi_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinSasi_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinSasi_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinSasi_Title.Location = New System.Drawing.Point(10, 317)
        Me.lblKinSasi_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinSasi_Title.Name = "lblKinSasi_Title"
        Me.lblKinSasi_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinSasi_Title.TabIndex = 90
        Me.lblKinSasi_Title.Text = "差引額"
        Me.lblKinSasi_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKinMae_Title
        '
        Me.lblKinMae_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinMae_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinMae_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinMae_Title.Location = New System.Drawing.Point(10, 295)
        Me.lblKinMae_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinMae_Title.Name = "lblKinMae_Title"
        Me.lblKinMae_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinMae_Title.TabIndex = 89
        Me.lblKinMae_Title.Text = "前受金"
        Me.lblKinMae_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoUsed32
        '
        Me.lblNoUsed32.AutoSize = True
        Me.lblNoUsed32.Location = New System.Drawing.Point(440, 224)
        Me.lblNoUsed32.Name = "lblNoUsed32"
        Me.lblNoUsed32.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed32.TabIndex = 87
        Me.lblNoUsed32.Text = "円"
        '
        'lblNoUsed31
        '
        Me.lblNoUsed31.AutoSize = True
        Me.lblNoUsed31.Location = New System.Drawing.Point(440, 202)
        Me.lblNoUsed31.Name = "lblNoUsed31"
        Me.lblNoUsed31.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed31.TabIndex = 85
        Me.lblNoUsed31.Text = "円"
        '
        'lblNoUsed30
        '
        Me.lblNoUsed30.AutoSize = True
        Me.lblNoUsed30.Location = New System.Drawing.Point(132, 202)
        Me.lblNoUsed30.Name = "lblNoUsed30"
        Me.lblNoUsed30.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed30.TabIndex = 45
        Me.lblNoUsed30.Text = "％"
        '
        'lblKinZeikomi_Title
        '
        Me.lblKinZeikomi_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinZeikomi_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinZeikomi_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinZeikomi_Title.Location = New System.Drawing.Point(10, 221)
        Me.lblKinZeikomi_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinZeikomi_Title.Name = "lblKinZeikomi_Title"
        Me.lblKinZeikomi_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinZeikomi_Title.TabIndex = 82
        Me.lblKinZeikomi_Title.Text = "税込合計"
        Me.lblKinZeikomi_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKinZeiritu_Title
        '
        Me.lblKinZeiritu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinZeiritu_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinZeiritu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinZeiritu_Title.Location = New System.Drawing.Point(10, 199)
        Me.lblKinZeiritu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinZeiritu_Title.Name = "lblKinZeiritu_Title"
        Me.lblKinZeiritu_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinZeiritu_Title.TabIndex = 81
        Me.lblKinZeiritu_Title.Text = "消費税"
        Me.lblKinZeiritu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoUsed29
        '
        Me.lblNoUsed29.AutoSize = True
        Me.lblNoUsed29.Location = New System.Drawing.Point(440, 180)
        Me.lblNoUsed29.Name = "lblNoUsed29"
        Me.lblNoUsed29.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed29.TabIndex = 80
        Me.lblNoUsed29.Text = "円"
        '
        'lblNoUsed28
        '
        Me.lblNoUsed28.AutoSize = True
        Me.lblNoUsed28.Location = New System.Drawing.Point(440, 246)
        Me.lblNoUsed28.Name = "lblNoUsed28"
        Me.lblNoUsed28.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed28.TabIndex = 78
        Me.lblNoUsed28.Text = "円"
        '
        'lblNoUsed27
        '
        Me.lblNoUsed27.AutoSize = True
        Me.lblNoUsed27.Location = New System.Drawing.Point(439, 268)
        Me.lblNoUsed27.Name = "lblNoUsed27"
        Me.lblNoUsed27.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed27.TabIndex = 76
        Me.lblNoUsed27.Text = "円"
        '
        'lblKinZeinuki_Title
        '
        Me.lblKinZeinuki_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinZeinuki_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinZeinuki_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinZeinuki_Title.Location = New System.Drawing.Point(10, 177)
        Me.lblKinZeinuki_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinZeinuki_Title.Name = "lblKinZeinuki_Title"
        Me.lblKinZeinuki_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinZeinuki_Title.TabIndex = 73
        Me.lblKinZeinuki_Title.Text = "税抜合計"
        Me.lblKinZeinuki_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKinHoken_Title
        '
        Me.lblKinHoken_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinHoken_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinHoken_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinHoken_Title.Location = New System.Drawing.Point(10, 243)
        Me.lblKinHoken_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinHoken_Title.Name = "lblKinHoken_Title"
        Me.lblKinHoken_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinHoken_Title.TabIndex = 72
        Me.lblKinHoken_Title.Text = "保険料"
        Me.lblKinHoken_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKinGokei_Title
        '
        Me.lblKinGokei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinGokei_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinGokei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinGokei_Title.Location = New System.Drawing.Point(9, 265)
        Me.lblKinGokei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinGokei_Title.Name = "lblKinGokei_Title"
        Me.lblKinGokei_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinGokei_Title.TabIndex = 71
        Me.lblKinGokei_Title.Text = "合計"
        Me.lblKinGokei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoUsed26
        '
        Me.lblNoUsed26.AutoSize = True
        Me.lblNoUsed26.Location = New System.Drawing.Point(440, 157)
        Me.lblNoUsed26.Name = "lblNoUsed26"
        Me.lblNoUsed26.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed26.TabIndex = 70
        Me.lblNoUsed26.Text = "円"
        '
        'lblNoUsed25
        '
        Me.lblNoUsed25.AutoSize = True
        Me.lblNoUsed25.Location = New System.Drawing.Point(440, 135)
        Me.lblNoUsed25.Name = "lblNoUsed25"
        Me.lblNoUsed25.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed25.TabIndex = 66
        Me.lblNoUsed25.Text = "円"
        '
        'lblNoUsed24
        '
        Me.lblNoUsed24.AutoSize = True
        Me.lblNoUsed24.Location = New System.Drawing.Point(440, 113)
        Me.lblNoUsed24.Name = "lblNoUsed24"
        Me.lblNoUsed24.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed24.TabIndex = 62
        Me.lblNoUsed24.Text = "円"
        '
        'lblNoUsed22
        '
        Me.lblNoUsed22.AutoSize = True
        Me.lblNoUsed22.Location = New System.Drawing.Point(319, 91)
        Me.lblNoUsed22.Name = "lblNoUsed22"
        Me.lblNoUsed22.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed22.TabIndex = 60
        Me.lblNoUsed22.Text = "円"
        '
        'lblNoUsed20
        '
        Me.lblNoUsed20.AutoSize = True
        Me.lblNoUsed20.Location = New System.Drawing.Point(440, 69)
        Me.lblNoUsed20.Name = "lblNoUsed20"
        Me.lblNoUsed20.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed20.TabIndex = 58
        Me.lblNoUsed20.Text = "円"
        '
        'lblNoUsed19
        '
        Me.lblNoUsed19.AutoSize = True
        Me.lblNoUsed19.Location = New System.Drawing.Point(319, 69)
        Me.lblNoUsed19.Name = "lblNoUsed19"
        Me.lblNoUsed19.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed19.TabIndex = 56
        Me.lblNoUsed19.Text = "円"
        '
        'lblNoUsed18
        '
        Me.lblNoUsed18.AutoSize = True
        Me.lblNoUsed18.Location = New System.Drawing.Point(168, 69)
        Me.lblNoUsed18.Name = "lblNoUsed18"
        Me.lblNoUsed18.Size = New System.Drawing.Size(56, 13)
        Me.lblNoUsed18.TabIndex = 54
        Me.lblNoUsed18.Text = "Ｋｍ ×"
        '
        'lblNoUsed16
        '
        Me.lblNoUsed16.AutoSize = True
        Me.lblNoUsed16.Location = New System.Drawing.Point(319, 47)
        Me.lblNoUsed16.Name = "lblNoUsed16"
        Me.lblNoUsed16.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed16.TabIndex = 52
        Me.lblNoUsed16.Text = "円"
        '
        'lblNoUsed13
        '
        Me.lblNoUsed13.AutoSize = True
        Me.lblNoUsed13.Location = New System.Drawing.Point(319, 25)
        Me.lblNoUsed13.Name = "lblNoUsed13"
        Me.lblNoUsed13.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed13.TabIndex = 50
        Me.lblNoUsed13.Text = "円"
        '
        'lblNoUsed15
        '
        Me.lblNoUsed15.AutoSize = True
        Me.lblNoUsed15.Location = New System.Drawing.Point(167, 47)
        Me.lblNoUsed15.Name = "lblNoUsed15"
        Me.lblNoUsed15.Size = New System.Drawing.Size(56, 13)
        Me.lblNoUsed15.TabIndex = 47
        Me.lblNoUsed15.Text = "時間 ×"
        '
        'lblNoUsed12
        '
        Me.lblNoUsed12.AutoSize = True
        Me.lblNoUsed12.Location = New System.Drawing.Point(167, 25)
        Me.lblNoUsed12.Name = "lblNoUsed12"
        Me.lblNoUsed12.Size = New System.Drawing.Size(56, 13)
        Me.lblNoUsed12.TabIndex = 45
        Me.lblNoUsed12.Text = "時間 ×"
        '
        'lblNoUsed23
        '
        Me.lblNoUsed23.AutoSize = True
        Me.lblNoUsed23.Location = New System.Drawing.Point(440, 91)
        Me.lblNoUsed23.Name = "lblNoUsed23"
        Me.lblNoUsed23.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed23.TabIndex = 44
        Me.lblNoUsed23.Text = "円"
        '
        'lblNoUsed21
        '
        Me.lblNoUsed21.AutoSize = True
        Me.lblNoUsed21.Location = New System.Drawing.Point(168, 91)
        Me.lblNoUsed21.Name = "lblNoUsed21"
        Me.lblNoUsed21.Size = New System.Drawing.Size(56, 13)
        Me.lblNoUsed21.TabIndex = 39
        Me.lblNoUsed21.Text = "ﾘｯﾄﾙ ×"
        '
        'lblNoUsed17
        '
        Me.lblNoUsed17.AutoSize = True
        Me.lblNoUsed17.Location = New System.Drawing.Point(440, 47)
        Me.lblNoUsed17.Name = "lblNoUsed17"
        Me.lblNoUsed17.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed17.TabIndex = 38
        Me.lblNoUsed17.Text = "円"
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(440, 25)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed14.TabIndex = 34
        Me.lblNoUsed14.Text = "円"
        '
        'lblKinGas_Title
        '
        Me.lblKinGas_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinGas_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinGas_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKinGas_Title.Location = New System.Drawing.Point(10, 88)
        Me.lblKinGas_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKinGas_Title.Name = "lblKinGas_Title"
        Me.lblKinGas_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKinGas_Title.TabIndex = 11
        Me.lblKinGas_Title.Text = "燃料代金"
        Me.lblKinGas_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKinOver_Title
        '
        Me.lblKinOver_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKinOver_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKinOver_Title.ForeColor = System.Drawing.Color.Black
    End Sub

End Class
