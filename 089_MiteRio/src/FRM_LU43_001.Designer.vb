<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU43_001
    Inherits MiteRio.FRM_COM01_001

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
        Dim cultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim ComplexBorder1 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)))
        Dim ComplexBorder2 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder3 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder4 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder5 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder6 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder7 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder8 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder9 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder10 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder11 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder12 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder13 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim ComplexBorder14 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(0, FarPoint.Win.ComplexBorderSideStyle)), New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray))
        Dim FpSpread1_Sheet1_TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.cboTyohyo = New Ctl_GcColorCombo()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.chkKikanSiyo = New Ctl_ColorCheck()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtKikanFr = New Ctl_GcColorDate()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtKikanTo = New Ctl_GcColorDate()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTitleCdTo2 = New Ctl_GcCdBox()
        Me.lblTitleRmTo2 = New System.Windows.Forms.Label()
        Me.txtKikanFr2 = New Ctl_GcColorDate()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTitle2 = New System.Windows.Forms.Label()
        Me.txtKikanTo2 = New Ctl_GcColorDate()
        Me.txtTitleCdFr2 = New Ctl_GcCdBox()
        Me.lblTitleRmFr2 = New System.Windows.Forms.Label()
        Me.lblTitleRmFr = New System.Windows.Forms.Label()
        Me.txtTitleCdFr = New Ctl_GcCdBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitleCdTo = New Ctl_GcCdBox()
        Me.lblTitleRmTo = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut()
        Me.XlsReport1 = New AdvanceSoftware.VBReport7.Xls.XlsReport()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader.SuspendLayout()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitleCdTo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitleCdFr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitleCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitleCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 450)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 18
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 17
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "売上実績表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 416)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.spd1)
        Me.Panel1.Controls.Add(Me.pnlHeader)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 412)
        Me.Panel1.TabIndex = 0
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Sheet1, Row 0, Column 0, "
        Me.spd1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 172)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.spd1.Size = New System.Drawing.Size(788, 240)
        Me.spd1.TabIndex = 1
        Me.spd1.TabStrip.ActiveSheetTab.BackColor = System.Drawing.Color.White
        Me.spd1.TabStrip.ActiveSheetTab.ForeColor = System.Drawing.Color.Black
        Me.spd1.TabStrip.DefaultSheetTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1.TabStripPlacement = CType(1, FarPoint.Win.Spread.TabStripPlacement)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 10
        Me.spd1_Sheet1.ColumnHeader.RowCount = 3
        Me.spd1_Sheet1.RowCount = 5
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 0).Border = CType(ComplexBorder1, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(0, 1).Border = CType(ComplexBorder2, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(0, 1).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 2).Border = CType(ComplexBorder3, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(0, 2).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 3).Border = CType(ComplexBorder4, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 4).Border = CType(ComplexBorder5, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(0, 4).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 5).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 5).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 6).Border = CType(ComplexBorder6, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(0, 6).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 7).Border = CType(ComplexBorder7, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(0, 7).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 8).Border = CType(ComplexBorder8, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(0, 8).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 9).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 9).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(1, 0).Border = CType(ComplexBorder9, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(1, 1).Border = CType(ComplexBorder10, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(1, 2).Border = CType(ComplexBorder11, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(1, 3).Border = CType(ComplexBorder12, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(1, 6).Border = CType(ComplexBorder13, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.Cells.Get(1, 7).Border = CType(ComplexBorder14, FarPoint.Win.IBorder)
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "　"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "　"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 4
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "集計期間１"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).ColumnSpan = 4
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "集計期間２"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "　"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "返品額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "経費額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "粗利率"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "　"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "返品額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "経費額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "粗利率"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 0).Value = "名称"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 1).Value = "名称"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 2).Value = "売上額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 3).Value = "値引額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 4).Value = "純売上額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 5).Value = "粗利額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 6).Value = "売上額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 7).Value = "値引額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 8).Value = "純売上額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 9).Value = "粗利額"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 18.0!
        Me.spd1_Sheet1.Columns.Get(0).CellType = FpSpread1_Sheet1_TextCellType1
        Me.spd1_Sheet1.Columns.Get(0).Label = "名称"
        Me.spd1_Sheet1.Columns.Get(0).Locked = False
        Me.spd1_Sheet1.Columns.Get(0).Width = 250.0!
        Me.spd1_Sheet1.Columns.Get(1).Label = "名称"
        Me.spd1_Sheet1.Columns.Get(1).Width = 250.0!
        Me.spd1_Sheet1.Columns.Get(2).Label = "売上額"
        Me.spd1_Sheet1.Columns.Get(2).Locked = False
        Me.spd1_Sheet1.Columns.Get(2).Width = 103.0!
        Me.spd1_Sheet1.Columns.Get(3).Label = "値引額"
        Me.spd1_Sheet1.Columns.Get(3).Width = 103.0!
        Me.spd1_Sheet1.Columns.Get(4).Label = "純売上額"
        Me.spd1_Sheet1.Columns.Get(4).Width = 103.0!
        Me.spd1_Sheet1.Columns.Get(5).Label = "粗利額"
        Me.spd1_Sheet1.Columns.Get(5).Width = 103.0!
        Me.spd1_Sheet1.Columns.Get(6).Label = "売上額"
        Me.spd1_Sheet1.Columns.Get(6).Locked = False
        Me.spd1_Sheet1.Columns.Get(6).Width = 103.0!
        Me.spd1_Sheet1.Columns.Get(7).Label = "値引額"
        Me.spd1_Sheet1.Columns.Get(7).Width = 103.0!
        Me.spd1_Sheet1.Columns.Get(8).Label = "純売上額"
        Me.spd1_Sheet1.Columns.Get(8).Width = 103.0!
        Me.spd1_Sheet1.Columns.Get(9).Label = "粗利額"
        Me.spd1_Sheet1.Columns.Get(9).Width = 103.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FrozenTrailingRowCount = 2
        Me.spd1_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None)
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Visible = False
        Me.spd1_Sheet1.Rows.Default.Height = 19.0!
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.btnSyosai)
        Me.pnlHeader.Controls.Add(Me.btnSearch)
        Me.pnlHeader.Controls.Add(Me.cboTyohyo)
        Me.pnlHeader.Controls.Add(Me.chkPreview)
        Me.pnlHeader.Controls.Add(Me.chkKikanSiyo)
        Me.pnlHeader.Controls.Add(Me.Label12)
        Me.pnlHeader.Controls.Add(Me.Label3)
        Me.pnlHeader.Controls.Add(Me.Label2)
        Me.pnlHeader.Controls.Add(Me.txtKikanFr)
        Me.pnlHeader.Controls.Add(Me.Label6)
        Me.pnlHeader.Controls.Add(Me.txtKikanTo)
        Me.pnlHeader.Controls.Add(Me.Label4)
        Me.pnlHeader.Controls.Add(Me.Label10)
        Me.pnlHeader.Controls.Add(Me.txtTitleCdTo2)
        Me.pnlHeader.Controls.Add(Me.txtKikanFr2)
        Me.pnlHeader.Controls.Add(Me.lblTitleRmTo2)
        Me.pnlHeader.Controls.Add(Me.Label9)
        Me.pnlHeader.Controls.Add(Me.lblTitle2)
        Me.pnlHeader.Controls.Add(Me.txtKikanTo2)
        Me.pnlHeader.Controls.Add(Me.txtTitleCdFr2)
        Me.pnlHeader.Controls.Add(Me.lblTitleRmFr)
        Me.pnlHeader.Controls.Add(Me.lblTitleRmFr2)
        Me.pnlHeader.Controls.Add(Me.txtTitleCdFr)
        Me.pnlHeader.Controls.Add(Me.Label7)
        Me.pnlHeader.Controls.Add(Me.lblTitle)
        Me.pnlHeader.Controls.Add(Me.txtTitleCdTo)
        Me.pnlHeader.Controls.Add(Me.lblTitleRmTo)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(788, 172)
        Me.pnlHeader.TabIndex = 0
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(661, 132)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 13
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(555, 132)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 12
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'cboTyohyo
        '
        Me.cboTyohyo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTyohyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTyohyo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTyohyo.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTyohyo.DropDown.AllowResize = False
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTyohyo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTyohyo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTyohyo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTyohyo.ListHeaderPane.Visible = False
        Me.cboTyohyo.Location = New System.Drawing.Point(100, 26)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTyohyo.Size = New System.Drawing.Size(306, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(27, 138)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 11
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'chkKikanSiyo
        '
        Me.chkKikanSiyo.AutoSize = True
        Me.chkKikanSiyo.Location = New System.Drawing.Point(354, 70)
        Me.chkKikanSiyo.Name = "chkKikanSiyo"
        Me.chkKikanSiyo.Size = New System.Drawing.Size(131, 17)
        Me.chkKikanSiyo.TabIndex = 6
        Me.chkKikanSiyo.Text = "期間2を使用する"
        Me.chkKikanSiyo.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "出力条件"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(22, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "帳票種類"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(22, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikanFr.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(100, 47)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(102, 19)
        Me.txtKikanFr.TabIndex = 2
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 18, 1, 8, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(207, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "～"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikanTo.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(230, 47)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(102, 19)
        Me.txtKikanTo.TabIndex = 3
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 18, 1, 6, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(385, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 70
        Me.Label4.Text = "～"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(22, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "期間2"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTitleCdTo2
        '
        Me.txtTitleCdTo2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTitleCdTo2.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTitleCdTo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitleCdTo2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTitleCdTo2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTitleCdTo2.Format = "Aa9#"
        Me.txtTitleCdTo2.HighlightText = True
        Me.txtTitleCdTo2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTitleCdTo2.Location = New System.Drawing.Point(412, 110)
        Me.txtTitleCdTo2.MaxLength = 6
        Me.txtTitleCdTo2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTitleCdTo2.Name = "txtTitleCdTo2"
        Me.txtTitleCdTo2.orgGenbaCdText = Nothing
        Me.txtTitleCdTo2.orgHinBnrCd1Text = Nothing
        Me.txtTitleCdTo2.orgHinBnrCd2Text = Nothing
        Me.txtTitleCdTo2.orgHinBnrCd3Text = Nothing
        Me.txtTitleCdTo2.orgInvalidCdClear = True
        Me.txtTitleCdTo2.orgLabelNm1 = Nothing
        Me.txtTitleCdTo2.orgLabelNm2 = Nothing
        Me.txtTitleCdTo2.orgLabelRm = Me.lblTitleRmTo2
        Me.txtTitleCdTo2.orgNeedKeyDownSansyo = True
        Me.txtTitleCdTo2.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTitleCdTo2.orgNeedValidCheck = True
        Me.txtTitleCdTo2.orgNeedZaikoYou = False
        Me.txtTitleCdTo2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTitleCdTo2.orgTokskCdText = Nothing
        Me.txtTitleCdTo2.Size = New System.Drawing.Size(126, 19)
        Me.txtTitleCdTo2.TabIndex = 10
        Me.txtTitleCdTo2.Text = "123456"
        '
        'lblTitleRmTo2
        '
        Me.lblTitleRmTo2.AutoSize = True
        Me.lblTitleRmTo2.Location = New System.Drawing.Point(544, 113)
        Me.lblTitleRmTo2.Name = "lblTitleRmTo2"
        Me.lblTitleRmTo2.Size = New System.Drawing.Size(147, 13)
        Me.lblTitleRmTo2.TabIndex = 69
        Me.lblTitleRmTo2.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtKikanFr2
        '
        Me.txtKikanFr2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanFr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikanFr2.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtKikanFr2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr2.Location = New System.Drawing.Point(100, 68)
        Me.txtKikanFr2.Name = "txtKikanFr2"
        Me.txtKikanFr2.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanFr2.orgMaxValue = "9999/12/31"
        Me.txtKikanFr2.orgMinValue = "0001/01/01"
        Me.txtKikanFr2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr2.Size = New System.Drawing.Size(102, 19)
        Me.txtKikanFr2.TabIndex = 4
        Me.txtKikanFr2.Value = New Date(2010, 7, 1, 18, 1, 8, 0)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(207, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "～"
        '
        'lblTitle2
        '
        Me.lblTitle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle2.Location = New System.Drawing.Point(22, 110)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle2.TabIndex = 67
        Me.lblTitle2.Text = "得意先"
        Me.lblTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanTo2
        '
        Me.txtKikanTo2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanTo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikanTo2.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtKikanTo2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo2.Location = New System.Drawing.Point(230, 68)
        Me.txtKikanTo2.Name = "txtKikanTo2"
        Me.txtKikanTo2.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanTo2.orgMaxValue = "9999/12/31"
        Me.txtKikanTo2.orgMinValue = "0001/01/01"
        Me.txtKikanTo2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo2.Size = New System.Drawing.Size(102, 19)
        Me.txtKikanTo2.TabIndex = 5
        Me.txtKikanTo2.Value = New Date(2010, 7, 1, 18, 1, 6, 0)
        '
        'txtTitleCdFr2
        '
        Me.txtTitleCdFr2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTitleCdFr2.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTitleCdFr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitleCdFr2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTitleCdFr2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTitleCdFr2.Format = "Aa9#"
        Me.txtTitleCdFr2.HighlightText = True
        Me.txtTitleCdFr2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTitleCdFr2.Location = New System.Drawing.Point(100, 110)
        Me.txtTitleCdFr2.MaxLength = 6
        Me.txtTitleCdFr2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTitleCdFr2.Name = "txtTitleCdFr2"
        Me.txtTitleCdFr2.orgGenbaCdText = Nothing
        Me.txtTitleCdFr2.orgHinBnrCd1Text = Nothing
        Me.txtTitleCdFr2.orgHinBnrCd2Text = Nothing
        Me.txtTitleCdFr2.orgHinBnrCd3Text = Nothing
        Me.txtTitleCdFr2.orgInvalidCdClear = True
        Me.txtTitleCdFr2.orgLabelNm1 = Nothing
        Me.txtTitleCdFr2.orgLabelNm2 = Nothing
        Me.txtTitleCdFr2.orgLabelRm = Me.lblTitleRmFr2
        Me.txtTitleCdFr2.orgNeedKeyDownSansyo = True
        Me.txtTitleCdFr2.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTitleCdFr2.orgNeedValidCheck = True
        Me.txtTitleCdFr2.orgNeedZaikoYou = False
        Me.txtTitleCdFr2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTitleCdFr2.orgTokskCdText = Nothing
        Me.txtTitleCdFr2.Size = New System.Drawing.Size(126, 19)
        Me.txtTitleCdFr2.TabIndex = 9
        Me.txtTitleCdFr2.Text = "123456"
        '
        'lblTitleRmFr2
        '
        Me.lblTitleRmFr2.AutoSize = True
        Me.lblTitleRmFr2.Location = New System.Drawing.Point(232, 113)
        Me.lblTitleRmFr2.Name = "lblTitleRmFr2"
        Me.lblTitleRmFr2.Size = New System.Drawing.Size(147, 13)
        Me.lblTitleRmFr2.TabIndex = 68
        Me.lblTitleRmFr2.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblTitleRmFr
        '
        Me.lblTitleRmFr.AutoSize = True
        Me.lblTitleRmFr.Location = New System.Drawing.Point(232, 92)
        Me.lblTitleRmFr.Name = "lblTitleRmFr"
        Me.lblTitleRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblTitleRmFr.TabIndex = 62
        Me.lblTitleRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtTitleCdFr
        '
        Me.txtTitleCdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTitleCdFr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTitleCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitleCdFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTitleCdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTitleCdFr.Format = "Aa9#"
        Me.txtTitleCdFr.HighlightText = True
        Me.txtTitleCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTitleCdFr.Location = New System.Drawing.Point(100, 89)
        Me.txtTitleCdFr.MaxLength = 6
        Me.txtTitleCdFr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTitleCdFr.Name = "txtTitleCdFr"
        Me.txtTitleCdFr.orgGenbaCdText = Nothing
        Me.txtTitleCdFr.orgHinBnrCd1Text = Nothing
        Me.txtTitleCdFr.orgHinBnrCd2Text = Nothing
        Me.txtTitleCdFr.orgHinBnrCd3Text = Nothing
        Me.txtTitleCdFr.orgInvalidCdClear = True
        Me.txtTitleCdFr.orgLabelNm1 = Nothing
        Me.txtTitleCdFr.orgLabelNm2 = Nothing
        Me.txtTitleCdFr.orgLabelRm = Me.lblTitleRmFr
        Me.txtTitleCdFr.orgNeedKeyDownSansyo = True
        Me.txtTitleCdFr.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTitleCdFr.orgNeedValidCheck = True
        Me.txtTitleCdFr.orgNeedZaikoYou = False
        Me.txtTitleCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTitleCdFr.orgTokskCdText = Nothing
        Me.txtTitleCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtTitleCdFr.TabIndex = 7
        Me.txtTitleCdFr.Text = "123456"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(385, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 64
        Me.Label7.Text = "～"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(22, 89)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTitle.TabIndex = 61
        Me.lblTitle.Text = "得意先"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTitleCdTo
        '
        Me.txtTitleCdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTitleCdTo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTitleCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitleCdTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTitleCdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTitleCdTo.Format = "Aa9#"
        Me.txtTitleCdTo.HighlightText = True
        Me.txtTitleCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTitleCdTo.Location = New System.Drawing.Point(412, 89)
        Me.txtTitleCdTo.MaxLength = 6
        Me.txtTitleCdTo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTitleCdTo.Name = "txtTitleCdTo"
        Me.txtTitleCdTo.orgGenbaCdText = Nothing
        Me.txtTitleCdTo.orgHinBnrCd1Text = Nothing
        Me.txtTitleCdTo.orgHinBnrCd2Text = Nothing
        Me.txtTitleCdTo.orgHinBnrCd3Text = Nothing
        Me.txtTitleCdTo.orgInvalidCdClear = True
        Me.txtTitleCdTo.orgLabelNm1 = Nothing
        Me.txtTitleCdTo.orgLabelNm2 = Nothing
        Me.txtTitleCdTo.orgLabelRm = Me.lblTitleRmTo
        Me.txtTitleCdTo.orgNeedKeyDownSansyo = True
        Me.txtTitleCdTo.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTitleCdTo.orgNeedValidCheck = True
        Me.txtTitleCdTo.orgNeedZaikoYou = False
        Me.txtTitleCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTitleCdTo.orgTokskCdText = Nothing
        Me.txtTitleCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtTitleCdTo.TabIndex = 8
        Me.txtTitleCdTo.Text = "123456"
        '
        'lblTitleRmTo
        '
        Me.lblTitleRmTo.AutoSize = True
        Me.lblTitleRmTo.Location = New System.Drawing.Point(544, 92)
        Me.lblTitleRmTo.Name = "lblTitleRmTo"
        Me.lblTitleRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblTitleRmTo.TabIndex = 63
        Me.lblTitleRmTo.Text = "得意先略名ＫＫＫＫＱ"
        '
        'FRM_LU43_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 492)
        Me.Name = "FRM_LU43_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitleCdTo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitleCdFr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitleCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitleCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtKikanTo2 As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr2 As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTitleCdTo2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTitleRmTo2 As System.Windows.Forms.Label
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    Friend WithEvents txtTitleCdFr2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTitleRmFr2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTitleCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTitleRmTo As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtTitleCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTitleRmFr As System.Windows.Forms.Label
    Friend WithEvents XlsReport1 As AdvanceSoftware.VBReport7.Xls.XlsReport
    Friend WithEvents chkKikanSiyo As MiteRio.Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport7.Xlsx.XlsxReport
    Friend WithEvents cboTyohyo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
