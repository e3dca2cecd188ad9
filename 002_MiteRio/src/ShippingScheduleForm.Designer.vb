<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShippingScheduleForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DateHourDisplayField1 As GrapeCity.Win.Editors.Fields.DateHourDisplayField = New GrapeCity.Win.Editors.Fields.DateHourDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMinuteDisplayField1 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateHourField1 As GrapeCity.Win.Editors.Fields.DateHourField = New GrapeCity.Win.Editors.Fields.DateHourField()
        Dim DateLiteralField1 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateMinuteField1 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlHenk = New System.Windows.Forms.Panel()
        Me.chkHenk_Ronyu = New MiteRio.Ctl_ColorCheck()
        Me.chkHenk_Tento = New MiteRio.Ctl_ColorCheck()
        Me.chkHenk_Hikitori = New MiteRio.Ctl_ColorCheck()
        Me.chkHenk_Direct = New MiteRio.Ctl_ColorCheck()
        Me.chkHenk_Other = New MiteRio.Ctl_ColorCheck()
        Me.pnlHaitatu = New System.Windows.Forms.Panel()
        Me.chkHaitatu_Rosyutu = New MiteRio.Ctl_ColorCheck()
        Me.chkHaitatu_Tento = New MiteRio.Ctl_ColorCheck()
        Me.chkHaitatu_Haitatu = New MiteRio.Ctl_ColorCheck()
        Me.chkHaitatu_Direct = New MiteRio.Ctl_ColorCheck()
        Me.chkHaitatu_Other = New MiteRio.Ctl_ColorCheck()
        Me.lblGotantouHukumu = New System.Windows.Forms.Label()
        Me.lblGotantouTitle = New System.Windows.Forms.Label()
        Me.txtGenbaNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoukoRm = New System.Windows.Forms.Label()
        Me.OfficeCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboKey3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblUnsoTanRm = New System.Windows.Forms.Label()
        Me.txtUnsoTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnTizu = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPrintHaisoOnly = New MiteRio.Ctl_ColorCheck()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ResultGrid = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_ShowTizu = New System.Windows.Forms.ToolStripMenuItem()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboItiranUnsoTanto = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranTime = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.txtItiranDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtItiranMemo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlHenk.SuspendLayout()
        Me.pnlHaitatu.SuspendLayout()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OfficeCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnsoTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranUnsoTanto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtItiranMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(872, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(872, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "出荷予定表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(872, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlHenk)
        Me.Panel1.Controls.Add(Me.pnlHaitatu)
        Me.Panel1.Controls.Add(Me.lblGotantouHukumu)
        Me.Panel1.Controls.Add(Me.lblGotantouTitle)
        Me.Panel1.Controls.Add(Me.txtGenbaNm)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtSoukoCd)
        Me.Panel1.Controls.Add(Me.lblSoukoRm)
        Me.Panel1.Controls.Add(Me.OfficeCombo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cboKey3)
        Me.Panel1.Controls.Add(Me.cboKey2)
        Me.Panel1.Controls.Add(Me.cboKey1)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblUnsoTanRm)
        Me.Panel1.Controls.Add(Me.txtUnsoTanCd)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnTizu)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPrintHaisoOnly)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(868, 152)
        Me.Panel1.TabIndex = 0
        '
        'pnlHenk
        '
        Me.pnlHenk.Controls.Add(Me.chkHenk_Ronyu)
        Me.pnlHenk.Controls.Add(Me.chkHenk_Tento)
        Me.pnlHenk.Controls.Add(Me.chkHenk_Hikitori)
        Me.pnlHenk.Controls.Add(Me.chkHenk_Direct)
        Me.pnlHenk.Controls.Add(Me.chkHenk_Other)
        Me.pnlHenk.Location = New System.Drawing.Point(501, 69)
        Me.pnlHenk.Name = "pnlHenk"
        Me.pnlHenk.Size = New System.Drawing.Size(303, 19)
        Me.pnlHenk.TabIndex = 7
        Me.pnlHenk.Visible = False
        '
        'chkHenk_Ronyu
        '
        Me.chkHenk_Ronyu.AutoSize = True
        Me.chkHenk_Ronyu.Location = New System.Drawing.Point(127, 2)
        Me.chkHenk_Ronyu.Name = "chkHenk_Ronyu"
        Me.chkHenk_Ronyu.Size = New System.Drawing.Size(54, 17)
        Me.chkHenk_Ronyu.TabIndex = 2
        Me.chkHenk_Ronyu.Text = "路入"
        Me.chkHenk_Ronyu.UseVisualStyleBackColor = True
        '
        'chkHenk_Tento
        '
        Me.chkHenk_Tento.AutoSize = True
        Me.chkHenk_Tento.Location = New System.Drawing.Point(7, 2)
        Me.chkHenk_Tento.Name = "chkHenk_Tento"
        Me.chkHenk_Tento.Size = New System.Drawing.Size(54, 17)
        Me.chkHenk_Tento.TabIndex = 0
        Me.chkHenk_Tento.Text = "店頭"
        Me.chkHenk_Tento.UseVisualStyleBackColor = True
        '
        'chkHenk_Hikitori
        '
        Me.chkHenk_Hikitori.AutoSize = True
        Me.chkHenk_Hikitori.Location = New System.Drawing.Point(67, 2)
        Me.chkHenk_Hikitori.Name = "chkHenk_Hikitori"
        Me.chkHenk_Hikitori.Size = New System.Drawing.Size(54, 17)
        Me.chkHenk_Hikitori.TabIndex = 1
        Me.chkHenk_Hikitori.Text = "引取"
        Me.chkHenk_Hikitori.UseVisualStyleBackColor = True
        '
        'chkHenk_Direct
        '
        Me.chkHenk_Direct.AutoSize = True
        Me.chkHenk_Direct.Location = New System.Drawing.Point(187, 2)
        Me.chkHenk_Direct.Name = "chkHenk_Direct"
        Me.chkHenk_Direct.Size = New System.Drawing.Size(54, 17)
        Me.chkHenk_Direct.TabIndex = 3
        Me.chkHenk_Direct.Text = "直返"
        Me.chkHenk_Direct.UseVisualStyleBackColor = True
        '
        'chkHenk_Other
        '
        Me.chkHenk_Other.AutoSize = True
        Me.chkHenk_Other.Location = New System.Drawing.Point(247, 2)
        Me.chkHenk_Other.Name = "chkHenk_Other"
        Me.chkHenk_Other.Size = New System.Drawing.Size(40, 17)
        Me.chkHenk_Other.TabIndex = 4
        Me.chkHenk_Other.Text = "他"
        Me.chkHenk_Other.UseVisualStyleBackColor = True
        '
        'pnlHaitatu
        '
        Me.pnlHaitatu.Controls.Add(Me.chkHaitatu_Rosyutu)
        Me.pnlHaitatu.Controls.Add(Me.chkHaitatu_Tento)
        Me.pnlHaitatu.Controls.Add(Me.chkHaitatu_Haitatu)
        Me.pnlHaitatu.Controls.Add(Me.chkHaitatu_Direct)
        Me.pnlHaitatu.Controls.Add(Me.chkHaitatu_Other)
        Me.pnlHaitatu.Location = New System.Drawing.Point(98, 69)
        Me.pnlHaitatu.Name = "pnlHaitatu"
        Me.pnlHaitatu.Size = New System.Drawing.Size(303, 19)
        Me.pnlHaitatu.TabIndex = 6
        '
        'chkHaitatu_Rosyutu
        '
        Me.chkHaitatu_Rosyutu.AutoSize = True
        Me.chkHaitatu_Rosyutu.Location = New System.Drawing.Point(127, 2)
        Me.chkHaitatu_Rosyutu.Name = "chkHaitatu_Rosyutu"
        Me.chkHaitatu_Rosyutu.Size = New System.Drawing.Size(54, 17)
        Me.chkHaitatu_Rosyutu.TabIndex = 2
        Me.chkHaitatu_Rosyutu.Text = "路出"
        Me.chkHaitatu_Rosyutu.UseVisualStyleBackColor = True
        '
        'chkHaitatu_Tento
        '
        Me.chkHaitatu_Tento.AutoSize = True
        Me.chkHaitatu_Tento.Location = New System.Drawing.Point(7, 2)
        Me.chkHaitatu_Tento.Name = "chkHaitatu_Tento"
        Me.chkHaitatu_Tento.Size = New System.Drawing.Size(54, 17)
        Me.chkHaitatu_Tento.TabIndex = 0
        Me.chkHaitatu_Tento.Text = "店頭"
        Me.chkHaitatu_Tento.UseVisualStyleBackColor = True
        '
        'chkHaitatu_Haitatu
        '
        Me.chkHaitatu_Haitatu.AutoSize = True
        Me.chkHaitatu_Haitatu.Location = New System.Drawing.Point(67, 2)
        Me.chkHaitatu_Haitatu.Name = "chkHaitatu_Haitatu"
        Me.chkHaitatu_Haitatu.Size = New System.Drawing.Size(54, 17)
        Me.chkHaitatu_Haitatu.TabIndex = 1
        Me.chkHaitatu_Haitatu.Text = "配送"
        Me.chkHaitatu_Haitatu.UseVisualStyleBackColor = True
        '
        'chkHaitatu_Direct
        '
        Me.chkHaitatu_Direct.AutoSize = True
        Me.chkHaitatu_Direct.Location = New System.Drawing.Point(187, 2)
        Me.chkHaitatu_Direct.Name = "chkHaitatu_Direct"
        Me.chkHaitatu_Direct.Size = New System.Drawing.Size(54, 17)
        Me.chkHaitatu_Direct.TabIndex = 3
        Me.chkHaitatu_Direct.Text = "直送"
        Me.chkHaitatu_Direct.UseVisualStyleBackColor = True
        '
        'chkHaitatu_Other
        '
        Me.chkHaitatu_Other.AutoSize = True
        Me.chkHaitatu_Other.Location = New System.Drawing.Point(247, 2)
        Me.chkHaitatu_Other.Name = "chkHaitatu_Other"
        Me.chkHaitatu_Other.Size = New System.Drawing.Size(40, 17)
        Me.chkHaitatu_Other.TabIndex = 4
        Me.chkHaitatu_Other.Text = "他"
        Me.chkHaitatu_Other.UseVisualStyleBackColor = True
        '
        'lblGotantouHukumu
        '
        Me.lblGotantouHukumu.AutoSize = True
        Me.lblGotantouHukumu.Location = New System.Drawing.Point(656, 50)
        Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
        Me.lblGotantouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblGotantouHukumu.TabIndex = 79
        Me.lblGotantouHukumu.Text = "を含む"
        '
        'lblGotantouTitle
        '
        Me.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantouTitle.Location = New System.Drawing.Point(407, 47)
        Me.lblGotantouTitle.Name = "lblGotantouTitle"
        Me.lblGotantouTitle.Size = New System.Drawing.Size(94, 19)
        Me.lblGotantouTitle.TabIndex = 78
        Me.lblGotantouTitle.Text = "現場名"
        Me.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGenbaNm
        '
        Me.txtGenbaNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.txtGenbaNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.None
        Me.txtGenbaNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtGenbaNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.txtGenbaNm.HighlightText = True
        Me.txtGenbaNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm.Location = New System.Drawing.Point(501, 47)
        Me.txtGenbaNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGenbaNm.Name = "txtGenbaNm"
        Me.txtGenbaNm.Size = New System.Drawing.Size(150, 19)
        Me.txtGenbaNm.TabIndex = 5
        Me.txtGenbaNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(662, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 76
        Me.Label9.Text = "倉庫"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(739, 24)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgGenbaCdText = Nothing
        Me.txtSoukoCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSoukoCd.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoRm
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.orgTokskCdText = Nothing
        Me.txtSoukoCd.Size = New System.Drawing.Size(69, 19)
        Me.txtSoukoCd.TabIndex = 3
        Me.txtSoukoCd.Text = "1234"
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.AutoSize = True
        Me.lblSoukoRm.Location = New System.Drawing.Point(812, 27)
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Size = New System.Drawing.Size(49, 13)
        Me.lblSoukoRm.TabIndex = 77
        Me.lblSoukoRm.Text = "倉庫名"
        '
        'OfficeCombo
        '
        Me.OfficeCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.OfficeCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.OfficeCombo.DropDown.AllowResize = False
        Me.OfficeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OfficeCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.OfficeCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.OfficeCombo.ListHeaderPane.Visible = False
        Me.OfficeCombo.Location = New System.Drawing.Point(501, 25)
        Me.OfficeCombo.Name = "cboJigyoCd"
        Me.OfficeCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.OfficeCombo.Size = New System.Drawing.Size(126, 19)
        Me.OfficeCombo.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(407, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 19)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "伝票の事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKey3
        '
        Me.cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey3.DropDown.AllowResize = False
        Me.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey3.ListHeaderPane.Visible = False
        Me.cboKey3.Location = New System.Drawing.Point(356, 91)
        Me.cboKey3.Name = "cboKey3"
        Me.cboKey3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey3.Size = New System.Drawing.Size(120, 19)
        Me.cboKey3.TabIndex = 10
        '
        'cboKey2
        '
        Me.cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey2.DropDown.AllowResize = False
        Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey2.ListHeaderPane.Visible = False
        Me.cboKey2.Location = New System.Drawing.Point(229, 91)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey2.Size = New System.Drawing.Size(120, 19)
        Me.cboKey2.TabIndex = 9
        '
        'cboKey1
        '
        Me.cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey1.DropDown.AllowResize = False
        Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey1.ListHeaderPane.Visible = False
        Me.cboKey1.Location = New System.Drawing.Point(98, 91)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey1.Size = New System.Drawing.Size(126, 19)
        Me.cboKey1.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(21, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "並べ替え"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(204, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "～"
        '
        'lblUnsoTanRm
        '
        Me.lblUnsoTanRm.AutoSize = True
        Me.lblUnsoTanRm.Location = New System.Drawing.Point(162, 50)
        Me.lblUnsoTanRm.Name = "lblUnsoTanRm"
        Me.lblUnsoTanRm.Size = New System.Drawing.Size(77, 13)
        Me.lblUnsoTanRm.TabIndex = 18
        Me.lblUnsoTanRm.Text = "担当者略名"
        '
        'txtUnsoTanCd
        '
        Me.txtUnsoTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.txtUnsoTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtUnsoTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUnsoTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtUnsoTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.txtUnsoTanCd.Format = "Aa9#"
        Me.txtUnsoTanCd.HighlightText = True
        Me.txtUnsoTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUnsoTanCd.Location = New System.Drawing.Point(99, 47)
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
        Me.txtUnsoTanCd.orgNeedKeyDownSansyo = True
        Me.txtUnsoTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtUnsoTanCd.orgNeedValidCheck = True
        Me.txtUnsoTanCd.orgNeedZaikoYou = False
        Me.txtUnsoTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtUnsoTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtUnsoTanCd.orgTokskCdText = Nothing
        Me.txtUnsoTanCd.Size = New System.Drawing.Size(58, 19)
        Me.txtUnsoTanCd.TabIndex = 4
        Me.txtUnsoTanCd.Text = "1234"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(231, 25)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.RevertValue
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 1
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(99, 25)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.RevertValue
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 0
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 122)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 14
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnTizu
        '
        Me.btnTizu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnTizu.ForeColor = System.Drawing.Color.White
        Me.btnTizu.Location = New System.Drawing.Point(677, 94)
        Me.btnTizu.Name = "btnTizu"
        Me.btnTizu.Size = New System.Drawing.Size(100, 27)
        Me.btnTizu.TabIndex = 15
        Me.btnTizu.Text = "地図表示"
        Me.btnTizu.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 122)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 13
        Me.btnSearch.Text = "表示(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPrintHaisoOnly
        '
        Me.chkPrintHaisoOnly.AutoSize = True
        Me.chkPrintHaisoOnly.Location = New System.Drawing.Point(236, 115)
        Me.chkPrintHaisoOnly.Name = "chkPrintHaisoOnly"
        Me.chkPrintHaisoOnly.Size = New System.Drawing.Size(194, 17)
        Me.chkPrintHaisoOnly.TabIndex = 12
        Me.chkPrintHaisoOnly.Text = "配送のみ印刷（エクセル）"
        Me.chkPrintHaisoOnly.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 115)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 11
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(407, 69)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "返却区分"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label8.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(21, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "配達区分"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "運送担当者"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "期間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'ResultGrid
        '
        Me.ResultGrid.AccessibleDescription = "spd1, Sheet1, Row 0, Column 0, "
        Me.ResultGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ResultGrid.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ResultGrid.Location = New System.Drawing.Point(39, 19)
        Me.ResultGrid.Name = "spd1"
        Me.ResultGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResultGrid.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.ResultGrid.Size = New System.Drawing.Size(597, 240)
        Me.ResultGrid.TabIndex = 0
        Me.ResultGrid.SetViewportLeftColumn(0, 0, 10)
        Me.ResultGrid.SetActiveViewport(0, 0, -1)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_ShowTizu})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(132, 26)
        '
        'ToolStripMenuItem_ShowTizu
        '
        Me.ToolStripMenuItem_ShowTizu.Name = "ToolStripMenuItem_ShowTizu"
        Me.ToolStripMenuItem_ShowTizu.Size = New System.Drawing.Size(131, 22)
        Me.ToolStripMenuItem_ShowTizu.Text = "地図を表示"
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 23
        Me.spd1_Sheet1.RowCount = 2
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = "99:99"
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = "非表示列"
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = "ＫＫＫＫＫ▼"
        Me.spd1_Sheet1.Cells.Get(0, 10).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＫQ"
        Me.spd1_Sheet1.Cells.Get(0, 11).Value = "XXXXQXXXX"
        Me.spd1_Sheet1.Cells.Get(0, 12).Value = "受注残"
        Me.spd1_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 14).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 15).Value = "ＫＫＫＫＫＫＫＫＫQＫＫＫＫＫＫＫＫＫＫQ"
        Me.spd1_Sheet1.Cells.Get(0, 16).Value = "ＫＫＫＫＫＫＫＫＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 17).Value = "ＫＫＫＫＫＫＫＫＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 18).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 19).Value = "ＫＫＫＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 20).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 21).Value = "99/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 22).Value = "ＫＫＫＫＫＫＫＫＫＫＫＫ"
        Me.spd1_Sheet1.Cells.Get(1, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 6).Value = "引取"
        Me.spd1_Sheet1.Cells.Get(1, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 14).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 16).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 17).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 18).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 19).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 20).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 21).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.Cells.Get(1, 22).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.Resizable = True
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更フラグ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "JDATA_NO"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "MEI_SEQ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "HIK_DATA_NO"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "HIK_MEI_SEQ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "日付"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "配送"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "時刻"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "運送担当者コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "運送担当者"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "メモ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "受注No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "状況"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "得意先名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "現場名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "品名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "規格・型番"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "数量"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "現場住所"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "倉庫"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "仕入先略名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "返却予定日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "備考"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.Resizable = True
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Sheet1.Columns.Default.Resizable = True
        Me.spd1_Sheet1.Columns.Get(0).Label = "変更フラグ"
        Me.spd1_Sheet1.Columns.Get(0).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(1).Label = "JDATA_NO"
        Me.spd1_Sheet1.Columns.Get(1).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(2).Label = "MEI_SEQ"
        Me.spd1_Sheet1.Columns.Get(2).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(3).Label = "HIK_DATA_NO"
        Me.spd1_Sheet1.Columns.Get(3).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(4).Label = "HIK_MEI_SEQ"
        Me.spd1_Sheet1.Columns.Get(4).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(5).Label = "日付"
        Me.spd1_Sheet1.Columns.Get(5).Locked = True
        Me.spd1_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).Label = "配送"
        Me.spd1_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(7).Label = "時刻"
        Me.spd1_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(7).Width = 44.0!
        Me.spd1_Sheet1.Columns.Get(8).Label = "運送担当者コード"
        Me.spd1_Sheet1.Columns.Get(8).Locked = False
        Me.spd1_Sheet1.Columns.Get(8).Width = 80.0!
        Me.spd1_Sheet1.Columns.Get(9).Label = "運送担当者"
        Me.spd1_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(9).Width = 98.0!
        Me.spd1_Sheet1.Columns.Get(10).Label = "メモ"
        Me.spd1_Sheet1.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(10).Width = 290.0!
        Me.spd1_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Sheet1.Columns.Get(11).Label = "受注No"
        Me.spd1_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(11).Width = 76.0!
        Me.spd1_Sheet1.Columns.Get(12).Label = "状況"
        Me.spd1_Sheet1.Columns.Get(12).Width = 55.0!
        Me.spd1_Sheet1.Columns.Get(13).Label = "得意先名"
        Me.spd1_Sheet1.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(13).Width = 200.0!
        Me.spd1_Sheet1.Columns.Get(14).Label = "現場名"
        Me.spd1_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(14).Width = 300.0!
        Me.spd1_Sheet1.Columns.Get(15).Label = "品名"
        Me.spd1_Sheet1.Columns.Get(15).Locked = True
        Me.spd1_Sheet1.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(15).Width = 270.0!
        Me.spd1_Sheet1.Columns.Get(16).Label = "規格・型番"
        Me.spd1_Sheet1.Columns.Get(16).Locked = True
        Me.spd1_Sheet1.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(16).Width = 140.0!
        Me.spd1_Sheet1.Columns.Get(17).Label = "数量"
        Me.spd1_Sheet1.Columns.Get(17).Locked = True
        Me.spd1_Sheet1.Columns.Get(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(17).Width = 50.0!
        Me.spd1_Sheet1.Columns.Get(18).Label = "現場住所"
        Me.spd1_Sheet1.Columns.Get(18).Locked = True
        Me.spd1_Sheet1.Columns.Get(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(18).Width = 280.0!
        Me.spd1_Sheet1.Columns.Get(19).Label = "倉庫"
        Me.spd1_Sheet1.Columns.Get(19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(19).Width = 80.0!
        Me.spd1_Sheet1.Columns.Get(20).Label = "仕入先略名"
        Me.spd1_Sheet1.Columns.Get(20).Locked = True
        Me.spd1_Sheet1.Columns.Get(20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(20).Width = 140.0!
        Me.spd1_Sheet1.Columns.Get(21).Label = "返却予定日"
        Me.spd1_Sheet1.Columns.Get(21).Locked = True
        Me.spd1_Sheet1.Columns.Get(21).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(21).Width = 75.0!
        Me.spd1_Sheet1.Columns.Get(22).Label = "備考"
        Me.spd1_Sheet1.Columns.Get(22).Locked = True
        Me.spd1_Sheet1.Columns.Get(22).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(22).Width = 180.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FrozenColumnCount = 10
        Me.spd1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.Rows.Default.Height = 19.0!
        Me.spd1_Sheet1.Rows.Default.Resizable = False
        Me.spd1_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.MultiRange
        Me.spd1_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'cboItiranUnsoTanto
        '
        Me.cboItiranUnsoTanto.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.cboItiranUnsoTanto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranUnsoTanto.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranUnsoTanto.DropDown.AllowResize = False
        Me.cboItiranUnsoTanto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranUnsoTanto.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.cboItiranUnsoTanto.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranUnsoTanto.ListHeaderPane.Visible = False
        Me.cboItiranUnsoTanto.Location = New System.Drawing.Point(328, 142)
        Me.cboItiranUnsoTanto.Name = "cboItiranUnsoTanto"
        Me.cboItiranUnsoTanto.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranUnsoTanto, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranUnsoTanto}, New String() {"SwitchDropDown"}))
        Me.cboItiranUnsoTanto.Size = New System.Drawing.Size(130, 19)
        Me.cboItiranUnsoTanto.Spin.AllowSpin = False
        Me.cboItiranUnsoTanto.Spin.SpinOnKeys = False
        Me.cboItiranUnsoTanto.Spin.Wrap = False
        Me.cboItiranUnsoTanto.TabIndex = 20
        Me.cboItiranUnsoTanto.Visible = False
        '
        'txtItiranTime
        '
        Me.txtItiranTime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.txtItiranTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        DateHourDisplayField1.MidnightAs24 = True
        DateHourDisplayField1.ShowLeadingZero = True
        DateLiteralDisplayField1.Text = ":"
        DateMinuteDisplayField1.ShowLeadingZero = True
        Me.txtItiranTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateHourDisplayField1, DateLiteralDisplayField1, DateMinuteDisplayField1})
        Me.txtItiranTime.DropDown.AllowDrop = False
        DateHourField1.MidnightAs24 = True
        DateLiteralField1.Text = ":"
        Me.txtItiranTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateHourField1, DateLiteralField1, DateMinuteField1})
        Me.txtItiranTime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.txtItiranTime.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranTime.Location = New System.Drawing.Point(293, 210)
        Me.txtItiranTime.Name = "txtItiranTime"
        Me.txtItiranTime.orgDisableArrowKeys = True
        Me.txtItiranTime.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.RevertValue
        Me.txtItiranTime.orgMaxValue = "9999/12/31"
        Me.txtItiranTime.orgMinValue = "0001/01/01"
        Me.txtItiranTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtItiranTime.Size = New System.Drawing.Size(120, 19)
        Me.txtItiranTime.Spin.AllowSpin = False
        Me.txtItiranTime.Spin.SpinOnKeys = False
        Me.txtItiranTime.Spin.Wrap = False
        Me.txtItiranTime.TabIndex = 24
        Me.txtItiranTime.Value = New Date(2011, 4, 20, 2, 28, 4, 0)
        '
        'txtItiranDummy
        '
        Me.txtItiranDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.txtItiranDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.None
        Me.txtItiranDummy.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDummy.DropDown.AllowDrop = False
        Me.txtItiranDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtItiranDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.txtItiranDummy.Format = "H"
        Me.txtItiranDummy.HighlightText = True
        Me.txtItiranDummy.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDummy.Location = New System.Drawing.Point(365, 182)
        Me.txtItiranDummy.MaxLength = 5
        Me.txtItiranDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranDummy.Name = "txtItiranDummy"
        Me.txtItiranDummy.Size = New System.Drawing.Size(53, 19)
        Me.txtItiranDummy.TabIndex = 22
        Me.txtItiranDummy.Text = "Dummy"
        Me.txtItiranDummy.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtItiranMemo)
        Me.Panel2.Controls.Add(Me.txtItiranTime)
        Me.Panel2.Controls.Add(Me.txtItiranDummy)
        Me.Panel2.Controls.Add(Me.cboItiranUnsoTanto)
        Me.Panel2.Controls.Add(Me.ResultGrid)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 152)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(868, 334)
        Me.Panel2.TabIndex = 20
        '
        'txtItiranMemo
        '
        Me.txtItiranMemo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.None
        Me.txtItiranMemo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.None
        Me.txtItiranMemo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMemo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMemo.DropDown.AllowDrop = False
        Me.txtItiranMemo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtItiranMemo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.None
        Me.txtItiranMemo.HighlightText = True
        Me.txtItiranMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranMemo.Location = New System.Drawing.Point(378, 110)
        Me.txtItiranMemo.MaxLength = 20
        Me.txtItiranMemo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMemo.Name = "txtItiranMemo"
        Me.txtItiranMemo.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranMemo.TabIndex = 25
        Me.txtItiranMemo.Text = "メモ"
        Me.txtItiranMemo.Visible = False
        '
        'ShippingScheduleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(872, 566)
        Me.Name = "FRM_LG02_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlHenk.ResumeLayout(False)
        Me.pnlHenk.PerformLayout()
        Me.pnlHaitatu.ResumeLayout(False)
        Me.pnlHaitatu.PerformLayout()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OfficeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnsoTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.Protect = True
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranUnsoTanto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDummy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.txtItiranMemo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblUnsoTanRm As System.Windows.Forms.Label
    Friend WithEvents txtUnsoTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtKikanFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents ResultGrid As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents cboItiranUnsoTanto As Ctl_GcColorCombo
    Friend WithEvents txtItiranDummy As Ctl_GcColorText
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_ShowTizu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtItiranTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents btnTizu As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtItiranMemo As Ctl_GcColorText
    Friend WithEvents cboKey3 As Ctl_GcColorCombo
    Friend WithEvents cboKey2 As Ctl_GcColorCombo
    Friend WithEvents cboKey1 As Ctl_GcColorCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents OfficeCombo As Ctl_GcColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblGotantouHukumu As System.Windows.Forms.Label
    Friend WithEvents lblGotantouTitle As System.Windows.Forms.Label
    Friend WithEvents txtGenbaNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSoukoRm As System.Windows.Forms.Label
    Friend WithEvents chkHaitatu_Direct As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHaitatu_Tento As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkPrintHaisoOnly As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHaitatu_Other As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHaitatu_Haitatu As MiteRio.Ctl_ColorCheck
    Friend WithEvents pnlHaitatu As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlHenk As System.Windows.Forms.Panel
    Friend WithEvents chkHenk_Ronyu As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHenk_Tento As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHenk_Hikitori As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHenk_Direct As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHenk_Other As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHaitatu_Rosyutu As MiteRio.Ctl_ColorCheck
End Class
