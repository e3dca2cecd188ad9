Partial Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK02_001))
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Me.lblZaikoYou = New System.Windows.Forms.Label
        Me.lblBassui1_Rm = New System.Windows.Forms.Label
        Me.lblBassui1 = New System.Windows.Forms.Label
        Me.lblJigyou = New System.Windows.Forms.Label
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.spdMain = New FarPoint.Win.Spread.FpSpread
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.bgWorker = New System.ComponentModel.BackgroundWorker
        Me.lblHinTaisyo = New System.Windows.Forms.Label
        Me.btnMa = New System.Windows.Forms.Button
        Me.btnHa = New System.Windows.Forms.Button
        Me.btnYa = New System.Windows.Forms.Button
        Me.btnNa = New System.Windows.Forms.Button
        Me.btnRa = New System.Windows.Forms.Button
        Me.btnTa = New System.Windows.Forms.Button
        Me.btnWa = New System.Windows.Forms.Button
        Me.btnSa = New System.Windows.Forms.Button
        Me.btnKa = New System.Windows.Forms.Button
        Me.btnAa = New System.Windows.Forms.Button
        Me.pnlHinTaisyo = New System.Windows.Forms.Panel
        Me.radHinTaisyoSet = New Ctl_ColorRadio
        Me.radHinTaisyoKousei = New Ctl_ColorRadio
        Me.radHinTaisyoIppan = New Ctl_ColorRadio
        Me.radHinTaisyoAll = New Ctl_ColorRadio
        Me.lblFukumu = New System.Windows.Forms.Label
        Me.btnSearchF4 = New System.Windows.Forms.Button
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label
        Me.lblHinBnr = New System.Windows.Forms.Label
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label
        Me.chkSiborikomi = New Ctl_ColorCheck
        Me.txtHinBnrCd3 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.Ani_ProgressRev1 = New Ani_ProgressRev
        Me.txtAimai = New Ctl_GcColorText(Me.components)
        Me.txtBassui1_Cd = New Ctl_GcCdBox(Me.components)
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.radBassuiCd = New Ctl_ColorRadio
        Me.radBassuiKm = New Ctl_ColorRadio
        Me.radBassuiNm = New Ctl_ColorRadio
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.chkShowSyosai = New Ctl_ColorCheck
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAlphaA = New System.Windows.Forms.Button
        Me.btnAlphaB = New System.Windows.Forms.Button
        Me.btnAlphaC = New System.Windows.Forms.Button
        Me.btnAlphaD = New System.Windows.Forms.Button
        Me.btnAlphaE = New System.Windows.Forms.Button
        Me.btnAlphaF = New System.Windows.Forms.Button
        Me.btnAlphaG = New System.Windows.Forms.Button
        Me.btnAlphaH = New System.Windows.Forms.Button
        Me.btnAlphaI = New System.Windows.Forms.Button
        Me.btnAlphaJ = New System.Windows.Forms.Button
        Me.btnAlphaK = New System.Windows.Forms.Button
        Me.btnAlphaL = New System.Windows.Forms.Button
        Me.btnAlphaM = New System.Windows.Forms.Button
        Me.btnAlphaN = New System.Windows.Forms.Button
        Me.btnAlphaO = New System.Windows.Forms.Button
        Me.btnAlphaP = New System.Windows.Forms.Button
        Me.btnAlphaQ = New System.Windows.Forms.Button
        Me.btnAlphaR = New System.Windows.Forms.Button
        Me.btnAlphaS = New System.Windows.Forms.Button
        Me.btnAlphaT = New System.Windows.Forms.Button
        Me.btnAlphaU = New System.Windows.Forms.Button
        Me.btnAlphaV = New System.Windows.Forms.Button
        Me.btnAlphaW = New System.Windows.Forms.Button
        Me.btnAlphaX = New System.Windows.Forms.Button
        Me.btnAlphaY = New System.Windows.Forms.Button
        Me.btnAlphaZ = New System.Windows.Forms.Button
        Me.btnKanaHenko = New System.Windows.Forms.Button
        Me.btnNum6 = New System.Windows.Forms.Button
        Me.btnNum5 = New System.Windows.Forms.Button
        Me.btnNum7 = New System.Windows.Forms.Button
        Me.btnNum4 = New System.Windows.Forms.Button
        Me.btnNum8 = New System.Windows.Forms.Button
        Me.btnNum3 = New System.Windows.Forms.Button
        Me.btnNum9 = New System.Windows.Forms.Button
        Me.btnNum2 = New System.Windows.Forms.Button
        Me.btnNum1 = New System.Windows.Forms.Button
        Me.btnNum0 = New System.Windows.Forms.Button
        Me.grpHinSyosai = New System.Windows.Forms.GroupBox
        Me.spdSub = New FarPoint.Win.Spread.FpSpread
        Me.spdSub_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnKettei = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.picGazo = New System.Windows.Forms.PictureBox
        Me.lblTel = New System.Windows.Forms.Label
        Me.txtTel = New Ctl_GcColorText(Me.components)
        Me.cboSortKey = New Ctl_GcColorCombo(Me.components)
        Me.cboSortType = New Ctl_GcColorCombo(Me.components)
        Me.cboBasyo = New Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTaisyoTanpin = New System.Windows.Forms.Label
        Me.pnlJoken = New System.Windows.Forms.Panel
        Me.lblSrsrchTop = New System.Windows.Forms.Label
        Me.pnlFoot = New System.Windows.Forms.Panel
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.Splitter1 = New System.Windows.Forms.Splitter
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHinTaisyo.SuspendLayout()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAimai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBassui1_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHinSyosai.SuspendLayout()
        CType(Me.spdSub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdSub_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picGazo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBasyo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJoken.SuspendLayout()
        Me.pnlFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblZaikoYou
        '
        Me.lblZaikoYou.AutoSize = True
        Me.lblZaikoYou.Location = New System.Drawing.Point(393, 74)
        Me.lblZaikoYou.Name = "lblZaikoYou"
        Me.lblZaikoYou.Size = New System.Drawing.Size(140, 13)
        Me.lblZaikoYou.TabIndex = 29
        Me.lblZaikoYou.Text = "、在庫管理=要の商品"
        '
        'lblBassui1_Rm
        '
        Me.lblBassui1_Rm.AutoSize = True
        Me.lblBassui1_Rm.Location = New System.Drawing.Point(380, 7)
        Me.lblBassui1_Rm.Name = "lblBassui1_Rm"
        Me.lblBassui1_Rm.Size = New System.Drawing.Size(147, 13)
        Me.lblBassui1_Rm.TabIndex = 27
        Me.lblBassui1_Rm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblBassui1
        '
        Me.lblBassui1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBassui1.Location = New System.Drawing.Point(199, 4)
        Me.lblBassui1.Name = "lblBassui1"
        Me.lblBassui1.Size = New System.Drawing.Size(56, 19)
        Me.lblBassui1.TabIndex = 26
        Me.lblBassui1.Text = "仕入先"
        Me.lblBassui1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyou
        '
        Me.lblJigyou.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou.Location = New System.Drawing.Point(3, 4)
        Me.lblJigyou.Name = "lblJigyou"
        Me.lblJigyou.Size = New System.Drawing.Size(84, 19)
        Me.lblJigyou.TabIndex = 24
        Me.lblJigyou.Text = "事業所"
        Me.lblJigyou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(717, 72)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 28)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClear.ForeColor = System.Drawing.Color.White
        Me.btnClear.Location = New System.Drawing.Point(254, 7)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(93, 30)
        Me.btnClear.TabIndex = 64
        Me.btnClear.Text = "条件ｸﾘｱ(&C)"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(716, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 30)
        Me.btnCancel.TabIndex = 67
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(617, 7)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(93, 30)
        Me.btnOk.TabIndex = 66
        Me.btnOk.Text = "選択(Enter)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.BackColor = System.Drawing.SystemColors.Control
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 125)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RetainSelectionBlock = False
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(820, 245)
        Me.spdMain.TabIndex = 2
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 5
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        DirectCast(Me.spdMain_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        DirectCast(Me.spdMain_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        DirectCast(Me.spdMain_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        DirectCast(Me.spdMain_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        DirectCast(Me.spdMain_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        DirectCast(Me.spdMain_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        DirectCast(Me.spdMain_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        DirectCast(Me.spdMain_Sheet1.Rows.Default, FarPoint.Win.Spread.Row).Height = 17.0!
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblHinTaisyo
        '
        Me.lblHinTaisyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinTaisyo.Location = New System.Drawing.Point(3, 48)
        Me.lblHinTaisyo.Name = "lblHinTaisyo"
        Me.lblHinTaisyo.Size = New System.Drawing.Size(61, 19)
        Me.lblHinTaisyo.TabIndex = 24
        Me.lblHinTaisyo.Text = "対象"
        Me.lblHinTaisyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMa
        '
        Me.btnMa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMa.ForeColor = System.Drawing.Color.White
        Me.btnMa.Location = New System.Drawing.Point(322, 95)
        Me.btnMa.Name = "btnMa"
        Me.btnMa.Size = New System.Drawing.Size(53, 24)
        Me.btnMa.TabIndex = 20
        Me.btnMa.Text = "ま行"
        Me.ToolTip1.SetToolTip(Me.btnMa, "カナがま行で始まるデータを検索します")
        Me.btnMa.UseVisualStyleBackColor = False
        '
        'btnHa
        '
        Me.btnHa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHa.ForeColor = System.Drawing.Color.White
        Me.btnHa.Location = New System.Drawing.Point(269, 95)
        Me.btnHa.Name = "btnHa"
        Me.btnHa.Size = New System.Drawing.Size(53, 24)
        Me.btnHa.TabIndex = 19
        Me.btnHa.Text = "は行"
        Me.ToolTip1.SetToolTip(Me.btnHa, "カナがは行で始まるデータを検索します")
        Me.btnHa.UseVisualStyleBackColor = False
        '
        'btnYa
        '
        Me.btnYa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYa.ForeColor = System.Drawing.Color.White
        Me.btnYa.Location = New System.Drawing.Point(375, 95)
        Me.btnYa.Name = "btnYa"
        Me.btnYa.Size = New System.Drawing.Size(53, 24)
        Me.btnYa.TabIndex = 21
        Me.btnYa.Text = "や行"
        Me.ToolTip1.SetToolTip(Me.btnYa, "カナがや行で始まるデータを検索します")
        Me.btnYa.UseVisualStyleBackColor = False
        '
        'btnNa
        '
        Me.btnNa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNa.ForeColor = System.Drawing.Color.White
        Me.btnNa.Location = New System.Drawing.Point(216, 95)
        Me.btnNa.Name = "btnNa"
        Me.btnNa.Size = New System.Drawing.Size(53, 24)
        Me.btnNa.TabIndex = 18
        Me.btnNa.Text = "な行"
        Me.ToolTip1.SetToolTip(Me.btnNa, "カナがな行で始まるデータを検索します")
        Me.btnNa.UseVisualStyleBackColor = False
        '
        'btnRa
        '
        Me.btnRa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRa.ForeColor = System.Drawing.Color.White
        Me.btnRa.Location = New System.Drawing.Point(428, 95)
        Me.btnRa.Name = "btnRa"
        Me.btnRa.Size = New System.Drawing.Size(53, 24)
        Me.btnRa.TabIndex = 22
        Me.btnRa.Text = "ら行"
        Me.ToolTip1.SetToolTip(Me.btnRa, "カナがら行で始まるデータを検索します")
        Me.btnRa.UseVisualStyleBackColor = False
        '
        'btnTa
        '
        Me.btnTa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnTa.ForeColor = System.Drawing.Color.White
        Me.btnTa.Location = New System.Drawing.Point(163, 95)
        Me.btnTa.Name = "btnTa"
        Me.btnTa.Size = New System.Drawing.Size(53, 24)
        Me.btnTa.TabIndex = 17
        Me.btnTa.Text = "た行"
        Me.ToolTip1.SetToolTip(Me.btnTa, "カナがた行で始まるデータを検索します")
        Me.btnTa.UseVisualStyleBackColor = False
        '
        'btnWa
        '
        Me.btnWa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnWa.ForeColor = System.Drawing.Color.White
        Me.btnWa.Location = New System.Drawing.Point(481, 95)
        Me.btnWa.Name = "btnWa"
        Me.btnWa.Size = New System.Drawing.Size(53, 24)
        Me.btnWa.TabIndex = 23
        Me.btnWa.Text = "わ行"
        Me.ToolTip1.SetToolTip(Me.btnWa, "カナがわ行で始まるデータを検索します")
        Me.btnWa.UseVisualStyleBackColor = False
        '
        'btnSa
        '
        Me.btnSa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSa.ForeColor = System.Drawing.Color.White
        Me.btnSa.Location = New System.Drawing.Point(110, 95)
        Me.btnSa.Name = "btnSa"
        Me.btnSa.Size = New System.Drawing.Size(53, 24)
        Me.btnSa.TabIndex = 16
        Me.btnSa.Text = "さ行"
        Me.ToolTip1.SetToolTip(Me.btnSa, "カナがさ行で始まるデータを検索します")
        Me.btnSa.UseVisualStyleBackColor = False
        '
        'btnKa
        '
        Me.btnKa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKa.ForeColor = System.Drawing.Color.White
        Me.btnKa.Location = New System.Drawing.Point(57, 95)
        Me.btnKa.Name = "btnKa"
        Me.btnKa.Size = New System.Drawing.Size(53, 24)
        Me.btnKa.TabIndex = 15
        Me.btnKa.Text = "か行"
        Me.ToolTip1.SetToolTip(Me.btnKa, "カナがか行で始まるデータを検索します")
        Me.btnKa.UseVisualStyleBackColor = False
        '
        'btnAa
        '
        Me.btnAa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAa.ForeColor = System.Drawing.Color.White
        Me.btnAa.Location = New System.Drawing.Point(4, 95)
        Me.btnAa.Name = "btnAa"
        Me.btnAa.Size = New System.Drawing.Size(53, 24)
        Me.btnAa.TabIndex = 14
        Me.btnAa.Text = "あ行"
        Me.ToolTip1.SetToolTip(Me.btnAa, "カナがあ行で始まるデータを検索します")
        Me.btnAa.UseVisualStyleBackColor = False
        '
        'pnlHinTaisyo
        '
        Me.pnlHinTaisyo.Controls.Add(Me.radHinTaisyoSet)
        Me.pnlHinTaisyo.Controls.Add(Me.radHinTaisyoKousei)
        Me.pnlHinTaisyo.Controls.Add(Me.radHinTaisyoIppan)
        Me.pnlHinTaisyo.Controls.Add(Me.radHinTaisyoAll)
        Me.pnlHinTaisyo.Location = New System.Drawing.Point(62, 48)
        Me.pnlHinTaisyo.Name = "pnlHinTaisyo"
        Me.pnlHinTaisyo.Size = New System.Drawing.Size(341, 19)
        Me.pnlHinTaisyo.TabIndex = 5
        '
        'radHinTaisyoSet
        '
        Me.radHinTaisyoSet.AutoSize = True
        Me.radHinTaisyoSet.Location = New System.Drawing.Point(235, 1)
        Me.radHinTaisyoSet.Name = "radHinTaisyoSet"
        Me.radHinTaisyoSet.Size = New System.Drawing.Size(81, 17)
        Me.radHinTaisyoSet.TabIndex = 3
        Me.radHinTaisyoSet.TabStop = True
        Me.radHinTaisyoSet.Text = "セット品"
        Me.radHinTaisyoSet.UseVisualStyleBackColor = True
        '
        'radHinTaisyoKousei
        '
        Me.radHinTaisyoKousei.AutoSize = True
        Me.radHinTaisyoKousei.Location = New System.Drawing.Point(162, 1)
        Me.radHinTaisyoKousei.Name = "radHinTaisyoKousei"
        Me.radHinTaisyoKousei.Size = New System.Drawing.Size(67, 17)
        Me.radHinTaisyoKousei.TabIndex = 2
        Me.radHinTaisyoKousei.TabStop = True
        Me.radHinTaisyoKousei.Text = "構成品"
        Me.radHinTaisyoKousei.UseVisualStyleBackColor = True
        '
        'radHinTaisyoIppan
        '
        Me.radHinTaisyoIppan.AutoSize = True
        Me.radHinTaisyoIppan.Location = New System.Drawing.Point(76, 1)
        Me.radHinTaisyoIppan.Name = "radHinTaisyoIppan"
        Me.radHinTaisyoIppan.Size = New System.Drawing.Size(81, 17)
        Me.radHinTaisyoIppan.TabIndex = 1
        Me.radHinTaisyoIppan.TabStop = True
        Me.radHinTaisyoIppan.Text = "一般商品"
        Me.radHinTaisyoIppan.UseVisualStyleBackColor = True
        '
        'radHinTaisyoAll
        '
        Me.radHinTaisyoAll.AutoSize = True
        Me.radHinTaisyoAll.Location = New System.Drawing.Point(17, 1)
        Me.radHinTaisyoAll.Name = "radHinTaisyoAll"
        Me.radHinTaisyoAll.Size = New System.Drawing.Size(53, 17)
        Me.radHinTaisyoAll.TabIndex = 0
        Me.radHinTaisyoAll.TabStop = True
        Me.radHinTaisyoAll.Text = "全て"
        Me.radHinTaisyoAll.UseVisualStyleBackColor = True
        '
        'lblFukumu
        '
        Me.lblFukumu.AutoSize = True
        Me.lblFukumu.Location = New System.Drawing.Point(347, 74)
        Me.lblFukumu.Name = "lblFukumu"
        Me.lblFukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblFukumu.TabIndex = 29
        Me.lblFukumu.Text = "を含む"
        '
        'btnSearchF4
        '
        Me.btnSearchF4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearchF4.ForeColor = System.Drawing.Color.White
        Me.btnSearchF4.Location = New System.Drawing.Point(717, 43)
        Me.btnSearchF4.Name = "btnSearchF4"
        Me.btnSearchF4.Size = New System.Drawing.Size(100, 28)
        Me.btnSearchF4.TabIndex = 12
        Me.btnSearchF4.Text = "全検索(F4)"
        Me.btnSearchF4.UseVisualStyleBackColor = False
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(615, 30)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm3.TabIndex = 163
        Me.lblHinBnrNm3.Text = "商品分類名"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(380, 30)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(245, 12)
        Me.lblHinBnrNm2.TabIndex = 161
        Me.lblHinBnrNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblHinBnr
        '
        Me.lblHinBnr.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr.Location = New System.Drawing.Point(3, 26)
        Me.lblHinBnr.Name = "lblHinBnr"
        Me.lblHinBnr.Size = New System.Drawing.Size(84, 19)
        Me.lblHinBnr.TabIndex = 159
        Me.lblHinBnr.Text = "商品分類Ｋ"
        Me.lblHinBnr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(144, 30)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(245, 12)
        Me.lblHinBnrNm1.TabIndex = 158
        Me.lblHinBnrNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'chkSiborikomi
        '
        Me.chkSiborikomi.AutoSize = True
        Me.chkSiborikomi.Location = New System.Drawing.Point(766, 41)
        Me.chkSiborikomi.Name = "chkSiborikomi"
        Me.chkSiborikomi.Size = New System.Drawing.Size(110, 17)
        Me.chkSiborikomi.TabIndex = 13
        Me.chkSiborikomi.Text = "絞り込み検索"
        Me.ToolTip1.SetToolTip(Me.chkSiborikomi, "チェックONにすると検索結果からさらに絞り込み検索ができます")
        Me.chkSiborikomi.UseVisualStyleBackColor = True
        Me.chkSiborikomi.Visible = False
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(560, 26)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgGenbaCdText = Nothing
        Me.txtHinBnrCd3.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd3.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd3.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd3.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.orgTokskCdText = Nothing
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd3.TabIndex = 4
        Me.txtHinBnrCd3.Text = "1234"
        Me.ToolTip1.SetToolTip(Me.txtHinBnrCd3, "指定すると商品分類３で絞り込むことができます")
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(87, 26)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgGenbaCdText = Nothing
        Me.txtHinBnrCd1.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.orgTokskCdText = Nothing
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd1.TabIndex = 2
        Me.txtHinBnrCd1.Text = "1234"
        Me.ToolTip1.SetToolTip(Me.txtHinBnrCd1, "指定すると商品分類１で絞り込むことができます")
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(326, 26)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgGenbaCdText = Nothing
        Me.txtHinBnrCd2.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.orgTokskCdText = Nothing
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd2.TabIndex = 3
        Me.txtHinBnrCd2.Text = "1234"
        Me.ToolTip1.SetToolTip(Me.txtHinBnrCd2, "指定すると商品分類２で絞り込むことができます")
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1382, -2)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 28
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'txtAimai
        '
        Me.txtAimai.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAimai.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtAimai.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAimai.DropDown.AllowDrop = False
        Me.txtAimai.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAimai.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAimai.HighlightText = True
        Me.txtAimai.Location = New System.Drawing.Point(201, 71)
        Me.txtAimai.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAimai.Name = "txtAimai"
        Me.txtAimai.Size = New System.Drawing.Size(145, 19)
        Me.txtAimai.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtAimai, "コード/カナ/名称で絞り込むことができます")
        '
        'txtBassui1_Cd
        '
        Me.txtBassui1_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBassui1_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBassui1_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBassui1_Cd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBassui1_Cd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBassui1_Cd.Format = "Aa9#"
        Me.txtBassui1_Cd.HighlightText = True
        Me.txtBassui1_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBassui1_Cd.Location = New System.Drawing.Point(254, 4)
        Me.txtBassui1_Cd.MaxLength = 4
        Me.txtBassui1_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBassui1_Cd.Name = "txtBassui1_Cd"
        Me.txtBassui1_Cd.orgGenbaCdText = Nothing
        Me.txtBassui1_Cd.orgGetSoukoZaikoNotNeed = True
        Me.txtBassui1_Cd.orgHinBnrCd1Text = Nothing
        Me.txtBassui1_Cd.orgHinBnrCd2Text = Nothing
        Me.txtBassui1_Cd.orgHinBnrCd3Text = Nothing
        Me.txtBassui1_Cd.orgInvalidCdClear = True
        Me.txtBassui1_Cd.orgLabelNm1 = Nothing
        Me.txtBassui1_Cd.orgLabelNm2 = Nothing
        Me.txtBassui1_Cd.orgLabelRm = Me.lblBassui1_Rm
        Me.txtBassui1_Cd.orgNeedKeyDownSansyo = False
        Me.txtBassui1_Cd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtBassui1_Cd.orgNeedValidCheck = True
        Me.txtBassui1_Cd.orgNeedZaikoYou = False
        Me.txtBassui1_Cd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtBassui1_Cd.orgTokskCdText = Nothing
        Me.txtBassui1_Cd.Size = New System.Drawing.Size(125, 19)
        Me.txtBassui1_Cd.TabIndex = 1
        Me.txtBassui1_Cd.Text = "1234"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.BackColor = System.Drawing.Color.White
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(86, 4)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboJigyou, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboJigyou}, New String() {"SwitchDropDown"}))
        Me.cboJigyou.Size = New System.Drawing.Size(110, 19)
        Me.cboJigyou.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboJigyou, "指定するとマスタに設定している事業所で絞り込んで検索できます")
        '
        'radBassuiCd
        '
        Me.radBassuiCd.AutoSize = True
        Me.radBassuiCd.Checked = True
        Me.radBassuiCd.Location = New System.Drawing.Point(11, 72)
        Me.radBassuiCd.Name = "radBassuiCd"
        Me.radBassuiCd.Size = New System.Drawing.Size(53, 17)
        Me.radBassuiCd.TabIndex = 6
        Me.radBassuiCd.TabStop = True
        Me.radBassuiCd.Text = "ｺｰﾄﾞ"
        Me.radBassuiCd.UseVisualStyleBackColor = True
        '
        'radBassuiKm
        '
        Me.radBassuiKm.AutoSize = True
        Me.radBassuiKm.Location = New System.Drawing.Point(70, 72)
        Me.radBassuiKm.Name = "radBassuiKm"
        Me.radBassuiKm.Size = New System.Drawing.Size(53, 17)
        Me.radBassuiKm.TabIndex = 7
        Me.radBassuiKm.Text = "カナ"
        Me.radBassuiKm.UseVisualStyleBackColor = True
        '
        'radBassuiNm
        '
        Me.radBassuiNm.AutoSize = True
        Me.radBassuiNm.Location = New System.Drawing.Point(129, 72)
        Me.radBassuiNm.Name = "radBassuiNm"
        Me.radBassuiNm.Size = New System.Drawing.Size(53, 17)
        Me.radBassuiNm.TabIndex = 8
        Me.radBassuiNm.Text = "名称"
        Me.radBassuiNm.UseVisualStyleBackColor = True
        '
        'chkShowSyosai
        '
        Me.chkShowSyosai.AutoSize = True
        Me.chkShowSyosai.Checked = True
        Me.chkShowSyosai.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowSyosai.Location = New System.Drawing.Point(350, 15)
        Me.chkShowSyosai.Name = "chkShowSyosai"
        Me.chkShowSyosai.Size = New System.Drawing.Size(82, 17)
        Me.chkShowSyosai.TabIndex = 65
        Me.chkShowSyosai.Text = "詳細表示"
        Me.chkShowSyosai.UseVisualStyleBackColor = True
        '
        'btnAlphaA
        '
        Me.btnAlphaA.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaA.ForeColor = System.Drawing.Color.White
        Me.btnAlphaA.Location = New System.Drawing.Point(5, 128)
        Me.btnAlphaA.Name = "btnAlphaA"
        Me.btnAlphaA.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaA.TabIndex = 25
        Me.btnAlphaA.Text = "A"
        Me.ToolTip1.SetToolTip(Me.btnAlphaA, "カナがAで始まるデータを検索します")
        Me.btnAlphaA.UseVisualStyleBackColor = False
        '
        'btnAlphaB
        '
        Me.btnAlphaB.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaB.ForeColor = System.Drawing.Color.White
        Me.btnAlphaB.Location = New System.Drawing.Point(27, 128)
        Me.btnAlphaB.Name = "btnAlphaB"
        Me.btnAlphaB.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaB.TabIndex = 26
        Me.btnAlphaB.Text = "B"
        Me.ToolTip1.SetToolTip(Me.btnAlphaB, "カナがBで始まるデータを検索します")
        Me.btnAlphaB.UseVisualStyleBackColor = False
        '
        'btnAlphaC
        '
        Me.btnAlphaC.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaC.ForeColor = System.Drawing.Color.White
        Me.btnAlphaC.Location = New System.Drawing.Point(49, 128)
        Me.btnAlphaC.Name = "btnAlphaC"
        Me.btnAlphaC.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaC.TabIndex = 27
        Me.btnAlphaC.Text = "C"
        Me.ToolTip1.SetToolTip(Me.btnAlphaC, "カナがCで始まるデータを検索します")
        Me.btnAlphaC.UseVisualStyleBackColor = False
        '
        'btnAlphaD
        '
        Me.btnAlphaD.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaD.ForeColor = System.Drawing.Color.White
        Me.btnAlphaD.Location = New System.Drawing.Point(71, 128)
        Me.btnAlphaD.Name = "btnAlphaD"
        Me.btnAlphaD.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaD.TabIndex = 28
        Me.btnAlphaD.Text = "D"
        Me.ToolTip1.SetToolTip(Me.btnAlphaD, "カナがDで始まるデータを検索します")
        Me.btnAlphaD.UseVisualStyleBackColor = False
        '
        'btnAlphaE
        '
        Me.btnAlphaE.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaE.ForeColor = System.Drawing.Color.White
        Me.btnAlphaE.Location = New System.Drawing.Point(93, 128)
        Me.btnAlphaE.Name = "btnAlphaE"
        Me.btnAlphaE.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaE.TabIndex = 29
        Me.btnAlphaE.Text = "E"
        Me.ToolTip1.SetToolTip(Me.btnAlphaE, "カナがEで始まるデータを検索します")
        Me.btnAlphaE.UseVisualStyleBackColor = False
        '
        'btnAlphaF
        '
        Me.btnAlphaF.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaF.ForeColor = System.Drawing.Color.White
        Me.btnAlphaF.Location = New System.Drawing.Point(115, 128)
        Me.btnAlphaF.Name = "btnAlphaF"
        Me.btnAlphaF.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaF.TabIndex = 30
        Me.btnAlphaF.Text = "F"
        Me.ToolTip1.SetToolTip(Me.btnAlphaF, "カナがFで始まるデータを検索します")
        Me.btnAlphaF.UseVisualStyleBackColor = False
        '
        'btnAlphaG
        '
        Me.btnAlphaG.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaG.ForeColor = System.Drawing.Color.White
        Me.btnAlphaG.Location = New System.Drawing.Point(137, 128)
        Me.btnAlphaG.Name = "btnAlphaG"
        Me.btnAlphaG.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaG.TabIndex = 31
        Me.btnAlphaG.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btnAlphaG, "カナがGで始まるデータを検索します")
        Me.btnAlphaG.UseVisualStyleBackColor = False
        '
        'btnAlphaH
        '
        Me.btnAlphaH.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaH.ForeColor = System.Drawing.Color.White
        Me.btnAlphaH.Location = New System.Drawing.Point(159, 128)
        Me.btnAlphaH.Name = "btnAlphaH"
        Me.btnAlphaH.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaH.TabIndex = 32
        Me.btnAlphaH.Text = "H"
        Me.ToolTip1.SetToolTip(Me.btnAlphaH, "カナがHで始まるデータを検索します")
        Me.btnAlphaH.UseVisualStyleBackColor = False
        '
        'btnAlphaI
        '
        Me.btnAlphaI.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaI.ForeColor = System.Drawing.Color.White
        Me.btnAlphaI.Location = New System.Drawing.Point(181, 128)
        Me.btnAlphaI.Name = "btnAlphaI"
        Me.btnAlphaI.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaI.TabIndex = 33
        Me.btnAlphaI.Text = "I"
        Me.ToolTip1.SetToolTip(Me.btnAlphaI, "カナがIで始まるデータを検索します")
        Me.btnAlphaI.UseVisualStyleBackColor = False
        '
        'btnAlphaJ
        '
        Me.btnAlphaJ.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaJ.ForeColor = System.Drawing.Color.White
        Me.btnAlphaJ.Location = New System.Drawing.Point(203, 128)
        Me.btnAlphaJ.Name = "btnAlphaJ"
        Me.btnAlphaJ.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaJ.TabIndex = 34
        Me.btnAlphaJ.Text = "J"
        Me.ToolTip1.SetToolTip(Me.btnAlphaJ, "カナがJで始まるデータを検索します")
        Me.btnAlphaJ.UseVisualStyleBackColor = False
        '
        'btnAlphaK
        '
        Me.btnAlphaK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaK.ForeColor = System.Drawing.Color.White
        Me.btnAlphaK.Location = New System.Drawing.Point(225, 128)
        Me.btnAlphaK.Name = "btnAlphaK"
        Me.btnAlphaK.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaK.TabIndex = 35
        Me.btnAlphaK.Text = "K"
        Me.ToolTip1.SetToolTip(Me.btnAlphaK, "カナがKで始まるデータを検索します")
        Me.btnAlphaK.UseVisualStyleBackColor = False
        '
        'btnAlphaL
        '
        Me.btnAlphaL.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaL.ForeColor = System.Drawing.Color.White
        Me.btnAlphaL.Location = New System.Drawing.Point(247, 128)
        Me.btnAlphaL.Name = "btnAlphaL"
        Me.btnAlphaL.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaL.TabIndex = 36
        Me.btnAlphaL.Text = "L"
        Me.ToolTip1.SetToolTip(Me.btnAlphaL, "カナがLで始まるデータを検索します")
        Me.btnAlphaL.UseVisualStyleBackColor = False
        '
        'btnAlphaM
        '
        Me.btnAlphaM.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaM.ForeColor = System.Drawing.Color.White
        Me.btnAlphaM.Location = New System.Drawing.Point(269, 128)
        Me.btnAlphaM.Name = "btnAlphaM"
        Me.btnAlphaM.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaM.TabIndex = 37
        Me.btnAlphaM.Text = "M"
        Me.ToolTip1.SetToolTip(Me.btnAlphaM, "カナがMで始まるデータを検索します")
        Me.btnAlphaM.UseVisualStyleBackColor = False
        '
        'btnAlphaN
        '
        Me.btnAlphaN.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaN.ForeColor = System.Drawing.Color.White
        Me.btnAlphaN.Location = New System.Drawing.Point(291, 128)
        Me.btnAlphaN.Name = "btnAlphaN"
        Me.btnAlphaN.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaN.TabIndex = 38
        Me.btnAlphaN.Text = "N"
        Me.ToolTip1.SetToolTip(Me.btnAlphaN, "カナがNで始まるデータを検索します")
        Me.btnAlphaN.UseVisualStyleBackColor = False
        '
        'btnAlphaO
        '
        Me.btnAlphaO.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaO.ForeColor = System.Drawing.Color.White
        Me.btnAlphaO.Location = New System.Drawing.Point(313, 128)
        Me.btnAlphaO.Name = "btnAlphaO"
        Me.btnAlphaO.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaO.TabIndex = 39
        Me.btnAlphaO.Text = "O"
        Me.ToolTip1.SetToolTip(Me.btnAlphaO, "カナがOで始まるデータを検索します")
        Me.btnAlphaO.UseVisualStyleBackColor = False
        '
        'btnAlphaP
        '
        Me.btnAlphaP.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaP.ForeColor = System.Drawing.Color.White
        Me.btnAlphaP.Location = New System.Drawing.Point(335, 128)
        Me.btnAlphaP.Name = "btnAlphaP"
        Me.btnAlphaP.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaP.TabIndex = 40
        Me.btnAlphaP.Text = "P"
        Me.ToolTip1.SetToolTip(Me.btnAlphaP, "カナがPで始まるデータを検索します")
        Me.btnAlphaP.UseVisualStyleBackColor = False
        '
        'btnAlphaQ
        '
        Me.btnAlphaQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaQ.ForeColor = System.Drawing.Color.White
        Me.btnAlphaQ.Location = New System.Drawing.Point(357, 128)
        Me.btnAlphaQ.Name = "btnAlphaQ"
        Me.btnAlphaQ.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaQ.TabIndex = 41
        Me.btnAlphaQ.Text = "Q"
        Me.ToolTip1.SetToolTip(Me.btnAlphaQ, "カナがQで始まるデータを検索します")
        Me.btnAlphaQ.UseVisualStyleBackColor = False
        '
        'btnAlphaR
        '
        Me.btnAlphaR.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaR.ForeColor = System.Drawing.Color.White
        Me.btnAlphaR.Location = New System.Drawing.Point(379, 128)
        Me.btnAlphaR.Name = "btnAlphaR"
        Me.btnAlphaR.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaR.TabIndex = 42
        Me.btnAlphaR.Text = "R"
        Me.ToolTip1.SetToolTip(Me.btnAlphaR, "カナがRで始まるデータを検索します")
        Me.btnAlphaR.UseVisualStyleBackColor = False
        '
        'btnAlphaS
        '
        Me.btnAlphaS.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaS.ForeColor = System.Drawing.Color.White
        Me.btnAlphaS.Location = New System.Drawing.Point(401, 128)
        Me.btnAlphaS.Name = "btnAlphaS"
        Me.btnAlphaS.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaS.TabIndex = 43
        Me.btnAlphaS.Text = "S"
        Me.ToolTip1.SetToolTip(Me.btnAlphaS, "カナがSで始まるデータを検索します")
        Me.btnAlphaS.UseVisualStyleBackColor = False
        '
        'btnAlphaT
        '
        Me.btnAlphaT.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaT.ForeColor = System.Drawing.Color.White
        Me.btnAlphaT.Location = New System.Drawing.Point(423, 128)
        Me.btnAlphaT.Name = "btnAlphaT"
        Me.btnAlphaT.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaT.TabIndex = 44
        Me.btnAlphaT.Text = "T"
        Me.ToolTip1.SetToolTip(Me.btnAlphaT, "カナがTで始まるデータを検索します")
        Me.btnAlphaT.UseVisualStyleBackColor = False
        '
        'btnAlphaU
        '
        Me.btnAlphaU.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaU.ForeColor = System.Drawing.Color.White
        Me.btnAlphaU.Location = New System.Drawing.Point(445, 128)
        Me.btnAlphaU.Name = "btnAlphaU"
        Me.btnAlphaU.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaU.TabIndex = 45
        Me.btnAlphaU.Text = "U"
        Me.ToolTip1.SetToolTip(Me.btnAlphaU, "カナがUで始まるデータを検索します")
        Me.btnAlphaU.UseVisualStyleBackColor = False
        '
        'btnAlphaV
        '
        Me.btnAlphaV.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaV.ForeColor = System.Drawing.Color.White
        Me.btnAlphaV.Location = New System.Drawing.Point(467, 128)
        Me.btnAlphaV.Name = "btnAlphaV"
        Me.btnAlphaV.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaV.TabIndex = 46
        Me.btnAlphaV.Text = "V"
        Me.ToolTip1.SetToolTip(Me.btnAlphaV, "カナがVで始まるデータを検索します")
        Me.btnAlphaV.UseVisualStyleBackColor = False
        '
        'btnAlphaW
        '
        Me.btnAlphaW.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaW.ForeColor = System.Drawing.Color.White
        Me.btnAlphaW.Location = New System.Drawing.Point(489, 128)
        Me.btnAlphaW.Name = "btnAlphaW"
        Me.btnAlphaW.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaW.TabIndex = 47
        Me.btnAlphaW.Text = "W"
        Me.ToolTip1.SetToolTip(Me.btnAlphaW, "カナがWで始まるデータを検索します")
        Me.btnAlphaW.UseVisualStyleBackColor = False
        '
        'btnAlphaX
        '
        Me.btnAlphaX.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaX.ForeColor = System.Drawing.Color.White
        Me.btnAlphaX.Location = New System.Drawing.Point(511, 128)
        Me.btnAlphaX.Name = "btnAlphaX"
        Me.btnAlphaX.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaX.TabIndex = 48
        Me.btnAlphaX.Text = "X"
        Me.ToolTip1.SetToolTip(Me.btnAlphaX, "カナがXで始まるデータを検索します")
        Me.btnAlphaX.UseVisualStyleBackColor = False
        '
        'btnAlphaY
        '
        Me.btnAlphaY.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaY.ForeColor = System.Drawing.Color.White
        Me.btnAlphaY.Location = New System.Drawing.Point(533, 128)
        Me.btnAlphaY.Name = "btnAlphaY"
        Me.btnAlphaY.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaY.TabIndex = 49
        Me.btnAlphaY.Text = "Y"
        Me.ToolTip1.SetToolTip(Me.btnAlphaY, "カナがYで始まるデータを検索します")
        Me.btnAlphaY.UseVisualStyleBackColor = False
        '
        'btnAlphaZ
        '
        Me.btnAlphaZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaZ.ForeColor = System.Drawing.Color.White
        Me.btnAlphaZ.Location = New System.Drawing.Point(555, 128)
        Me.btnAlphaZ.Name = "btnAlphaZ"
        Me.btnAlphaZ.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaZ.TabIndex = 50
        Me.btnAlphaZ.Text = "Z"
        Me.ToolTip1.SetToolTip(Me.btnAlphaZ, "カナがZで始まるデータを検索します")
        Me.btnAlphaZ.UseVisualStyleBackColor = False
        '
        'btnKanaHenko
        '
        Me.btnKanaHenko.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKanaHenko.ForeColor = System.Drawing.Color.White
        Me.btnKanaHenko.Location = New System.Drawing.Point(751, 101)
        Me.btnKanaHenko.Name = "btnKanaHenko"
        Me.btnKanaHenko.Size = New System.Drawing.Size(66, 20)
        Me.btnKanaHenko.TabIndex = 24
        Me.btnKanaHenko.Text = "A/1/あ"
        Me.btnKanaHenko.UseVisualStyleBackColor = False
        '
        'btnNum6
        '
        Me.btnNum6.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum6.ForeColor = System.Drawing.Color.White
        Me.btnNum6.Location = New System.Drawing.Point(322, 158)
        Me.btnNum6.Name = "btnNum6"
        Me.btnNum6.Size = New System.Drawing.Size(53, 24)
        Me.btnNum6.TabIndex = 57
        Me.btnNum6.Text = "６"
        Me.btnNum6.UseVisualStyleBackColor = False
        '
        'btnNum5
        '
        Me.btnNum5.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum5.ForeColor = System.Drawing.Color.White
        Me.btnNum5.Location = New System.Drawing.Point(269, 158)
        Me.btnNum5.Name = "btnNum5"
        Me.btnNum5.Size = New System.Drawing.Size(53, 24)
        Me.btnNum5.TabIndex = 56
        Me.btnNum5.Text = "５"
        Me.btnNum5.UseVisualStyleBackColor = False
        '
        'btnNum7
        '
        Me.btnNum7.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum7.ForeColor = System.Drawing.Color.White
        Me.btnNum7.Location = New System.Drawing.Point(375, 158)
        Me.btnNum7.Name = "btnNum7"
        Me.btnNum7.Size = New System.Drawing.Size(53, 24)
        Me.btnNum7.TabIndex = 58
        Me.btnNum7.Text = "７"
        Me.btnNum7.UseVisualStyleBackColor = False
        '
        'btnNum4
        '
        Me.btnNum4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum4.ForeColor = System.Drawing.Color.White
        Me.btnNum4.Location = New System.Drawing.Point(216, 158)
        Me.btnNum4.Name = "btnNum4"
        Me.btnNum4.Size = New System.Drawing.Size(53, 24)
        Me.btnNum4.TabIndex = 55
        Me.btnNum4.Text = "４"
        Me.btnNum4.UseVisualStyleBackColor = False
        '
        'btnNum8
        '
        Me.btnNum8.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum8.ForeColor = System.Drawing.Color.White
        Me.btnNum8.Location = New System.Drawing.Point(428, 158)
        Me.btnNum8.Name = "btnNum8"
        Me.btnNum8.Size = New System.Drawing.Size(53, 24)
        Me.btnNum8.TabIndex = 59
        Me.btnNum8.Text = "８"
        Me.btnNum8.UseVisualStyleBackColor = False
        '
        'btnNum3
        '
        Me.btnNum3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum3.ForeColor = System.Drawing.Color.White
        Me.btnNum3.Location = New System.Drawing.Point(163, 158)
        Me.btnNum3.Name = "btnNum3"
        Me.btnNum3.Size = New System.Drawing.Size(53, 24)
        Me.btnNum3.TabIndex = 54
        Me.btnNum3.Text = "３"
        Me.btnNum3.UseVisualStyleBackColor = False
        '
        'btnNum9
        '
        Me.btnNum9.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum9.ForeColor = System.Drawing.Color.White
        Me.btnNum9.Location = New System.Drawing.Point(481, 158)
        Me.btnNum9.Name = "btnNum9"
        Me.btnNum9.Size = New System.Drawing.Size(53, 24)
        Me.btnNum9.TabIndex = 60
        Me.btnNum9.Text = "９"
        Me.btnNum9.UseVisualStyleBackColor = False
        '
        'btnNum2
        '
        Me.btnNum2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum2.ForeColor = System.Drawing.Color.White
        Me.btnNum2.Location = New System.Drawing.Point(110, 158)
        Me.btnNum2.Name = "btnNum2"
        Me.btnNum2.Size = New System.Drawing.Size(53, 24)
        Me.btnNum2.TabIndex = 53
        Me.btnNum2.Text = "２"
        Me.btnNum2.UseVisualStyleBackColor = False
        '
        'btnNum1
        '
        Me.btnNum1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum1.ForeColor = System.Drawing.Color.White
        Me.btnNum1.Location = New System.Drawing.Point(57, 158)
        Me.btnNum1.Name = "btnNum1"
        Me.btnNum1.Size = New System.Drawing.Size(53, 24)
        Me.btnNum1.TabIndex = 52
        Me.btnNum1.Text = "１"
        Me.btnNum1.UseVisualStyleBackColor = False
        '
        'btnNum0
        '
        Me.btnNum0.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum0.ForeColor = System.Drawing.Color.White
        Me.btnNum0.Location = New System.Drawing.Point(4, 158)
        Me.btnNum0.Name = "btnNum0"
        Me.btnNum0.Size = New System.Drawing.Size(53, 24)
        Me.btnNum0.TabIndex = 51
        Me.btnNum0.Text = "0"
        Me.btnNum0.UseVisualStyleBackColor = False
        '
        'grpHinSyosai
        '
        Me.grpHinSyosai.Controls.Add(Me.spdSub)
        Me.grpHinSyosai.Controls.Add(Me.Panel2)
        Me.grpHinSyosai.Controls.Add(Me.Panel1)
        Me.grpHinSyosai.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpHinSyosai.Location = New System.Drawing.Point(0, 425)
        Me.grpHinSyosai.Name = "grpHinSyosai"
        Me.grpHinSyosai.Size = New System.Drawing.Size(820, 216)
        Me.grpHinSyosai.TabIndex = 4
        Me.grpHinSyosai.TabStop = False
        Me.grpHinSyosai.Text = "商品詳細"
        '
        'spdSub
        '
        Me.spdSub.AccessibleDescription = "spdSub, Sheet1, Row 0, Column 0, "
        Me.spdSub.BackColor = System.Drawing.SystemColors.Control
        Me.spdSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdSub.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spdSub.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdSub.Location = New System.Drawing.Point(247, 16)
        Me.spdSub.Name = "spdSub"
        Me.spdSub.RetainSelectionBlock = False
        Me.spdSub.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdSub.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
        Me.spdSub.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdSub_Sheet1})
        Me.spdSub.Size = New System.Drawing.Size(570, 160)
        Me.spdSub.TabIndex = 175
        '
        'spdSub_Sheet1
        '
        Me.spdSub_Sheet1.Reset()
        Me.spdSub_Sheet1.SheetName = "Sheet1"
        Me.spdSub_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdSub_Sheet1.ColumnCount = 3
        Me.spdSub_Sheet1.RowCount = 2
        Me.spdSub_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        DirectCast(Me.spdSub_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdSub_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdSub_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        DirectCast(Me.spdSub_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdSub_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdSub_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdSub_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "商品ｺｰﾄﾞ"
        Me.spdSub_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "品名"
        Me.spdSub_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "単品管理番号"
        DirectCast(Me.spdSub_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdSub_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdSub_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdSub_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdSub_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdSub_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        DirectCast(Me.spdSub_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdSub_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdSub_Sheet1.Columns.Get(0).CellType = TextCellType1
        Me.spdSub_Sheet1.Columns.Get(0).Label = "商品ｺｰﾄﾞ"
        Me.spdSub_Sheet1.Columns.Get(0).Locked = True
        Me.spdSub_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdSub_Sheet1.Columns.Get(0).Width = 110.0!
        Me.spdSub_Sheet1.Columns.Get(1).CellType = TextCellType2
        Me.spdSub_Sheet1.Columns.Get(1).Label = "品名"
        Me.spdSub_Sheet1.Columns.Get(1).Locked = True
        Me.spdSub_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdSub_Sheet1.Columns.Get(1).Width = 303.0!
        Me.spdSub_Sheet1.Columns.Get(2).CellType = TextCellType3
        Me.spdSub_Sheet1.Columns.Get(2).Label = "単品管理番号"
        Me.spdSub_Sheet1.Columns.Get(2).Locked = True
        Me.spdSub_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdSub_Sheet1.Columns.Get(2).Width = 99.0!
        Me.spdSub_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdSub_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdSub_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdSub_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdSub_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdSub_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdSub_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdSub_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdSub_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        DirectCast(Me.spdSub_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        DirectCast(Me.spdSub_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdSub_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdSub_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdSub_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdSub_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdSub_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        DirectCast(Me.spdSub_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        DirectCast(Me.spdSub_Sheet1.Rows.Default, FarPoint.Win.Spread.Row).Height = 17.0!
        Me.spdSub_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdSub_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdSub_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdSub_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdSub_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdSub_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdSub_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnKettei)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(247, 176)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(570, 37)
        Me.Panel2.TabIndex = 177
        '
        'btnKettei
        '
        Me.btnKettei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnKettei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKettei.ForeColor = System.Drawing.Color.White
        Me.btnKettei.Location = New System.Drawing.Point(370, 4)
        Me.btnKettei.Name = "btnKettei"
        Me.btnKettei.Size = New System.Drawing.Size(93, 30)
        Me.btnKettei.TabIndex = 67
        Me.btnKettei.Text = "決定(F5)"
        Me.btnKettei.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.picGazo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(244, 197)
        Me.Panel1.TabIndex = 176
        '
        'picGazo
        '
        Me.picGazo.BackColor = System.Drawing.Color.Silver
        Me.picGazo.Location = New System.Drawing.Point(3, 3)
        Me.picGazo.Name = "picGazo"
        Me.picGazo.Size = New System.Drawing.Size(217, 183)
        Me.picGazo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picGazo.TabIndex = 174
        Me.picGazo.TabStop = False
        '
        'lblTel
        '
        Me.lblTel.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTel.ForeColor = System.Drawing.Color.Black
        Me.lblTel.Location = New System.Drawing.Point(419, 48)
        Me.lblTel.Name = "lblTel"
        Me.lblTel.Size = New System.Drawing.Size(114, 19)
        Me.lblTel.TabIndex = 159
        Me.lblTel.Text = "電話番号"
        Me.lblTel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTel
        '
        Me.txtTel.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTel.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTel.DropDown.AllowDrop = False
        Me.txtTel.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTel.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTel.HighlightText = True
        Me.txtTel.Location = New System.Drawing.Point(419, 70)
        Me.txtTel.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(114, 19)
        Me.txtTel.TabIndex = 10
        '
        'cboSortKey
        '
        Me.cboSortKey.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortKey.BackColor = System.Drawing.Color.White
        Me.cboSortKey.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortKey.DropDown.AllowResize = False
        Me.cboSortKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortKey.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortKey.ForeColor = System.Drawing.Color.Black
        Me.cboSortKey.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "コード順"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "カナ順"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboSortKey.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboSortKey.ListHeaderPane.Visible = False
        Me.cboSortKey.Location = New System.Drawing.Point(3, 18)
        Me.cboSortKey.Name = "cboSortKey"
        Me.cboSortKey.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortKey.Size = New System.Drawing.Size(84, 19)
        Me.cboSortKey.StatusBar.Text = "コード順"
        Me.cboSortKey.TabIndex = 61
        Me.cboSortKey.Text = "コード順"
        '
        'cboSortType
        '
        Me.cboSortType.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortType.BackColor = System.Drawing.Color.White
        Me.cboSortType.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortType.DropDown.AllowResize = False
        Me.cboSortType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortType.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortType.ForeColor = System.Drawing.Color.Black
        Me.cboSortType.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem3.Value = "昇順"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "降順"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        Me.cboSortType.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4})
        Me.cboSortType.ListHeaderPane.Visible = False
        Me.cboSortType.Location = New System.Drawing.Point(91, 18)
        Me.cboSortType.Name = "cboSortType"
        Me.cboSortType.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortType.Size = New System.Drawing.Size(62, 19)
        Me.cboSortType.StatusBar.Text = "昇順"
        Me.cboSortType.TabIndex = 62
        Me.cboSortType.Text = "昇順"
        '
        'cboBasyo
        '
        Me.cboBasyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboBasyo.BackColor = System.Drawing.Color.White
        Me.cboBasyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboBasyo.DropDown.AllowResize = False
        Me.cboBasyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBasyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboBasyo.ForeColor = System.Drawing.Color.Black
        Me.cboBasyo.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem5.Value = "含む"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "始まる"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        Me.cboBasyo.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem5, ListItem6})
        Me.cboBasyo.ListHeaderPane.Visible = False
        Me.cboBasyo.Location = New System.Drawing.Point(157, 18)
        Me.cboBasyo.Name = "cboBasyo"
        Me.cboBasyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboBasyo.Size = New System.Drawing.Size(77, 19)
        Me.cboBasyo.TabIndex = 63
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(157, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 172
        Me.Label2.Text = "検索場所"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 171
        Me.Label1.Text = "並べ方"
        '
        'lblTaisyoTanpin
        '
        Me.lblTaisyoTanpin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.lblTaisyoTanpin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTaisyoTanpin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaisyoTanpin.Location = New System.Drawing.Point(717, 9)
        Me.lblTaisyoTanpin.Name = "lblTaisyoTanpin"
        Me.lblTaisyoTanpin.Size = New System.Drawing.Size(100, 17)
        Me.lblTaisyoTanpin.TabIndex = 174
        Me.lblTaisyoTanpin.Text = "単品管理外商品"
        Me.lblTaisyoTanpin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.lblSrsrchTop)
        Me.pnlJoken.Controls.Add(Me.lblJigyou)
        Me.pnlJoken.Controls.Add(Me.lblTaisyoTanpin)
        Me.pnlJoken.Controls.Add(Me.lblZaikoYou)
        Me.pnlJoken.Controls.Add(Me.radBassuiNm)
        Me.pnlJoken.Controls.Add(Me.radBassuiKm)
        Me.pnlJoken.Controls.Add(Me.radBassuiCd)
        Me.pnlJoken.Controls.Add(Me.btnMa)
        Me.pnlJoken.Controls.Add(Me.btnNum6)
        Me.pnlJoken.Controls.Add(Me.btnAlphaZ)
        Me.pnlJoken.Controls.Add(Me.btnHa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaY)
        Me.pnlJoken.Controls.Add(Me.btnNum5)
        Me.pnlJoken.Controls.Add(Me.btnAlphaX)
        Me.pnlJoken.Controls.Add(Me.btnYa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaW)
        Me.pnlJoken.Controls.Add(Me.btnNum7)
        Me.pnlJoken.Controls.Add(Me.btnAlphaV)
        Me.pnlJoken.Controls.Add(Me.btnNa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaU)
        Me.pnlJoken.Controls.Add(Me.btnNum4)
        Me.pnlJoken.Controls.Add(Me.btnAlphaT)
        Me.pnlJoken.Controls.Add(Me.btnRa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaS)
        Me.pnlJoken.Controls.Add(Me.btnNum8)
        Me.pnlJoken.Controls.Add(Me.btnAlphaR)
        Me.pnlJoken.Controls.Add(Me.btnTa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaQ)
        Me.pnlJoken.Controls.Add(Me.btnNum3)
        Me.pnlJoken.Controls.Add(Me.btnAlphaP)
        Me.pnlJoken.Controls.Add(Me.cboJigyou)
        Me.pnlJoken.Controls.Add(Me.btnAlphaO)
        Me.pnlJoken.Controls.Add(Me.btnWa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaN)
        Me.pnlJoken.Controls.Add(Me.btnNum9)
        Me.pnlJoken.Controls.Add(Me.btnAlphaM)
        Me.pnlJoken.Controls.Add(Me.btnKanaHenko)
        Me.pnlJoken.Controls.Add(Me.btnAlphaL)
        Me.pnlJoken.Controls.Add(Me.btnSa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaK)
        Me.pnlJoken.Controls.Add(Me.btnNum2)
        Me.pnlJoken.Controls.Add(Me.btnAlphaJ)
        Me.pnlJoken.Controls.Add(Me.txtBassui1_Cd)
        Me.pnlJoken.Controls.Add(Me.btnAlphaI)
        Me.pnlJoken.Controls.Add(Me.btnKa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaH)
        Me.pnlJoken.Controls.Add(Me.btnNum1)
        Me.pnlJoken.Controls.Add(Me.btnAlphaG)
        Me.pnlJoken.Controls.Add(Me.btnAa)
        Me.pnlJoken.Controls.Add(Me.btnAlphaF)
        Me.pnlJoken.Controls.Add(Me.btnNum0)
        Me.pnlJoken.Controls.Add(Me.btnAlphaE)
        Me.pnlJoken.Controls.Add(Me.lblBassui1)
        Me.pnlJoken.Controls.Add(Me.btnAlphaD)
        Me.pnlJoken.Controls.Add(Me.txtAimai)
        Me.pnlJoken.Controls.Add(Me.btnAlphaC)
        Me.pnlJoken.Controls.Add(Me.txtTel)
        Me.pnlJoken.Controls.Add(Me.btnAlphaB)
        Me.pnlJoken.Controls.Add(Me.lblBassui1_Rm)
        Me.pnlJoken.Controls.Add(Me.btnAlphaA)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Controls.Add(Me.chkSiborikomi)
        Me.pnlJoken.Controls.Add(Me.btnSearchF4)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlJoken.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlJoken.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlJoken.Controls.Add(Me.lblHinTaisyo)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlJoken.Controls.Add(Me.lblFukumu)
        Me.pnlJoken.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlJoken.Controls.Add(Me.pnlHinTaisyo)
        Me.pnlJoken.Controls.Add(Me.lblTel)
        Me.pnlJoken.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlJoken.Controls.Add(Me.lblHinBnr)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(820, 125)
        Me.pnlJoken.TabIndex = 1
        '
        'lblSrsrchTop
        '
        Me.lblSrsrchTop.AutoSize = True
        Me.lblSrsrchTop.Location = New System.Drawing.Point(583, 103)
        Me.lblSrsrchTop.Name = "lblSrsrchTop"
        Me.lblSrsrchTop.Size = New System.Drawing.Size(147, 13)
        Me.lblSrsrchTop.TabIndex = 176
        Me.lblSrsrchTop.Text = "上位999999件を抜粋中"
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.Label1)
        Me.pnlFoot.Controls.Add(Me.chkShowSyosai)
        Me.pnlFoot.Controls.Add(Me.btnClear)
        Me.pnlFoot.Controls.Add(Me.cboSortKey)
        Me.pnlFoot.Controls.Add(Me.btnCancel)
        Me.pnlFoot.Controls.Add(Me.Label2)
        Me.pnlFoot.Controls.Add(Me.btnOk)
        Me.pnlFoot.Controls.Add(Me.cboSortType)
        Me.pnlFoot.Controls.Add(Me.cboBasyo)
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Location = New System.Drawing.Point(0, 370)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(820, 50)
        Me.pnlFoot.TabIndex = 3
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.DisplayIndex = 0
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 95
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.DisplayIndex = 1
        Me.ColumnHeader2.Text = "税抜"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 90
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.White
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 420)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(820, 5)
        Me.Splitter1.TabIndex = 178
        Me.Splitter1.TabStop = False
        '
        'FRM_FK02_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(820, 641)
        Me.Controls.Add(Me.spdMain)
        Me.Controls.Add(Me.pnlJoken)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.grpHinSyosai)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = DirectCast(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(836, 600)
        Me.Name = "FRM_FK02_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FRM_FK02_001"
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHinTaisyo.ResumeLayout(False)
        Me.pnlHinTaisyo.PerformLayout()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAimai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBassui1_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHinSyosai.ResumeLayout(False)
        CType(Me.spdSub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdSub_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picGazo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBasyo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlJoken.PerformLayout()
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlFoot.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
