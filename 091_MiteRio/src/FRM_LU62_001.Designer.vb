<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU62_001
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtGenbaNm = New Ctl_GcColorText(Me.components)
        Me.txtJyuNo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtHinCd = New Ctl_GcCdBox(Me.components)
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New Ctl_GcCdBox(Me.components)
        Me.txtGenbaCd = New Ctl_GcCdBox(Me.components)
        Me.lblGenbaRm = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtKikanTo = New Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New Ctl_GcColorDate(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "予定金額確認表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnl2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtGenbaNm)
        Me.Panel1.Controls.Add(Me.txtJyuNo)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.lblHinRm)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.txtGenbaCd)
        Me.Panel1.Controls.Add(Me.lblTokskRm)
        Me.Panel1.Controls.Add(Me.lblGenbaRm)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 159)
        Me.Panel1.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(650, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 102
        Me.Label11.Text = "を含む"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(421, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 101
        Me.Label10.Text = "現場名"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGenbaNm
        '
        Me.txtGenbaNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtGenbaNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtGenbaNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtGenbaNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaNm.HighlightText = True
        Me.txtGenbaNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm.Location = New System.Drawing.Point(498, 46)
        Me.txtGenbaNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtGenbaNm.Name = "txtGenbaNm"
        Me.txtGenbaNm.Size = New System.Drawing.Size(150, 19)
        Me.txtGenbaNm.TabIndex = 2
        Me.txtGenbaNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtJyuNo
        '
        Me.txtJyuNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtJyuNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtJyuNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNo.BackColor = System.Drawing.Color.White
        Me.txtJyuNo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtJyuNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtJyuNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuNo.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNo.Format = "9"
        Me.txtJyuNo.HighlightText = True
        Me.txtJyuNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNo.Location = New System.Drawing.Point(499, 68)
        Me.txtJyuNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtJyuNo.Name = "txtJyuNo"
        Me.txtJyuNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtJyuNo.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNo.TabIndex = 4
        Me.txtJyuNo.Text = "123456789"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(421, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 99
        Me.Label7.Text = "受注No"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(114, 67)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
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
        Me.txtHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.orgTokskCdText = Nothing
        Me.txtHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCd.TabIndex = 3
        Me.txtHinCd.Text = "12345678901234"
        '
        'lblHinRm
        '
        Me.lblHinRm.AutoSize = True
        Me.lblHinRm.Location = New System.Drawing.Point(247, 70)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(63, 13)
        Me.lblHinRm.TabIndex = 96
        Me.lblHinRm.Text = "商品略名"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 95
        Me.Label3.Text = "商品"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(114, 25)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgGenbaCdText = Me.txtGenbaCd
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
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.orgTokskCdText = Nothing
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 0
        Me.txtTokskCd.Text = "12345678901234"
        '
        'txtGenbaCd
        '
        Me.txtGenbaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtGenbaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtGenbaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtGenbaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaCd.Format = "Aa9#"
        Me.txtGenbaCd.HighlightText = True
        Me.txtGenbaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGenbaCd.Location = New System.Drawing.Point(114, 46)
        Me.txtGenbaCd.MaxLength = 6
        Me.txtGenbaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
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
        Me.txtGenbaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Genba
        Me.txtGenbaCd.orgTokskCdText = Me.txtTokskCd
        Me.txtGenbaCd.Size = New System.Drawing.Size(84, 19)
        Me.txtGenbaCd.TabIndex = 1
        Me.txtGenbaCd.Text = "123456"
        '
        'lblGenbaRm
        '
        Me.lblGenbaRm.AutoSize = True
        Me.lblGenbaRm.Location = New System.Drawing.Point(204, 49)
        Me.lblGenbaRm.Name = "lblGenbaRm"
        Me.lblGenbaRm.Size = New System.Drawing.Size(147, 13)
        Me.lblGenbaRm.TabIndex = 93
        Me.lblGenbaRm.Text = "現場略名ＱＫＫＫＫＱ"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(247, 28)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 93
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 91
        Me.Label2.Text = "得意先"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(37, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 91
        Me.Label8.Text = "現場"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "～"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(246, 109)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Recovery
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 7
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Default]
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(114, 109)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Recovery
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 5
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(578, 131)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "期間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "期間指定"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "検索条件"
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.spd1)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl2.Location = New System.Drawing.Point(0, 159)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(788, 327)
        Me.pnl2.TabIndex = 2
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Sheet1, Row 0, Column 0"
        Me.spd1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.spd1.Size = New System.Drawing.Size(788, 327)
        Me.spd1.TabIndex = 0
        Me.spd1.TabStrip.ActiveSheetTab.BackColor = System.Drawing.Color.White
        Me.spd1.TabStrip.DefaultSheetTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1.SetViewportLeftColumn(0, 0, 3)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 16
        Me.spd1_Sheet1.ColumnHeader.RowCount = 2
        Me.spd1_Sheet1.RowCount = 4
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 0).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Sheet1.Cells.Get(0, 1).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = "12345X"
        Me.spd1_Sheet1.Cells.Get(0, 3).ColumnSpan = 13
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(1, 0).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Sheet1.Cells.Get(1, 1).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(1, 2).Value = "ＫＫＫＫ"
        Me.spd1_Sheet1.Cells.Get(1, 3).Value = "9999/99/99 ～ 9999/99/99"
        Me.spd1_Sheet1.Cells.Get(1, 4).Value = 999
        Me.spd1_Sheet1.Cells.Get(1, 5).Value = "99999XXXX"
        Me.spd1_Sheet1.Cells.Get(1, 6).Value = "99999XXXX"
        Me.spd1_Sheet1.Cells.Get(1, 7).Value = "99999XXXX"
        Me.spd1_Sheet1.Cells.Get(1, 8).Value = "99999XXXX"
        Me.spd1_Sheet1.Cells.Get(1, 9).Value = "99999XXXX"
        Me.spd1_Sheet1.Cells.Get(1, 10).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(1, 11).Value = "99999XXXX"
        Me.spd1_Sheet1.Cells.Get(1, 12).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(1, 13).Value = "99999XXXX"
        Me.spd1_Sheet1.Cells.Get(1, 15).Value = "99999XXXX"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "得意先名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "現場ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 13
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "現場名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "品名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "種別"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "期間"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "日数"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "数量"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "単価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "基本料単価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "基本料"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "仕入先略名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "受注No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "開始日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "検収No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "赤"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 15).Value = "売上No"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 23.0!
        Me.spd1_Sheet1.Columns.Get(0).Label = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet1.Columns.Get(0).Width = 101.0!
        Me.spd1_Sheet1.Columns.Get(1).Label = "品名"
        Me.spd1_Sheet1.Columns.Get(1).Width = 280.0!
        Me.spd1_Sheet1.Columns.Get(2).Label = "種別"
        Me.spd1_Sheet1.Columns.Get(2).Width = 74.0!
        Me.spd1_Sheet1.Columns.Get(3).Label = "期間"
        Me.spd1_Sheet1.Columns.Get(3).Width = 172.0!
        Me.spd1_Sheet1.Columns.Get(4).Label = "日数"
        Me.spd1_Sheet1.Columns.Get(4).Width = 45.0!
        Me.spd1_Sheet1.Columns.Get(5).Label = "数量"
        Me.spd1_Sheet1.Columns.Get(5).Width = 64.0!
        Me.spd1_Sheet1.Columns.Get(6).Label = "単価"
        Me.spd1_Sheet1.Columns.Get(6).Width = 80.0!
        Me.spd1_Sheet1.Columns.Get(7).Label = "金額"
        Me.spd1_Sheet1.Columns.Get(7).Width = 70.0!
        Me.spd1_Sheet1.Columns.Get(8).Label = "基本料単価"
        Me.spd1_Sheet1.Columns.Get(8).Width = 80.0!
        Me.spd1_Sheet1.Columns.Get(9).Label = "基本料"
        Me.spd1_Sheet1.Columns.Get(9).Width = 70.0!
        Me.spd1_Sheet1.Columns.Get(10).Label = "仕入先略名"
        Me.spd1_Sheet1.Columns.Get(10).Width = 147.0!
        Me.spd1_Sheet1.Columns.Get(11).Label = "受注No"
        Me.spd1_Sheet1.Columns.Get(11).Width = 71.0!
        Me.spd1_Sheet1.Columns.Get(12).Label = "開始日"
        Me.spd1_Sheet1.Columns.Get(12).Width = 82.0!
        Me.spd1_Sheet1.Columns.Get(13).Label = "検収No"
        Me.spd1_Sheet1.Columns.Get(13).Width = 71.0!
        Me.spd1_Sheet1.Columns.Get(14).Label = "赤"
        Me.spd1_Sheet1.Columns.Get(14).Width = 28.0!
        Me.spd1_Sheet1.Columns.Get(15).Label = "売上No"
        Me.spd1_Sheet1.Columns.Get(15).Width = 71.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FrozenColumnCount = 3
        Me.spd1_Sheet1.Protect = True
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.Rows.Default.Height = 9.0!
        Me.spd1_Sheet1.Rows.Get(0).Height = 18.0!
        Me.spd1_Sheet1.Rows.Get(1).Height = 18.0!
        Me.spd1_Sheet1.Rows.Get(2).Height = 18.0!
        Me.spd1_Sheet1.Rows.Get(3).Height = 18.0!
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'FRM_LU62_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LU62_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtGenbaCd As Ctl_GcCdBox
    Friend WithEvents lblGenbaRm As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtGenbaNm As Ctl_GcColorText
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
