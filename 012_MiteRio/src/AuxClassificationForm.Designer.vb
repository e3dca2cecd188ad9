Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim FlatScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer
        Dim NamedStyle21 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim NamedStyle22 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(Me.C_STYLENAME_TEXT)
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim FlatScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer
        Dim CheckBoxCellType21 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim DateTimeCellType3 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AuxClassificationForm))
        Dim DateTimeCellType4 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim DateTimeCellType5 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim DateTimeCellType6 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim NamedStyle23 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(Me.C_STYLENAME_TEXT)
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim CheckBoxCellType5 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim DateTimeCellType7 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim DateTimeCellType8 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim NamedStyle24 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType22 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim NamedStyle25 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(Me.C_STYLENAME_TEXT)
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim CheckBoxCellType6 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim DateTimeCellType9 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim DateTimeCellType10 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.spdMaster_SheetView1 = New FarPoint.Win.Spread.SheetView
        Me.spdMaster_Sheet2 = New FarPoint.Win.Spread.SheetView
        Me.spdMaster_Sheet3 = New FarPoint.Win.Spread.SheetView
        Me.txtItiranNm = New Ctl_GcColorText(Me.components)
        Me.pnl2 = New System.Windows.Forms.Panel
        Me.radGotantou = New System.Windows.Forms.RadioButton
        Me.radSeibiBnr = New System.Windows.Forms.RadioButton
        Me.ProductClass3Radio = New System.Windows.Forms.RadioButton
        Me.ProductClass2Radio = New System.Windows.Forms.RadioButton
        Me.radTekiyou = New System.Windows.Forms.RadioButton
        Me.radSeiqMeiBnr = New System.Windows.Forms.RadioButton
        Me.radMitTekiyo = New System.Windows.Forms.RadioButton
        Me.radKeisyo = New System.Windows.Forms.RadioButton
        Me.radTani = New System.Windows.Forms.RadioButton
        Me.ReturnClassRadio = New System.Windows.Forms.RadioButton
        Me.radHaitatu = New System.Windows.Forms.RadioButton
        Me.ProductClass1Radio = New System.Windows.Forms.RadioButton
        Me.SupplierClassRadio = New System.Windows.Forms.RadioButton
        Me.CustomerClassRadio = New System.Windows.Forms.RadioButton
        Me.DisplayButton = New System.Windows.Forms.Button
        Me.lblHinBnr2Title = New System.Windows.Forms.Label
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label
        Me.txtHinBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label
        Me.lblHinBnr1Title = New System.Windows.Forms.Label
        Me.txtItiranCd = New Ctl_GcColorText(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.Ani_ProgressRev1 = New Ani_ProgressRev
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker
        Me.txtDummy = New Ctl_GcColorText(Me.components)
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker
        Me.txtItiranTanCd = New Ctl_GcCdBox(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlHinBnr = New System.Windows.Forms.Panel
        Me.pnlGotantou = New System.Windows.Forms.Panel
        Me.btnHyoji_Gotantou = New System.Windows.Forms.Button
        Me.lblTokskRm = New System.Windows.Forms.Label
        Me.txtTokskCd = New Ctl_GcCdBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.bgWorkerHyoji_Gotantou = New System.ComponentModel.BackgroundWorker
        Me.txtItiranKm = New Ctl_GcColorText(Me.components)
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_SheetView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2.SuspendLayout()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHinBnr.SuspendLayout()
        Me.pnlGotantou.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.TabIndex = 2
        '
        'btnF5
        '
        Me.btnF5.Size = New System.Drawing.Size(94, 24)
        '
        'btnF6
        '
        Me.btnF6.Size = New System.Drawing.Size(94, 24)
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        Me.btnF12.Size = New System.Drawing.Size(94, 24)
        '
        'btnF7
        '
        Me.btnF7.Size = New System.Drawing.Size(94, 24)
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Size = New System.Drawing.Size(94, 24)
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Location = New System.Drawing.Point(292, 3)
        Me.btnF8.Size = New System.Drawing.Size(94, 24)
        Me.btnF8.Text = "対象変更"
        '
        'btnF10
        '
        Me.btnF10.Size = New System.Drawing.Size(94, 24)
        Me.btnF10.Text = "エクセル"
        '
        'btnF9
        '
        Me.btnF9.Size = New System.Drawing.Size(94, 24)
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "補助分類登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.txtItiranKm)
        Me.pnl1.Controls.Add(Me.txtItiranTanCd)
        Me.pnl1.Controls.Add(Me.txtDummy)
        Me.pnl1.Controls.Add(Me.txtItiranCd)
        Me.pnl1.Controls.Add(Me.txtItiranNm)
        Me.pnl1.Controls.Add(Me.spdMaster)
        Me.pnl1.Controls.Add(Me.pnlGotantou)
        Me.pnl1.Controls.Add(Me.pnlHinBnr)
        Me.pnl1.Controls.Add(Me.pnl2)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 463)
        Me.pnl1.TabIndex = 0
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Gotantou, Row 0, Column 0"
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMaster.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMaster.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMaster.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMaster.HorizontalScrollBar.Renderer = FlatScrollBarRenderer1
        Me.spdMaster.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(0, 163)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle21.BackColor = System.Drawing.Color.Empty
        NamedStyle21.CellType = CheckBoxCellType1
        NamedStyle21.ForeColor = System.Drawing.Color.Empty
        NamedStyle21.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle21.Locked = False
        NamedStyle21.Renderer = CheckBoxCellType1
        NamedStyle22.BackColor = System.Drawing.Color.Empty
        NamedStyle22.CellType = TextCellType3
        NamedStyle22.ForeColor = System.Drawing.Color.Empty
        NamedStyle22.Locked = True
        NamedStyle22.Renderer = TextCellType3
        NamedStyle22.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle21, NamedStyle22})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1, Me.spdMaster_SheetView1, Me.spdMaster_Sheet2, Me.spdMaster_Sheet3})
        Me.spdMaster.Size = New System.Drawing.Size(790, 298)
        Me.spdMaster.TabIndex = 3
        Me.spdMaster.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMaster.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMaster.VerticalScrollBar.Renderer = FlatScrollBarRenderer2
        Me.spdMaster.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.ActiveSheetIndex = 2
        Me.spdMaster.SetViewportLeftColumn(2, 0, 4)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 10
        Me.spdMaster_Sheet1.RowCount = 10
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType21
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = 1234
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱ"
        DateTimeCellType3.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType3.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType3.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType3.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType3.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType3.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 4).CellType = DateTimeCellType3
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType4.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType4.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType4.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType4.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType4.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType4.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 5).CellType = DateTimeCellType4
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "入力担当者"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMaster_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 41.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 53.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "名称"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 88.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "入力担当者"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 70.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMaster_SheetView1
        '
        Me.spdMaster_SheetView1.Reset()
        Me.spdMaster_SheetView1.SheetName = "SeiqMeiBnr"
        Me.spdMaster_SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_SheetView1.ColumnCount = 11
        Me.spdMaster_SheetView1.RowCount = 10
        Me.spdMaster_SheetView1.NamedStyles = New FarPoint.Win.Spread.NamedStyleCollection
        Me.spdMaster_SheetView1.Cells.Get(0, 1).CellType = CheckBoxCellType2
        Me.spdMaster_SheetView1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_SheetView1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_SheetView1.Cells.Get(0, 2).Value = 1234
        Me.spdMaster_SheetView1.Cells.Get(0, 3).Value = "ＫＫＫＫＱ"
        Me.spdMaster_SheetView1.Cells.Get(0, 4).CellType = CheckBoxCellType3
        Me.spdMaster_SheetView1.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_SheetView1.Cells.Get(0, 4).Locked = False
        Me.spdMaster_SheetView1.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        DateTimeCellType5.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType5.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType5.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType5.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType5.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType5.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_SheetView1.Cells.Get(0, 5).CellType = DateTimeCellType5
        Me.spdMaster_SheetView1.Cells.Get(0, 5).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType6.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType6.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType6.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType6.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType6.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType6.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_SheetView1.Cells.Get(0, 6).CellType = DateTimeCellType6
        Me.spdMaster_SheetView1.Cells.Get(0, 6).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_SheetView1.Cells.Get(0, 7).Value = "ＫＫＫＫＱ"
        Me.spdMaster_SheetView1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_SheetView1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_SheetView1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_SheetView1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_SheetView1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_SheetView1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_SheetView1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 2).Value = "No"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 4).Locked = False
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 4).Value = "(レンタルのみ)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "商品別繰越数集計"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 5).Value = "登録日時"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 6).Value = "更新日時"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 7).Value = "入力担当者"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 8).Value = "更新回数"
        Me.spdMaster_SheetView1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_SheetView1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_SheetView1.ColumnHeader.Rows.Get(0).Height = 41.0!
        Me.spdMaster_SheetView1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_SheetView1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_SheetView1.Columns.Get(1).Label = "削除"
        Me.spdMaster_SheetView1.Columns.Get(1).Width = 41.0!
        Me.spdMaster_SheetView1.Columns.Get(2).Label = "No"
        Me.spdMaster_SheetView1.Columns.Get(2).Width = 53.0!
        Me.spdMaster_SheetView1.Columns.Get(3).Label = "名称"
        Me.spdMaster_SheetView1.Columns.Get(3).Width = 88.0!
        Me.spdMaster_SheetView1.Columns.Get(4).Label = "(レンタルのみ)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "商品別繰越数集計"
        Me.spdMaster_SheetView1.Columns.Get(4).Width = 187.0!
        Me.spdMaster_SheetView1.Columns.Get(5).Label = "登録日時"
        Me.spdMaster_SheetView1.Columns.Get(5).Width = 140.0!
        Me.spdMaster_SheetView1.Columns.Get(6).Label = "更新日時"
        Me.spdMaster_SheetView1.Columns.Get(6).Width = 140.0!
        Me.spdMaster_SheetView1.Columns.Get(7).Label = "入力担当者"
        Me.spdMaster_SheetView1.Columns.Get(7).Width = 95.0!
        Me.spdMaster_SheetView1.Columns.Get(8).Label = "更新回数"
        Me.spdMaster_SheetView1.Columns.Get(8).Width = 70.0!
        Me.spdMaster_SheetView1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_SheetView1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_SheetView1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_SheetView1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_SheetView1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        NamedStyle1.BackColor = System.Drawing.Color.Empty
        NamedStyle1.CellType = CheckBoxCellType4
        NamedStyle1.ForeColor = System.Drawing.Color.Empty
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = False
        NamedStyle1.Renderer = CheckBoxCellType4
        NamedStyle23.BackColor = System.Drawing.Color.Empty
        NamedStyle23.CellType = TextCellType2
        NamedStyle23.ForeColor = System.Drawing.Color.Empty
        NamedStyle23.Locked = True
        NamedStyle23.Renderer = TextCellType2
        NamedStyle23.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_SheetView1.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle23})
        Me.spdMaster_SheetView1.Protect = True
        Me.spdMaster_SheetView1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_SheetView1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_SheetView1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_SheetView1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_SheetView1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_SheetView1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_SheetView1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_SheetView1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.SheetCornerStyle.Locked = False
        Me.spdMaster_SheetView1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_SheetView1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_SheetView1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_SheetView1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_SheetView1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMaster_Sheet2
        '
        Me.spdMaster_Sheet2.Reset()
        Me.spdMaster_Sheet2.SheetName = "Gotantou"
        Me.spdMaster_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet2.ColumnCount = 15
        Me.spdMaster_Sheet2.RowCount = 10
        Me.spdMaster_Sheet2.NamedStyles = New FarPoint.Win.Spread.NamedStyleCollection
        Me.spdMaster_Sheet2.Cells.Get(0, 1).CellType = CheckBoxCellType5
        Me.spdMaster_Sheet2.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet2.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet2.Cells.Get(0, 2).Value = "XXXXXXXXXQXXXX"
        Me.spdMaster_Sheet2.Cells.Get(0, 3).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMaster_Sheet2.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMaster_Sheet2.Cells.Get(0, 4).Value = 1234
        Me.spdMaster_Sheet2.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet2.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        DateTimeCellType7.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType7.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType7.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType7.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType7.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType7.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet2.Cells.Get(0, 9).CellType = DateTimeCellType7
        Me.spdMaster_Sheet2.Cells.Get(0, 9).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType8.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType8.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType8.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType8.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType8.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType8.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet2.Cells.Get(0, 10).CellType = DateTimeCellType8
        Me.spdMaster_Sheet2.Cells.Get(0, 10).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet2.Cells.Get(0, 11).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "得意先コード"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "得意先名"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "先方担当者名"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 6).Value = "先方担当者カナ"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "連絡先"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "メール"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "登録日時"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "更新日時"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 11).Value = "入力担当者"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 12).Value = "更新回数"
        Me.spdMaster_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet2.ColumnHeader.Rows.Get(0).Height = 22.0!
        Me.spdMaster_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet2.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet2.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet2.Columns.Get(1).Width = 41.0!
        Me.spdMaster_Sheet2.Columns.Get(2).Label = "得意先コード"
        Me.spdMaster_Sheet2.Columns.Get(2).Width = 121.0!
        Me.spdMaster_Sheet2.Columns.Get(3).Label = "得意先名"
        Me.spdMaster_Sheet2.Columns.Get(3).Width = 231.0!
        Me.spdMaster_Sheet2.Columns.Get(4).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet2.Columns.Get(4).Width = 53.0!
        Me.spdMaster_Sheet2.Columns.Get(5).Label = "先方担当者名"
        Me.spdMaster_Sheet2.Columns.Get(5).Width = 158.0!
        Me.spdMaster_Sheet2.Columns.Get(6).Label = "先方担当者カナ"
        Me.spdMaster_Sheet2.Columns.Get(6).Width = 158.0!
        Me.spdMaster_Sheet2.Columns.Get(7).Label = "連絡先"
        Me.spdMaster_Sheet2.Columns.Get(7).Width = 140.0!
        Me.spdMaster_Sheet2.Columns.Get(8).Label = "メール"
        Me.spdMaster_Sheet2.Columns.Get(8).Width = 264.0!
        Me.spdMaster_Sheet2.Columns.Get(9).Label = "登録日時"
        Me.spdMaster_Sheet2.Columns.Get(9).Width = 140.0!
        Me.spdMaster_Sheet2.Columns.Get(10).Label = "更新日時"
        Me.spdMaster_Sheet2.Columns.Get(10).Width = 140.0!
        Me.spdMaster_Sheet2.Columns.Get(11).Label = "入力担当者"
        Me.spdMaster_Sheet2.Columns.Get(11).Width = 95.0!
        Me.spdMaster_Sheet2.Columns.Get(12).Label = "更新回数"
        Me.spdMaster_Sheet2.Columns.Get(12).Width = 70.0!
        Me.spdMaster_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet2.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        NamedStyle24.BackColor = System.Drawing.Color.Empty
        NamedStyle24.CellType = CheckBoxCellType22
        NamedStyle24.ForeColor = System.Drawing.Color.Empty
        NamedStyle24.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle24.Locked = False
        NamedStyle24.Renderer = CheckBoxCellType22
        NamedStyle25.BackColor = System.Drawing.Color.Empty
        NamedStyle25.CellType = TextCellType4
        NamedStyle25.ForeColor = System.Drawing.Color.Empty
        NamedStyle25.Locked = True
        NamedStyle25.Renderer = TextCellType4
        NamedStyle25.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet2.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle24, NamedStyle25})
        Me.spdMaster_Sheet2.Protect = True
        Me.spdMaster_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet2.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet2.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMaster_Sheet3
        '
        Me.spdMaster_Sheet3.Reset()
        Me.spdMaster_Sheet3.SheetName = "Tiku"
        Me.spdMaster_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet3.ColumnCount = 12
        Me.spdMaster_Sheet3.RowCount = 10
        Me.spdMaster_Sheet3.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet3.Cells.Get(0, 1).CellType = CheckBoxCellType6
        Me.spdMaster_Sheet3.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet3.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet3.Cells.Get(0, 2).Value = 1234
        Me.spdMaster_Sheet3.Cells.Get(0, 3).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet3.Cells.Get(0, 4).Value = 1234
        Me.spdMaster_Sheet3.Cells.Get(0, 5).Value = "ＫＫＫＫＱ"
        DateTimeCellType9.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType9.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType9.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType9.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType9.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType9.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet3.Cells.Get(0, 6).CellType = DateTimeCellType9
        Me.spdMaster_Sheet3.Cells.Get(0, 6).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType10.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType10.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType10.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType10.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType10.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType10.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet3.Cells.Get(0, 7).CellType = DateTimeCellType10
        Me.spdMaster_Sheet3.Cells.Get(0, 7).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet3.Cells.Get(0, 8).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet3.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 4).Value = "担当者ｺｰﾄﾞ"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 5).Value = "担当者略名"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 6).Value = "登録日時"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 7).Value = "更新日時"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 8).Value = "入力担当者"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 9).Value = "更新回数"
        Me.spdMaster_Sheet3.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet3.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet3.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMaster_Sheet3.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet3.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet3.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet3.Columns.Get(1).Width = 41.0!
        Me.spdMaster_Sheet3.Columns.Get(2).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet3.Columns.Get(2).Width = 53.0!
        Me.spdMaster_Sheet3.Columns.Get(3).Label = "名称"
        Me.spdMaster_Sheet3.Columns.Get(3).Width = 88.0!
        Me.spdMaster_Sheet3.Columns.Get(4).Label = "担当者ｺｰﾄﾞ"
        Me.spdMaster_Sheet3.Columns.Get(4).Width = 90.0!
        Me.spdMaster_Sheet3.Columns.Get(5).Label = "担当者略名"
        Me.spdMaster_Sheet3.Columns.Get(5).Width = 88.0!
        Me.spdMaster_Sheet3.Columns.Get(6).Label = "登録日時"
        Me.spdMaster_Sheet3.Columns.Get(6).Width = 140.0!
        Me.spdMaster_Sheet3.Columns.Get(7).Label = "更新日時"
        Me.spdMaster_Sheet3.Columns.Get(7).Width = 140.0!
        Me.spdMaster_Sheet3.Columns.Get(8).Label = "入力担当者"
        Me.spdMaster_Sheet3.Columns.Get(8).Width = 95.0!
        Me.spdMaster_Sheet3.Columns.Get(9).Label = "更新回数"
        Me.spdMaster_Sheet3.Columns.Get(9).Width = 70.0!
        Me.spdMaster_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet3.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet3.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.Protect = True
        Me.spdMaster_Sheet3.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet3.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet3.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet3.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet3.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet3.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet3.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet3.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdMaster_Sheet3.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet3.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet3.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'txtItiranNm
        '
        Me.txtItiranNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtItiranNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranNm.DropDown.AllowDrop = False
        Me.txtItiranNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtItiranNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranNm.HighlightText = True
        Me.txtItiranNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranNm.Location = New System.Drawing.Point(503, 273)
        Me.txtItiranNm.MaxLength = 20
        Me.txtItiranNm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtItiranNm.Name = "txtItiranNm"
        Me.txtItiranNm.Size = New System.Drawing.Size(75, 18)
        Me.txtItiranNm.TabIndex = 2
        Me.txtItiranNm.Text = "分類名_"
        Me.txtItiranNm.Visible = False
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.radGotantou)
        Me.pnl2.Controls.Add(Me.radSeibiBnr)
        Me.pnl2.Controls.Add(Me.ProductClass3Radio)
        Me.pnl2.Controls.Add(Me.ProductClass2Radio)
        Me.pnl2.Controls.Add(Me.radTekiyou)
        Me.pnl2.Controls.Add(Me.radSeiqMeiBnr)
        Me.pnl2.Controls.Add(Me.radMitTekiyo)
        Me.pnl2.Controls.Add(Me.radKeisyo)
        Me.pnl2.Controls.Add(Me.radTani)
        Me.pnl2.Controls.Add(Me.ReturnClassRadio)
        Me.pnl2.Controls.Add(Me.radHaitatu)
        Me.pnl2.Controls.Add(Me.ProductClass1Radio)
        Me.pnl2.Controls.Add(Me.SupplierClassRadio)
        Me.pnl2.Controls.Add(Me.CustomerClassRadio)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl2.Location = New System.Drawing.Point(0, 0)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(790, 66)
        Me.pnl2.TabIndex = 0
        '
        'radGotantou
        '
        Me.radGotantou.Appearance = System.Windows.Forms.Appearance.Button
        Me.radGotantou.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radGotantou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radGotantou.ForeColor = System.Drawing.Color.White
        Me.radGotantou.Location = New System.Drawing.Point(619, 33)
        Me.radGotantou.Name = "radGotantou"
        Me.radGotantou.Size = New System.Drawing.Size(100, 25)
        Me.radGotantou.TabIndex = 12
        Me.radGotantou.Tag = "3"
        Me.radGotantou.Text = "先方担当者"
        Me.radGotantou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radGotantou.UseVisualStyleBackColor = False
        '
        'radSeibiBnr
        '
        Me.radSeibiBnr.Appearance = System.Windows.Forms.Appearance.Button
        Me.radSeibiBnr.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radSeibiBnr.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radSeibiBnr.ForeColor = System.Drawing.Color.White
        Me.radSeibiBnr.Location = New System.Drawing.Point(518, 6)
        Me.radSeibiBnr.Name = "radSeibiBnr"
        Me.radSeibiBnr.Size = New System.Drawing.Size(100, 25)
        Me.radSeibiBnr.TabIndex = 5
        Me.radSeibiBnr.Tag = "3"
        Me.radSeibiBnr.Text = "整備分類"
        Me.radSeibiBnr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radSeibiBnr.UseVisualStyleBackColor = False
        '
        'ProductClass3Radio
        '
        Me.ProductClass3Radio.Appearance = System.Windows.Forms.Appearance.Button
        Me.ProductClass3Radio.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ProductClass3Radio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProductClass3Radio.ForeColor = System.Drawing.Color.White
        Me.ProductClass3Radio.Location = New System.Drawing.Point(417, 6)
        Me.ProductClass3Radio.Name = "ProductClass3Radio"
        Me.ProductClass3Radio.Size = New System.Drawing.Size(100, 25)
        Me.ProductClass3Radio.TabIndex = 4
        Me.ProductClass3Radio.Tag = "3"
        Me.ProductClass3Radio.Text = "商品分類３"
        Me.ProductClass3Radio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProductClass3Radio.UseVisualStyleBackColor = False
        '
        'ProductClass2Radio
        '
        Me.ProductClass2Radio.Appearance = System.Windows.Forms.Appearance.Button
        Me.ProductClass2Radio.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ProductClass2Radio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProductClass2Radio.ForeColor = System.Drawing.Color.White
        Me.ProductClass2Radio.Location = New System.Drawing.Point(316, 6)
        Me.ProductClass2Radio.Name = "ProductClass2Radio"
        Me.ProductClass2Radio.Size = New System.Drawing.Size(100, 25)
        Me.ProductClass2Radio.TabIndex = 3
        Me.ProductClass2Radio.Tag = "3"
        Me.ProductClass2Radio.Text = "商品分類２"
        Me.ProductClass2Radio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProductClass2Radio.UseVisualStyleBackColor = False
        '
        'radTekiyou
        '
        Me.radTekiyou.Appearance = System.Windows.Forms.Appearance.Button
        Me.radTekiyou.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radTekiyou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radTekiyou.ForeColor = System.Drawing.Color.White
        Me.radTekiyou.Location = New System.Drawing.Point(114, 33)
        Me.radTekiyou.Name = "radTekiyou"
        Me.radTekiyou.Size = New System.Drawing.Size(100, 25)
        Me.radTekiyou.TabIndex = 7
        Me.radTekiyou.Tag = "3"
        Me.radTekiyou.Text = "摘要"
        Me.radTekiyou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radTekiyou.UseVisualStyleBackColor = False
        '
        'radSeiqMeiBnr
        '
        Me.radSeiqMeiBnr.Appearance = System.Windows.Forms.Appearance.Button
        Me.radSeiqMeiBnr.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radSeiqMeiBnr.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radSeiqMeiBnr.ForeColor = System.Drawing.Color.White
        Me.radSeiqMeiBnr.Location = New System.Drawing.Point(518, 33)
        Me.radSeiqMeiBnr.Name = "radSeiqMeiBnr"
        Me.radSeiqMeiBnr.Size = New System.Drawing.Size(100, 25)
        Me.radSeiqMeiBnr.TabIndex = 11
        Me.radSeiqMeiBnr.Tag = "3"
        Me.radSeiqMeiBnr.Text = "請求明細分類"
        Me.radSeiqMeiBnr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radSeiqMeiBnr.UseVisualStyleBackColor = False
        '
        'radMitTekiyo
        '
        Me.radMitTekiyo.Appearance = System.Windows.Forms.Appearance.Button
        Me.radMitTekiyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radMitTekiyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radMitTekiyo.ForeColor = System.Drawing.Color.White
        Me.radMitTekiyo.Location = New System.Drawing.Point(417, 33)
        Me.radMitTekiyo.Name = "radMitTekiyo"
        Me.radMitTekiyo.Size = New System.Drawing.Size(100, 25)
        Me.radMitTekiyo.TabIndex = 10
        Me.radMitTekiyo.Tag = "3"
        Me.radMitTekiyo.Text = "見積摘要"
        Me.radMitTekiyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radMitTekiyo.UseVisualStyleBackColor = False
        '
        'radKeisyo
        '
        Me.radKeisyo.Appearance = System.Windows.Forms.Appearance.Button
        Me.radKeisyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radKeisyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radKeisyo.ForeColor = System.Drawing.Color.White
        Me.radKeisyo.Location = New System.Drawing.Point(316, 33)
        Me.radKeisyo.Name = "radKeisyo"
        Me.radKeisyo.Size = New System.Drawing.Size(100, 25)
        Me.radKeisyo.TabIndex = 9
        Me.radKeisyo.Tag = "3"
        Me.radKeisyo.Text = "敬称"
        Me.radKeisyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radKeisyo.UseVisualStyleBackColor = False
        '
        'radTani
        '
        Me.radTani.Appearance = System.Windows.Forms.Appearance.Button
        Me.radTani.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radTani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radTani.ForeColor = System.Drawing.Color.White
        Me.radTani.Location = New System.Drawing.Point(215, 33)
        Me.radTani.Name = "radTani"
        Me.radTani.Size = New System.Drawing.Size(100, 25)
        Me.radTani.TabIndex = 8
        Me.radTani.Tag = "3"
        Me.radTani.Text = "単位"
        Me.radTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radTani.UseVisualStyleBackColor = False
        '
        'ReturnClassRadio
        '
        Me.ReturnClassRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.ReturnClassRadio.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ReturnClassRadio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReturnClassRadio.ForeColor = System.Drawing.Color.White
        Me.ReturnClassRadio.Location = New System.Drawing.Point(686, 6)
        Me.ReturnClassRadio.Name = "ReturnClassRadio"
        Me.ReturnClassRadio.Size = New System.Drawing.Size(100, 25)
        Me.ReturnClassRadio.TabIndex = 7
        Me.ReturnClassRadio.Tag = "3"
        Me.ReturnClassRadio.Text = "返却区分"
        Me.ReturnClassRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ReturnClassRadio.UseVisualStyleBackColor = False
        Me.ReturnClassRadio.Visible = False
        '
        'radHaitatu
        '
        Me.radHaitatu.Appearance = System.Windows.Forms.Appearance.Button
        Me.radHaitatu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radHaitatu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radHaitatu.ForeColor = System.Drawing.Color.White
        Me.radHaitatu.Location = New System.Drawing.Point(13, 33)
        Me.radHaitatu.Name = "radHaitatu"
        Me.radHaitatu.Size = New System.Drawing.Size(100, 25)
        Me.radHaitatu.TabIndex = 6
        Me.radHaitatu.Tag = "3"
        Me.radHaitatu.Text = "配達区分"
        Me.radHaitatu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radHaitatu.UseVisualStyleBackColor = False
        '
        'ProductClass1Radio
        '
        Me.ProductClass1Radio.Appearance = System.Windows.Forms.Appearance.Button
        Me.ProductClass1Radio.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ProductClass1Radio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProductClass1Radio.ForeColor = System.Drawing.Color.White
        Me.ProductClass1Radio.Location = New System.Drawing.Point(215, 6)
        Me.ProductClass1Radio.Name = "ProductClass1Radio"
        Me.ProductClass1Radio.Size = New System.Drawing.Size(100, 25)
        Me.ProductClass1Radio.TabIndex = 2
        Me.ProductClass1Radio.Tag = "3"
        Me.ProductClass1Radio.Text = "商品分類１"
        Me.ProductClass1Radio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProductClass1Radio.UseVisualStyleBackColor = False
        '
        'SupplierClassRadio
        '
        Me.SupplierClassRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.SupplierClassRadio.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.SupplierClassRadio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SupplierClassRadio.ForeColor = System.Drawing.Color.White
        Me.SupplierClassRadio.Location = New System.Drawing.Point(114, 6)
        Me.SupplierClassRadio.Name = "SupplierClassRadio"
        Me.SupplierClassRadio.Size = New System.Drawing.Size(100, 25)
        Me.SupplierClassRadio.TabIndex = 1
        Me.SupplierClassRadio.Tag = "2"
        Me.SupplierClassRadio.Text = "仕入先分類"
        Me.SupplierClassRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SupplierClassRadio.UseVisualStyleBackColor = False
        '
        'CustomerClassRadio
        '
        Me.CustomerClassRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.CustomerClassRadio.BackColor = System.Drawing.Color.DarkSlateBlue
        Me.CustomerClassRadio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CustomerClassRadio.ForeColor = System.Drawing.Color.White
        Me.CustomerClassRadio.Location = New System.Drawing.Point(13, 6)
        Me.CustomerClassRadio.Name = "CustomerClassRadio"
        Me.CustomerClassRadio.Size = New System.Drawing.Size(100, 25)
        Me.CustomerClassRadio.TabIndex = 0
        Me.CustomerClassRadio.Tag = "1"
        Me.CustomerClassRadio.Text = "得意先分類"
        Me.CustomerClassRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CustomerClassRadio.UseVisualStyleBackColor = False
        '
        'DisplayButton
        '
        Me.DisplayButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.DisplayButton.ForeColor = System.Drawing.Color.White
        Me.DisplayButton.Location = New System.Drawing.Point(460, 25)
        Me.DisplayButton.Name = "DisplayButton"
        Me.DisplayButton.Size = New System.Drawing.Size(100, 25)
        Me.DisplayButton.TabIndex = 15
        Me.DisplayButton.Text = "表示"
        Me.DisplayButton.UseVisualStyleBackColor = False
        '
        'lblHinBnr2Title
        '
        Me.lblHinBnr2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr2Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr2Title.Location = New System.Drawing.Point(13, 31)
        Me.lblHinBnr2Title.Name = "lblHinBnr2Title"
        Me.lblHinBnr2Title.Size = New System.Drawing.Size(79, 19)
        Me.lblHinBnr2Title.TabIndex = 160
        Me.lblHinBnr2Title.Text = "商品分類２"
        Me.lblHinBnr2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(156, 34)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(287, 13)
        Me.lblHinBnrNm2.TabIndex = 159
        Me.lblHinBnrNm2.Text = "商品分類名あいうえお商品分類名あいうえお"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd2.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinBnrCd2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(93, 31)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgGenbaCdText = Nothing
        Me.txtHinBnrCd2.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Nothing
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
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.orgTokskCdText = Nothing
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(C_WIDTH_NM_TANI, 19)
        Me.txtHinBnrCd2.TabIndex = 14
        Me.txtHinBnrCd2.Text = "1234"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd1.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinBnrCd1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(93, 9)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgGenbaCdText = Nothing
        Me.txtHinBnrCd1.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Nothing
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
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.orgTokskCdText = Nothing
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(C_WIDTH_NM_TANI, 19)
        Me.txtHinBnrCd1.TabIndex = 13
        Me.txtHinBnrCd1.Text = "1234"
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(156, 12)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(287, 13)
        Me.lblHinBnrNm1.TabIndex = 157
        Me.lblHinBnrNm1.Text = "商品分類名あいうえお商品分類名あいうえお"
        '
        'lblHinBnr1Title
        '
        Me.lblHinBnr1Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr1Title.Location = New System.Drawing.Point(13, 9)
        Me.lblHinBnr1Title.Name = "lblHinBnr1Title"
        Me.lblHinBnr1Title.Size = New System.Drawing.Size(79, 19)
        Me.lblHinBnr1Title.TabIndex = 158
        Me.lblHinBnr1Title.Text = "商品分類１"
        Me.lblHinBnr1Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtItiranCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.DropDown.AllowDrop = False
        Me.txtItiranCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtItiranCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(422, 273)
        Me.txtItiranCd.MaxLength = 4
        Me.txtItiranCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranCd.TabIndex = 1
        Me.txtItiranCd.Text = "9999"
        Me.txtItiranCd.Visible = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 497)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 27)
        Me.pnlSetumei.TabIndex = 1
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDummy.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtDummy.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(296, 269)
        Me.txtDummy.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 0
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'txtItiranTanCd
        '
        Me.txtItiranTanCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranTanCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtItiranTanCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranTanCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtItiranTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranTanCd.Format = "Aa9#"
        Me.txtItiranTanCd.HighlightText = True
        Me.txtItiranTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranTanCd.Location = New System.Drawing.Point(593, 270)
        Me.txtItiranTanCd.MaxLength = 4
        Me.txtItiranTanCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtItiranTanCd.Name = "txtItiranTanCd"
        Me.txtItiranTanCd.orgGenbaCdText = Nothing
        Me.txtItiranTanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtItiranTanCd.orgHinBnrCd1Text = Nothing
        Me.txtItiranTanCd.orgHinBnrCd2Text = Nothing
        Me.txtItiranTanCd.orgHinBnrCd3Text = Nothing
        Me.txtItiranTanCd.orgInvalidCdClear = True
        Me.txtItiranTanCd.orgLabelNm1 = Nothing
        Me.txtItiranTanCd.orgLabelNm2 = Nothing
        Me.txtItiranTanCd.orgLabelRm = Nothing
        Me.txtItiranTanCd.orgNeedHinSyokeihiFl = -1
        Me.txtItiranTanCd.orgNeedKeyDownSansyo = True
        Me.txtItiranTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtItiranTanCd.orgNeedValidCheck = True
        Me.txtItiranTanCd.orgNeedZaikoYou = False
        Me.txtItiranTanCd.orgNotNeedZaikoYou = False
        Me.txtItiranTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtItiranTanCd.orgTokskCdText = Nothing
        Me.GcShortcut1.SetShortcuts(Me.txtItiranTanCd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtItiranTanCd}, New String() {"ShortcutClear"}))
        Me.txtItiranTanCd.Size = New System.Drawing.Size(120, 19)
        Me.txtItiranTanCd.TabIndex = 4
        Me.txtItiranTanCd.Visible = False
        '
        'pnlHinBnr
        '
        Me.pnlHinBnr.Controls.Add(Me.DisplayButton)
        Me.pnlHinBnr.Controls.Add(Me.lblHinBnr2Title)
        Me.pnlHinBnr.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlHinBnr.Controls.Add(Me.lblHinBnr1Title)
        Me.pnlHinBnr.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlHinBnr.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlHinBnr.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlHinBnr.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHinBnr.Location = New System.Drawing.Point(0, 66)
        Me.pnlHinBnr.Name = "pnlHinBnr"
        Me.pnlHinBnr.Size = New System.Drawing.Size(790, 60)
        Me.pnlHinBnr.TabIndex = 19
        '
        'pnlGotantou
        '
        Me.pnlGotantou.Controls.Add(Me.btnHyoji_Gotantou)
        Me.pnlGotantou.Controls.Add(Me.lblTokskRm)
        Me.pnlGotantou.Controls.Add(Me.txtTokskCd)
        Me.pnlGotantou.Controls.Add(Me.Label1)
        Me.pnlGotantou.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGotantou.Location = New System.Drawing.Point(0, 126)
        Me.pnlGotantou.Name = "pnlGotantou"
        Me.pnlGotantou.Size = New System.Drawing.Size(790, 37)
        Me.pnlGotantou.TabIndex = 20
        '
        'btnHyoji_Gotantou
        '
        Me.btnHyoji_Gotantou.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji_Gotantou.ForeColor = System.Drawing.Color.White
        Me.btnHyoji_Gotantou.Location = New System.Drawing.Point(409, 4)
        Me.btnHyoji_Gotantou.Name = "btnHyoji_Gotantou"
        Me.btnHyoji_Gotantou.Size = New System.Drawing.Size(100, 25)
        Me.btnHyoji_Gotantou.TabIndex = 162
        Me.btnHyoji_Gotantou.Text = "表示"
        Me.btnHyoji_Gotantou.UseVisualStyleBackColor = False
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(227, 10)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 161
        Me.lblTokskRm.Text = "得意先略名６７８９０"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(93, 7)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgGenbaCdText = Nothing
        Me.txtTokskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTokskCd.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedHinSyokeihiFl = -1
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgNotNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.orgTokskCdText = Nothing
        Me.txtTokskCd.Size = New System.Drawing.Size(128, 19)
        Me.txtTokskCd.TabIndex = 160
        Me.txtTokskCd.Text = "1234"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(13, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 19)
        Me.Label1.TabIndex = 159
        Me.Label1.Text = "得意先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtItiranKm
        '
        Me.txtItiranKm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranKm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtItiranKm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranKm.DropDown.AllowDrop = False
        Me.txtItiranKm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtItiranKm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranKm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranKm.HighlightText = True
        Me.txtItiranKm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranKm.Location = New System.Drawing.Point(358, 221)
        Me.txtItiranKm.MaxLength = 20
        Me.txtItiranKm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtItiranKm.Size = New System.Drawing.Size(75, 18)
        Me.txtItiranKm.TabIndex = 21
        Me.txtItiranKm.Text = "カナ"
        Me.txtItiranKm.Visible = False
        '
        'AuxClassificationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_M21_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_SheetView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2.ResumeLayout(False)
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHinBnr.ResumeLayout(False)
        Me.pnlHinBnr.PerformLayout()
        Me.pnlGotantou.ResumeLayout(False)
        Me.pnlGotantou.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
