<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU05_001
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radSeibiUri_Sumi = New MiteRio.Ctl_ColorRadio()
        Me.radSeibiUri_Mi = New MiteRio.Ctl_ColorRadio()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtGenbaNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSeibiUriNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtKensyuNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtSeibiUriYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHenkYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtSeibiUriYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHenkYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeibiUriNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeibiUriYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHenkYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeibiUriYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHenkYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(838, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(838, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "整備売上確認表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(838, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.txtGenbaNm)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtSeibiUriNo)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtKensyuNo)
        Me.Panel1.Controls.Add(Me.txtSeibiUriYmdTo)
        Me.Panel1.Controls.Add(Me.txtHenkYmdTo)
        Me.Panel1.Controls.Add(Me.txtSeibiUriYmdFr)
        Me.Panel1.Controls.Add(Me.txtHenkYmdFr)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.lblTokskRm)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(834, 146)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radSeibiUri_Sumi)
        Me.Panel2.Controls.Add(Me.radSeibiUri_Mi)
        Me.Panel2.Location = New System.Drawing.Point(114, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(231, 19)
        Me.Panel2.TabIndex = 0
        '
        'radSeibiUri_Sumi
        '
        Me.radSeibiUri_Sumi.AutoSize = True
        Me.radSeibiUri_Sumi.Location = New System.Drawing.Point(110, 1)
        Me.radSeibiUri_Sumi.Name = "radSeibiUri_Sumi"
        Me.radSeibiUri_Sumi.Size = New System.Drawing.Size(67, 17)
        Me.radSeibiUri_Sumi.TabIndex = 1
        Me.radSeibiUri_Sumi.TabStop = True
        Me.radSeibiUri_Sumi.Text = "処理済"
        Me.radSeibiUri_Sumi.UseVisualStyleBackColor = True
        '
        'radSeibiUri_Mi
        '
        Me.radSeibiUri_Mi.AutoSize = True
        Me.radSeibiUri_Mi.Location = New System.Drawing.Point(6, 1)
        Me.radSeibiUri_Mi.Name = "radSeibiUri_Mi"
        Me.radSeibiUri_Mi.Size = New System.Drawing.Size(67, 17)
        Me.radSeibiUri_Mi.TabIndex = 0
        Me.radSeibiUri_Mi.TabStop = True
        Me.radSeibiUri_Mi.Text = "未処理"
        Me.radSeibiUri_Mi.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(402, 70)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 19)
        Me.Label35.TabIndex = 90
        Me.Label35.Text = "現場名"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(634, 73)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(49, 13)
        Me.Label31.TabIndex = 92
        Me.Label31.Text = "を含む"
        '
        'txtGenbaNm
        '
        Me.txtGenbaNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtGenbaNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtGenbaNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenbaNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenbaNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Hide
        Me.txtGenbaNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaNm.HighlightText = True
        Me.txtGenbaNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm.Location = New System.Drawing.Point(480, 70)
        Me.txtGenbaNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGenbaNm.Name = "txtGenbaNm"
        Me.txtGenbaNm.Size = New System.Drawing.Size(150, 19)
        Me.txtGenbaNm.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(609, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "整備売上No"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSeibiUriNo
        '
        Me.txtSeibiUriNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSeibiUriNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSeibiUriNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeibiUriNo.BackColor = System.Drawing.Color.White
        Me.txtSeibiUriNo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtSeibiUriNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSeibiUriNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSeibiUriNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Hide
        Me.txtSeibiUriNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeibiUriNo.ForeColor = System.Drawing.Color.Black
        Me.txtSeibiUriNo.Format = "9"
        Me.txtSeibiUriNo.HighlightText = True
        Me.txtSeibiUriNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeibiUriNo.Location = New System.Drawing.Point(687, 26)
        Me.txtSeibiUriNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeibiUriNo.Name = "txtSeibiUriNo"
        Me.txtSeibiUriNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtSeibiUriNo.Size = New System.Drawing.Size(99, 19)
        Me.txtSeibiUriNo.TabIndex = 2
        Me.txtSeibiUriNo.Text = "123456789"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(402, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "検収No"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKensyuNo
        '
        Me.txtKensyuNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKensyuNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtKensyuNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKensyuNo.BackColor = System.Drawing.Color.White
        Me.txtKensyuNo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtKensyuNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKensyuNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKensyuNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Hide
        Me.txtKensyuNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKensyuNo.ForeColor = System.Drawing.Color.Black
        Me.txtKensyuNo.Format = "9"
        Me.txtKensyuNo.HighlightText = True
        Me.txtKensyuNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKensyuNo.Location = New System.Drawing.Point(480, 26)
        Me.txtKensyuNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKensyuNo.Name = "txtKensyuNo"
        Me.txtKensyuNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtKensyuNo.Size = New System.Drawing.Size(99, 19)
        Me.txtKensyuNo.TabIndex = 1
        Me.txtKensyuNo.Text = "123456789"
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'txtSeibiUriYmdTo
        '
        Me.txtSeibiUriYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSeibiUriYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeibiUriYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSeibiUriYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSeibiUriYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeibiUriYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.Whole
        Me.txtSeibiUriYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeibiUriYmdTo.Location = New System.Drawing.Point(612, 48)
        Me.txtSeibiUriYmdTo.Name = "txtSeibiUriYmdTo"
        Me.txtSeibiUriYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Select
        Me.txtSeibiUriYmdTo.orgMaxValue = "9999/12/31"
        Me.txtSeibiUriYmdTo.orgMinValue = "0001/01/01"
        Me.txtSeibiUriYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSeibiUriYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSeibiUriYmdTo.TabIndex = 6
        Me.txtSeibiUriYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtHenkYmdTo
        '
        Me.txtHenkYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHenkYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenkYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHenkYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHenkYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHenkYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.Whole
        Me.txtHenkYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenkYmdTo.Location = New System.Drawing.Point(246, 48)
        Me.txtHenkYmdTo.Name = "txtHenkYmdTo"
        Me.txtHenkYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Select
        Me.txtHenkYmdTo.orgMaxValue = "9999/12/31"
        Me.txtHenkYmdTo.orgMinValue = "0001/01/01"
        Me.txtHenkYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHenkYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtHenkYmdTo.TabIndex = 4
        Me.txtHenkYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtSeibiUriYmdFr
        '
        Me.txtSeibiUriYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSeibiUriYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeibiUriYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSeibiUriYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSeibiUriYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeibiUriYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.Whole
        Me.txtSeibiUriYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeibiUriYmdFr.Location = New System.Drawing.Point(480, 48)
        Me.txtSeibiUriYmdFr.Name = "txtSeibiUriYmdFr"
        Me.txtSeibiUriYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Select
        Me.txtSeibiUriYmdFr.orgMaxValue = "9999/12/31"
        Me.txtSeibiUriYmdFr.orgMinValue = "0001/01/01"
        Me.txtSeibiUriYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSeibiUriYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSeibiUriYmdFr.TabIndex = 5
        Me.txtSeibiUriYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtHenkYmdFr
        '
        Me.txtHenkYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHenkYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenkYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHenkYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHenkYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHenkYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.Whole
        Me.txtHenkYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenkYmdFr.Location = New System.Drawing.Point(114, 48)
        Me.txtHenkYmdFr.Name = "txtHenkYmdFr"
        Me.txtHenkYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Select
        Me.txtHenkYmdFr.orgMaxValue = "9999/12/31"
        Me.txtHenkYmdFr.orgMinValue = "0001/01/01"
        Me.txtHenkYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHenkYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtHenkYmdFr.TabIndex = 3
        Me.txtHenkYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(583, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 83
        Me.Label5.Text = "～"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(219, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "～"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(37, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 80
        Me.Label9.Text = "得意先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Hide
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(114, 70)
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
        Me.txtTokskCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.orgTokskCdText = Nothing
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 7
        Me.txtTokskCd.Text = "123456"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(241, 73)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 81
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 108)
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
        Me.btnSearch.Location = New System.Drawing.Point(571, 108)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 114)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 10
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(402, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "整備売上日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "整備売上"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "返却日"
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
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 146)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(834, 340)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 4)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 15
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "XXXXXXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "XXXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "XXXXXXXXX" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = "9999/99/99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 11).Tag = ""
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = "999,999,999,00"
        Me.spdMain_Sheet1.Cells.Get(0, 12).Tag = ""
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = "999,999,999,00"
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 14).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "得意先ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "現場名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "検収担当者"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "検収No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "返却日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "商品ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "整備売上担当"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "整備売上日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "整備売上No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "種類"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "整備名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "原単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "備考"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "仕入先"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.Columns.Get(0).Width = 82.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = " "
        Me.spdMain_Sheet1.Columns.Get(1).Width = 103.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "商品ｺｰﾄﾞ"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 148.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "品名"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 276.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "整備売上担当"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 90.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "整備売上日"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 81.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "整備売上No"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 81.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "種類"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 39.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "整備名"
        Me.spdMain_Sheet1.Columns.Get(8).Locked = False
        Me.spdMain_Sheet1.Columns.Get(8).Width = 128.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "　"
        Me.spdMain_Sheet1.Columns.Get(9).Locked = False
        Me.spdMain_Sheet1.Columns.Get(9).Width = 99.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 104.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "原単価"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 104.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "備考"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 148.0!
        Me.spdMain_Sheet1.Columns.Get(14).Label = "仕入先"
        Me.spdMain_Sheet1.Columns.Get(14).Width = 146.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.FrozenColumnCount = 4
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(37, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 94
        Me.Label8.Text = "事業所"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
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
        Me.cboJigyou.Location = New System.Drawing.Point(114, 92)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 9
        '
        'FRM_LU05_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(838, 566)
        Me.Name = "FRM_LU05_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeibiUriNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeibiUriYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHenkYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeibiUriYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHenkYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents txtHenkYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtHenkYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtGenbaNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtKensyuNo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtSeibiUriYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtSeibiUriYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radSeibiUri_Sumi As Ctl_ColorRadio
    Friend WithEvents radSeibiUri_Mi As Ctl_ColorRadio
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSeibiUriNo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
End Class
