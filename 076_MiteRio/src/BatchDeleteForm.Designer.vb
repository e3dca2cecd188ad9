<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatchDeleteForm
    Inherits FRM_COM01_001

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
        Dim styDelBtn As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim checkBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim namedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim textCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim checkBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Bnr = New FarPoint.Win.Spread.SheetView()
        Me.pnlAllBtn = New System.Windows.Forms.Panel()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAllSelect = New System.Windows.Forms.Button()
        Me.btnAllKaijo = New System.Windows.Forms.Button()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.chkImportFl = New Ctl_ColorCheck()
        Me.lblTitle_Saki = New System.Windows.Forms.Label()
        Me.txtSakiCd = New Ctl_GcCdBox(Me.components)
        Me.lblSihskRm = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtChgYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtChgYmdFr = New Ctl_GcColorDate(Me.components)
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblInpmanRm = New System.Windows.Forms.Label()
        Me.txtInpman = New Ctl_GcCdBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTitle_Inpman = New System.Windows.Forms.Label()
        Me.lblTitle_DenNo = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDenNoFr = New Ctl_GcColorText(Me.components)
        Me.txtDenNoTo = New Ctl_GcColorText(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTitle_Sime = New System.Windows.Forms.Label()
        Me.txtSimeYmd = New Ctl_GcColorDate(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.txtTanCd = New Ctl_GcCdBox(Me.components)
        Me.txtDenYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtDenYmdFr = New Ctl_GcColorDate(Me.components)
        Me.lblTitle_DenYmd = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlDenpyo = New System.Windows.Forms.Panel()
        Me.radJyu = New Ctl_ColorRadio()
        Me.radSir = New Ctl_ColorRadio()
        Me.radHtu = New Ctl_ColorRadio()
        Me.radNyk = New Ctl_ColorRadio()
        Me.radSha = New Ctl_ColorRadio()
        Me.radUri = New Ctl_ColorRadio()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Bnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAllBtn.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlJoken.SuspendLayout()
        CType(Me.txtSakiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDenpyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 406)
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
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "伝票一括削除"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 372)
        Me.pnl1.TabIndex = 1
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.spd1)
        Me.pnlItiran.Controls.Add(Me.pnlAllBtn)
        Me.pnlItiran.Controls.Add(Me.pnlJoken)
        Me.pnlItiran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItiran.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(790, 370)
        Me.pnlItiran.TabIndex = 1
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0, "
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 201)
        Me.spd1.Name = "spd1"
        styDelBtn.BackColor = System.Drawing.Color.Empty
        styDelBtn.CellType = checkBoxCellType1
        styDelBtn.ForeColor = System.Drawing.Color.Empty
        styDelBtn.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        styDelBtn.Locked = False
        styDelBtn.Renderer = checkBoxCellType1
        namedStyle1.BackColor = System.Drawing.Color.Empty
        namedStyle1.CellType = textCellType1
        namedStyle1.ForeColor = System.Drawing.Color.Empty
        namedStyle1.Locked = True
        namedStyle1.Renderer = textCellType1
        namedStyle1.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {styDelBtn, namedStyle1})
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Bnr})
        Me.spd1.Size = New System.Drawing.Size(790, 169)
        Me.spd1.TabIndex = 18
        Me.spd1.SetViewportLeftColumn(0, 0, 2)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Bnr
        '
        Me.spd1_Bnr.Reset()
        Me.spd1_Bnr.SheetName = "Sheet1"
        '
        'Formulas and custom names must be loaded with R1C1 reference style
        '
        Me.spd1_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Bnr.ColumnCount = 489
        Me.spd1_Bnr.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Bnr.Cells.Get(0, 0).CellType = checkBoxCellType2
        Me.spd1_Bnr.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Bnr.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spd1_Bnr.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Bnr.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Bnr.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Bnr.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Bnr.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Bnr.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Bnr.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Bnr.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Bnr.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Bnr.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Bnr.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Bnr.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Bnr.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spd1_Bnr.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Bnr.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Bnr.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Bnr.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Bnr.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Bnr.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Bnr.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Bnr.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spd1_Bnr.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.Columns.Get(0).Label = "削除"
        Me.spd1_Bnr.Columns.Get(0).Width = 37.0!
        Me.spd1_Bnr.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Bnr.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Bnr.DefaultStyle.Locked = False
        Me.spd1_Bnr.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Bnr.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Bnr.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Bnr.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Bnr.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Bnr.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Bnr.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Bnr.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Bnr.FilterBarHeaderStyle.Locked = False
        Me.spd1_Bnr.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Bnr.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Bnr.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.FrozenColumnCount = 2
        Me.spd1_Bnr.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Bnr.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.Protect = True
        Me.spd1_Bnr.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Bnr.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Bnr.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Bnr.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Bnr.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Bnr.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Bnr.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Bnr.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Bnr.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Bnr.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Bnr.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Bnr.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Bnr.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Bnr.SheetCornerStyle.Locked = False
        Me.spd1_Bnr.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Bnr.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Bnr.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Bnr.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Bnr.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'Formulas and custom names must be loaded with R1C1 reference style
        '
        Me.spd1_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlAllBtn
        '
        Me.pnlAllBtn.Controls.Add(Me.lblWarning)
        Me.pnlAllBtn.Controls.Add(Me.Panel1)
        Me.pnlAllBtn.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAllBtn.Location = New System.Drawing.Point(0, 169)
        Me.pnlAllBtn.Name = "pnlAllBtn"
        Me.pnlAllBtn.Size = New System.Drawing.Size(790, 32)
        Me.pnlAllBtn.TabIndex = 20
        '
        'lblWarning
        '
        Me.lblWarning.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWarning.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.Blue
        Me.lblWarning.Location = New System.Drawing.Point(0, 0)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Padding = New System.Windows.Forms.Padding(3)
        Me.lblWarning.Size = New System.Drawing.Size(481, 32)
        Me.lblWarning.TabIndex = 47
        Me.lblWarning.Text = "注意事項" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "です"
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAllSelect)
        Me.Panel1.Controls.Add(Me.btnAllKaijo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(481, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(309, 32)
        Me.Panel1.TabIndex = 48
        '
        'btnAllSelect
        '
        Me.btnAllSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllSelect.ForeColor = System.Drawing.Color.White
        Me.btnAllSelect.Location = New System.Drawing.Point(11, 3)
        Me.btnAllSelect.Name = "btnAllSelect"
        Me.btnAllSelect.Size = New System.Drawing.Size(100, 27)
        Me.btnAllSelect.TabIndex = 13
        Me.btnAllSelect.Text = "全て選択(&A)"
        Me.btnAllSelect.UseVisualStyleBackColor = False
        '
        'btnAllKaijo
        '
        Me.btnAllKaijo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllKaijo.ForeColor = System.Drawing.Color.White
        Me.btnAllKaijo.Location = New System.Drawing.Point(115, 3)
        Me.btnAllKaijo.Name = "btnAllKaijo"
        Me.btnAllKaijo.Size = New System.Drawing.Size(100, 27)
        Me.btnAllKaijo.TabIndex = 13
        Me.btnAllKaijo.Text = "全て解除(&C)"
        Me.btnAllKaijo.UseVisualStyleBackColor = False
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.ProgressBar1)
        Me.pnlJoken.Controls.Add(Me.chkImportFl)
        Me.pnlJoken.Controls.Add(Me.lblTitle_Saki)
        Me.pnlJoken.Controls.Add(Me.txtSakiCd)
        Me.pnlJoken.Controls.Add(Me.lblSihskRm)
        Me.pnlJoken.Controls.Add(Me.Label4)
        Me.pnlJoken.Controls.Add(Me.txtChgYmdTo)
        Me.pnlJoken.Controls.Add(Me.txtChgYmdFr)
        Me.pnlJoken.Controls.Add(Me.Label18)
        Me.pnlJoken.Controls.Add(Me.Label26)
        Me.pnlJoken.Controls.Add(Me.lblInpmanRm)
        Me.pnlJoken.Controls.Add(Me.txtInpman)
        Me.pnlJoken.Controls.Add(Me.Label3)
        Me.pnlJoken.Controls.Add(Me.lblTitle_Inpman)
        Me.pnlJoken.Controls.Add(Me.lblTitle_DenNo)
        Me.pnlJoken.Controls.Add(Me.Label12)
        Me.pnlJoken.Controls.Add(Me.txtDenNoFr)
        Me.pnlJoken.Controls.Add(Me.txtDenNoTo)
        Me.pnlJoken.Controls.Add(Me.Label2)
        Me.pnlJoken.Controls.Add(Me.Label15)
        Me.pnlJoken.Controls.Add(Me.lblTitle_Sime)
        Me.pnlJoken.Controls.Add(Me.txtSimeYmd)
        Me.pnlJoken.Controls.Add(Me.lblTanRm)
        Me.pnlJoken.Controls.Add(Me.cboJigyou)
        Me.pnlJoken.Controls.Add(Me.txtTanCd)
        Me.pnlJoken.Controls.Add(Me.txtDenYmdTo)
        Me.pnlJoken.Controls.Add(Me.txtDenYmdFr)
        Me.pnlJoken.Controls.Add(Me.lblTitle_DenYmd)
        Me.pnlJoken.Controls.Add(Me.Label6)
        Me.pnlJoken.Controls.Add(Me.Label1)
        Me.pnlJoken.Controls.Add(Me.pnlDenpyo)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(790, 169)
        Me.pnlJoken.TabIndex = 19
        '
        'chkImportFl
        '
        Me.chkImportFl.AutoSize = True
        Me.chkImportFl.Location = New System.Drawing.Point(96, 140)
        Me.chkImportFl.Name = "chkImportFl"
        Me.chkImportFl.Size = New System.Drawing.Size(68, 17)
        Me.chkImportFl.TabIndex = 12
        Me.chkImportFl.Text = "ｲﾝﾎﾟｰﾄ"
        Me.chkImportFl.UseVisualStyleBackColor = True
        '
        'lblTitle_Saki
        '
        Me.lblTitle_Saki.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Saki.Location = New System.Drawing.Point(13, 50)
        Me.lblTitle_Saki.Name = "lblTitle_Saki"
        Me.lblTitle_Saki.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Saki.TabIndex = 52
        Me.lblTitle_Saki.Text = "支払先"
        Me.lblTitle_Saki.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSakiCd
        '
        Me.txtSakiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSakiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtSakiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtSakiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSakiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSakiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSakiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSakiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSakiCd.Format = "Aa9#"
        Me.txtSakiCd.HighlightText = True
        Me.txtSakiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSakiCd.Location = New System.Drawing.Point(90, 50)
        Me.txtSakiCd.MaxLength = 14
        Me.txtSakiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSakiCd.Name = "txtSakiCd"
        Me.txtSakiCd.orgGenbaCdText = Nothing
        Me.txtSakiCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSakiCd.orgHinBnrCd1Text = Nothing
        Me.txtSakiCd.orgHinBnrCd2Text = Nothing
        Me.txtSakiCd.orgHinBnrCd3Text = Nothing
        Me.txtSakiCd.orgInvalidCdClear = False
        Me.txtSakiCd.orgLabelNm1 = Nothing
        Me.txtSakiCd.orgLabelNm2 = Nothing
        Me.txtSakiCd.orgLabelRm = Me.lblSihskRm
        Me.txtSakiCd.orgNeedHinSyokeihiFl = -1
        Me.txtSakiCd.orgNeedKeyDownSansyo = True
        Me.txtSakiCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSakiCd.orgNeedValidCheck = True
        Me.txtSakiCd.orgNeedZaikoYou = False
        Me.txtSakiCd.orgNotNeedZaikoYou = False
        Me.txtSakiCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSakiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSakiCd.orgTokskCdText = Nothing
        Me.txtSakiCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSakiCd.TabIndex = 1
        Me.txtSakiCd.Text = "12345678901234"
        '
        'lblSihskRm
        '
        Me.lblSihskRm.AutoSize = True
        Me.lblSihskRm.Location = New System.Drawing.Point(217, 53)
        Me.lblSihskRm.Name = "lblSihskRm"
        Me.lblSihskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSihskRm.TabIndex = 53
        Me.lblSihskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "出力条件"
        '
        'txtChgYmdTo
        '
        Me.txtChgYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtChgYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtChgYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtChgYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChgYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdTo.Location = New System.Drawing.Point(597, 116)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtChgYmdTo.orgMaxValue = "9999/12/31"
        Me.txtChgYmdTo.orgMinValue = "0001/01/01"
        Me.txtChgYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtChgYmdTo.Spin.AllowSpin = False
        Me.txtChgYmdTo.TabIndex = 11
        Me.txtChgYmdTo.Value = New Date(2010, 7, 7, 10, 12, 13, 0)
        '
        'txtChgYmdFr
        '
        Me.txtChgYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtChgYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtChgYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtChgYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChgYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdFr.Location = New System.Drawing.Point(466, 116)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtChgYmdFr.orgMaxValue = "9999/12/31"
        Me.txtChgYmdFr.orgMinValue = "0001/01/01"
        Me.txtChgYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtChgYmdFr.Spin.AllowSpin = False
        Me.txtChgYmdFr.TabIndex = 10
        Me.txtChgYmdFr.Value = New Date(2010, 7, 7, 10, 12, 16, 0)
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(388, 116)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 19)
        Me.Label18.TabIndex = 48
        Me.Label18.Text = "更新日"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(571, 119)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(21, 13)
        Me.Label26.TabIndex = 49
        Me.Label26.Text = "～"
        '
        'lblInpmanRm
        '
        Me.lblInpmanRm.AutoSize = True
        Me.lblInpmanRm.Location = New System.Drawing.Point(151, 120)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.Size = New System.Drawing.Size(77, 13)
        Me.lblInpmanRm.TabIndex = 47
        Me.lblInpmanRm.Text = "入力者略名"
        '
        'txtInpman
        '
        Me.txtInpman.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtInpman.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtInpman.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtInpman.DisabledForeColor = System.Drawing.Color.Black
        Me.txtInpman.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtInpman.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtInpman.Format = "Aa9#"
        Me.txtInpman.HighlightText = True
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.Location = New System.Drawing.Point(90, 116)
        Me.txtInpman.MaxLength = 4
        Me.txtInpman.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.orgGenbaCdText = Nothing
        Me.txtInpman.orgGetSoukoZaikoNotNeed = True
        Me.txtInpman.orgHinBnrCd1Text = Nothing
        Me.txtInpman.orgHinBnrCd2Text = Nothing
        Me.txtInpman.orgHinBnrCd3Text = Nothing
        Me.txtInpman.orgInvalidCdClear = True
        Me.txtInpman.orgLabelNm1 = Nothing
        Me.txtInpman.orgLabelNm2 = Nothing
        Me.txtInpman.orgLabelRm = Me.lblInpmanRm
        Me.txtInpman.orgNeedHinSyokeihiFl = -1
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtInpman.orgNeedValidCheck = True
        Me.txtInpman.orgNeedZaikoYou = False
        Me.txtInpman.orgNotNeedZaikoYou = False
        Me.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtInpman.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.orgTokskCdText = Nothing
        Me.txtInpman.Size = New System.Drawing.Size(55, 19)
        Me.txtInpman.TabIndex = 9
        Me.txtInpman.Text = "1234"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(13, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "他"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle_Inpman
        '
        Me.lblTitle_Inpman.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Inpman.Location = New System.Drawing.Point(13, 116)
        Me.lblTitle_Inpman.Name = "lblTitle_Inpman"
        Me.lblTitle_Inpman.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Inpman.TabIndex = 43
        Me.lblTitle_Inpman.Text = "入力者"
        Me.lblTitle_Inpman.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle_DenNo
        '
        Me.lblTitle_DenNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_DenNo.Location = New System.Drawing.Point(13, 72)
        Me.lblTitle_DenNo.Name = "lblTitle_DenNo"
        Me.lblTitle_DenNo.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_DenNo.TabIndex = 41
        Me.lblTitle_DenNo.Text = "伝票No"
        Me.lblTitle_DenNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(196, 75)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "～"
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtDenNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtDenNoFr.BackColor = System.Drawing.Color.White
        Me.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNoFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtDenNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtDenNoFr.Format = "9"
        Me.txtDenNoFr.HighlightText = True
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoFr.Location = New System.Drawing.Point(90, 72)
        Me.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoFr.TabIndex = 4
        Me.txtDenNoFr.Text = "123456789"
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtDenNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtDenNoTo.BackColor = System.Drawing.Color.White
        Me.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNoTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtDenNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtDenNoTo.Format = "9"
        Me.txtDenNoTo.HighlightText = True
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoTo.Location = New System.Drawing.Point(223, 72)
        Me.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoTo.TabIndex = 5
        Me.txtDenNoTo.Text = "123456789"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(13, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "事業所"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(388, 94)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle_Sime
        '
        Me.lblTitle_Sime.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Sime.Location = New System.Drawing.Point(388, 72)
        Me.lblTitle_Sime.Name = "lblTitle_Sime"
        Me.lblTitle_Sime.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_Sime.TabIndex = 33
        Me.lblTitle_Sime.Text = "支払締日"
        Me.lblTitle_Sime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSimeYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSimeYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSimeYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(466, 72)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtSimeYmd.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd.orgMinValue = "0001/01/01"
        Me.txtSimeYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtSimeYmd.Spin.AllowSpin = False
        Me.txtSimeYmd.TabIndex = 6
        Me.txtSimeYmd.Value = New Date(2010, 7, 7, 10, 14, 11, 0)
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(528, 98)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 39
        Me.lblTanRm.Text = "担当略名"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(90, 94)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 7
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(466, 94)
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
        Me.txtTanCd.orgNotNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.orgTokskCdText = Nothing
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 8
        Me.txtTanCd.Text = "1234"
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(598, 50)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmdTo.Spin.AllowSpin = False
        Me.txtDenYmdTo.TabIndex = 3
        Me.txtDenYmdTo.Value = New Date(2010, 7, 7, 10, 12, 15, 0)
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(466, 50)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmdFr.Spin.AllowSpin = False
        Me.txtDenYmdFr.TabIndex = 2
        Me.txtDenYmdFr.Value = New Date(2010, 7, 7, 10, 12, 16, 0)
        '
        'lblTitle_DenYmd
        '
        Me.lblTitle_DenYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_DenYmd.Location = New System.Drawing.Point(388, 50)
        Me.lblTitle_DenYmd.Name = "lblTitle_DenYmd"
        Me.lblTitle_DenYmd.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle_DenYmd.TabIndex = 19
        Me.lblTitle_DenYmd.Text = "支払日"
        Me.lblTitle_DenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(571, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "～"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(13, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 19)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "伝票"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDenpyo
        '
        Me.pnlDenpyo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDenpyo.Controls.Add(Me.radJyu)
        Me.pnlDenpyo.Controls.Add(Me.radSir)
        Me.pnlDenpyo.Controls.Add(Me.radHtu)
        Me.pnlDenpyo.Controls.Add(Me.radNyk)
        Me.pnlDenpyo.Controls.Add(Me.radSha)
        Me.pnlDenpyo.Controls.Add(Me.radUri)
        Me.pnlDenpyo.Location = New System.Drawing.Point(91, 28)
        Me.pnlDenpyo.Name = "pnlDenpyo"
        Me.pnlDenpyo.Size = New System.Drawing.Size(414, 19)
        Me.pnlDenpyo.TabIndex = 0
        '
        'radJyu
        '
        Me.radJyu.AutoSize = True
        Me.radJyu.Location = New System.Drawing.Point(4, 1)
        Me.radJyu.Name = "radJyu"
        Me.radJyu.Size = New System.Drawing.Size(53, 17)
        Me.radJyu.TabIndex = 0
        Me.radJyu.TabStop = True
        Me.radJyu.Text = "受注"
        Me.radJyu.UseVisualStyleBackColor = True
        '
        'radSir
        '
        Me.radSir.AutoSize = True
        Me.radSir.Location = New System.Drawing.Point(214, 1)
        Me.radSir.Name = "radSir"
        Me.radSir.Size = New System.Drawing.Size(53, 17)
        Me.radSir.TabIndex = 3
        Me.radSir.TabStop = True
        Me.radSir.Text = "仕入"
        Me.radSir.UseVisualStyleBackColor = True
        '
        'radHtu
        '
        Me.radHtu.AutoSize = True
        Me.radHtu.Location = New System.Drawing.Point(144, 1)
        Me.radHtu.Name = "radHtu"
        Me.radHtu.Size = New System.Drawing.Size(53, 17)
        Me.radHtu.TabIndex = 2
        Me.radHtu.TabStop = True
        Me.radHtu.Text = "発注"
        Me.radHtu.UseVisualStyleBackColor = True
        '
        'radNyk
        '
        Me.radNyk.AutoSize = True
        Me.radNyk.Location = New System.Drawing.Point(284, 1)
        Me.radNyk.Name = "radNyk"
        Me.radNyk.Size = New System.Drawing.Size(53, 17)
        Me.radNyk.TabIndex = 4
        Me.radNyk.TabStop = True
        Me.radNyk.Text = "入金"
        Me.radNyk.UseVisualStyleBackColor = True
        '
        'radSha
        '
        Me.radSha.AutoSize = True
        Me.radSha.Location = New System.Drawing.Point(354, 1)
        Me.radSha.Name = "radSha"
        Me.radSha.Size = New System.Drawing.Size(53, 17)
        Me.radSha.TabIndex = 5
        Me.radSha.TabStop = True
        Me.radSha.Text = "支払"
        Me.radSha.UseVisualStyleBackColor = True
        '
        'radUri
        '
        Me.radUri.AutoSize = True
        Me.radUri.Location = New System.Drawing.Point(74, 1)
        Me.radUri.Name = "radUri"
        Me.radUri.Size = New System.Drawing.Size(53, 17)
        Me.radUri.TabIndex = 1
        Me.radUri.TabStop = True
        Me.radUri.Text = "売上"
        Me.radUri.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(597, 140)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 13
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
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
        'bgWorkerHyoji
        '
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(679, 6)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 18)
        Me.ProgressBar1.TabIndex = 54
        Me.ProgressBar1.Value = 50
        '
        'BatchDeleteForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 448)
        Me.Name = "FRM_F16_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Bnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAllBtn.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlJoken.PerformLayout()
        CType(Me.txtSakiCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDenpyo.ResumeLayout(False)
        Me.pnlDenpyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Bnr As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlDenpyo As System.Windows.Forms.Panel
    Friend WithEvents radSha As Ctl_ColorRadio
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtChgYmdTo As Ctl_GcColorDate
    Friend WithEvents txtChgYmdFr As Ctl_GcColorDate
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblInpmanRm As System.Windows.Forms.Label
    Friend WithEvents txtInpman As Ctl_GcCdBox
    Friend WithEvents lblTitle_Inpman As System.Windows.Forms.Label
    Friend WithEvents lblTitle_DenNo As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDenNoFr As Ctl_GcColorText
    Friend WithEvents txtDenNoTo As Ctl_GcColorText
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTitle_Sime As System.Windows.Forms.Label
    Friend WithEvents txtSimeYmd As Ctl_GcColorDate
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents lblTitle_DenYmd As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTitle_Saki As System.Windows.Forms.Label
    Friend WithEvents txtSakiCd As Ctl_GcCdBox
    Friend WithEvents lblSihskRm As System.Windows.Forms.Label
    Friend WithEvents radUri As Ctl_ColorRadio
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents radJyu As Ctl_ColorRadio
    Friend WithEvents radSir As Ctl_ColorRadio
    Friend WithEvents radHtu As Ctl_ColorRadio
    Friend WithEvents radNyk As Ctl_ColorRadio
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkImportFl As Ctl_ColorCheck
    Friend WithEvents pnlAllBtn As System.Windows.Forms.Panel
    Friend WithEvents btnAllKaijo As System.Windows.Forms.Button
    Friend WithEvents btnAllSelect As System.Windows.Forms.Button
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ProgressBar1 As ProgressBar
End Class
