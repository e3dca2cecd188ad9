<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SiteInOutHistoryForm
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtGenbaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(936, 42)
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
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(936, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "現場別入出庫履歴"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(936, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtGenbaCd)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.lblTokskRm)
        Me.Panel1.Controls.Add(Me.txtCd)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(932, 120)
        Me.Panel1.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(242, 71)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(133, 13)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "現場略名ＫＫＫＫＱ"
        '
        'txtGenbaCd
        '
        Me.txtGenbaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGenbaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtGenbaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenbaCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenbaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGenbaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGenbaCd.Format = "Aa9#"
        Me.txtGenbaCd.HighlightText = True
        Me.txtGenbaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGenbaCd.Location = New System.Drawing.Point(113, 68)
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
        Me.txtGenbaCd.orgLabelRm = Me.Label11
        Me.txtGenbaCd.orgNeedKeyDownSansyo = True
        Me.txtGenbaCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtGenbaCd.orgNeedValidCheck = True
        Me.txtGenbaCd.orgNeedZaikoYou = True
        Me.txtGenbaCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtGenbaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Genba
        Me.txtGenbaCd.orgTokskCdText = Me.txtCd
        Me.txtGenbaCd.Size = New System.Drawing.Size(126, 19)
        Me.txtGenbaCd.TabIndex = 7
        Me.txtGenbaCd.Text = "123456"
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(113, 47)
        Me.txtCd.MaxLength = 14
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd.Name = "txtCd"
        Me.txtCd.orgGenbaCdText = Nothing
        Me.txtCd.orgGetSoukoZaikoNotNeed = True
        Me.txtCd.orgHinBnrCd1Text = Nothing
        Me.txtCd.orgHinBnrCd2Text = Nothing
        Me.txtCd.orgHinBnrCd3Text = Nothing
        Me.txtCd.orgInvalidCdClear = True
        Me.txtCd.orgLabelNm1 = Nothing
        Me.txtCd.orgLabelNm2 = Nothing
        Me.txtCd.orgLabelRm = Me.lblTokskRm
        Me.txtCd.orgNeedKeyDownSansyo = True
        Me.txtCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtCd.orgNeedValidCheck = True
        Me.txtCd.orgNeedZaikoYou = True
        Me.txtCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtCd.orgTokskCdText = Nothing
        Me.txtCd.Size = New System.Drawing.Size(126, 19)
        Me.txtCd.TabIndex = 6
        Me.txtCd.Text = "123456"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(242, 50)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 29
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(36, 68)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 19)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "現場"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(36, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "得意先"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikanTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(243, 26)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Undo
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 4
        Me.txtKikanTo.Value = New Date(2010, 7, 5, 14, 3, 27, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikanFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(113, 26)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Undo
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 3
        Me.txtKikanFr.Value = New Date(2010, 7, 5, 14, 3, 28, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(650, 85)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 12
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(544, 85)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 95)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 10
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(218, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "～"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(36, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, XXXXQXXXXQXXX"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Location = New System.Drawing.Point(0, 120)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(932, 366)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 2)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 4
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spdMain_Sheet1.Cells.Get(0, 0).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "ＫＫＫＫＫＫＫＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Sheet1.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "'---,--9"
        Me.spdMain_Sheet1.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(1, 0).ColumnSpan = 2
        Me.spdMain_Sheet1.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spdMain_Sheet1.Cells.Get(1, 0).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spdMain_Sheet1.Cells.Get(1, 1).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Sheet1.Cells.Get(1, 2).Value = "'---,--9"
        Me.spdMain_Sheet1.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Sheet1.Cells.Get(1, 3).Value = "'---,--9"
        Me.spdMain_Sheet1.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "商品コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "単品管理番号"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "上段：入出庫数、下段：残数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "商品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "繰越"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "YY/MM/dd"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 23.0!
        Me.spdMain_Sheet1.Columns.Get(0).Label = "商品名"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 96.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 272.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "繰越"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 65.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "YY/MM/dd"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 65.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FrozenColumnCount = 2
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.Rows.Get(0).Height = 19.0!
        Me.spdMain_Sheet1.Rows.Get(1).Height = 19.0!
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        '
        'GcShortcut1
        '
        '
        'SiteInOutHistoryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(936, 566)
        Me.Name = "FRM_LG08_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.Protect = True
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtGenbaCd As Ctl_GcCdBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents txtCd As Ctl_GcCdBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
