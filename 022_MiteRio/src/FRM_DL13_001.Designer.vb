Partial Class FRM_DL13_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim FlatScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim NamedStyle5 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim FlatScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateHourDisplayField1 As GrapeCity.Win.Editors.Fields.DateHourDisplayField = New GrapeCity.Win.Editors.Fields.DateHourDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMinuteDisplayField1 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateHourField1 As GrapeCity.Win.Editors.Fields.DateHourField = New GrapeCity.Win.Editors.Fields.DateHourField()
        Dim DateLiteralField1 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateMinuteField1 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpMei = New System.Windows.Forms.GroupBox()
        Me.txtItiranStr = New Ctl_GcColorText(Me.components)
        Me.txtItiranNum = New Ctl_GcColorNum(Me.components)
        Me.txtDummy = New Ctl_GcColorText(Me.components)
        Me.txtItiranDate = New Ctl_GcColorDate(Me.components)
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.m_chkInsatuHikae = New Ctl_ColorCheck()
        Me.m_chkInsatuSei = New Ctl_ColorCheck()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtGotantou = New Ctl_GcColorText(Me.components)
        Me.txtSirskCd = New Ctl_GcCdBox(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkSirskBetu = New Ctl_ColorCheck()
        Me.btnReadKasi = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtGenbaCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTokskNm1_2 = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcCdBox(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblGenbaRm = New System.Windows.Forms.Label()
        Me.lblHaitTime_Title = New System.Windows.Forms.Label()
        Me.lblGenbaNm1_2 = New System.Windows.Forms.Label()
        Me.txtKibouTime = New Ctl_GcColorDate_NoFormat(Me.components)
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.lblGenbaAdr1_2 = New System.Windows.Forms.Label()
        Me.lblGenbaPostNo = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblGenbaTel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtHiktoriYmd = New Ctl_GcColorDate(Me.components)
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.lblEstDate = New System.Windows.Forms.Label()
        Me.txtMemo4 = New Ctl_GcColorText(Me.components)
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.txtMemo3 = New Ctl_GcColorText(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMemo2 = New Ctl_GcColorText(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMemo1 = New Ctl_GcColorText(Me.components)
        Me.txtTokskNm1 = New Ctl_GcColorText(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTokskNm2 = New Ctl_GcColorText(Me.components)
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpMei.SuspendLayout()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKibouTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHiktoriYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 546)
        Me.pnlFoot.Size = New System.Drawing.Size(793, 42)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "発行"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(793, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "引取書"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(793, 512)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grpMei)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(789, 508)
        Me.Panel1.TabIndex = 0
        '
        'grpMei
        '
        Me.grpMei.Controls.Add(Me.txtItiranStr)
        Me.grpMei.Controls.Add(Me.txtItiranNum)
        Me.grpMei.Controls.Add(Me.txtDummy)
        Me.grpMei.Controls.Add(Me.txtItiranDate)
        Me.grpMei.Controls.Add(Me.spd1)
        Me.grpMei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMei.Location = New System.Drawing.Point(0, 328)
        Me.grpMei.Name = "grpMei"
        Me.grpMei.Size = New System.Drawing.Size(789, 137)
        Me.grpMei.TabIndex = 87
        Me.grpMei.TabStop = False
        Me.grpMei.Text = "引取明細"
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
        Me.txtItiranStr.Location = New System.Drawing.Point(499, 71)
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.GcShortcut1.SetShortcuts(Me.txtItiranStr, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtItiranStr}, New String() {"ShortcutClear"}))
        Me.txtItiranStr.Size = New System.Drawing.Size(120, 19)
        Me.txtItiranStr.TabIndex = 14
        Me.txtItiranStr.Visible = False
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(142, 71)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtItiranNum, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranNum}, New String() {"SwitchDropDown"}))
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 11
        Me.txtItiranNum.Visible = False
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(328, 69)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 13
        Me.txtDummy.Text = "ダミ－"
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranDate.Location = New System.Drawing.Point(226, 68)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDate, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranDate, Me.txtItiranDate}, New String() {"SetNow", "SwitchDropDown"}))
        Me.txtItiranDate.Size = New System.Drawing.Size(70, 21)
        Me.txtItiranDate.Spin.AllowSpin = False
        Me.txtItiranDate.Spin.SpinOnKeys = False
        Me.txtItiranDate.TabIndex = 12
        Me.txtItiranDate.Value = New Date(2010, 6, 30, 14, 42, 48, 0)
        Me.txtItiranDate.Visible = False
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Bnr, Row 0, Column 0"
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spd1.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spd1.HorizontalScrollBar.Renderer = FlatScrollBarRenderer1
        Me.spd1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(3, 16)
        Me.spd1.Name = "spd1"
        NamedStyle5.BackColor = System.Drawing.Color.Empty
        NamedStyle5.CellType = CheckBoxCellType2
        NamedStyle5.ForeColor = System.Drawing.Color.Empty
        NamedStyle5.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle5.Locked = False
        NamedStyle5.Renderer = CheckBoxCellType2
        NamedStyle1.BackColor = System.Drawing.Color.Empty
        NamedStyle1.CellType = TextCellType1
        NamedStyle1.ForeColor = System.Drawing.Color.Empty
        NamedStyle1.Locked = True
        NamedStyle1.Renderer = TextCellType1
        NamedStyle1.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle5, NamedStyle1})
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.spd1.Size = New System.Drawing.Size(783, 118)
        Me.spd1.TabIndex = 2
        Me.spd1.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spd1.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spd1.VerticalScrollBar.Renderer = FlatScrollBarRenderer2
        Me.spd1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd1.SetViewportLeftColumn(0, 0, 3)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Bnr"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 496
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Sheet1.Cells.Get(0, 1).Locked = False
        Me.spd1_Sheet1.Cells.Get(0, 1).Value = "1234567890123A"
        Me.spd1_Sheet1.Cells.Get(0, 2).StyleName = C_STYLENAME_TEXT
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = 999999999
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 5).Locked = False
        Me.spd1_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 6).Locked = False
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = "1234567890123A"
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "印刷"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Locked = False
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "商品コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "品名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "数量"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "備考"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "仕入先略名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Locked = False
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "仕入先コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "管理番号"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 24.0!
        Me.spd1_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.Columns.Get(0).Label = "印刷"
        Me.spd1_Sheet1.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet1.Columns.Get(1).Label = "商品コード"
        Me.spd1_Sheet1.Columns.Get(1).Width = 106.0!
        Me.spd1_Sheet1.Columns.Get(2).Label = "品名"
        Me.spd1_Sheet1.Columns.Get(2).Width = 295.0!
        Me.spd1_Sheet1.Columns.Get(3).Label = "数量"
        Me.spd1_Sheet1.Columns.Get(3).Width = 77.0!
        Me.spd1_Sheet1.Columns.Get(4).Label = "備考"
        Me.spd1_Sheet1.Columns.Get(4).Width = 159.0!
        Me.spd1_Sheet1.Columns.Get(5).Label = "仕入先略名"
        Me.spd1_Sheet1.Columns.Get(5).Width = 145.0!
        Me.spd1_Sheet1.Columns.Get(6).Label = "仕入先コード"
        Me.spd1_Sheet1.Columns.Get(6).Width = 106.0!
        Me.spd1_Sheet1.Columns.Get(7).Label = "管理番号"
        Me.spd1_Sheet1.Columns.Get(7).Width = 146.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.FrozenColumnCount = 3
        Me.spd1_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.Protect = True
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.Rows.Default.Height = 19.0!
        Me.spd1_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.btnSearch)
        Me.Panel4.Controls.Add(Me.Panel3)
        Me.Panel4.Controls.Add(Me.btnSyosai)
        Me.Panel4.Controls.Add(Me.chkPreview)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 465)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(789, 43)
        Me.Panel4.TabIndex = 86
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(9, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "出力"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(566, 5)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 20
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        Me.btnSearch.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.m_chkInsatuHikae)
        Me.Panel3.Controls.Add(Me.m_chkInsatuSei)
        Me.Panel3.Location = New System.Drawing.Point(89, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(321, 19)
        Me.Panel3.TabIndex = 18
        '
        'm_chkInsatuHikae
        '
        Me.m_chkInsatuHikae.AutoSize = True
        Me.m_chkInsatuHikae.Location = New System.Drawing.Point(117, 1)
        Me.m_chkInsatuHikae.Name = "m_chkInsatuHikae"
        Me.m_chkInsatuHikae.Size = New System.Drawing.Size(180, 17)
        Me.m_chkInsatuHikae.TabIndex = 1
        Me.m_chkInsatuHikae.Text = "引取伝票 兼 検収確認書"
        Me.m_chkInsatuHikae.UseVisualStyleBackColor = True
        '
        'm_chkInsatuSei
        '
        Me.m_chkInsatuSei.AutoSize = True
        Me.m_chkInsatuSei.Location = New System.Drawing.Point(4, 1)
        Me.m_chkInsatuSei.Name = "m_chkInsatuSei"
        Me.m_chkInsatuSei.Size = New System.Drawing.Size(96, 17)
        Me.m_chkInsatuSei.TabIndex = 0
        Me.m_chkInsatuSei.Text = "引取確認書"
        Me.m_chkInsatuSei.UseVisualStyleBackColor = True
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(672, 5)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 21
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(23, 25)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 19
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtGotantou)
        Me.GroupBox1.Controls.Add(Me.txtSirskCd)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.chkSirskBetu)
        Me.GroupBox1.Controls.Add(Me.btnReadKasi)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtGenbaCd)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtTokskCd)
        Me.GroupBox1.Controls.Add(Me.lblTokskNm1_2)
        Me.GroupBox1.Controls.Add(Me.txtTanCd)
        Me.GroupBox1.Controls.Add(Me.lblGenbaRm)
        Me.GroupBox1.Controls.Add(Me.lblHaitTime_Title)
        Me.GroupBox1.Controls.Add(Me.lblGenbaNm1_2)
        Me.GroupBox1.Controls.Add(Me.txtKibouTime)
        Me.GroupBox1.Controls.Add(Me.lblTanto_Title)
        Me.GroupBox1.Controls.Add(Me.lblGenbaAdr1_2)
        Me.GroupBox1.Controls.Add(Me.lblGenbaPostNo)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lblTanRm)
        Me.GroupBox1.Controls.Add(Me.lblGenbaTel)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtHiktoriYmd)
        Me.GroupBox1.Controls.Add(Me.lblGotantou_Title)
        Me.GroupBox1.Controls.Add(Me.lblEstDate)
        Me.GroupBox1.Controls.Add(Me.txtMemo4)
        Me.GroupBox1.Controls.Add(Me.lblToksk)
        Me.GroupBox1.Controls.Add(Me.txtMemo3)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtMemo2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtMemo1)
        Me.GroupBox1.Controls.Add(Me.txtTokskNm1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtTokskNm2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(789, 328)
        Me.GroupBox1.TabIndex = 85
        Me.GroupBox1.TabStop = False
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGotantou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(386, 168)
        Me.txtGotantou.MaxLength = 40
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(156, 19)
        Me.txtGotantou.TabIndex = 7
        Me.txtGotantou.TabStop = False
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(459, 299)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgGenbaCdText = Nothing
        Me.txtSirskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSirskCd.orgHinBnrCd1Text = Nothing
        Me.txtSirskCd.orgHinBnrCd2Text = Nothing
        Me.txtSirskCd.orgHinBnrCd3Text = Nothing
        Me.txtSirskCd.orgInvalidCdClear = False
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.Label9
        Me.txtSirskCd.orgNeedHinSyokeihiFl = -1
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgNotNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.orgTokskCdText = Nothing
        Me.txtSirskCd.Size = New System.Drawing.Size(132, 19)
        Me.txtSirskCd.TabIndex = 17
        Me.txtSirskCd.Text = "XXXXQXXXXQXXXX"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(604, 299)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(147, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(382, 299)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 19)
        Me.Label10.TabIndex = 90
        Me.Label10.Text = "仕入先"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSirskBetu
        '
        Me.chkSirskBetu.AutoSize = True
        Me.chkSirskBetu.Location = New System.Drawing.Point(230, 301)
        Me.chkSirskBetu.Name = "chkSirskBetu"
        Me.chkSirskBetu.Size = New System.Drawing.Size(124, 17)
        Me.chkSirskBetu.TabIndex = 16
        Me.chkSirskBetu.Text = "仕入先別で取得"
        Me.chkSirskBetu.UseVisualStyleBackColor = True
        '
        'btnReadKasi
        '
        Me.btnReadKasi.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnReadKasi.ForeColor = System.Drawing.Color.White
        Me.btnReadKasi.Location = New System.Drawing.Point(58, 295)
        Me.btnReadKasi.Name = "btnReadKasi"
        Me.btnReadKasi.Size = New System.Drawing.Size(166, 27)
        Me.btnReadKasi.TabIndex = 15
        Me.btnReadKasi.TabStop = False
        Me.btnReadKasi.Text = "貸出中商品取得（F1）"
        Me.btnReadKasi.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "検索条件"
        '
        'txtGenbaCd
        '
        Me.txtGenbaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGenbaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGenbaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtGenbaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenbaCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenbaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGenbaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGenbaCd.Format = "Aa9"
        Me.txtGenbaCd.HighlightText = True
        Me.txtGenbaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGenbaCd.Location = New System.Drawing.Point(96, 55)
        Me.txtGenbaCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtGenbaCd.MaxLength = 6
        Me.txtGenbaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtGenbaCd.Name = "txtGenbaCd"
        Me.txtGenbaCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton12})
        Me.txtGenbaCd.Size = New System.Drawing.Size(70, 19)
        Me.txtGenbaCd.TabIndex = 1
        Me.txtGenbaCd.Text = "XXXXQX"
        '
        'DropDownButton12
        '
        Me.DropDownButton12.Name = "DropDownButton12"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "印字内容"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.BackColor = System.Drawing.Color.White
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Format = "Aa9"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(96, 33)
        Me.txtTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton10})
        Me.txtTokskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd.TabIndex = 0
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton10
        '
        Me.DropDownButton10.Name = "DropDownButton10"
        '
        'lblTokskNm1_2
        '
        Me.lblTokskNm1_2.AutoSize = True
        Me.lblTokskNm1_2.Location = New System.Drawing.Point(227, 36)
        Me.lblTokskNm1_2.Name = "lblTokskNm1_2"
        Me.lblTokskNm1_2.Size = New System.Drawing.Size(105, 13)
        Me.lblTokskNm1_2.TabIndex = 0
        Me.lblTokskNm1_2.Text = "得意先名１＋２"
        Me.lblTokskNm1_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(96, 191)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgGenbaCdText = Nothing
        Me.txtTanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTanCd.orgHinBnrCd1Text = Nothing
        Me.txtTanCd.orgHinBnrCd2Text = Nothing
        Me.txtTanCd.orgHinBnrCd3Text = Nothing
        Me.txtTanCd.orgInvalidCdClear = False
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedHinSyokeihiFl = -1
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgNotNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.orgTokskCdText = Nothing
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 8
        Me.txtTanCd.Text = "XXXX"
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(158, 191)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 81
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenbaRm
        '
        Me.lblGenbaRm.AutoSize = True
        Me.lblGenbaRm.Location = New System.Drawing.Point(172, 58)
        Me.lblGenbaRm.Name = "lblGenbaRm"
        Me.lblGenbaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblGenbaRm.TabIndex = 0
        Me.lblGenbaRm.Text = "現場略名"
        Me.lblGenbaRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHaitTime_Title
        '
        Me.lblHaitTime_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitTime_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHaitTime_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitTime_Title.Location = New System.Drawing.Point(486, 191)
        Me.lblHaitTime_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitTime_Title.Name = "lblHaitTime_Title"
        Me.lblHaitTime_Title.Size = New System.Drawing.Size(106, 19)
        Me.lblHaitTime_Title.TabIndex = 84
        Me.lblHaitTime_Title.Text = "希望到着時間"
        Me.lblHaitTime_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenbaNm1_2
        '
        Me.lblGenbaNm1_2.AutoSize = True
        Me.lblGenbaNm1_2.BackColor = System.Drawing.Color.Transparent
        Me.lblGenbaNm1_2.Location = New System.Drawing.Point(99, 130)
        Me.lblGenbaNm1_2.Name = "lblGenbaNm1_2"
        Me.lblGenbaNm1_2.Size = New System.Drawing.Size(133, 13)
        Me.lblGenbaNm1_2.TabIndex = 4
        Me.lblGenbaNm1_2.Text = "現場名１＋現場名２"
        Me.lblGenbaNm1_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKibouTime
        '
        Me.txtKibouTime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKibouTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKibouTime.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKibouTime.DisabledForeColor = System.Drawing.Color.Black
        DateHourDisplayField1.ShowLeadingZero = True
        DateLiteralDisplayField1.Text = ":"
        DateMinuteDisplayField1.ShowLeadingZero = True
        Me.txtKibouTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateHourDisplayField1, DateLiteralDisplayField1, DateMinuteDisplayField1})
        Me.txtKibouTime.DropDown.AllowDrop = False
        DateLiteralField1.Text = ":"
        Me.txtKibouTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateHourField1, DateLiteralField1, DateMinuteField1})
        Me.txtKibouTime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKibouTime.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKibouTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKibouTime.Location = New System.Drawing.Point(592, 191)
        Me.txtKibouTime.Name = "txtKibouTime"
        Me.txtKibouTime.orgDisableArrowKeys = False
        Me.txtKibouTime.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtKibouTime.orgMaxValue = "9999/12/31"
        Me.txtKibouTime.orgMinValue = "0001/01/01"
        Me.txtKibouTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtKibouTime, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType((((System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton) _
                            Or System.Windows.Forms.Keys.Back) Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)}, New Object() {Me.txtKibouTime, Me.txtKibouTime, Me.txtKibouTime}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtKibouTime.Size = New System.Drawing.Size(50, 19)
        Me.txtKibouTime.Spin.AllowSpin = False
        Me.txtKibouTime.Spin.SpinOnKeys = False
        Me.txtKibouTime.Spin.SpinOnWheel = False
        Me.txtKibouTime.Spin.Wrap = False
        Me.txtKibouTime.TabIndex = 10
        Me.txtKibouTime.Value = New Date(2011, 4, 18, 22, 46, 6, 0)
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(15, 191)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblTanto_Title.TabIndex = 80
        Me.lblTanto_Title.Text = "引取担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenbaAdr1_2
        '
        Me.lblGenbaAdr1_2.AutoSize = True
        Me.lblGenbaAdr1_2.BackColor = System.Drawing.Color.Transparent
        Me.lblGenbaAdr1_2.Location = New System.Drawing.Point(99, 150)
        Me.lblGenbaAdr1_2.Name = "lblGenbaAdr1_2"
        Me.lblGenbaAdr1_2.Size = New System.Drawing.Size(161, 13)
        Me.lblGenbaAdr1_2.TabIndex = 5
        Me.lblGenbaAdr1_2.Text = "現場住所１＋現場住所２"
        Me.lblGenbaAdr1_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenbaPostNo
        '
        Me.lblGenbaPostNo.AutoSize = True
        Me.lblGenbaPostNo.BackColor = System.Drawing.Color.Transparent
        Me.lblGenbaPostNo.Location = New System.Drawing.Point(30, 150)
        Me.lblGenbaPostNo.Name = "lblGenbaPostNo"
        Me.lblGenbaPostNo.Size = New System.Drawing.Size(63, 13)
        Me.lblGenbaPostNo.TabIndex = 0
        Me.lblGenbaPostNo.Text = "111-2222"
        Me.lblGenbaPostNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(545, 171)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(21, 13)
        Me.Label8.TabIndex = 81
        Me.Label8.Text = "様"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenbaTel
        '
        Me.lblGenbaTel.AutoSize = True
        Me.lblGenbaTel.BackColor = System.Drawing.Color.Transparent
        Me.lblGenbaTel.Location = New System.Drawing.Point(99, 171)
        Me.lblGenbaTel.Name = "lblGenbaTel"
        Me.lblGenbaTel.Size = New System.Drawing.Size(56, 13)
        Me.lblGenbaTel.TabIndex = 6
        Me.lblGenbaTel.Text = "現場TEL"
        Me.lblGenbaTel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(15, 214)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "引取メモ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHiktoriYmd
        '
        Me.txtHiktoriYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHiktoriYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHiktoriYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHiktoriYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHiktoriYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHiktoriYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHiktoriYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHiktoriYmd.Location = New System.Drawing.Point(386, 191)
        Me.txtHiktoriYmd.Name = "txtHiktoriYmd"
        Me.txtHiktoriYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtHiktoriYmd.orgMaxValue = "9999/12/31"
        Me.txtHiktoriYmd.orgMinValue = "0001/01/01"
        Me.txtHiktoriYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHiktoriYmd.Size = New System.Drawing.Size(95, 19)
        Me.txtHiktoriYmd.TabIndex = 9
        Me.txtHiktoriYmd.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(304, 168)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblGotantou_Title.TabIndex = 76
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEstDate
        '
        Me.lblEstDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstDate.ForeColor = System.Drawing.Color.Black
        Me.lblEstDate.Location = New System.Drawing.Point(305, 191)
        Me.lblEstDate.Name = "lblEstDate"
        Me.lblEstDate.Size = New System.Drawing.Size(80, 19)
        Me.lblEstDate.TabIndex = 52
        Me.lblEstDate.Text = "引取日"
        Me.lblEstDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo4
        '
        Me.txtMemo4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMemo4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMemo4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMemo4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMemo4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMemo4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMemo4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMemo4.HighlightText = True
        Me.txtMemo4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo4.Location = New System.Drawing.Point(96, 272)
        Me.txtMemo4.MaxLength = 80
        Me.txtMemo4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtMemo4.Name = "txtMemo4"
        Me.txtMemo4.Size = New System.Drawing.Size(580, 19)
        Me.txtMemo4.TabIndex = 14
        Me.txtMemo4.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(15, 33)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(80, 19)
        Me.lblToksk.TabIndex = 60
        Me.lblToksk.Text = "得意先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo3
        '
        Me.txtMemo3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMemo3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMemo3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMemo3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMemo3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMemo3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMemo3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMemo3.HighlightText = True
        Me.txtMemo3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo3.Location = New System.Drawing.Point(96, 252)
        Me.txtMemo3.MaxLength = 80
        Me.txtMemo3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtMemo3.Name = "txtMemo3"
        Me.txtMemo3.Size = New System.Drawing.Size(580, 19)
        Me.txtMemo3.TabIndex = 13
        Me.txtMemo3.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(15, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 19)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "得意先名"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo2
        '
        Me.txtMemo2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMemo2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMemo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMemo2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMemo2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMemo2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMemo2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMemo2.HighlightText = True
        Me.txtMemo2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo2.Location = New System.Drawing.Point(96, 232)
        Me.txtMemo2.MaxLength = 80
        Me.txtMemo2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtMemo2.Name = "txtMemo2"
        Me.txtMemo2.Size = New System.Drawing.Size(580, 19)
        Me.txtMemo2.TabIndex = 12
        Me.txtMemo2.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(15, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "現場"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo1
        '
        Me.txtMemo1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMemo1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMemo1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMemo1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMemo1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMemo1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMemo1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMemo1.HighlightText = True
        Me.txtMemo1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo1.Location = New System.Drawing.Point(96, 214)
        Me.txtMemo1.MaxLength = 80
        Me.txtMemo1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtMemo1.Name = "txtMemo1"
        Me.txtMemo1.Size = New System.Drawing.Size(580, 19)
        Me.txtMemo1.TabIndex = 11
        Me.txtMemo1.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtTokskNm1
        '
        Me.txtTokskNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskNm1.HighlightText = True
        Me.txtTokskNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm1.Location = New System.Drawing.Point(96, 100)
        Me.txtTokskNm1.MaxLength = 40
        Me.txtTokskNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtTokskNm1.Name = "txtTokskNm1"
        Me.txtTokskNm1.Size = New System.Drawing.Size(290, 19)
        Me.txtTokskNm1.TabIndex = 2
        Me.txtTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(15, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "引取場所"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskNm2
        '
        Me.txtTokskNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskNm2.HighlightText = True
        Me.txtTokskNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm2.Location = New System.Drawing.Point(386, 100)
        Me.txtTokskNm2.MaxLength = 40
        Me.txtTokskNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtTokskNm2.Name = "txtTokskNm2"
        Me.txtTokskNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtTokskNm2.TabIndex = 3
        Me.txtTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_DL13_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(793, 588)
        Me.MinimumSize = New System.Drawing.Size(809, 561)
        Me.Name = "FRM_DL13_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grpMei.ResumeLayout(False)
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKibouTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHiktoriYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
