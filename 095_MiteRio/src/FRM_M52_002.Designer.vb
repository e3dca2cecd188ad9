<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M52_002
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NumberSignDisplayField1 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField1 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim NumberSignDisplayField2 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField2 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim NumberSignDisplayField3 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField3 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M52_002))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkSiyoKbn = New MiteRio.Ctl_ColorCheck()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRm2 = New System.Windows.Forms.Label()
        Me.lblRm1 = New System.Windows.Forms.Label()
        Me.txtCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSyukkaVal = New System.Windows.Forms.Button()
        Me.txtDesignStartRow = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.SpinButton1 = New GrapeCity.Win.Editors.SpinButton()
        Me.btnDesignHozon = New System.Windows.Forms.Button()
        Me.txtDesignItemRow = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.SpinButton2 = New GrapeCity.Win.Editors.SpinButton()
        Me.txtDesignPageRow = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.SpinButton3 = New GrapeCity.Win.Editors.SpinButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDesignSheetNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnDesignXls = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnText = New System.Windows.Forms.Button()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtDesignStartRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesignItemRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesignPageRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(409, 284)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 26)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "閉じる(Esc)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        Me.btnPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPreview.ForeColor = System.Drawing.Color.White
        Me.btnPreview.Location = New System.Drawing.Point(14, 247)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(125, 26)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "プレビュー(&V)"
        Me.btnPreview.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(14, 13)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(520, 228)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.chkSiyoKbn)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.lblRm2)
        Me.TabPage1.Controls.Add(Me.lblRm1)
        Me.TabPage1.Controls.Add(Me.txtCd2)
        Me.TabPage1.Controls.Add(Me.txtCd1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(512, 201)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "検索条件"
        '
        'chkSiyoKbn
        '
        Me.chkSiyoKbn.AutoSize = True
        Me.chkSiyoKbn.Location = New System.Drawing.Point(27, 150)
        Me.chkSiyoKbn.Name = "chkSiyoKbn"
        Me.chkSiyoKbn.Size = New System.Drawing.Size(166, 17)
        Me.chkSiyoKbn.TabIndex = 2
        Me.chkSiyoKbn.Text = "「使用しない」を除く"
        Me.chkSiyoKbn.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(20, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 19)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "商品"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(90, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "～"
        '
        'lblRm2
        '
        Me.lblRm2.AutoSize = True
        Me.lblRm2.Location = New System.Drawing.Point(233, 57)
        Me.lblRm2.Name = "lblRm2"
        Me.lblRm2.Size = New System.Drawing.Size(77, 13)
        Me.lblRm2.TabIndex = 14
        Me.lblRm2.Text = "商品略名To"
        '
        'lblRm1
        '
        Me.lblRm1.AutoSize = True
        Me.lblRm1.Location = New System.Drawing.Point(223, 30)
        Me.lblRm1.Name = "lblRm1"
        Me.lblRm1.Size = New System.Drawing.Size(91, 13)
        Me.lblRm1.TabIndex = 13
        Me.lblRm1.Text = "商品略名From"
        '
        'txtCd2
        '
        Me.txtCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtCd2.Format = "Aa9#"
        Me.txtCd2.HighlightText = True
        Me.txtCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd2.Location = New System.Drawing.Point(115, 54)
        Me.txtCd2.MaxLength = 14
        Me.txtCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd2.Name = "txtCd2"
        Me.txtCd2.orgGenbaCdText = Nothing
        Me.txtCd2.orgHinBnrCd1Text = Nothing
        Me.txtCd2.orgHinBnrCd2Text = Nothing
        Me.txtCd2.orgHinBnrCd3Text = Nothing
        Me.txtCd2.orgInvalidCdClear = False
        Me.txtCd2.orgLabelNm1 = Nothing
        Me.txtCd2.orgLabelNm2 = Nothing
        Me.txtCd2.orgLabelRm = Me.lblRm2
        Me.txtCd2.orgNeedKeyDownSansyo = True
        Me.txtCd2.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtCd2.orgNeedValidCheck = True
        Me.txtCd2.orgNeedZaikoYou = False
        Me.txtCd2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtCd2.orgTokskCdText = Nothing
        Me.txtCd2.Size = New System.Drawing.Size(111, 19)
        Me.txtCd2.TabIndex = 1
        '
        'txtCd1
        '
        Me.txtCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.txtCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtCd1.ForeColor = System.Drawing.Color.Black
        Me.txtCd1.Format = "Aa9#"
        Me.txtCd1.HighlightText = True
        Me.txtCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd1.Location = New System.Drawing.Point(92, 27)
        Me.txtCd1.MaxLength = 14
        Me.txtCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd1.Name = "txtCd1"
        Me.txtCd1.orgGenbaCdText = Nothing
        Me.txtCd1.orgHinBnrCd1Text = Nothing
        Me.txtCd1.orgHinBnrCd2Text = Nothing
        Me.txtCd1.orgHinBnrCd3Text = Nothing
        Me.txtCd1.orgInvalidCdClear = False
        Me.txtCd1.orgLabelNm1 = Nothing
        Me.txtCd1.orgLabelNm2 = Nothing
        Me.txtCd1.orgLabelRm = Me.lblRm1
        Me.txtCd1.orgNeedKeyDownSansyo = True
        Me.txtCd1.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtCd1.orgNeedValidCheck = True
        Me.txtCd1.orgNeedZaikoYou = False
        Me.txtCd1.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtCd1.orgTokskCdText = Nothing
        Me.txtCd1.Size = New System.Drawing.Size(111, 19)
        Me.txtCd1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.btnDesignXls)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(512, 201)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "印刷デザインの設定"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnSyukkaVal)
        Me.Panel1.Controls.Add(Me.txtDesignStartRow)
        Me.Panel1.Controls.Add(Me.btnDesignHozon)
        Me.Panel1.Controls.Add(Me.txtDesignItemRow)
        Me.Panel1.Controls.Add(Me.txtDesignPageRow)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtDesignSheetNm)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(17, 41)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(477, 153)
        Me.Panel1.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "シート名"
        '
        'btnSyukkaVal
        '
        Me.btnSyukkaVal.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyukkaVal.ForeColor = System.Drawing.Color.White
        Me.btnSyukkaVal.Location = New System.Drawing.Point(20, 124)
        Me.btnSyukkaVal.Name = "btnSyukkaVal"
        Me.btnSyukkaVal.Size = New System.Drawing.Size(182, 24)
        Me.btnSyukkaVal.TabIndex = 15
        Me.btnSyukkaVal.Text = "上記項目を出荷時に戻す"
        Me.btnSyukkaVal.UseVisualStyleBackColor = False
        '
        'txtDesignStartRow
        '
        Me.txtDesignStartRow.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDesignStartRow.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField1.GroupSizes = New Integer(0) {}
        Me.txtDesignStartRow.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField1, NumberIntegerPartDisplayField1})
        Me.txtDesignStartRow.Fields.DecimalPart.MaxDigits = 0
        Me.txtDesignStartRow.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtDesignStartRow.Fields.IntegerPart.MaxDigits = 9
        Me.txtDesignStartRow.Fields.IntegerPart.MinDigits = 1
        Me.txtDesignStartRow.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDesignStartRow.HighlightText = True
        Me.txtDesignStartRow.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtDesignStartRow.Location = New System.Drawing.Point(148, 40)
        Me.txtDesignStartRow.Name = "txtDesignStartRow"
        Me.txtDesignStartRow.orgDisableArrowKeys = False
        Me.txtDesignStartRow.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDesignStartRow.orgMaxValue = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.txtDesignStartRow.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDesignStartRow.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton1})
        Me.txtDesignStartRow.Size = New System.Drawing.Size(96, 19)
        Me.txtDesignStartRow.TabIndex = 11
        '
        'SpinButton1
        '
        Me.SpinButton1.Name = "SpinButton1"
        '
        'btnDesignHozon
        '
        Me.btnDesignHozon.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDesignHozon.ForeColor = System.Drawing.Color.White
        Me.btnDesignHozon.Location = New System.Drawing.Point(219, 124)
        Me.btnDesignHozon.Name = "btnDesignHozon"
        Me.btnDesignHozon.Size = New System.Drawing.Size(111, 24)
        Me.btnDesignHozon.TabIndex = 14
        Me.btnDesignHozon.Text = "保存"
        Me.btnDesignHozon.UseVisualStyleBackColor = False
        '
        'txtDesignItemRow
        '
        Me.txtDesignItemRow.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDesignItemRow.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField2.GroupSizes = New Integer(0) {}
        Me.txtDesignItemRow.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField2, NumberIntegerPartDisplayField2})
        Me.txtDesignItemRow.Fields.DecimalPart.MaxDigits = 0
        Me.txtDesignItemRow.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtDesignItemRow.Fields.IntegerPart.MaxDigits = 9
        Me.txtDesignItemRow.Fields.IntegerPart.MinDigits = 1
        Me.txtDesignItemRow.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDesignItemRow.HighlightText = True
        Me.txtDesignItemRow.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtDesignItemRow.Location = New System.Drawing.Point(148, 67)
        Me.txtDesignItemRow.Name = "txtDesignItemRow"
        Me.txtDesignItemRow.orgDisableArrowKeys = False
        Me.txtDesignItemRow.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDesignItemRow.orgMaxValue = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.txtDesignItemRow.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDesignItemRow.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton2})
        Me.txtDesignItemRow.Size = New System.Drawing.Size(96, 19)
        Me.txtDesignItemRow.TabIndex = 12
        '
        'SpinButton2
        '
        Me.SpinButton2.Name = "SpinButton2"
        '
        'txtDesignPageRow
        '
        Me.txtDesignPageRow.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDesignPageRow.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField3.GroupSizes = New Integer(0) {}
        Me.txtDesignPageRow.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField3, NumberIntegerPartDisplayField3})
        Me.txtDesignPageRow.Fields.DecimalPart.MaxDigits = 0
        Me.txtDesignPageRow.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtDesignPageRow.Fields.IntegerPart.MaxDigits = 9
        Me.txtDesignPageRow.Fields.IntegerPart.MinDigits = 1
        Me.txtDesignPageRow.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDesignPageRow.HighlightText = True
        Me.txtDesignPageRow.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtDesignPageRow.Location = New System.Drawing.Point(148, 94)
        Me.txtDesignPageRow.Name = "txtDesignPageRow"
        Me.txtDesignPageRow.orgDisableArrowKeys = False
        Me.txtDesignPageRow.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDesignPageRow.orgMaxValue = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.txtDesignPageRow.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDesignPageRow.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton3})
        Me.txtDesignPageRow.Size = New System.Drawing.Size(96, 19)
        Me.txtDesignPageRow.TabIndex = 13
        '
        'SpinButton3
        '
        Me.SpinButton3.Name = "SpinButton3"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "１ページ行数"
        '
        'txtDesignSheetNm
        '
        Me.txtDesignSheetNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDesignSheetNm.BackColor = System.Drawing.Color.White
        Me.txtDesignSheetNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDesignSheetNm.DropDown.AllowDrop = False
        Me.txtDesignSheetNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDesignSheetNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDesignSheetNm.ForeColor = System.Drawing.Color.Black
        Me.txtDesignSheetNm.HighlightText = True
        Me.txtDesignSheetNm.Location = New System.Drawing.Point(148, 13)
        Me.txtDesignSheetNm.MaxLength = 31
        Me.txtDesignSheetNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDesignSheetNm.Name = "txtDesignSheetNm"
        Me.txtDesignSheetNm.Size = New System.Drawing.Size(164, 19)
        Me.txtDesignSheetNm.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "データ出力開始行"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "１データ行数"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(287, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "デザインを変更したときに設定してください"
        '
        'btnDesignXls
        '
        Me.btnDesignXls.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDesignXls.ForeColor = System.Drawing.Color.White
        Me.btnDesignXls.Location = New System.Drawing.Point(325, 12)
        Me.btnDesignXls.Name = "btnDesignXls"
        Me.btnDesignXls.Size = New System.Drawing.Size(169, 23)
        Me.btnDesignXls.TabIndex = 9
        Me.btnDesignXls.Text = "デザインファイルを表示"
        Me.btnDesignXls.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.Location = New System.Drawing.Point(146, 247)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(125, 26)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "印刷(&P)"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnExcel
        '
        Me.btnExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnExcel.ForeColor = System.Drawing.Color.White
        Me.btnExcel.Location = New System.Drawing.Point(278, 247)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(125, 26)
        Me.btnExcel.TabIndex = 6
        Me.btnExcel.Text = "エクセル出力(&E)"
        Me.btnExcel.UseVisualStyleBackColor = False
        '
        'btnText
        '
        Me.btnText.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnText.ForeColor = System.Drawing.Color.White
        Me.btnText.Location = New System.Drawing.Point(409, 247)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(125, 26)
        Me.btnText.TabIndex = 7
        Me.btnText.Text = "テキスト出力(&T)"
        Me.btnText.UseVisualStyleBackColor = False
        '
        'FRM_M52_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(554, 315)
        Me.Controls.Add(Me.btnText)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M52_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷・出力設定"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtDesignStartRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesignItemRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesignPageRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRm2 As System.Windows.Forms.Label
    Friend WithEvents lblRm1 As System.Windows.Forms.Label
    Friend WithEvents txtCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents btnDesignXls As System.Windows.Forms.Button
    Friend WithEvents btnDesignHozon As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDesignItemRow As Ctl_GcColorNum
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesignStartRow As Ctl_GcColorNum
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDesignPageRow As Ctl_GcColorNum
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDesignSheetNm As Ctl_GcColorText
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents btnSyukkaVal As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents SpinButton1 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents SpinButton2 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents SpinButton3 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents chkSiyoKbn As Ctl_ColorCheck
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
