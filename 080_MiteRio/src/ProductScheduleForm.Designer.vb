<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductScheduleForm
    Inherits FRM_COM01_001

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSoukoRm4 = New System.Windows.Forms.Label()
        Me.txtSoukoCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoukoRm3 = New System.Windows.Forms.Label()
        Me.txtSoukoCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoukoRm2 = New System.Windows.Forms.Label()
        Me.txtSoukoCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSoukoRm1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ProductShortNameLabel = New System.Windows.Forms.Label()
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtSoukoCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.lblHinBnr1_Title = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ResultPanel = New System.Windows.Forms.Panel()
        Me.spdItiran = New FarPoint.Win.Spread.FpSpread()
        Me.spdItiran_一覧表 = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtSoukoCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ResultPanel.SuspendLayout()
        CType(Me.spdItiran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdItiran_一覧表, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblFrmTitle.Text = "商品予定一覧表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.ResultPanel)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSoukoRm4)
        Me.Panel1.Controls.Add(Me.txtSoukoCd4)
        Me.Panel1.Controls.Add(Me.lblSoukoRm3)
        Me.Panel1.Controls.Add(Me.txtSoukoCd3)
        Me.Panel1.Controls.Add(Me.lblSoukoRm2)
        Me.Panel1.Controls.Add(Me.txtSoukoCd2)
        Me.Panel1.Controls.Add(Me.txtHinBnrCd3)
        Me.Panel1.Controls.Add(Me.txtHinBnrCd2)
        Me.Panel1.Controls.Add(Me.txtHinmei)
        Me.Panel1.Controls.Add(Me.Label56)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lblSoukoRm1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.ProductShortNameLabel)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.txtHinBnrCd1)
        Me.Panel1.Controls.Add(Me.txtSoukoCd1)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.lblHinBnr1_Title)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 124)
        Me.Panel1.TabIndex = 0
        '
        'lblSoukoRm4
        '
        Me.lblSoukoRm4.AutoSize = True
        Me.lblSoukoRm4.Location = New System.Drawing.Point(601, 74)
        Me.lblSoukoRm4.Name = "lblSoukoRm4"
        Me.lblSoukoRm4.Size = New System.Drawing.Size(77, 13)
        Me.lblSoukoRm4.TabIndex = 36
        Me.lblSoukoRm4.Text = "ＫＫＫＫＱ"
        '
        'txtSoukoCd4
        '
        Me.txtSoukoCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd4.Format = "Aa9#"
        Me.txtSoukoCd4.HighlightText = True
        Me.txtSoukoCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd4.Location = New System.Drawing.Point(542, 71)
        Me.txtSoukoCd4.MaxLength = 4
        Me.txtSoukoCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSoukoCd4.Name = "txtSoukoCd4"
        Me.txtSoukoCd4.orgGenbaCdText = Nothing
        Me.txtSoukoCd4.orgGetSoukoZaikoNotNeed = True
        Me.txtSoukoCd4.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd4.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd4.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd4.orgInvalidCdClear = True
        Me.txtSoukoCd4.orgLabelNm1 = Nothing
        Me.txtSoukoCd4.orgLabelNm2 = Nothing
        Me.txtSoukoCd4.orgLabelRm = Me.lblSoukoRm4
        Me.txtSoukoCd4.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd4.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSoukoCd4.orgNeedValidCheck = True
        Me.txtSoukoCd4.orgNeedZaikoYou = False
        Me.txtSoukoCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd4.orgTokskCdText = Nothing
        Me.txtSoukoCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd4.TabIndex = 11
        Me.txtSoukoCd4.Text = "1234"
        '
        'lblSoukoRm3
        '
        Me.lblSoukoRm3.AutoSize = True
        Me.lblSoukoRm3.Location = New System.Drawing.Point(456, 74)
        Me.lblSoukoRm3.Name = "lblSoukoRm3"
        Me.lblSoukoRm3.Size = New System.Drawing.Size(77, 13)
        Me.lblSoukoRm3.TabIndex = 34
        Me.lblSoukoRm3.Text = "ＫＫＫＫＱ"
        '
        'txtSoukoCd3
        '
        Me.txtSoukoCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd3.Format = "Aa9#"
        Me.txtSoukoCd3.HighlightText = True
        Me.txtSoukoCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd3.Location = New System.Drawing.Point(398, 71)
        Me.txtSoukoCd3.MaxLength = 4
        Me.txtSoukoCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSoukoCd3.Name = "txtSoukoCd3"
        Me.txtSoukoCd3.orgGenbaCdText = Nothing
        Me.txtSoukoCd3.orgGetSoukoZaikoNotNeed = True
        Me.txtSoukoCd3.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd3.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd3.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd3.orgInvalidCdClear = True
        Me.txtSoukoCd3.orgLabelNm1 = Nothing
        Me.txtSoukoCd3.orgLabelNm2 = Nothing
        Me.txtSoukoCd3.orgLabelRm = Me.lblSoukoRm3
        Me.txtSoukoCd3.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd3.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSoukoCd3.orgNeedValidCheck = True
        Me.txtSoukoCd3.orgNeedZaikoYou = False
        Me.txtSoukoCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd3.orgTokskCdText = Nothing
        Me.txtSoukoCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd3.TabIndex = 10
        Me.txtSoukoCd3.Text = "1234"
        '
        'lblSoukoRm2
        '
        Me.lblSoukoRm2.AutoSize = True
        Me.lblSoukoRm2.Location = New System.Drawing.Point(311, 74)
        Me.lblSoukoRm2.Name = "lblSoukoRm2"
        Me.lblSoukoRm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSoukoRm2.TabIndex = 32
        Me.lblSoukoRm2.Text = "ＫＫＫＫＱ"
        '
        'txtSoukoCd2
        '
        Me.txtSoukoCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd2.Format = "Aa9#"
        Me.txtSoukoCd2.HighlightText = True
        Me.txtSoukoCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd2.Location = New System.Drawing.Point(254, 71)
        Me.txtSoukoCd2.MaxLength = 4
        Me.txtSoukoCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSoukoCd2.Name = "txtSoukoCd2"
        Me.txtSoukoCd2.orgGenbaCdText = Nothing
        Me.txtSoukoCd2.orgGetSoukoZaikoNotNeed = True
        Me.txtSoukoCd2.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd2.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd2.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd2.orgInvalidCdClear = True
        Me.txtSoukoCd2.orgLabelNm1 = Nothing
        Me.txtSoukoCd2.orgLabelNm2 = Nothing
        Me.txtSoukoCd2.orgLabelRm = Me.lblSoukoRm2
        Me.txtSoukoCd2.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd2.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSoukoCd2.orgNeedValidCheck = True
        Me.txtSoukoCd2.orgNeedZaikoYou = False
        Me.txtSoukoCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd2.orgTokskCdText = Nothing
        Me.txtSoukoCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd2.TabIndex = 9
        Me.txtSoukoCd2.Text = "1234"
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
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(599, 27)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgGenbaCdText = Nothing
        Me.txtHinBnrCd3.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd3.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd3.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd3.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Nothing
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.orgTokskCdText = Nothing
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 5
        Me.txtHinBnrCd3.Text = "1234"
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
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(476, 27)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgGenbaCdText = Nothing
        Me.txtHinBnrCd1.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Nothing
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.orgTokskCdText = Nothing
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 3
        Me.txtHinBnrCd1.Text = "1234"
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
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(538, 27)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgGenbaCdText = Nothing
        Me.txtHinBnrCd2.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Nothing
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.orgTokskCdText = Nothing
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 4
        Me.txtHinBnrCd2.Text = "1234"
        '
        'txtHinmei
        '
        Me.txtHinmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinmei.HighlightText = True
        Me.txtHinmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinmei.Location = New System.Drawing.Point(477, 49)
        Me.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(150, 19)
        Me.txtHinmei.TabIndex = 7
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(631, 52)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(49, 13)
        Me.Label56.TabIndex = 24
        Me.Label56.Text = "を含む"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(400, 49)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 22
        Me.Label25.Text = "品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(241, 27)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearValue
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 2
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(214, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "～"
        '
        'lblSoukoRm1
        '
        Me.lblSoukoRm1.AutoSize = True
        Me.lblSoukoRm1.Location = New System.Drawing.Point(167, 74)
        Me.lblSoukoRm1.Name = "lblSoukoRm1"
        Me.lblSoukoRm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSoukoRm1.TabIndex = 18
        Me.lblSoukoRm1.Text = "ＫＫＫＫＱ"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(44, 101)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(483, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "出荷遅れ（配達日が昨日以前の未出荷分）は本日から貸出中に加算されます"
        '
        'ProductShortNameLabel
        '
        Me.ProductShortNameLabel.AutoSize = True
        Me.ProductShortNameLabel.Location = New System.Drawing.Point(241, 52)
        Me.ProductShortNameLabel.Name = "lblHinRm"
        Me.ProductShortNameLabel.Size = New System.Drawing.Size(147, 13)
        Me.ProductShortNameLabel.TabIndex = 18
        Me.ProductShortNameLabel.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr.ForeColor = System.Drawing.Color.Black
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(110, 27)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearValue
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.ReadOnly = True
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 1
        Me.txtKikanFr.TabStop = False
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtSoukoCd1
        '
        Me.txtSoukoCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd1.Format = "Aa9#"
        Me.txtSoukoCd1.HighlightText = True
        Me.txtSoukoCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd1.Location = New System.Drawing.Point(110, 71)
        Me.txtSoukoCd1.MaxLength = 4
        Me.txtSoukoCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSoukoCd1.Name = "txtSoukoCd1"
        Me.txtSoukoCd1.orgGenbaCdText = Nothing
        Me.txtSoukoCd1.orgGetSoukoZaikoNotNeed = True
        Me.txtSoukoCd1.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd1.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd1.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd1.orgInvalidCdClear = True
        Me.txtSoukoCd1.orgLabelNm1 = Nothing
        Me.txtSoukoCd1.orgLabelNm2 = Nothing
        Me.txtSoukoCd1.orgLabelRm = Me.lblSoukoRm1
        Me.txtSoukoCd1.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd1.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSoukoCd1.orgNeedValidCheck = True
        Me.txtSoukoCd1.orgNeedZaikoYou = False
        Me.txtSoukoCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd1.orgTokskCdText = Nothing
        Me.txtSoukoCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd1.TabIndex = 8
        Me.txtSoukoCd1.Text = "1234"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(110, 49)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgGenbaCdText = Nothing
        Me.txtHinCd.orgGetSoukoZaikoNotNeed = True
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.ProductShortNameLabel
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.orgTokskCdText = Nothing
        Me.txtHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCd.TabIndex = 6
        Me.txtHinCd.Text = "12345678901234"
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(684, 94)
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
        Me.btnSearch.Location = New System.Drawing.Point(578, 94)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 12
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(633, 9)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 7
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        Me.chkPreview.Visible = False
        '
        'lblHinBnr1_Title
        '
        Me.lblHinBnr1_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1_Title.Location = New System.Drawing.Point(400, 27)
        Me.lblHinBnr1_Title.Name = "lblHinBnr1_Title"
        Me.lblHinBnr1_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr1_Title.TabIndex = 0
        Me.lblHinBnr1_Title.Text = "商品分類"
        Me.lblHinBnr1_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(32, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "倉庫"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(32, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "商品"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(32, 27)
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
        Me.Label1.Text = "検索条件"
        '
        'ResultPanel
        '
        Me.ResultPanel.Controls.Add(Me.spdItiran)
        Me.ResultPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultPanel.Location = New System.Drawing.Point(0, 124)
        Me.ResultPanel.Name = "pnl2"
        Me.ResultPanel.Size = New System.Drawing.Size(788, 362)
        Me.ResultPanel.TabIndex = 2
        '
        'spdItiran
        '
        Me.spdItiran.AccessibleDescription = "spdItiran, 一覧表, Row 0, Column 0, "
        Me.spdItiran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdItiran.Location = New System.Drawing.Point(0, 0)
        Me.spdItiran.Name = "spdItiran"
        Me.spdItiran.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdItiran.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdItiran_一覧表})
        Me.spdItiran.Size = New System.Drawing.Size(788, 362)
        Me.spdItiran.TabIndex = 0
        Me.spdItiran.SetViewportLeftColumn(0, 0, 5)
        Me.spdItiran.SetActiveViewport(0, 0, -1)
        '
        'spdItiran_一覧表
        '
        Me.spdItiran_一覧表.Reset()
        Me.spdItiran_一覧表.SheetName = "一覧表"
        Me.spdItiran_一覧表.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdItiran_一覧表.ColumnCount = 7
        Me.spdItiran_一覧表.ColumnHeader.RowCount = 3
        Me.spdItiran_一覧表.RowCount = 8
        Me.spdItiran_一覧表.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.Silver, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdItiran_一覧表.Cells.Get(0, 1).Value = "XXXXQXXXXQXXXX"
        TextCellType1.WordWrap = True
        Me.spdItiran_一覧表.Cells.Get(0, 2).CellType = TextCellType1
        Me.spdItiran_一覧表.Cells.Get(0, 2).RowSpan = 5
        Me.spdItiran_一覧表.Cells.Get(0, 2).Value = "ＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫ"
        Me.spdItiran_一覧表.Cells.Get(0, 3).Value = "出庫"
        Me.spdItiran_一覧表.Cells.Get(0, 4).Value = "残　999"
        Me.spdItiran_一覧表.Cells.Get(0, 5).BackColor = System.Drawing.Color.Pink
        Me.spdItiran_一覧表.Cells.Get(0, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(0, 5).Value = 999
        Me.spdItiran_一覧表.Cells.Get(0, 6).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(0, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(0, 6).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(1, 3).Value = "入庫"
        Me.spdItiran_一覧表.Cells.Get(1, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(1, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(1, 5).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(1, 5).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(1, 6).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(1, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(1, 6).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(1, 6).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(2, 3).Value = "整備中"
        Me.spdItiran_一覧表.Cells.Get(2, 5).BackColor = System.Drawing.Color.PaleTurquoise
        Me.spdItiran_一覧表.Cells.Get(2, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(2, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(2, 5).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(2, 5).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(2, 6).BackColor = System.Drawing.Color.PaleTurquoise
        Me.spdItiran_一覧表.Cells.Get(2, 6).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(2, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(2, 6).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(2, 6).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(3, 3).Value = "貸出中"
        Me.spdItiran_一覧表.Cells.Get(3, 5).BackColor = System.Drawing.Color.PaleTurquoise
        Me.spdItiran_一覧表.Cells.Get(3, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(3, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(3, 5).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(3, 5).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(3, 6).BackColor = System.Drawing.Color.PaleTurquoise
        Me.spdItiran_一覧表.Cells.Get(3, 6).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(3, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(3, 6).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(3, 6).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(4, 3).Value = "予定"
        Me.spdItiran_一覧表.Cells.Get(4, 4).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(4, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(4, 4).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(4, 4).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(4, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(4, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(4, 5).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(4, 5).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(4, 6).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(4, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(4, 6).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(4, 6).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(5, 1).Value = "XXXXQXXXXQXXXX"
        Me.spdItiran_一覧表.Cells.Get(5, 2).Value = "ＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫＫ"
        Me.spdItiran_一覧表.Cells.Get(5, 3).Value = "出庫"
        Me.spdItiran_一覧表.Cells.Get(5, 5).BackColor = System.Drawing.Color.Pink
        Me.spdItiran_一覧表.Cells.Get(5, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(5, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(5, 5).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(5, 5).Value = 999
        Me.spdItiran_一覧表.Cells.Get(5, 6).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(5, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(5, 6).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(5, 6).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(6, 3).Value = "入庫"
        Me.spdItiran_一覧表.Cells.Get(6, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(6, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(6, 5).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(6, 5).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(6, 6).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(6, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(6, 6).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(6, 6).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(7, 3).Value = "予定"
        Me.spdItiran_一覧表.Cells.Get(7, 4).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(7, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(7, 4).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(7, 4).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(7, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(7, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(7, 5).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(7, 5).Value = 99999999999L
        Me.spdItiran_一覧表.Cells.Get(7, 6).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdItiran_一覧表.Cells.Get(7, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdItiran_一覧表.Cells.Get(7, 6).ParseFormatString = "n"
        Me.spdItiran_一覧表.Cells.Get(7, 6).Value = 99999999999L
        Me.spdItiran_一覧表.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdItiran_一覧表.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdItiran_一覧表.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdItiran_一覧表.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdItiran_一覧表.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdItiran_一覧表.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 1).RowSpan = 3
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 1).Value = "商品ｺｰﾄﾞ"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 2).RowSpan = 3
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 2).Value = "品　名"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 3).RowSpan = 3
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 3).Value = "状況"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 4).RowSpan = 3
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 4).Value = "前日迄"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(0, 5).Value = "9999年99月"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(1, 5).Value = "99"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(1, 6).Value = "99"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(2, 0).Value = "倉庫コード　非表示"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(2, 5).Value = "月"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(2, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(2, 6).Value = "火"
        Me.spdItiran_一覧表.ColumnHeader.Cells.Get(2, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdItiran_一覧表.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_一覧表.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdItiran_一覧表.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdItiran_一覧表.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdItiran_一覧表.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdItiran_一覧表.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_一覧表.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_一覧表.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdItiran_一覧表.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spdItiran_一覧表.ColumnHeader.Rows.Get(2).Height = 21.0!
        Me.spdItiran_一覧表.Columns.Get(1).Width = 107.0!
        Me.spdItiran_一覧表.Columns.Get(2).Width = 196.0!
        Me.spdItiran_一覧表.Columns.Get(3).Width = 50.0!
        Me.spdItiran_一覧表.Columns.Get(4).Width = 73.0!
        Me.spdItiran_一覧表.Columns.Get(5).Label = "月"
        Me.spdItiran_一覧表.Columns.Get(5).Width = 35.0!
        Me.spdItiran_一覧表.Columns.Get(6).Label = "火"
        Me.spdItiran_一覧表.Columns.Get(6).Width = 35.0!
        Me.spdItiran_一覧表.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdItiran_一覧表.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdItiran_一覧表.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdItiran_一覧表.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdItiran_一覧表.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdItiran_一覧表.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdItiran_一覧表.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdItiran_一覧表.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdItiran_一覧表.FrozenColumnCount = 5
        Me.spdItiran_一覧表.OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
        Me.spdItiran_一覧表.RowHeader.Columns.Default.Resizable = False
        Me.spdItiran_一覧表.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_一覧表.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdItiran_一覧表.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdItiran_一覧表.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdItiran_一覧表.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdItiran_一覧表.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_一覧表.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_一覧表.Rows.Default.Height = 17.0!
        Me.spdItiran_一覧表.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.MultiRange
        Me.spdItiran_一覧表.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.spdItiran_一覧表.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdItiran_一覧表.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdItiran_一覧表.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdItiran_一覧表.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdItiran_一覧表.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_一覧表.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_一覧表.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ProductScheduleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LG07_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtSoukoCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResultPanel.ResumeLayout(False)
        CType(Me.spdItiran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdItiran_一覧表, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProductShortNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSoukoRm1 As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtKikanTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents ResultPanel As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnr1_Title As System.Windows.Forms.Label
    Friend WithEvents txtHinmei As MiteRio.Ctl_GcColorText
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd3 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents spdItiran As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdItiran_一覧表 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblSoukoRm2 As Label
    Friend WithEvents txtSoukoCd2 As Ctl_GcCdBox
    Friend WithEvents lblSoukoRm3 As Label
    Friend WithEvents txtSoukoCd3 As Ctl_GcCdBox
    Friend WithEvents lblSoukoRm4 As Label
    Friend WithEvents txtSoukoCd4 As Ctl_GcCdBox
    Friend WithEvents Label1 As Label
End Class
