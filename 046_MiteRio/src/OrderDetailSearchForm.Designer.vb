Partial Class OrderDetailSearchForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType22 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType20 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType21 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OrderDetailSearchForm))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.grpKekka = New System.Windows.Forms.GroupBox()
        Me.ResultSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.btnJokenInit = New System.Windows.Forms.Button()
        Me.btnSyousai = New System.Windows.Forms.Button()
        Me.grpJoken2 = New System.Windows.Forms.GroupBox()
        Me.pnlJoken2 = New System.Windows.Forms.Panel()
        Me.pnlJoken2Line_6 = New System.Windows.Forms.Panel()
        Me.lblInpmanRm = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtInpmanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.pnlJoken2Line_5 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkMarkNasi = New MiteRio.Ctl_ColorCheck()
        Me.chkMarkAri = New MiteRio.Ctl_ColorCheck()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtBikou_Like = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label23 = New System.Windows.Forms.Label()
        Me.pnlJoken2Line_4 = New System.Windows.Forms.Panel()
        Me.lblKenmei_Fukumu = New System.Windows.Forms.Label()
        Me.txtKenmei_Like = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtJyuYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtJyuYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.pnlJoken2Line_3 = New System.Windows.Forms.Panel()
        Me.txtTokskTno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskTno_Title = New System.Windows.Forms.Label()
        Me.lblTekiNm_Fukumu = New System.Windows.Forms.Label()
        Me.txtTekiNm_Like = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTekiNm_Title = New System.Windows.Forms.Label()
        Me.pnlJoken2Line_2 = New System.Windows.Forms.Panel()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblBukaRm = New System.Windows.Forms.Label()
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlJoken2Line_1 = New System.Windows.Forms.Panel()
        Me.cboHinSyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboHaitKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblHaitKbn_Title = New System.Windows.Forms.Label()
        Me.txtHaitYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtHaitYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblHaitYmd_Title = New System.Windows.Forms.Label()
        Me.txtStartYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtStartYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblStartYmd_Title = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlSyukkaFl = New System.Windows.Forms.Panel()
        Me.radSyukkaFl_Any = New MiteRio.Ctl_ColorRadio()
        Me.radSyukkaFl_All = New MiteRio.Ctl_ColorRadio()
        Me.radSyukkaFl_Mi = New MiteRio.Ctl_ColorRadio()
        Me.grpJoken1 = New System.Windows.Forms.GroupBox()
        Me.pnlJoken1 = New System.Windows.Forms.Panel()
        Me.chkOnlyCar = New MiteRio.Ctl_ColorCheck()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtKanriNo_Like = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKikaku_Title = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkTop100 = New MiteRio.Ctl_ColorCheck()
        Me.lblGenbaNm_Fukumu = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtGenbaNm_Like = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinNm_Like = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblGenbaRm = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtGenbaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtLastChgYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pnlSortOrder = New System.Windows.Forms.Panel()
        Me.radSortOrder_Asc = New MiteRio.Ctl_ColorRadio()
        Me.radSortOrder_Desc = New MiteRio.Ctl_ColorRadio()
        Me.pnlSortField = New System.Windows.Forms.Panel()
        Me.radSortField_MntYmd = New MiteRio.Ctl_ColorRadio()
        Me.radSortField_DenNo = New MiteRio.Ctl_ColorRadio()
        Me.radSortField_DenYmd = New MiteRio.Ctl_ColorRadio()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtJyuNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SearchWorker = New System.ComponentModel.BackgroundWorker()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKekka.SuspendLayout()
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken2.SuspendLayout()
        Me.pnlJoken2.SuspendLayout()
        Me.pnlJoken2Line_6.SuspendLayout()
        CType(Me.txtInpmanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJoken2Line_5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.txtBikou_Like, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJoken2Line_4.SuspendLayout()
        CType(Me.txtKenmei_Like, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJoken2Line_3.SuspendLayout()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm_Like, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJoken2Line_2.SuspendLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJoken2Line_1.SuspendLayout()
        CType(Me.cboHinSyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHaitKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSyukkaFl.SuspendLayout()
        Me.grpJoken1.SuspendLayout()
        Me.pnlJoken1.SuspendLayout()
        CType(Me.txtKanriNo_Like, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtGenbaNm_Like, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm_Like, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastChgYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSortOrder.SuspendLayout()
        Me.pnlSortField.SuspendLayout()
        CType(Me.txtJyuNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 7
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 114.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnSelect, 5, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 6, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 529)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(885, 34)
        Me.tlpFoot.TabIndex = 2
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelect.ForeColor = System.Drawing.Color.White
        Me.btnSelect.Location = New System.Drawing.Point(640, 3)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(117, 27)
        Me.btnSelect.TabIndex = 4
        Me.btnSelect.Text = "選択(F5)"
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(764, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(885, 22)
        Me.pnlTitle.TabIndex = 0
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(781, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 2
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpKekka)
        Me.pnl1.Controls.Add(Me.btnJokenInit)
        Me.pnl1.Controls.Add(Me.btnSyousai)
        Me.pnl1.Controls.Add(Me.grpJoken2)
        Me.pnl1.Controls.Add(Me.grpJoken1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 22)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(885, 507)
        Me.pnl1.TabIndex = 1
        '
        'grpKekka
        '
        Me.grpKekka.Controls.Add(Me.ResultSpread)
        Me.grpKekka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKekka.Location = New System.Drawing.Point(0, 326)
        Me.grpKekka.Name = "grpKekka"
        Me.grpKekka.Size = New System.Drawing.Size(885, 181)
        Me.grpKekka.TabIndex = 4
        Me.grpKekka.TabStop = False
        Me.grpKekka.Text = "検索結果"
        '
        'ResultSpread
        '
        Me.ResultSpread.AccessibleDescription = "ResultSpread, Main, Row 0, Column 0, 999999999"
        Me.ResultSpread.AllowUserZoom = False
        Me.ResultSpread.AutoClipboard = False
        Me.ResultSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ResultSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ResultSpread.Location = New System.Drawing.Point(3, 16)
        Me.ResultSpread.Name = "ResultSpread"
        Me.ResultSpread.RetainSelectionBlock = False
        Me.ResultSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResultSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.ResultSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.ResultSpread.Size = New System.Drawing.Size(879, 162)
        Me.ResultSpread.TabIndex = 17
        Me.ResultSpread.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.ResultSpread.SetViewportLeftColumn(0, 0, 3)
        Me.ResultSpread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 53
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 2).Value = 999
        Me.spd1_Main.Cells.Get(0, 3).Value = "XXXXXXXXXXXXXX"
        Me.spd1_Main.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 8).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 9).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 10).Value = "ＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 11).Value = "XXXXQXXXXQXXXXQXXXXQ"
        Me.spd1_Main.Cells.Get(0, 12).Value = "ＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 13).ParseFormatString = "yyyy/MM/dd H:mm:ss"
        Me.spd1_Main.Cells.Get(0, 13).Value = New Date(2012, 6, 19, 0, 0, 0, 0)
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "見積No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "受注No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "行No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "規格・型番"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "得意先名１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "得意先名２"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "現場名１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "仕入先略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "担当者略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "先方注文No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "入力者略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "最終更新日時"
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).CellType = TextCellType8
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = "見積No"
        Me.spd1_Main.Columns.Get(0).Locked = True
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 75.0!
        Me.spd1_Main.Columns.Get(1).CellType = TextCellType9
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "受注No"
        Me.spd1_Main.Columns.Get(1).Locked = True
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 75.0!
        NumberCellType1.DecimalPlaces = 0
        Me.spd1_Main.Columns.Get(2).CellType = NumberCellType1
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(2).Label = "行No"
        Me.spd1_Main.Columns.Get(2).Locked = True
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 40.0!
        Me.spd1_Main.Columns.Get(3).CellType = TextCellType10
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(3).Label = "商品コード"
        Me.spd1_Main.Columns.Get(3).Locked = True
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 107.0!
        Me.spd1_Main.Columns.Get(4).CellType = TextCellType11
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(4).Label = "品名"
        Me.spd1_Main.Columns.Get(4).Locked = True
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 193.0!
        Me.spd1_Main.Columns.Get(5).CellType = TextCellType12
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(5).Label = "規格・型番"
        Me.spd1_Main.Columns.Get(5).Locked = True
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 118.0!
        Me.spd1_Main.Columns.Get(6).CellType = TextCellType22
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(6).Label = "得意先名１"
        Me.spd1_Main.Columns.Get(6).Locked = True
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 195.0!
        Me.spd1_Main.Columns.Get(7).CellType = TextCellType16
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(7).Label = "得意先名２"
        Me.spd1_Main.Columns.Get(7).Locked = True
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 97.0!
        Me.spd1_Main.Columns.Get(8).CellType = TextCellType17
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(8).Label = "現場名１"
        Me.spd1_Main.Columns.Get(8).Locked = True
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Width = 150.0!
        Me.spd1_Main.Columns.Get(9).CellType = TextCellType18
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(9).Label = "仕入先略名"
        Me.spd1_Main.Columns.Get(9).Locked = True
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Width = 150.0!
        Me.spd1_Main.Columns.Get(10).CellType = TextCellType19
        Me.spd1_Main.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(10).Label = "担当者略名"
        Me.spd1_Main.Columns.Get(10).Locked = True
        Me.spd1_Main.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Width = 85.0!
        Me.spd1_Main.Columns.Get(11).CellType = TextCellType20
        Me.spd1_Main.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(11).Label = "先方注文No"
        Me.spd1_Main.Columns.Get(11).Locked = True
        Me.spd1_Main.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(11).Width = 150.0!
        Me.spd1_Main.Columns.Get(12).CellType = TextCellType21
        Me.spd1_Main.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(12).Label = "入力者略名"
        Me.spd1_Main.Columns.Get(12).Locked = True
        Me.spd1_Main.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(12).Width = 85.0!
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2012, 6, 21, 15, 31, 50, 0)
        DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2012, 6, 21, 15, 31, 50, 0)
        DateTimeCellType1.UserDefinedFormat = "yyyy/MM/dd HH:mm:ss"
        Me.spd1_Main.Columns.Get(13).CellType = DateTimeCellType1
        Me.spd1_Main.Columns.Get(13).Label = "最終更新日時"
        Me.spd1_Main.Columns.Get(13).Locked = True
        Me.spd1_Main.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(13).Width = 140.0!
        Me.spd1_Main.Columns.Get(14).Locked = True
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.FrozenColumnCount = 3
        Me.spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(2, 0).Value = "3"
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.RowHeader.Rows.Default.Resizable = False
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.Rows.Default.Height = 17.0!
        Me.spd1_Main.Rows.Default.Resizable = False
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        '
        'btnJokenInit
        '
        Me.btnJokenInit.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenInit.ForeColor = System.Drawing.Color.White
        Me.btnJokenInit.Location = New System.Drawing.Point(133, 147)
        Me.btnJokenInit.Name = "btnJokenInit"
        Me.btnJokenInit.Size = New System.Drawing.Size(135, 22)
        Me.btnJokenInit.TabIndex = 105
        Me.btnJokenInit.Text = "条件初期化(&I)"
        Me.btnJokenInit.UseVisualStyleBackColor = False
        '
        'btnSyousai
        '
        Me.btnSyousai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyousai.ForeColor = System.Drawing.Color.White
        Me.btnSyousai.Location = New System.Drawing.Point(67, 147)
        Me.btnSyousai.Name = "btnSyousai"
        Me.btnSyousai.Size = New System.Drawing.Size(61, 22)
        Me.btnSyousai.TabIndex = 2
        Me.btnSyousai.Text = "－(F8)"
        Me.btnSyousai.UseVisualStyleBackColor = False
        '
        'grpJoken2
        '
        Me.grpJoken2.BackColor = System.Drawing.Color.Transparent
        Me.grpJoken2.Controls.Add(Me.pnlJoken2)
        Me.grpJoken2.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken2.Location = New System.Drawing.Point(0, 155)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(885, 171)
        Me.grpJoken2.TabIndex = 3
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "詳細条件"
        '
        'pnlJoken2
        '
        Me.pnlJoken2.Controls.Add(Me.pnlJoken2Line_6)
        Me.pnlJoken2.Controls.Add(Me.pnlJoken2Line_5)
        Me.pnlJoken2.Controls.Add(Me.pnlJoken2Line_4)
        Me.pnlJoken2.Controls.Add(Me.pnlJoken2Line_3)
        Me.pnlJoken2.Controls.Add(Me.pnlJoken2Line_2)
        Me.pnlJoken2.Controls.Add(Me.pnlJoken2Line_1)
        Me.pnlJoken2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken2.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken2.Name = "pnlJoken2"
        Me.pnlJoken2.Size = New System.Drawing.Size(879, 152)
        Me.pnlJoken2.TabIndex = 0
        '
        'pnlJoken2Line_6
        '
        Me.pnlJoken2Line_6.Controls.Add(Me.lblInpmanRm)
        Me.pnlJoken2Line_6.Controls.Add(Me.Label27)
        Me.pnlJoken2Line_6.Controls.Add(Me.txtInpmanCd)
        Me.pnlJoken2Line_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken2Line_6.Location = New System.Drawing.Point(0, 126)
        Me.pnlJoken2Line_6.Name = "pnlJoken2Line_6"
        Me.pnlJoken2Line_6.Size = New System.Drawing.Size(879, 21)
        Me.pnlJoken2Line_6.TabIndex = 91
        '
        'lblInpmanRm
        '
        Me.lblInpmanRm.BackColor = System.Drawing.Color.Transparent
        Me.lblInpmanRm.ForeColor = System.Drawing.Color.Black
        Me.lblInpmanRm.Location = New System.Drawing.Point(140, 1)
        Me.lblInpmanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblInpmanRm.TabIndex = 2
        Me.lblInpmanRm.Text = "ＫＫＫＫＱ"
        Me.lblInpmanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(6, 1)
        Me.Label27.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 19)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "入力者"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtInpmanCd
        '
        Me.txtInpmanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtInpmanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtInpmanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpmanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtInpmanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtInpmanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtInpmanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtInpmanCd.Format = "Aa9#"
        Me.txtInpmanCd.HighlightText = True
        Me.txtInpmanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpmanCd.Location = New System.Drawing.Point(86, 1)
        Me.txtInpmanCd.MaxLength = 4
        Me.txtInpmanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtInpmanCd.Name = "txtInpmanCd"
        Me.txtInpmanCd.orgGenbaCdText = Nothing
        Me.txtInpmanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtInpmanCd.orgHinBnrCd1Text = Nothing
        Me.txtInpmanCd.orgHinBnrCd2Text = Nothing
        Me.txtInpmanCd.orgHinBnrCd3Text = Nothing
        Me.txtInpmanCd.orgInvalidCdClear = True
        Me.txtInpmanCd.orgLabelNm1 = Nothing
        Me.txtInpmanCd.orgLabelNm2 = Nothing
        Me.txtInpmanCd.orgLabelRm = Me.lblInpmanRm
        Me.txtInpmanCd.orgNeedHinSyokeihiFl = -1
        Me.txtInpmanCd.orgNeedKeyDownSansyo = True
        Me.txtInpmanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtInpmanCd.orgNeedValidCheck = True
        Me.txtInpmanCd.orgNeedZaikoYou = False
        Me.txtInpmanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtInpmanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpmanCd.orgTokskCdText = Nothing
        Me.txtInpmanCd.Size = New System.Drawing.Size(54, 19)
        Me.txtInpmanCd.TabIndex = 1
        Me.txtInpmanCd.Text = "XXXX"
        '
        'pnlJoken2Line_5
        '
        Me.pnlJoken2Line_5.Controls.Add(Me.Panel2)
        Me.pnlJoken2Line_5.Controls.Add(Me.Label24)
        Me.pnlJoken2Line_5.Controls.Add(Me.Label25)
        Me.pnlJoken2Line_5.Controls.Add(Me.txtBikou_Like)
        Me.pnlJoken2Line_5.Controls.Add(Me.Label23)
        Me.pnlJoken2Line_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken2Line_5.Location = New System.Drawing.Point(0, 105)
        Me.pnlJoken2Line_5.Name = "pnlJoken2Line_5"
        Me.pnlJoken2Line_5.Size = New System.Drawing.Size(879, 21)
        Me.pnlJoken2Line_5.TabIndex = 90
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkMarkNasi)
        Me.Panel2.Controls.Add(Me.chkMarkAri)
        Me.Panel2.Location = New System.Drawing.Point(460, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(150, 19)
        Me.Panel2.TabIndex = 5
        '
        'chkMarkNasi
        '
        Me.chkMarkNasi.AutoSize = True
        Me.chkMarkNasi.Checked = True
        Me.chkMarkNasi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMarkNasi.Location = New System.Drawing.Point(62, 1)
        Me.chkMarkNasi.Name = "chkMarkNasi"
        Me.chkMarkNasi.Size = New System.Drawing.Size(54, 17)
        Me.chkMarkNasi.TabIndex = 1
        Me.chkMarkNasi.Text = "なし"
        Me.chkMarkNasi.UseVisualStyleBackColor = True
        '
        'chkMarkAri
        '
        Me.chkMarkAri.AutoSize = True
        Me.chkMarkAri.Checked = True
        Me.chkMarkAri.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMarkAri.Location = New System.Drawing.Point(3, 1)
        Me.chkMarkAri.Name = "chkMarkAri"
        Me.chkMarkAri.Size = New System.Drawing.Size(54, 17)
        Me.chkMarkAri.TabIndex = 0
        Me.chkMarkAri.Text = "あり"
        Me.chkMarkAri.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(6, 1)
        Me.Label24.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 19)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "備考"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(380, 1)
        Me.Label25.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 19)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "マーク"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBikou_Like
        '
        Me.txtBikou_Like.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou_Like.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBikou_Like.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou_Like.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBikou_Like.DisabledForeColor = System.Drawing.Color.Black
        Me.txtBikou_Like.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou_Like.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBikou_Like.HighlightText = True
        Me.txtBikou_Like.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou_Like.Location = New System.Drawing.Point(86, 1)
        Me.txtBikou_Like.MaxLength = 20
        Me.txtBikou_Like.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou_Like.Name = "txtBikou_Like"
        Me.txtBikou_Like.Size = New System.Drawing.Size(125, 19)
        Me.txtBikou_Like.TabIndex = 1
        Me.txtBikou_Like.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(211, 1)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 19)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "を含む"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlJoken2Line_4
        '
        Me.pnlJoken2Line_4.Controls.Add(Me.lblKenmei_Fukumu)
        Me.pnlJoken2Line_4.Controls.Add(Me.txtKenmei_Like)
        Me.pnlJoken2Line_4.Controls.Add(Me.lblKenmei_Title)
        Me.pnlJoken2Line_4.Controls.Add(Me.Label5)
        Me.pnlJoken2Line_4.Controls.Add(Me.txtJyuYmd_Fr)
        Me.pnlJoken2Line_4.Controls.Add(Me.Label6)
        Me.pnlJoken2Line_4.Controls.Add(Me.txtJyuYmd_To)
        Me.pnlJoken2Line_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken2Line_4.Location = New System.Drawing.Point(0, 84)
        Me.pnlJoken2Line_4.Name = "pnlJoken2Line_4"
        Me.pnlJoken2Line_4.Size = New System.Drawing.Size(879, 21)
        Me.pnlJoken2Line_4.TabIndex = 89
        '
        'lblKenmei_Fukumu
        '
        Me.lblKenmei_Fukumu.BackColor = System.Drawing.Color.Transparent
        Me.lblKenmei_Fukumu.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Fukumu.Location = New System.Drawing.Point(610, 1)
        Me.lblKenmei_Fukumu.Name = "lblKenmei_Fukumu"
        Me.lblKenmei_Fukumu.Size = New System.Drawing.Size(49, 19)
        Me.lblKenmei_Fukumu.TabIndex = 2
        Me.lblKenmei_Fukumu.Text = "を含む"
        Me.lblKenmei_Fukumu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKenmei_Like
        '
        Me.txtKenmei_Like.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenmei_Like.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKenmei_Like.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei_Like.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKenmei_Like.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKenmei_Like.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKenmei_Like.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKenmei_Like.HighlightText = True
        Me.txtKenmei_Like.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei_Like.Location = New System.Drawing.Point(460, 1)
        Me.txtKenmei_Like.MaxLength = 20
        Me.txtKenmei_Like.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei_Like.Name = "txtKenmei_Like"
        Me.txtKenmei_Like.Size = New System.Drawing.Size(150, 19)
        Me.txtKenmei_Like.TabIndex = 2
        Me.txtKenmei_Like.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(380, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKenmei_Title.TabIndex = 0
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(6, 1)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "受注日"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJyuYmd_Fr
        '
        Me.txtJyuYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJyuYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJyuYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtJyuYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.[All]
        Me.txtJyuYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuYmd_Fr.Location = New System.Drawing.Point(86, 1)
        Me.txtJyuYmd_Fr.Name = "txtJyuYmd_Fr"
        Me.txtJyuYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtJyuYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtJyuYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtJyuYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtJyuYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtJyuYmd_Fr.TabIndex = 0
        Me.txtJyuYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(187, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 21)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJyuYmd_To
        '
        Me.txtJyuYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJyuYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJyuYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtJyuYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.[All]
        Me.txtJyuYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuYmd_To.Location = New System.Drawing.Point(211, 1)
        Me.txtJyuYmd_To.Name = "txtJyuYmd_To"
        Me.txtJyuYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtJyuYmd_To.orgMaxValue = "9999/12/31"
        Me.txtJyuYmd_To.orgMinValue = "0001/01/01"
        Me.txtJyuYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtJyuYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtJyuYmd_To.TabIndex = 1
        Me.txtJyuYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'pnlJoken2Line_3
        '
        Me.pnlJoken2Line_3.Controls.Add(Me.txtTokskTno)
        Me.pnlJoken2Line_3.Controls.Add(Me.lblTokskTno_Title)
        Me.pnlJoken2Line_3.Controls.Add(Me.lblTekiNm_Fukumu)
        Me.pnlJoken2Line_3.Controls.Add(Me.txtTekiNm_Like)
        Me.pnlJoken2Line_3.Controls.Add(Me.lblTekiNm_Title)
        Me.pnlJoken2Line_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken2Line_3.Location = New System.Drawing.Point(0, 63)
        Me.pnlJoken2Line_3.Name = "pnlJoken2Line_3"
        Me.pnlJoken2Line_3.Size = New System.Drawing.Size(879, 21)
        Me.pnlJoken2Line_3.TabIndex = 88
        '
        'txtTokskTno
        '
        Me.txtTokskTno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskTno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskTno.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskTno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskTno.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskTno.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskTno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskTno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskTno.HighlightText = True
        Me.txtTokskTno.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskTno.Location = New System.Drawing.Point(460, 1)
        Me.txtTokskTno.MaxLength = 20
        Me.txtTokskTno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Size = New System.Drawing.Size(150, 19)
        Me.txtTokskTno.TabIndex = 4
        Me.txtTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ"
        '
        'lblTokskTno_Title
        '
        Me.lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTno_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskTno_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTokskTno_Title.Location = New System.Drawing.Point(380, 1)
        Me.lblTokskTno_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskTno_Title.Name = "lblTokskTno_Title"
        Me.lblTokskTno_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblTokskTno_Title.TabIndex = 3
        Me.lblTokskTno_Title.Text = "先方注文No"
        Me.lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTekiNm_Fukumu
        '
        Me.lblTekiNm_Fukumu.BackColor = System.Drawing.Color.Transparent
        Me.lblTekiNm_Fukumu.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm_Fukumu.Location = New System.Drawing.Point(211, 1)
        Me.lblTekiNm_Fukumu.Name = "lblTekiNm_Fukumu"
        Me.lblTekiNm_Fukumu.Size = New System.Drawing.Size(49, 19)
        Me.lblTekiNm_Fukumu.TabIndex = 2
        Me.lblTekiNm_Fukumu.Text = "を含む"
        Me.lblTekiNm_Fukumu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTekiNm_Like
        '
        Me.txtTekiNm_Like.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiNm_Like.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTekiNm_Like.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm_Like.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm_Like.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm_Like.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm_Like.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm_Like.HighlightText = True
        Me.txtTekiNm_Like.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm_Like.Location = New System.Drawing.Point(86, 1)
        Me.txtTekiNm_Like.MaxLength = 20
        Me.txtTekiNm_Like.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiNm_Like.Name = "txtTekiNm_Like"
        Me.txtTekiNm_Like.Size = New System.Drawing.Size(125, 19)
        Me.txtTekiNm_Like.TabIndex = 1
        Me.txtTekiNm_Like.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblTekiNm_Title
        '
        Me.lblTekiNm_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiNm_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTekiNm_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm_Title.Location = New System.Drawing.Point(6, 1)
        Me.lblTekiNm_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm_Title.Name = "lblTekiNm_Title"
        Me.lblTekiNm_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblTekiNm_Title.TabIndex = 0
        Me.lblTekiNm_Title.Text = "摘要"
        Me.lblTekiNm_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlJoken2Line_2
        '
        Me.pnlJoken2Line_2.Controls.Add(Me.lblTanRm)
        Me.pnlJoken2Line_2.Controls.Add(Me.txtTanCd)
        Me.pnlJoken2Line_2.Controls.Add(Me.Label14)
        Me.pnlJoken2Line_2.Controls.Add(Me.lblBukaRm)
        Me.pnlJoken2Line_2.Controls.Add(Me.txtBukaCd)
        Me.pnlJoken2Line_2.Controls.Add(Me.Label11)
        Me.pnlJoken2Line_2.Controls.Add(Me.cboJigyou)
        Me.pnlJoken2Line_2.Controls.Add(Me.Label9)
        Me.pnlJoken2Line_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken2Line_2.Location = New System.Drawing.Point(0, 42)
        Me.pnlJoken2Line_2.Name = "pnlJoken2Line_2"
        Me.pnlJoken2Line_2.Size = New System.Drawing.Size(879, 21)
        Me.pnlJoken2Line_2.TabIndex = 87
        '
        'lblTanRm
        '
        Me.lblTanRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(514, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 7
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(460, 1)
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
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.orgTokskCdText = Nothing
        Me.txtTanCd.Size = New System.Drawing.Size(54, 19)
        Me.txtTanCd.TabIndex = 6
        Me.txtTanCd.Text = "XXXX"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(380, 1)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 19)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "担当者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBukaRm
        '
        Me.lblBukaRm.BackColor = System.Drawing.Color.Transparent
        Me.lblBukaRm.ForeColor = System.Drawing.Color.Black
        Me.lblBukaRm.Location = New System.Drawing.Point(290, 1)
        Me.lblBukaRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(80, 19)
        Me.lblBukaRm.TabIndex = 4
        Me.lblBukaRm.Text = "ＫＫＫＫＱ"
        Me.lblBukaRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBukaCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(236, 1)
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
        Me.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtBukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.orgTokskCdText = Nothing
        Me.txtBukaCd.Size = New System.Drawing.Size(54, 19)
        Me.txtBukaCd.TabIndex = 3
        Me.txtBukaCd.Text = "XXXX"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(193, 1)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 19)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "部課"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(86, 1)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(95, 19)
        Me.cboJigyou.Spin.Wrap = False
        Me.cboJigyou.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(6, 1)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "事業所"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlJoken2Line_1
        '
        Me.pnlJoken2Line_1.Controls.Add(Me.cboHinSyu)
        Me.pnlJoken2Line_1.Controls.Add(Me.cboHaitKbn)
        Me.pnlJoken2Line_1.Controls.Add(Me.Label22)
        Me.pnlJoken2Line_1.Controls.Add(Me.lblHaitKbn_Title)
        Me.pnlJoken2Line_1.Controls.Add(Me.txtHaitYmd_To)
        Me.pnlJoken2Line_1.Controls.Add(Me.Label13)
        Me.pnlJoken2Line_1.Controls.Add(Me.txtHaitYmd_Fr)
        Me.pnlJoken2Line_1.Controls.Add(Me.lblHaitYmd_Title)
        Me.pnlJoken2Line_1.Controls.Add(Me.txtStartYmd_To)
        Me.pnlJoken2Line_1.Controls.Add(Me.Label8)
        Me.pnlJoken2Line_1.Controls.Add(Me.txtStartYmd_Fr)
        Me.pnlJoken2Line_1.Controls.Add(Me.lblStartYmd_Title)
        Me.pnlJoken2Line_1.Controls.Add(Me.Label3)
        Me.pnlJoken2Line_1.Controls.Add(Me.pnlSyukkaFl)
        Me.pnlJoken2Line_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken2Line_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlJoken2Line_1.Name = "pnlJoken2Line_1"
        Me.pnlJoken2Line_1.Size = New System.Drawing.Size(879, 42)
        Me.pnlJoken2Line_1.TabIndex = 85
        '
        'cboHinSyu
        '
        Me.cboHinSyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHinSyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyu.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboHinSyu.DisabledForeColor = System.Drawing.Color.Black
        Me.cboHinSyu.DropDown.AllowResize = False
        Me.cboHinSyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinSyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHinSyu.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboHinSyu.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyu.ListHeaderPane.Visible = False
        Me.cboHinSyu.Location = New System.Drawing.Point(460, 22)
        Me.cboHinSyu.Name = "cboHinSyu"
        Me.cboHinSyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyu.Size = New System.Drawing.Size(85, 19)
        Me.cboHinSyu.Spin.Wrap = False
        Me.cboHinSyu.TabIndex = 13
        '
        'cboHaitKbn
        '
        Me.cboHaitKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHaitKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHaitKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboHaitKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboHaitKbn.DropDown.AllowResize = False
        Me.cboHaitKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHaitKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHaitKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHaitKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboHaitKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboHaitKbn.ListHeaderPane.Visible = False
        Me.cboHaitKbn.Location = New System.Drawing.Point(740, 2)
        Me.cboHaitKbn.Name = "cboHaitKbn"
        Me.cboHaitKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHaitKbn.Size = New System.Drawing.Size(54, 19)
        Me.cboHaitKbn.Spin.Wrap = False
        Me.cboHaitKbn.TabIndex = 7
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(380, 22)
        Me.Label22.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 19)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "商品種別"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaitKbn_Title
        '
        Me.lblHaitKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitKbn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHaitKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitKbn_Title.Location = New System.Drawing.Point(660, 2)
        Me.lblHaitKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitKbn_Title.Name = "lblHaitKbn_Title"
        Me.lblHaitKbn_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblHaitKbn_Title.TabIndex = 6
        Me.lblHaitKbn_Title.Text = "配達区分"
        Me.lblHaitKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHaitYmd_To
        '
        Me.txtHaitYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHaitYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHaitYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.[All]
        Me.txtHaitYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmd_To.Location = New System.Drawing.Point(211, 22)
        Me.txtHaitYmd_To.Name = "txtHaitYmd_To"
        Me.txtHaitYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtHaitYmd_To.orgMaxValue = "9999/12/31"
        Me.txtHaitYmd_To.orgMinValue = "0001/01/01"
        Me.txtHaitYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHaitYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtHaitYmd_To.TabIndex = 11
        Me.txtHaitYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(187, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 18)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "～"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHaitYmd_Fr
        '
        Me.txtHaitYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHaitYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHaitYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.[All]
        Me.txtHaitYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmd_Fr.Location = New System.Drawing.Point(86, 22)
        Me.txtHaitYmd_Fr.Name = "txtHaitYmd_Fr"
        Me.txtHaitYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtHaitYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtHaitYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtHaitYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHaitYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtHaitYmd_Fr.TabIndex = 9
        Me.txtHaitYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblHaitYmd_Title
        '
        Me.lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd_Title.Location = New System.Drawing.Point(6, 22)
        Me.lblHaitYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd_Title.Name = "lblHaitYmd_Title"
        Me.lblHaitYmd_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblHaitYmd_Title.TabIndex = 8
        Me.lblHaitYmd_Title.Text = "配達日"
        Me.lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStartYmd_To
        '
        Me.txtStartYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtStartYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtStartYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtStartYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtStartYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.[All]
        Me.txtStartYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmd_To.Location = New System.Drawing.Point(211, 1)
        Me.txtStartYmd_To.Name = "txtStartYmd_To"
        Me.txtStartYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtStartYmd_To.orgMaxValue = "9999/12/31"
        Me.txtStartYmd_To.orgMinValue = "0001/01/01"
        Me.txtStartYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtStartYmd_To.TabIndex = 3
        Me.txtStartYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(187, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 18)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "～"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStartYmd_Fr
        '
        Me.txtStartYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtStartYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtStartYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtStartYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtStartYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.[All]
        Me.txtStartYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmd_Fr.Location = New System.Drawing.Point(86, 1)
        Me.txtStartYmd_Fr.Name = "txtStartYmd_Fr"
        Me.txtStartYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtStartYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtStartYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtStartYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtStartYmd_Fr.TabIndex = 1
        Me.txtStartYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblStartYmd_Title
        '
        Me.lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblStartYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStartYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblStartYmd_Title.Location = New System.Drawing.Point(6, 1)
        Me.lblStartYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblStartYmd_Title.Name = "lblStartYmd_Title"
        Me.lblStartYmd_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblStartYmd_Title.TabIndex = 0
        Me.lblStartYmd_Title.Text = "開始日"
        Me.lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(380, 2)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "出荷区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSyukkaFl
        '
        Me.pnlSyukkaFl.BackColor = System.Drawing.Color.Transparent
        Me.pnlSyukkaFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSyukkaFl.Controls.Add(Me.radSyukkaFl_Any)
        Me.pnlSyukkaFl.Controls.Add(Me.radSyukkaFl_All)
        Me.pnlSyukkaFl.Controls.Add(Me.radSyukkaFl_Mi)
        Me.pnlSyukkaFl.Location = New System.Drawing.Point(460, 2)
        Me.pnlSyukkaFl.Name = "pnlSyukkaFl"
        Me.pnlSyukkaFl.Size = New System.Drawing.Size(180, 19)
        Me.pnlSyukkaFl.TabIndex = 5
        '
        'radSyukkaFl_Any
        '
        Me.radSyukkaFl_Any.AutoSize = True
        Me.radSyukkaFl_Any.Checked = True
        Me.radSyukkaFl_Any.Location = New System.Drawing.Point(122, 0)
        Me.radSyukkaFl_Any.Name = "radSyukkaFl_Any"
        Me.radSyukkaFl_Any.Size = New System.Drawing.Size(53, 17)
        Me.radSyukkaFl_Any.TabIndex = 2
        Me.radSyukkaFl_Any.TabStop = True
        Me.radSyukkaFl_Any.Text = "全て"
        Me.radSyukkaFl_Any.UseVisualStyleBackColor = True
        '
        'radSyukkaFl_All
        '
        Me.radSyukkaFl_All.AutoSize = True
        Me.radSyukkaFl_All.Location = New System.Drawing.Point(63, 0)
        Me.radSyukkaFl_All.Name = "radSyukkaFl_All"
        Me.radSyukkaFl_All.Size = New System.Drawing.Size(53, 17)
        Me.radSyukkaFl_All.TabIndex = 1
        Me.radSyukkaFl_All.Text = "完納"
        Me.radSyukkaFl_All.UseVisualStyleBackColor = True
        '
        'radSyukkaFl_Mi
        '
        Me.radSyukkaFl_Mi.AutoSize = True
        Me.radSyukkaFl_Mi.Location = New System.Drawing.Point(3, 0)
        Me.radSyukkaFl_Mi.Name = "radSyukkaFl_Mi"
        Me.radSyukkaFl_Mi.Size = New System.Drawing.Size(53, 17)
        Me.radSyukkaFl_Mi.TabIndex = 0
        Me.radSyukkaFl_Mi.Text = "未納"
        Me.radSyukkaFl_Mi.UseVisualStyleBackColor = True
        '
        'grpJoken1
        '
        Me.grpJoken1.BackColor = System.Drawing.Color.Transparent
        Me.grpJoken1.Controls.Add(Me.pnlJoken1)
        Me.grpJoken1.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken1.Location = New System.Drawing.Point(0, 0)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(885, 155)
        Me.grpJoken1.TabIndex = 1
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "検索条件"
        '
        'pnlJoken1
        '
        Me.pnlJoken1.Controls.Add(Me.chkOnlyCar)
        Me.pnlJoken1.Controls.Add(Me.Label12)
        Me.pnlJoken1.Controls.Add(Me.txtKanriNo_Like)
        Me.pnlJoken1.Controls.Add(Me.lblKikaku_Title)
        Me.pnlJoken1.Controls.Add(Me.Panel1)
        Me.pnlJoken1.Controls.Add(Me.lblGenbaNm_Fukumu)
        Me.pnlJoken1.Controls.Add(Me.Label20)
        Me.pnlJoken1.Controls.Add(Me.txtGenbaNm_Like)
        Me.pnlJoken1.Controls.Add(Me.txtHinNm_Like)
        Me.pnlJoken1.Controls.Add(Me.lblSirskRm)
        Me.pnlJoken1.Controls.Add(Me.lblHinRm)
        Me.pnlJoken1.Controls.Add(Me.Label21)
        Me.pnlJoken1.Controls.Add(Me.Label28)
        Me.pnlJoken1.Controls.Add(Me.txtSirskCd)
        Me.pnlJoken1.Controls.Add(Me.txtHinCd)
        Me.pnlJoken1.Controls.Add(Me.lblGenbaRm)
        Me.pnlJoken1.Controls.Add(Me.Label7)
        Me.pnlJoken1.Controls.Add(Me.Label18)
        Me.pnlJoken1.Controls.Add(Me.txtGenbaCd)
        Me.pnlJoken1.Controls.Add(Me.Label26)
        Me.pnlJoken1.Controls.Add(Me.Label15)
        Me.pnlJoken1.Controls.Add(Me.txtLastChgYmd_Fr)
        Me.pnlJoken1.Controls.Add(Me.Label17)
        Me.pnlJoken1.Controls.Add(Me.pnlSortOrder)
        Me.pnlJoken1.Controls.Add(Me.pnlSortField)
        Me.pnlJoken1.Controls.Add(Me.btnSearch)
        Me.pnlJoken1.Controls.Add(Me.txtJyuNo)
        Me.pnlJoken1.Controls.Add(Me.Label2)
        Me.pnlJoken1.Controls.Add(Me.lblTokskRm)
        Me.pnlJoken1.Controls.Add(Me.txtTokskCd)
        Me.pnlJoken1.Controls.Add(Me.Label1)
        Me.pnlJoken1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken1.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken1.Name = "pnlJoken1"
        Me.pnlJoken1.Size = New System.Drawing.Size(879, 136)
        Me.pnlJoken1.TabIndex = 0
        '
        'chkOnlyCar
        '
        Me.chkOnlyCar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOnlyCar.AutoSize = True
        Me.chkOnlyCar.Checked = True
        Me.chkOnlyCar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOnlyCar.Location = New System.Drawing.Point(702, 109)
        Me.chkOnlyCar.Name = "chkOnlyCar"
        Me.chkOnlyCar.Size = New System.Drawing.Size(138, 17)
        Me.chkOnlyCar.TabIndex = 108
        Me.chkOnlyCar.Text = "車両のみ検索する"
        Me.chkOnlyCar.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(610, 85)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 19)
        Me.Label12.TabIndex = 107
        Me.Label12.Text = "を含む"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKanriNo_Like
        '
        Me.txtKanriNo_Like.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKanriNo_Like.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKanriNo_Like.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKanriNo_Like.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKanriNo_Like.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKanriNo_Like.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKanriNo_Like.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKanriNo_Like.HighlightText = True
        Me.txtKanriNo_Like.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKanriNo_Like.Location = New System.Drawing.Point(460, 85)
        Me.txtKanriNo_Like.MaxLength = 20
        Me.txtKanriNo_Like.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKanriNo_Like.Name = "txtKanriNo_Like"
        Me.txtKanriNo_Like.Size = New System.Drawing.Size(150, 19)
        Me.txtKanriNo_Like.TabIndex = 24
        Me.txtKanriNo_Like.Text = "XXXXQXXXXQXXXXQXXXXQ"
        '
        'lblKikaku_Title
        '
        Me.lblKikaku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKikaku_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKikaku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKikaku_Title.Location = New System.Drawing.Point(380, 85)
        Me.lblKikaku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikaku_Title.Name = "lblKikaku_Title"
        Me.lblKikaku_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKikaku_Title.TabIndex = 105
        Me.lblKikaku_Title.Text = "単品管理番号"
        Me.lblKikaku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkTop100)
        Me.Panel1.Location = New System.Drawing.Point(698, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(177, 19)
        Me.Panel1.TabIndex = 103
        '
        'chkTop100
        '
        Me.chkTop100.AutoSize = True
        Me.chkTop100.Checked = True
        Me.chkTop100.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTop100.Location = New System.Drawing.Point(3, 1)
        Me.chkTop100.Name = "chkTop100"
        Me.chkTop100.Size = New System.Drawing.Size(159, 17)
        Me.chkTop100.TabIndex = 1
        Me.chkTop100.Text = "上位100件を抜粋する"
        Me.chkTop100.UseVisualStyleBackColor = True
        '
        'lblGenbaNm_Fukumu
        '
        Me.lblGenbaNm_Fukumu.BackColor = System.Drawing.Color.Transparent
        Me.lblGenbaNm_Fukumu.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaNm_Fukumu.Location = New System.Drawing.Point(610, 22)
        Me.lblGenbaNm_Fukumu.Name = "lblGenbaNm_Fukumu"
        Me.lblGenbaNm_Fukumu.Size = New System.Drawing.Size(49, 19)
        Me.lblGenbaNm_Fukumu.TabIndex = 12
        Me.lblGenbaNm_Fukumu.Text = "を含む"
        Me.lblGenbaNm_Fukumu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(610, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 19)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "を含む"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtGenbaNm_Like
        '
        Me.txtGenbaNm_Like.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGenbaNm_Like.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGenbaNm_Like.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm_Like.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenbaNm_Like.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenbaNm_Like.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGenbaNm_Like.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaNm_Like.HighlightText = True
        Me.txtGenbaNm_Like.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm_Like.Location = New System.Drawing.Point(460, 22)
        Me.txtGenbaNm_Like.MaxLength = 20
        Me.txtGenbaNm_Like.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGenbaNm_Like.Name = "txtGenbaNm_Like"
        Me.txtGenbaNm_Like.Size = New System.Drawing.Size(150, 19)
        Me.txtGenbaNm_Like.TabIndex = 4
        Me.txtGenbaNm_Like.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinNm_Like
        '
        Me.txtHinNm_Like.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm_Like.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm_Like.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm_Like.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm_Like.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm_Like.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm_Like.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm_Like.HighlightText = True
        Me.txtHinNm_Like.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm_Like.Location = New System.Drawing.Point(460, 64)
        Me.txtHinNm_Like.MaxLength = 20
        Me.txtHinNm_Like.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm_Like.Name = "txtHinNm_Like"
        Me.txtHinNm_Like.Size = New System.Drawing.Size(150, 19)
        Me.txtHinNm_Like.TabIndex = 21
        Me.txtHinNm_Like.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskRm.ForeColor = System.Drawing.Color.Black
        Me.lblSirskRm.Location = New System.Drawing.Point(211, 64)
        Me.lblSirskRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(150, 19)
        Me.lblSirskRm.TabIndex = 21
        Me.lblSirskRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinRm
        '
        Me.lblHinRm.BackColor = System.Drawing.Color.Transparent
        Me.lblHinRm.ForeColor = System.Drawing.Color.Black
        Me.lblHinRm.Location = New System.Drawing.Point(211, 85)
        Me.lblHinRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(150, 19)
        Me.lblHinRm.TabIndex = 24
        Me.lblHinRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHinRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(380, 64)
        Me.Label21.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 19)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "品名"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(380, 22)
        Me.Label28.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 19)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "現場名"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(86, 64)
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
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.orgTokskCdText = Nothing
        Me.txtSirskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtSirskCd.TabIndex = 20
        Me.txtSirskCd.Text = "XXXXQXXXXQXXXX"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(86, 85)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgGenbaCdText = Nothing
        Me.txtHinCd.orgGetSoukoZaikoNotNeed = True
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblHinRm
        Me.txtHinCd.orgNeedHinSyokeihiFl = -1
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.orgTokskCdText = Nothing
        Me.txtHinCd.Size = New System.Drawing.Size(125, 19)
        Me.txtHinCd.TabIndex = 23
        Me.txtHinCd.Text = "XXXXQXXXXQXXXX"
        '
        'lblGenbaRm
        '
        Me.lblGenbaRm.BackColor = System.Drawing.Color.Transparent
        Me.lblGenbaRm.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaRm.Location = New System.Drawing.Point(156, 22)
        Me.lblGenbaRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenbaRm.Name = "lblGenbaRm"
        Me.lblGenbaRm.Size = New System.Drawing.Size(150, 19)
        Me.lblGenbaRm.TabIndex = 9
        Me.lblGenbaRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGenbaRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(6, 64)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 19)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "仕入先"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(6, 85)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 19)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "商品"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGenbaCd
        '
        Me.txtGenbaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGenbaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtGenbaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenbaCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenbaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGenbaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaCd.Format = "Aa9#"
        Me.txtGenbaCd.HighlightText = True
        Me.txtGenbaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGenbaCd.Location = New System.Drawing.Point(86, 22)
        Me.txtGenbaCd.MaxLength = 6
        Me.txtGenbaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGenbaCd.Name = "txtGenbaCd"
        Me.txtGenbaCd.orgGenbaCdText = Nothing
        Me.txtGenbaCd.orgGetSoukoZaikoNotNeed = True
        Me.txtGenbaCd.orgHinBnrCd1Text = Nothing
        Me.txtGenbaCd.orgHinBnrCd2Text = Nothing
        Me.txtGenbaCd.orgHinBnrCd3Text = Nothing
        Me.txtGenbaCd.orgInvalidCdClear = True
        Me.txtGenbaCd.orgLabelNm1 = Nothing
        Me.txtGenbaCd.orgLabelNm2 = Nothing
        Me.txtGenbaCd.orgLabelRm = Me.lblGenbaRm
        Me.txtGenbaCd.orgNeedHinSyokeihiFl = -1
        Me.txtGenbaCd.orgNeedKeyDownSansyo = True
        Me.txtGenbaCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtGenbaCd.orgNeedValidCheck = True
        Me.txtGenbaCd.orgNeedZaikoYou = False
        Me.txtGenbaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtGenbaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Genba
        Me.txtGenbaCd.orgTokskCdText = Me.txtTokskCd
        Me.txtGenbaCd.Size = New System.Drawing.Size(70, 19)
        Me.txtGenbaCd.TabIndex = 3
        Me.txtGenbaCd.Text = "XXXXQX"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(86, 1)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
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
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.orgTokskCdText = Nothing
        Me.txtTokskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd.TabIndex = 0
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm.Location = New System.Drawing.Point(214, 1)
        Me.lblTokskRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm.TabIndex = 2
        Me.lblTokskRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(6, 22)
        Me.Label26.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 19)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "現場"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(187, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "以降"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLastChgYmd_Fr
        '
        Me.txtLastChgYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtLastChgYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLastChgYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtLastChgYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtLastChgYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtLastChgYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.[All]
        Me.txtLastChgYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLastChgYmd_Fr.Location = New System.Drawing.Point(86, 106)
        Me.txtLastChgYmd_Fr.Name = "txtLastChgYmd_Fr"
        Me.txtLastChgYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtLastChgYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtLastChgYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtLastChgYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLastChgYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtLastChgYmd_Fr.TabIndex = 29
        Me.txtLastChgYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(6, 106)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 19)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "最終更新日"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSortOrder
        '
        Me.pnlSortOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSortOrder.BackColor = System.Drawing.Color.Transparent
        Me.pnlSortOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSortOrder.Controls.Add(Me.radSortOrder_Asc)
        Me.pnlSortOrder.Controls.Add(Me.radSortOrder_Desc)
        Me.pnlSortOrder.Location = New System.Drawing.Point(698, 62)
        Me.pnlSortOrder.Name = "pnlSortOrder"
        Me.pnlSortOrder.Size = New System.Drawing.Size(177, 19)
        Me.pnlSortOrder.TabIndex = 102
        '
        'radSortOrder_Asc
        '
        Me.radSortOrder_Asc.AutoSize = True
        Me.radSortOrder_Asc.Location = New System.Drawing.Point(84, 0)
        Me.radSortOrder_Asc.Name = "radSortOrder_Asc"
        Me.radSortOrder_Asc.Size = New System.Drawing.Size(53, 17)
        Me.radSortOrder_Asc.TabIndex = 56
        Me.radSortOrder_Asc.Text = "昇順"
        Me.radSortOrder_Asc.UseVisualStyleBackColor = True
        '
        'radSortOrder_Desc
        '
        Me.radSortOrder_Desc.AutoSize = True
        Me.radSortOrder_Desc.Checked = True
        Me.radSortOrder_Desc.Location = New System.Drawing.Point(3, 0)
        Me.radSortOrder_Desc.Name = "radSortOrder_Desc"
        Me.radSortOrder_Desc.Size = New System.Drawing.Size(53, 17)
        Me.radSortOrder_Desc.TabIndex = 55
        Me.radSortOrder_Desc.TabStop = True
        Me.radSortOrder_Desc.Text = "降順"
        Me.radSortOrder_Desc.UseVisualStyleBackColor = True
        '
        'pnlSortField
        '
        Me.pnlSortField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSortField.BackColor = System.Drawing.Color.Transparent
        Me.pnlSortField.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSortField.Controls.Add(Me.radSortField_MntYmd)
        Me.pnlSortField.Controls.Add(Me.radSortField_DenNo)
        Me.pnlSortField.Controls.Add(Me.radSortField_DenYmd)
        Me.pnlSortField.Location = New System.Drawing.Point(698, 27)
        Me.pnlSortField.Name = "pnlSortField"
        Me.pnlSortField.Size = New System.Drawing.Size(177, 36)
        Me.pnlSortField.TabIndex = 101
        '
        'radSortField_MntYmd
        '
        Me.radSortField_MntYmd.AutoSize = True
        Me.radSortField_MntYmd.Location = New System.Drawing.Point(84, 16)
        Me.radSortField_MntYmd.Name = "radSortField_MntYmd"
        Me.radSortField_MntYmd.Size = New System.Drawing.Size(95, 17)
        Me.radSortField_MntYmd.TabIndex = 2
        Me.radSortField_MntYmd.Text = "更新日付順"
        Me.radSortField_MntYmd.UseVisualStyleBackColor = True
        '
        'radSortField_DenNo
        '
        Me.radSortField_DenNo.AutoSize = True
        Me.radSortField_DenNo.Location = New System.Drawing.Point(3, 16)
        Me.radSortField_DenNo.Name = "radSortField_DenNo"
        Me.radSortField_DenNo.Size = New System.Drawing.Size(81, 17)
        Me.radSortField_DenNo.TabIndex = 1
        Me.radSortField_DenNo.Text = "受注No順"
        Me.radSortField_DenNo.UseVisualStyleBackColor = True
        '
        'radSortField_DenYmd
        '
        Me.radSortField_DenYmd.AutoSize = True
        Me.radSortField_DenYmd.Checked = True
        Me.radSortField_DenYmd.Location = New System.Drawing.Point(3, 0)
        Me.radSortField_DenYmd.Name = "radSortField_DenYmd"
        Me.radSortField_DenYmd.Size = New System.Drawing.Size(137, 17)
        Me.radSortField_DenYmd.TabIndex = 0
        Me.radSortField_DenYmd.TabStop = True
        Me.radSortField_DenYmd.Text = "配達日・受注No順"
        Me.radSortField_DenYmd.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(741, 1)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(135, 22)
        Me.btnSearch.TabIndex = 100
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtJyuNo
        '
        Me.txtJyuNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtJyuNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtJyuNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJyuNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtJyuNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuNo.Format = "Aa9"
        Me.txtJyuNo.HighlightText = True
        Me.txtJyuNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNo.Location = New System.Drawing.Point(84, 43)
        Me.txtJyuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtJyuNo.MaxLength = 9
        Me.txtJyuNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNo.Name = "txtJyuNo"
        Me.txtJyuNo.Size = New System.Drawing.Size(74, 19)
        Me.txtJyuNo.TabIndex = 6
        Me.txtJyuNo.Text = "XXXXQXXXX"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 43)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 19)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "受注No"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "得意先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OrderDetailSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(885, 563)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(780, 520)
        Me.Name = "OrderDetailSearchForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = C_GAMEN_NAME
        Me.tlpFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.grpKekka.ResumeLayout(False)
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken2.ResumeLayout(False)
        Me.pnlJoken2.ResumeLayout(False)
        Me.pnlJoken2Line_6.ResumeLayout(False)
        CType(Me.txtInpmanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJoken2Line_5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtBikou_Like, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJoken2Line_4.ResumeLayout(False)
        CType(Me.txtKenmei_Like, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJoken2Line_3.ResumeLayout(False)
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm_Like, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJoken2Line_2.ResumeLayout(False)
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJoken2Line_1.ResumeLayout(False)
        CType(Me.cboHinSyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHaitKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSyukkaFl.ResumeLayout(False)
        Me.pnlSyukkaFl.PerformLayout()
        Me.grpJoken1.ResumeLayout(False)
        Me.pnlJoken1.ResumeLayout(False)
        Me.pnlJoken1.PerformLayout()
        CType(Me.txtKanriNo_Like, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtGenbaNm_Like, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm_Like, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastChgYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSortOrder.ResumeLayout(False)
        Me.pnlSortOrder.PerformLayout()
        Me.pnlSortField.ResumeLayout(False)
        Me.pnlSortField.PerformLayout()
        CType(Me.txtJyuNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
