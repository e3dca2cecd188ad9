Partial Class FRM_LU06_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim FpBaseCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdOutputItem_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdOutputItem_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.spdOutputItem_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.DefaultStyle.CellType = FpBaseCellType3
        Me.spdOutputItem_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet2.DefaultStyle.Locked = True
        Me.spdOutputItem_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdOutputItem_Sheet2.DefaultStyle.Renderer = FpBaseCellType3
        Me.spdOutputItem_Sheet2.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdOutputItem_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdOutputItem_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.GrayAreaBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.spdOutputItem_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdOutputItem_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.RowHeader.Visible = False
        Me.spdOutputItem_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdOutputItem_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.SheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet2.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdOutputItem_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdOutputItem_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLeft.ForeColor = System.Drawing.Color.White
        Me.btnMoveLeft.Location = New System.Drawing.Point(165, 150)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveLeft.TabIndex = 1
        Me.btnMoveLeft.Text = "<　列を左へ移動(&L)"
        Me.btnMoveLeft.UseVisualStyleBackColor = False
        '
        'btnAddColumn
        '
        Me.btnAddColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddColumn.ForeColor = System.Drawing.Color.White
        Me.btnAddColumn.Location = New System.Drawing.Point(497, 150)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(105, 23)
        Me.btnAddColumn.TabIndex = 1
        Me.btnAddColumn.Text = "列を追加(&T)"
        Me.btnAddColumn.UseVisualStyleBackColor = False
        '
        'btnMoveRight
        '
        Me.btnMoveRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveRight.ForeColor = System.Drawing.Color.White
        Me.btnMoveRight.Location = New System.Drawing.Point(322, 150)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveRight.TabIndex = 1
        Me.btnMoveRight.Text = "列を右へ移動(&R) ＞"
        Me.btnMoveRight.UseVisualStyleBackColor = False
        '
        'btnSelectOutput
        '
        Me.btnSelectOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelectOutput.ForeColor = System.Drawing.Color.White
        Me.btnSelectOutput.Location = New System.Drawing.Point(18, 143)
        Me.btnSelectOutput.Name = "btnSelectOutput"
        Me.btnSelectOutput.Size = New System.Drawing.Size(131, 36)
        Me.btnSelectOutput.TabIndex = 1
        Me.btnSelectOutput.Text = "出力項目変更(&C)"
        Me.btnSelectOutput.UseVisualStyleBackColor = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.pnlTab1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(786, 273)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "抜粋条件(基本情報)"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlTab1
        '
        Me.pnlTab1.Controls.Add(Me.Label26)
        Me.pnlTab1.Controls.Add(Me.lblUnsoTanRm)
        Me.pnlTab1.Controls.Add(Me.txtUnsoTanCd)
        Me.pnlTab1.Controls.Add(Me.txtTokskCdTo)
        Me.pnlTab1.Controls.Add(Me.lblTokskRmTo)
        Me.pnlTab1.Controls.Add(Me.Label20)
        Me.pnlTab1.Controls.Add(Me.Label4)
        Me.pnlTab1.Controls.Add(Me.Label8)
        Me.pnlTab1.Controls.Add(Me.txtGenbaNm)
        Me.pnlTab1.Controls.Add(Me.txtChgYmdTo)
        Me.pnlTab1.Controls.Add(Me.txtChgYmdFr)
        Me.pnlTab1.Controls.Add(Me.Label60)
        Me.pnlTab1.Controls.Add(Me.Label61)
        Me.pnlTab1.Controls.Add(Me.lblTokskTnoHukumu)
        Me.pnlTab1.Controls.Add(Me.lblTokskTnoTitle)
        Me.pnlTab1.Controls.Add(Me.txtTokskTno)
        Me.pnlTab1.Controls.Add(Me.pnlTorihiki)
        Me.pnlTab1.Controls.Add(Me.Label5)
        Me.pnlTab1.Controls.Add(Me.Label27)
        Me.pnlTab1.Controls.Add(Me.Label6)
        Me.pnlTab1.Controls.Add(Me.Label31)
        Me.pnlTab1.Controls.Add(Me.Label71)
        Me.pnlTab1.Controls.Add(Me.Label7)
        Me.pnlTab1.Controls.Add(Me.Label15)
        Me.pnlTab1.Controls.Add(Me.Label16)
        Me.pnlTab1.Controls.Add(Me.lblInpmanRm)
        Me.pnlTab1.Controls.Add(Me.Label9)
        Me.pnlTab1.Controls.Add(Me.txtInpman)
        Me.pnlTab1.Controls.Add(Me.lblTekiyouHukumu)
        Me.pnlTab1.Controls.Add(Me.txtTekiyou)
        Me.pnlTab1.Controls.Add(Me.lblKenmeiTitle)
        Me.pnlTab1.Controls.Add(Me.lblMemoHukumu)
        Me.pnlTab1.Controls.Add(Me.lblMemoTitle)
        Me.pnlTab1.Controls.Add(Me.lblKenmeiHukumu)
        Me.pnlTab1.Controls.Add(Me.lblGotantouHukumu)
        Me.pnlTab1.Controls.Add(Me.lblGotantouTitle)
        Me.pnlTab1.Controls.Add(Me.txtMemo)
        Me.pnlTab1.Controls.Add(Me.txtKenmei)
        Me.pnlTab1.Controls.Add(Me.lblTekiyouTitle)
        Me.pnlTab1.Controls.Add(Me.Label14)
        Me.pnlTab1.Controls.Add(Me.txtMitNoFr)
        Me.pnlTab1.Controls.Add(Me.txtGotantou)
        Me.pnlTab1.Controls.Add(Me.txtMitNoTo)
        Me.pnlTab1.Controls.Add(Me.txtJyuNoFr)
        Me.pnlTab1.Controls.Add(Me.txtJyuNoTo)
        Me.pnlTab1.Controls.Add(Me.lblTanRm)
        Me.pnlTab1.Controls.Add(Me.cboJigyou)
        Me.pnlTab1.Controls.Add(Me.txtTokskCdFr)
        Me.pnlTab1.Controls.Add(Me.lblBukaRm)
        Me.pnlTab1.Controls.Add(Me.txtBukaCd)
        Me.pnlTab1.Controls.Add(Me.lblTokskRmFr)
        Me.pnlTab1.Controls.Add(Me.txtTanCd)
        Me.pnlTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab1.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab1.Name = "pnlTab1"
        Me.pnlTab1.Size = New System.Drawing.Size(780, 267)
        Me.pnlTab1.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(422, 80)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 19)
        Me.Label26.TabIndex = 21
        Me.Label26.Text = "運送担当者"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnsoTanRm
        '
        Me.lblUnsoTanRm.AutoSize = True
        Me.lblUnsoTanRm.Location = New System.Drawing.Point(561, 83)
        Me.lblUnsoTanRm.Name = "lblUnsoTanRm"
        Me.lblUnsoTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblUnsoTanRm.TabIndex = 23
        Me.lblUnsoTanRm.Text = "担当略名"
        '
        'txtUnsoTanCd
        '
        Me.txtUnsoTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUnsoTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtUnsoTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUnsoTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtUnsoTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtUnsoTanCd.Format = "Aa9#"
        Me.txtUnsoTanCd.HighlightText = True
        Me.txtUnsoTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUnsoTanCd.Location = New System.Drawing.Point(500, 80)
        Me.txtUnsoTanCd.MaxLength = 4
        Me.txtUnsoTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtUnsoTanCd.Name = "txtUnsoTanCd"
        Me.txtUnsoTanCd.orgGenbaCdText = Nothing
        Me.txtUnsoTanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtUnsoTanCd.orgHinBnrCd1Text = Nothing
        Me.txtUnsoTanCd.orgHinBnrCd2Text = Nothing
        Me.txtUnsoTanCd.orgHinBnrCd3Text = Nothing
        Me.txtUnsoTanCd.orgInvalidCdClear = True
        Me.txtUnsoTanCd.orgLabelNm1 = Nothing
        Me.txtUnsoTanCd.orgLabelNm2 = Nothing
        Me.txtUnsoTanCd.orgLabelRm = Me.lblUnsoTanRm
        Me.txtUnsoTanCd.orgNeedHinSyokeihiFl = -1
        Me.txtUnsoTanCd.orgNeedKeyDownSansyo = True
        Me.txtUnsoTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtUnsoTanCd.orgNeedValidCheck = True
        Me.txtUnsoTanCd.orgNeedZaikoYou = False
        Me.txtUnsoTanCd.orgNotNeedZaikoYou = False
        Me.txtUnsoTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtUnsoTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtUnsoTanCd.orgTokskCdText = Nothing
        Me.txtUnsoTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtUnsoTanCd.TabIndex = 22
        Me.txtUnsoTanCd.Text = "1234"
        '
        'txtTokskCdTo
        '
        Me.txtTokskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtTokskCdTo.Format = "Aa9#"
        Me.txtTokskCdTo.HighlightText = True
        Me.txtTokskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdTo.Location = New System.Drawing.Point(422, 58)
        Me.txtTokskCdTo.MaxLength = 14
        Me.txtTokskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdTo.Name = "txtTokskCdTo"
        Me.txtTokskCdTo.orgGenbaCdText = Nothing
        Me.txtTokskCdTo.orgGetSoukoZaikoNotNeed = True
        Me.txtTokskCdTo.orgHinBnrCd1Text = Nothing
        Me.txtTokskCdTo.orgHinBnrCd2Text = Nothing
        Me.txtTokskCdTo.orgHinBnrCd3Text = Nothing
        Me.txtTokskCdTo.orgInvalidCdClear = True
        Me.txtTokskCdTo.orgLabelNm1 = Nothing
        Me.txtTokskCdTo.orgLabelNm2 = Nothing
        Me.txtTokskCdTo.orgLabelRm = Me.lblTokskRmTo
        Me.txtTokskCdTo.orgNeedHinSyokeihiFl = -1
        Me.txtTokskCdTo.orgNeedKeyDownSansyo = True
        Me.txtTokskCdTo.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTokskCdTo.orgNeedValidCheck = True
        Me.txtTokskCdTo.orgNeedZaikoYou = False
        Me.txtTokskCdTo.orgNotNeedZaikoYou = False
        Me.txtTokskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCdTo.orgTokskCdText = Nothing
        Me.txtTokskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdTo.TabIndex = 16
        Me.txtTokskCdTo.Text = "123456"
        '
        'lblTokskRmTo
        '
        Me.lblTokskRmTo.AutoSize = True
        Me.lblTokskRmTo.Location = New System.Drawing.Point(561, 61)
        Me.lblTokskRmTo.Name = "lblTokskRmTo"
        Me.lblTokskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmTo.TabIndex = 17
        Me.lblTokskRmTo.Text = "得意先略名ＫＫＫＫＱ"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(395, 61)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(21, 13)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "～"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(239, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "を含む"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(8, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "現場名"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGenbaNm
        '
        Me.txtGenbaNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGenbaNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtGenbaNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGenbaNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtGenbaNm.HighlightText = True
        Me.txtGenbaNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm.Location = New System.Drawing.Point(85, 80)
        Me.txtGenbaNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGenbaNm.Name = "txtGenbaNm"
        Me.txtGenbaNm.Size = New System.Drawing.Size(150, 19)
        Me.txtGenbaNm.TabIndex = 19
        Me.txtGenbaNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtChgYmdTo
        '
        Me.txtChgYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChgYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtChgYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdTo.Location = New System.Drawing.Point(631, 190)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.StayFocus
        Me.txtChgYmdTo.orgMaxValue = "9999/12/31"
        Me.txtChgYmdTo.orgMinValue = "0001/01/01"
        Me.txtChgYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtChgYmdTo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F3}, New Object() {Me.txtChgYmdTo, Me.txtChgYmdTo}, New String() {"SwitchDropDown", "SetNow"}))
        Me.txtChgYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtChgYmdTo.TabIndex = 49
        Me.txtChgYmdTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'txtChgYmdFr
        '
        Me.txtChgYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChgYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtChgYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdFr.Location = New System.Drawing.Point(499, 190)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.StayFocus
        Me.txtChgYmdFr.orgMaxValue = "9999/12/31"
        Me.txtChgYmdFr.orgMinValue = "0001/01/01"
        Me.txtChgYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtChgYmdFr.TabIndex = 47
        Me.txtChgYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label60.Location = New System.Drawing.Point(422, 190)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(77, 19)
        Me.Label60.TabIndex = 46
        Me.Label60.Text = "更新日"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(604, 193)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(21, 13)
        Me.Label61.TabIndex = 48
        Me.Label61.Text = "～"
        '
        'lblTokskTnoHukumu
        '
        Me.lblTokskTnoHukumu.AutoSize = True
        Me.lblTokskTnoHukumu.Location = New System.Drawing.Point(656, 127)
        Me.lblTokskTnoHukumu.Name = "lblTokskTnoHukumu"
        Me.lblTokskTnoHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblTokskTnoHukumu.TabIndex = 29
        Me.lblTokskTnoHukumu.Text = "を含む"
        '
        'lblTokskTnoTitle
        '
        Me.lblTokskTnoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTnoTitle.Location = New System.Drawing.Point(422, 124)
        Me.lblTokskTnoTitle.Name = "lblTokskTnoTitle"
        Me.lblTokskTnoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTokskTnoTitle.TabIndex = 27
        Me.lblTokskTnoTitle.Text = "先方注文No"
        Me.lblTokskTnoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskTno
        '
        Me.txtTokskTno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskTno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskTno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskTno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskTno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtTokskTno.HighlightText = True
        Me.txtTokskTno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskTno.Location = New System.Drawing.Point(499, 124)
        Me.txtTokskTno.MaxLength = 20
        Me.txtTokskTno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Size = New System.Drawing.Size(150, 19)
        Me.txtTokskTno.TabIndex = 28
        Me.txtTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ"
        '
        'pnlTorihiki
        '
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiAll)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiKake)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiCash)
        Me.pnlTorihiki.Location = New System.Drawing.Point(500, 168)
        Me.pnlTorihiki.Name = "pnlTorihiki"
        Me.pnlTorihiki.Size = New System.Drawing.Size(264, 19)
        Me.pnlTorihiki.TabIndex = 45
        '
        'radTorihikiAll
        '
        Me.radTorihikiAll.AutoSize = True
        Me.radTorihikiAll.Location = New System.Drawing.Point(11, 1)
        Me.radTorihikiAll.Name = "radTorihikiAll"
        Me.radTorihikiAll.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiAll.TabIndex = 0
        Me.radTorihikiAll.TabStop = True
        Me.radTorihikiAll.Text = "全て"
        Me.radTorihikiAll.UseVisualStyleBackColor = True
        '
        'radTorihikiKake
        '
        Me.radTorihikiKake.AutoSize = True
        Me.radTorihikiKake.Location = New System.Drawing.Point(77, 1)
        Me.radTorihikiKake.Name = "radTorihikiKake"
        Me.radTorihikiKake.Size = New System.Drawing.Size(39, 17)
        Me.radTorihikiKake.TabIndex = 1
        Me.radTorihikiKake.TabStop = True
        Me.radTorihikiKake.Text = "掛"
        Me.radTorihikiKake.UseVisualStyleBackColor = True
        '
        'radTorihikiCash
        '
        Me.radTorihikiCash.AutoSize = True
        Me.radTorihikiCash.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiCash.Location = New System.Drawing.Point(129, 1)
        Me.radTorihikiCash.Name = "radTorihikiCash"
        Me.radTorihikiCash.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiCash.TabIndex = 2
        Me.radTorihikiCash.TabStop = True
        Me.radTorihikiCash.Text = "現金"
        Me.radTorihikiCash.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(422, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "取引対象"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(422, 14)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 19)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "見積No"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(8, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "受注No"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(599, 17)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(21, 13)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "～"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(185, 17)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(21, 13)
        Me.Label71.TabIndex = 2
        Me.Label71.Text = "～"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(8, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "事業所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(422, 36)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(214, 36)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 19)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "部課"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpmanRm
        '
        Me.lblInpmanRm.AutoSize = True
        Me.lblInpmanRm.Location = New System.Drawing.Point(144, 171)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.Size = New System.Drawing.Size(77, 13)
        Me.lblInpmanRm.TabIndex = 43
        Me.lblInpmanRm.Text = "入力者略名"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(8, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "得意先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtInpman
        '
        Me.txtInpman.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtInpman.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtInpman.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtInpman.Format = "Aa9#"
        Me.txtInpman.HighlightText = True
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.Location = New System.Drawing.Point(85, 168)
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
        Me.txtInpman.TabIndex = 42
        Me.txtInpman.Text = "1234"
        '
        'lblTekiyouHukumu
        '
        Me.lblTekiyouHukumu.AutoSize = True
        Me.lblTekiyouHukumu.Location = New System.Drawing.Point(239, 149)
        Me.lblTekiyouHukumu.Name = "lblTekiyouHukumu"
        Me.lblTekiyouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblTekiyouHukumu.TabIndex = 37
        Me.lblTekiyouHukumu.Text = "を含む"
        '
        'txtTekiyou
        '
        Me.txtTekiyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiyou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTekiyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiyou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtTekiyou.HighlightText = True
        Me.txtTekiyou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiyou.Location = New System.Drawing.Point(85, 146)
        Me.txtTekiyou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiyou.Name = "txtTekiyou"
        Me.txtTekiyou.Size = New System.Drawing.Size(150, 19)
        Me.txtTekiyou.TabIndex = 36
        '
        'lblKenmeiTitle
        '
        Me.lblKenmeiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmeiTitle.Location = New System.Drawing.Point(8, 124)
        Me.lblKenmeiTitle.Name = "lblKenmeiTitle"
        Me.lblKenmeiTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblKenmeiTitle.TabIndex = 32
        Me.lblKenmeiTitle.Text = "件名"
        Me.lblKenmeiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMemoHukumu
        '
        Me.lblMemoHukumu.AutoSize = True
        Me.lblMemoHukumu.Location = New System.Drawing.Point(656, 149)
        Me.lblMemoHukumu.Name = "lblMemoHukumu"
        Me.lblMemoHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblMemoHukumu.TabIndex = 40
        Me.lblMemoHukumu.Text = "を含む"
        '
        'lblMemoTitle
        '
        Me.lblMemoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMemoTitle.Location = New System.Drawing.Point(422, 146)
        Me.lblMemoTitle.Name = "lblMemoTitle"
        Me.lblMemoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblMemoTitle.TabIndex = 38
        Me.lblMemoTitle.Text = "メモ"
        Me.lblMemoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKenmeiHukumu
        '
        Me.lblKenmeiHukumu.AutoSize = True
        Me.lblKenmeiHukumu.Location = New System.Drawing.Point(239, 127)
        Me.lblKenmeiHukumu.Name = "lblKenmeiHukumu"
        Me.lblKenmeiHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblKenmeiHukumu.TabIndex = 34
        Me.lblKenmeiHukumu.Text = "を含む"
        '
        'lblGotantouHukumu
        '
        Me.lblGotantouHukumu.AutoSize = True
        Me.lblGotantouHukumu.Location = New System.Drawing.Point(239, 105)
        Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
        Me.lblGotantouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblGotantouHukumu.TabIndex = 26
        Me.lblGotantouHukumu.Text = "を含む"
        '
        'lblGotantouTitle
        '
        Me.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantouTitle.Location = New System.Drawing.Point(8, 102)
        Me.lblGotantouTitle.Name = "lblGotantouTitle"
        Me.lblGotantouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblGotantouTitle.TabIndex = 24
        Me.lblGotantouTitle.Text = "先方担当者"
        Me.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo
        '
        Me.txtMemo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMemo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMemo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtMemo.HighlightText = True
        Me.txtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo.Location = New System.Drawing.Point(500, 146)
        Me.txtMemo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(150, 19)
        Me.txtMemo.TabIndex = 39
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKenmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(86, 124)
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(150, 19)
        Me.txtKenmei.TabIndex = 33
        '
        'lblTekiyouTitle
        '
        Me.lblTekiyouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyouTitle.Location = New System.Drawing.Point(8, 146)
        Me.lblTekiyouTitle.Name = "lblTekiyouTitle"
        Me.lblTekiyouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTekiyouTitle.TabIndex = 35
        Me.lblTekiyouTitle.Text = "摘要"
        Me.lblTekiyouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(8, 168)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 19)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "入力者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMitNoFr
        '
        Me.txtMitNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMitNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtMitNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtMitNoFr.BackColor = System.Drawing.Color.White
        Me.txtMitNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMitNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtMitNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtMitNoFr.Format = "Aa9"
        Me.txtMitNoFr.HighlightText = True
        Me.txtMitNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMitNoFr.Location = New System.Drawing.Point(499, 14)
        Me.txtMitNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMitNoFr.Name = "txtMitNoFr"
        Me.txtMitNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtMitNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtMitNoFr.TabIndex = 2
        Me.txtMitNoFr.Text = "123456789"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(85, 102)
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(150, 19)
        Me.txtGotantou.TabIndex = 25
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtMitNoTo
        '
        Me.txtMitNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMitNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtMitNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtMitNoTo.BackColor = System.Drawing.Color.White
        Me.txtMitNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMitNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtMitNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtMitNoTo.Format = "Aa9"
        Me.txtMitNoTo.HighlightText = True
        Me.txtMitNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMitNoTo.Location = New System.Drawing.Point(626, 14)
        Me.txtMitNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMitNoTo.Name = "txtMitNoTo"
        Me.txtMitNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtMitNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtMitNoTo.TabIndex = 3
        Me.txtMitNoTo.Text = "123456789"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'txtJyuNoFr
        '
        Me.txtJyuNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtJyuNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNoFr.BackColor = System.Drawing.Color.White
        Me.txtJyuNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtJyuNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoFr.Format = "Aa9"
        Me.txtJyuNoFr.HighlightText = True
        Me.txtJyuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoFr.Location = New System.Drawing.Point(85, 14)
        Me.txtJyuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoFr.Name = "txtJyuNoFr"
        Me.txtJyuNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtJyuNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoFr.TabIndex = 0
        Me.txtJyuNoFr.Text = "123456789"
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'txtJyuNoTo
        '
        Me.txtJyuNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtJyuNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNoTo.BackColor = System.Drawing.Color.White
        Me.txtJyuNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtJyuNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoTo.Format = "Aa9"
        Me.txtJyuNoTo.HighlightText = True
        Me.txtJyuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoTo.Location = New System.Drawing.Point(212, 14)
        Me.txtJyuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoTo.Name = "txtJyuNoTo"
        Me.txtJyuNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton12})
        Me.txtJyuNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoTo.TabIndex = 1
        Me.txtJyuNoTo.Text = "123456789"
        '
        'DropDownButton12
        '
        Me.DropDownButton12.Name = "DropDownButton12"
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(561, 39)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 11
        Me.lblTanRm.Text = "担当略名"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(85, 36)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 5
        '
        'txtTokskCdFr
        '
        Me.txtTokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtTokskCdFr.Format = "Aa9#"
        Me.txtTokskCdFr.HighlightText = True
        Me.txtTokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdFr.Location = New System.Drawing.Point(85, 58)
        Me.txtTokskCdFr.MaxLength = 14
        Me.txtTokskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdFr.Name = "txtTokskCdFr"
        Me.txtTokskCdFr.orgGenbaCdText = Nothing
        Me.txtTokskCdFr.orgGetSoukoZaikoNotNeed = True
        Me.txtTokskCdFr.orgHinBnrCd1Text = Nothing
        Me.txtTokskCdFr.orgHinBnrCd2Text = Nothing
        Me.txtTokskCdFr.orgHinBnrCd3Text = Nothing
        Me.txtTokskCdFr.orgInvalidCdClear = True
        Me.txtTokskCdFr.orgLabelNm1 = Nothing
        Me.txtTokskCdFr.orgLabelNm2 = Nothing
        Me.txtTokskCdFr.orgLabelRm = Me.lblTokskRmFr
        Me.txtTokskCdFr.orgNeedHinSyokeihiFl = -1
        Me.txtTokskCdFr.orgNeedKeyDownSansyo = True
        Me.txtTokskCdFr.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTokskCdFr.orgNeedValidCheck = True
        Me.txtTokskCdFr.orgNeedZaikoYou = False
        Me.txtTokskCdFr.orgNotNeedZaikoYou = False
        Me.txtTokskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCdFr.orgTokskCdText = Nothing
        Me.txtTokskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdFr.TabIndex = 13
        Me.txtTokskCdFr.Text = "123456"
        '
        'lblTokskRmFr
        '
        Me.lblTokskRmFr.AutoSize = True
        Me.lblTokskRmFr.Location = New System.Drawing.Point(211, 61)
        Me.lblTokskRmFr.Name = "lblTokskRmFr"
        Me.lblTokskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmFr.TabIndex = 14
        Me.lblTokskRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblBukaRm
        '
        Me.lblBukaRm.AutoSize = True
        Me.lblBukaRm.Location = New System.Drawing.Point(350, 39)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblBukaRm.TabIndex = 8
        Me.lblBukaRm.Text = "部課略名"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(291, 36)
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
        Me.txtBukaCd.orgNotNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.orgTokskCdText = Nothing
        Me.txtBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtBukaCd.TabIndex = 7
        Me.txtBukaCd.Text = "1234"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WithBorderColor
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(500, 36)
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
    End Sub

End Class
