Partial Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001

    '''<summary>
    '''デザイン サポートに必要なメソッドです。
    '''このメソッドの内容をコード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim NumberSignDisplayField1 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField1 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim NumberSignDisplayField2 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField2 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim NumberSignDisplayField3 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField3 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()

        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 356)
        Me.spdMaster.TabIndex = 11
        Me.spdMaster.SetViewportLeftColumn(0, 0, 4)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 501
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.spdMaster_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.Empty
        CType(Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Empty
        CType(Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        CType(Me.spdMaster_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        CType(Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.Empty
        CType(Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Empty
        CType(Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        CType(Me.spdMaster_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        CType(Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Black
        CType(Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        CType(Me.spdMaster_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 31.0!
        Me.spdMaster_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        CType(Me.spdMaster_Sheet1.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.White
        CType(Me.spdMaster_Sheet1.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Black
        CType(Me.spdMaster_Sheet1.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        CType(Me.spdMaster_Sheet1.FilterBar.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.Empty
        CType(Me.spdMaster_Sheet1.FilterBar.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Empty
        CType(Me.spdMaster_Sheet1.FilterBar.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        CType(Me.spdMaster_Sheet1.FilterBarHeaderStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.Empty
        CType(Me.spdMaster_Sheet1.FilterBarHeaderStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Empty
        CType(Me.spdMaster_Sheet1.FilterBarHeaderStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.FrozenColumnCount = 4
        Me.spdMaster_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.Protect = True
        CType(Me.spdMaster_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spdMaster_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.spdMaster_Sheet1.RowHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        CType(Me.spdMaster_Sheet1.RowHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Black
        CType(Me.spdMaster_Sheet1.RowHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        CType(Me.spdMaster_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        CType(Me.spdMaster_Sheet1.SheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        CType(Me.spdMaster_Sheet1.SheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).ForeColor = System.Drawing.Color.Black
        CType(Me.spdMaster_Sheet1.SheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlKobetu
        '
        Me.pnlKobetu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKobetu.Controls.Add(Me.pnlKobetuBody)
        Me.pnlKobetu.Controls.Add(Me.Panel2)
        Me.pnlKobetu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlKobetu.Location = New System.Drawing.Point(43, 50)
        Me.pnlKobetu.Name = "pnlKobetu"
        Me.pnlKobetu.Size = New System.Drawing.Size(830, 438)
        Me.pnlKobetu.TabIndex = 1
        '
        'pnlKobetuBody
        '
        Me.pnlKobetuBody.AutoScroll = True
        Me.pnlKobetuBody.Controls.Add(Me.Panel10)
        Me.pnlKobetuBody.Controls.Add(Me.Panel7)
        Me.pnlKobetuBody.Controls.Add(Me.pnlFurikae)
        Me.pnlKobetuBody.Controls.Add(Me.Panel9)
        Me.pnlKobetuBody.Controls.Add(Me.Panel8)
        Me.pnlKobetuBody.Controls.Add(Me.Panel6)
        Me.pnlKobetuBody.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlKobetuBody.Location = New System.Drawing.Point(20, 41)
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.pnlKobetuBody.Size = New System.Drawing.Size(805, 389)
        Me.pnlKobetuBody.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lblSeiqSim)
        Me.Panel10.Controls.Add(Me.lblSeiqKakutei)
        Me.Panel10.Controls.Add(Me.lblCnter)
        Me.Panel10.Controls.Add(Me.Label24)
        Me.Panel10.Controls.Add(Me.Label18)
        Me.Panel10.Controls.Add(Me.lblInpman)
        Me.Panel10.Controls.Add(Me.lblMntYmd)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 966)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(788, 50)
        Me.Panel10.TabIndex = 5
        '
        'lblSeiqSim
        '
        Me.lblSeiqSim.AutoSize = True
        Me.lblSeiqSim.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeiqSim.Location = New System.Drawing.Point(439, 9)
        Me.lblSeiqSim.Name = "lblSeiqSim"
        Me.lblSeiqSim.Size = New System.Drawing.Size(189, 13)
        Me.lblSeiqSim.TabIndex = 44
        Me.lblSeiqSim.Text = "9999/99/99　請求書発行済み"
        Me.lblSeiqSim.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeiqKakutei
        '
        Me.lblSeiqKakutei.AutoSize = True
        Me.lblSeiqKakutei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeiqKakutei.Location = New System.Drawing.Point(439, 26)
        Me.lblSeiqKakutei.Name = "lblSeiqKakutei"
        Me.lblSeiqKakutei.Size = New System.Drawing.Size(147, 13)
        Me.lblSeiqKakutei.TabIndex = 44
        Me.lblSeiqKakutei.Text = "9999/99/99　請求確定"
        Me.lblSeiqKakutei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCnter
        '
        Me.lblCnter.AutoSize = True
        Me.lblCnter.Location = New System.Drawing.Point(596, 39)
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Size = New System.Drawing.Size(105, 13)
        Me.lblCnter.TabIndex = 197
        Me.lblCnter.Text = "更新回数非表示"
        Me.lblCnter.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(196, 9)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "更新日時"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(11, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 13)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "登録担当者"
        '
        'lblInpman
        '
        Me.lblInpman.AutoSize = True
        Me.lblInpman.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpman.Location = New System.Drawing.Point(95, 9)
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Size = New System.Drawing.Size(77, 13)
        Me.lblInpman.TabIndex = 16
        Me.lblInpman.Text = "登録担当者"
        '
        'lblMntYmd
        '
        Me.lblMntYmd.AutoSize = True
        Me.lblMntYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntYmd.Location = New System.Drawing.Point(279, 9)
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Size = New System.Drawing.Size(140, 13)
        Me.lblMntYmd.TabIndex = 54
        Me.lblMntYmd.Text = "9999/99/99 99:99:99"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label93)
        Me.Panel7.Controls.Add(Me.txtTkaKakeRateKihon)
        Me.Panel7.Controls.Add(Me.Label94)
        Me.Panel7.Controls.Add(Me.Label95)
        Me.Panel7.Controls.Add(Me.cboTkaSyuruiKihon)
        Me.Panel7.Controls.Add(Me.txtHosyoNissu)
        Me.Panel7.Controls.Add(Me.lblHosyoNissu)
        Me.Panel7.Controls.Add(Me.Label74)
        Me.Panel7.Controls.Add(Me.cboKensyuPrnFl)
        Me.Panel7.Controls.Add(Me.Label63)
        Me.Panel7.Controls.Add(Me.cboHikitoriPrnFl)
        Me.Panel7.Controls.Add(Me.cboHosyoSeq)
        Me.Panel7.Controls.Add(Me.Label13)
        Me.Panel7.Controls.Add(Me.Label36)
        Me.Panel7.Controls.Add(Me.lblTokskBnrNm)
        Me.Panel7.Controls.Add(Me.txtTokskBnrCd)
        Me.Panel7.Controls.Add(Me.txtTokskKbn5)
        Me.Panel7.Controls.Add(Me.Label28)
        Me.Panel7.Controls.Add(Me.lblTokskKbn1)
        Me.Panel7.Controls.Add(Me.Label65)
        Me.Panel7.Controls.Add(Me.lblTokskKbn2)
        Me.Panel7.Controls.Add(Me.cboNhnPrnFl)
        Me.Panel7.Controls.Add(Me.Label54)
        Me.Panel7.Controls.Add(Me.Label44)
        Me.Panel7.Controls.Add(Me.lblTokskKbn3)
        Me.Panel7.Controls.Add(Me.lblTokskKbn4)
        Me.Panel7.Controls.Add(Me.Label61)
        Me.Panel7.Controls.Add(Me.txtTkaKakeRateRent)
        Me.Panel7.Controls.Add(Me.txtTkaKakeRate)
        Me.Panel7.Controls.Add(Me.lblTokskKbn5)
        Me.Panel7.Controls.Add(Me.txtTokskKbn1)
        Me.Panel7.Controls.Add(Me.Label51)
        Me.Panel7.Controls.Add(Me.Label20)
        Me.Panel7.Controls.Add(Me.txtTokskKbn2)
        Me.Panel7.Controls.Add(Me.txtTokskKbn3)
        Me.Panel7.Controls.Add(Me.txtTokskKbn4)
        Me.Panel7.Controls.Add(Me.Label50)
        Me.Panel7.Controls.Add(Me.Label41)
        Me.Panel7.Controls.Add(Me.Label16)
        Me.Panel7.Controls.Add(Me.cboTkaSyuruiRent)
        Me.Panel7.Controls.Add(Me.cboNhnSeqPrnFl)
        Me.Panel7.Controls.Add(Me.cboTkaSyurui)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 794)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(788, 172)
        Me.Panel7.TabIndex = 4
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label93.Location = New System.Drawing.Point(798, 49)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(21, 13)
        Me.Label93.TabIndex = 201
        Me.Label93.Text = "％"
        '
        'txtTkaKakeRateKihon
        '
        Me.txtTkaKakeRateKihon.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTkaKakeRateKihon.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField1.GroupSizes = New Integer() {0}
        Me.txtTkaKakeRateKihon.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField1, NumberIntegerPartDisplayField1})
        Me.txtTkaKakeRateKihon.DropDown.AllowDrop = False
        Me.txtTkaKakeRateKihon.Fields.DecimalPart.MaxDigits = 0
        Me.txtTkaKakeRateKihon.Fields.IntegerPart.GroupSizes = New Integer() {0}
        Me.txtTkaKakeRateKihon.Fields.IntegerPart.MaxDigits = 9
        Me.txtTkaKakeRateKihon.Fields.IntegerPart.MinDigits = 1
        Me.txtTkaKakeRateKihon.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTkaKakeRateKihon.HighlightText = True
        Me.txtTkaKakeRateKihon.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTkaKakeRateKihon.Location = New System.Drawing.Point(747, 45)
        Me.txtTkaKakeRateKihon.Name = "txtTkaKakeRateKihon"
        Me.txtTkaKakeRateKihon.orgDisableArrowKeys = False
        Me.txtTkaKakeRateKihon.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtTkaKakeRateKihon.orgMaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.txtTkaKakeRateKihon.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTkaKakeRateKihon.Size = New System.Drawing.Size(48, 19)
        Me.txtTkaKakeRateKihon.Spin.AllowSpin = False
        Me.txtTkaKakeRateKihon.Spin.SpinOnKeys = False
        Me.txtTkaKakeRateKihon.Spin.SpinOnWheel = False
        Me.txtTkaKakeRateKihon.TabIndex = 7
        Me.txtTkaKakeRateKihon.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label94
        '
        Me.Label94.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label94.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.Black
        Me.Label94.Location = New System.Drawing.Point(644, 45)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(106, 19)
        Me.Label94.TabIndex = 200
        Me.Label94.Text = "基本料単価掛率"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label95
        '
        Me.Label95.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label95.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.Black
        Me.Label95.Location = New System.Drawing.Point(416, 45)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(105, 19)
        Me.Label95.TabIndex = 197
        Me.Label95.Text = "基本料単価種類"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTkaSyuruiKihon
        '
        Me.cboTkaSyuruiKihon.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTkaSyuruiKihon.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTkaSyuruiKihon.DropDown.AllowResize = False
        Me.cboTkaSyuruiKihon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTkaSyuruiKihon.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTkaSyuruiKihon.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTkaSyuruiKihon.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTkaSyuruiKihon.ListHeaderPane.Visible = False
        Me.cboTkaSyuruiKihon.Location = New System.Drawing.Point(521, 45)
        Me.cboTkaSyuruiKihon.Name = "cboTkaSyuruiKihon"
        Me.cboTkaSyuruiKihon.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTkaSyuruiKihon.Size = New System.Drawing.Size(118, 19)
        Me.cboTkaSyuruiKihon.TabIndex = 6
        '
        'txtHosyoNissu
        '
        Me.txtHosyoNissu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHosyoNissu.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHosyoNissu.DropDown.AllowDrop = False
        Me.txtHosyoNissu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHosyoNissu.HighlightText = True
        Me.txtHosyoNissu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHosyoNissu.Location = New System.Drawing.Point(521, 3)
        Me.txtHosyoNissu.Name = "txtHosyoNissu"
        Me.txtHosyoNissu.orgDisableArrowKeys = False
        Me.txtHosyoNissu.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtHosyoNissu.orgMaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.txtHosyoNissu.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHosyoNissu.Size = New System.Drawing.Size(48, 19)
        Me.txtHosyoNissu.Spin.AllowSpin = False
        Me.txtHosyoNissu.Spin.SpinOnKeys = False
        Me.txtHosyoNissu.Spin.SpinOnWheel = False
        Me.txtHosyoNissu.TabIndex = 1
        Me.txtHosyoNissu.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'lblHosyoNissu
        '
        Me.lblHosyoNissu.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHosyoNissu.ForeColor = System.Drawing.Color.Black
        Me.lblHosyoNissu.Location = New System.Drawing.Point(416, 3)
        Me.lblHosyoNissu.Name = "lblHosyoNissu"
        Me.lblHosyoNissu.Size = New System.Drawing.Size(105, 19)
        Me.lblHosyoNissu.TabIndex = 196
        Me.lblHosyoNissu.Text = "保証日数"
        Me.lblHosyoNissu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label74.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(416, 89)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(105, 19)
        Me.Label74.TabIndex = 194
        Me.Label74.Text = "検収報告書種類"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKensyuPrnFl
        '
        Me.cboKensyuPrnFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKensyuPrnFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKensyuPrnFl.DropDown.AllowResize = False
        Me.cboKensyuPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKensyuPrnFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKensyuPrnFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKensyuPrnFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKensyuPrnFl.ListHeaderPane.Visible = False
        Me.cboKensyuPrnFl.Location = New System.Drawing.Point(521, 89)
        Me.cboKensyuPrnFl.Name = "cboKensyuPrnFl"
        Me.cboKensyuPrnFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKensyuPrnFl.Size = New System.Drawing.Size(70, 19)
        Me.cboKensyuPrnFl.TabIndex = 11
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label63.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Black
        Me.Label63.Location = New System.Drawing.Point(9, 89)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(95, 19)
        Me.Label63.TabIndex = 192
        Me.Label63.Text = "引取書種類"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHikitoriPrnFl
        '
        Me.cboHikitoriPrnFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHikitoriPrnFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHikitoriPrnFl.DropDown.AllowResize = False
        Me.cboHikitoriPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHikitoriPrnFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHikitoriPrnFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHikitoriPrnFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHikitoriPrnFl.ListHeaderPane.Visible = False
        Me.cboHikitoriPrnFl.Location = New System.Drawing.Point(104, 89)
        Me.cboHikitoriPrnFl.Name = "cboHikitoriPrnFl"
        Me.cboHikitoriPrnFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHikitoriPrnFl.Size = New System.Drawing.Size(70, 19)
        Me.cboHikitoriPrnFl.TabIndex = 10
        '
        'cboHosyoSeq
        '
        Me.cboHosyoSeq.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHosyoSeq.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHosyoSeq.DropDown.AllowResize = False
        Me.cboHosyoSeq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHosyoSeq.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHosyoSeq.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHosyoSeq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHosyoSeq.ListHeaderPane.Visible = False
        Me.cboHosyoSeq.Location = New System.Drawing.Point(104, 3)
        Me.cboHosyoSeq.Name = "cboHosyoSeq"
        Me.cboHosyoSeq.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHosyoSeq.Size = New System.Drawing.Size(118, 19)
        Me.cboHosyoSeq.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(9, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 19)
        Me.Label13.TabIndex = 189
        Me.Label13.Text = "保証請求区分"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(9, 132)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(95, 19)
        Me.Label36.TabIndex = 87
        Me.Label36.Text = "得意先区分"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskBnrNm
        '
        Me.lblTokskBnrNm.AutoSize = True
        Me.lblTokskBnrNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(164, 114)
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        Me.lblTokskBnrNm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskBnrNm.TabIndex = 66
        Me.lblTokskBnrNm.Text = "得意先分類６７８９０"
        Me.lblTokskBnrNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskBnrCd
        '
        Me.txtTokskBnrCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskBnrCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskBnrCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskBnrCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskBnrCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskBnrCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTokskBnrCd.Format = "Aa9#"
        Me.txtTokskBnrCd.HighlightText = True
        Me.txtTokskBnrCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskBnrCd.Location = New System.Drawing.Point(104, 111)
        Me.txtTokskBnrCd.MaxLength = 4
        Me.txtTokskBnrCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskBnrCd.Name = "txtTokskBnrCd"
        Me.txtTokskBnrCd.orgGenbaCdText = Nothing
        Me.txtTokskBnrCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTokskBnrCd.orgHinBnrCd1Text = Nothing
        Me.txtTokskBnrCd.orgHinBnrCd2Text = Nothing
        Me.txtTokskBnrCd.orgHinBnrCd3Text = Nothing
        Me.txtTokskBnrCd.orgInvalidCdClear = True
        Me.txtTokskBnrCd.orgLabelNm1 = Nothing
        Me.txtTokskBnrCd.orgLabelNm2 = Nothing
        Me.txtTokskBnrCd.orgLabelRm = Me.lblTokskBnrNm
        Me.txtTokskBnrCd.orgNeedHinSyokeihiFl = -1
        Me.txtTokskBnrCd.orgNeedKeyDownSansyo = True
        Me.txtTokskBnrCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtTokskBnrCd.orgNeedValidCheck = True
        Me.txtTokskBnrCd.orgNeedZaikoYou = False
        Me.txtTokskBnrCd.orgNotNeedZaikoYou = False
        Me.txtTokskBnrCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokskBnrCd.orgTokskCdText = Nothing
        Me.txtTokskBnrCd.Size = New System.Drawing.Size(60, 19)
        Me.txtTokskBnrCd.TabIndex = 12
        Me.txtTokskBnrCd.Text = "1234"
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.DropDown.AllowDrop = False
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn5.Location = New System.Drawing.Point(650, 132)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(23, 19)
        Me.txtTokskKbn5.TabIndex = 16
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(9, 111)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(95, 19)
        Me.Label28.TabIndex = 87
        Me.Label28.Text = "得意先分類"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskKbn1
        '
        Me.lblTokskKbn1.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn1.Location = New System.Drawing.Point(107, 132)
        Me.lblTokskKbn1.Name = "lblTokskKbn1"
        Me.lblTokskKbn1.Size = New System.Drawing.Size(80, 18)
        Me.lblTokskKbn1.TabIndex = 87
        Me.lblTokskKbn1.Text = "名称未設定"
        Me.lblTokskKbn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label65.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Black
        Me.Label65.Location = New System.Drawing.Point(9, 67)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(95, 19)
        Me.Label65.TabIndex = 180
        Me.Label65.Text = "納品書種類"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskKbn2
        '
        Me.lblTokskKbn2.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskKbn2.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn2.Location = New System.Drawing.Point(221, 132)
        Me.lblTokskKbn2.Name = "lblTokskKbn2"
        Me.lblTokskKbn2.Size = New System.Drawing.Size(80, 18)
        Me.lblTokskKbn2.TabIndex = 87
        Me.lblTokskKbn2.Text = "名称未設定"
        Me.lblTokskKbn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNhnPrnFl
        '
        Me.cboNhnPrnFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboNhnPrnFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboNhnPrnFl.DropDown.AllowResize = False
        Me.cboNhnPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNhnPrnFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboNhnPrnFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNhnPrnFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboNhnPrnFl.ListHeaderPane.Visible = False
        Me.cboNhnPrnFl.Location = New System.Drawing.Point(104, 67)
        Me.cboNhnPrnFl.Name = "cboNhnPrnFl"
        Me.cboNhnPrnFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNhnPrnFl.Size = New System.Drawing.Size(70, 19)
        Me.cboNhnPrnFl.TabIndex = 8
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label54.Location = New System.Drawing.Point(798, 27)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(21, 13)
        Me.Label54.TabIndex = 170
        Me.Label54.Text = "％"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label44.Location = New System.Drawing.Point(372, 27)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(21, 13)
        Me.Label44.TabIndex = 170
        Me.Label44.Text = "％"
        '
        'lblTokskKbn3
        '
        Me.lblTokskKbn3.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskKbn3.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn3.Location = New System.Drawing.Point(335, 132)
        Me.lblTokskKbn3.Name = "lblTokskKbn3"
        Me.lblTokskKbn3.Size = New System.Drawing.Size(80, 18)
        Me.lblTokskKbn3.TabIndex = 87
        Me.lblTokskKbn3.Text = "名称未設定"
        Me.lblTokskKbn3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskKbn4
        '
        Me.lblTokskKbn4.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskKbn4.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn4.Location = New System.Drawing.Point(450, 132)
        Me.lblTokskKbn4.Name = "lblTokskKbn4"
        Me.lblTokskKbn4.Size = New System.Drawing.Size(80, 18)
        Me.lblTokskKbn4.TabIndex = 87
        Me.lblTokskKbn4.Text = "名称未設定"
        Me.lblTokskKbn4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label61.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Black
        Me.Label61.Location = New System.Drawing.Point(416, 67)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(105, 19)
        Me.Label61.TabIndex = 180
        Me.Label61.Text = "納品請求書種類"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTkaKakeRateRent
        '
        Me.txtTkaKakeRateRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTkaKakeRateRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField2.GroupSizes = New Integer() {0}
        Me.txtTkaKakeRateRent.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField2, NumberIntegerPartDisplayField2})
        Me.txtTkaKakeRateRent.DropDown.AllowDrop = False
        Me.txtTkaKakeRateRent.Fields.DecimalPart.MaxDigits = 0
        Me.txtTkaKakeRateRent.Fields.IntegerPart.GroupSizes = New Integer() {0}
        Me.txtTkaKakeRateRent.Fields.IntegerPart.MaxDigits = 9
        Me.txtTkaKakeRateRent.Fields.IntegerPart.MinDigits = 1
        Me.txtTkaKakeRateRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTkaKakeRateRent.HighlightText = True
        Me.txtTkaKakeRateRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTkaKakeRateRent.Location = New System.Drawing.Point(747, 23)
        Me.txtTkaKakeRateRent.Name = "txtTkaKakeRateRent"
        Me.txtTkaKakeRateRent.orgDisableArrowKeys = False
        Me.txtTkaKakeRateRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtTkaKakeRateRent.orgMaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.txtTkaKakeRateRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTkaKakeRateRent.Size = New System.Drawing.Size(48, 19)
        Me.txtTkaKakeRateRent.Spin.AllowSpin = False
        Me.txtTkaKakeRateRent.Spin.SpinOnKeys = False
        Me.txtTkaKakeRateRent.Spin.SpinOnWheel = False
        Me.txtTkaKakeRateRent.TabIndex = 5
        Me.txtTkaKakeRateRent.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'txtTkaKakeRate
        '
        Me.txtTkaKakeRate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTkaKakeRate.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField3.GroupSizes = New Integer() {0}
        Me.txtTkaKakeRate.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField3, NumberIntegerPartDisplayField3})
        Me.txtTkaKakeRate.DropDown.AllowDrop = False
        Me.txtTkaKakeRate.Fields.DecimalPart.MaxDigits = 0
        Me.txtTkaKakeRate.Fields.IntegerPart.GroupSizes = New Integer() {0}
        Me.txtTkaKakeRate.Fields.IntegerPart.MaxDigits = 9
        Me.txtTkaKakeRate.Fields.IntegerPart.MinDigits = 1
        Me.txtTkaKakeRate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTkaKakeRate.HighlightText = True
        Me.txtTkaKakeRate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTkaKakeRate.Location = New System.Drawing.Point(323, 24)
        Me.txtTkaKakeRate.Name = "txtTkaKakeRate"
        Me.txtTkaKakeRate.orgDisableArrowKeys = False
        Me.txtTkaKakeRate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtTkaKakeRate.orgMaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.txtTkaKakeRate.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTkaKakeRate.Size = New System.Drawing.Size(48, 19)
        Me.txtTkaKakeRate.Spin.AllowSpin = False
        Me.txtTkaKakeRate.Spin.SpinOnKeys = False
        Me.txtTkaKakeRate.Spin.SpinOnWheel = False
        Me.txtTkaKakeRate.TabIndex = 3
        Me.txtTkaKakeRate.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblTokskKbn5
        '
        Me.lblTokskKbn5.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskKbn5.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn5.Location = New System.Drawing.Point(565, 132)
        Me.lblTokskKbn5.Name = "lblTokskKbn5"
        Me.lblTokskKbn5.Size = New System.Drawing.Size(80, 18)
        Me.lblTokskKbn5.TabIndex = 87
        Me.lblTokskKbn5.Text = "名称未設定"
        Me.lblTokskKbn5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.DropDown.AllowDrop = False
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn1.Location = New System.Drawing.Point(188, 132)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(23, 19)
        Me.txtTokskKbn1.TabIndex = 12
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label51.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(644, 23)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(106, 19)
        Me.Label51.TabIndex = 166
        Me.Label51.Text = "ﾚﾝﾀﾙ単価掛率"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(228, 24)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 19)
        Me.Label20.TabIndex = 166
        Me.Label20.Text = "単価掛率"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.DropDown.AllowDrop = False
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn2.Location = New System.Drawing.Point(303, 132)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(23, 19)
        Me.txtTokskKbn2.TabIndex = 13
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.DropDown.AllowDrop = False
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn3.Location = New System.Drawing.Point(419, 132)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(23, 19)
        Me.txtTokskKbn3.TabIndex = 14
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.DropDown.AllowDrop = False
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn4.Location = New System.Drawing.Point(534, 132)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(23, 19)
        Me.txtTokskKbn4.TabIndex = 15
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label50.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(416, 24)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(105, 19)
        Me.Label50.TabIndex = 0
        Me.Label50.Text = "ﾚﾝﾀﾙ単価種類"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label41.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(9, 24)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(95, 19)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "販売単価種類"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter

    End Sub

End Class
