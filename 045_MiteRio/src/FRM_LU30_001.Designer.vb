<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU30_001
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
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem7 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem7 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem8 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem8 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboZeiSyutuHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.radSimeKikan_Nyu = New MiteRio.Ctl_ColorRadio()
        Me.radUriKikan_Nyu = New MiteRio.Ctl_ColorRadio()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.radSimeKikan_Uri = New MiteRio.Ctl_ColorRadio()
        Me.radUriKikan_Uri = New MiteRio.Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblSEqskRmTo = New System.Windows.Forms.Label()
        Me.lblSeqskRmFr = New System.Windows.Forms.Label()
        Me.txtSeqskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSeqskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboTyohyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdMain_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(951, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(951, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "売掛残高一覧表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(951, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.cboZeiSyutuHou)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.lblSEqskRmTo)
        Me.Panel1.Controls.Add(Me.lblSeqskRmFr)
        Me.Panel1.Controls.Add(Me.txtSeqskCdTo)
        Me.Panel1.Controls.Add(Me.txtSeqskCdFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cboTyohyo)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(947, 128)
        Me.Panel1.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(704, 47)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(74, 19)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "税表示"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboZeiSyutuHou
        '
        Me.cboZeiSyutuHou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZeiSyutuHou.DropDown.AllowResize = False
        Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeiSyutuHou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "一括税"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "調整税"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboZeiSyutuHou.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboZeiSyutuHou.ListHeaderPane.Visible = False
        Me.cboZeiSyutuHou.Location = New System.Drawing.Point(778, 47)
        Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
        Me.cboZeiSyutuHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboZeiSyutuHou.Size = New System.Drawing.Size(126, 19)
        Me.cboZeiSyutuHou.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.radSimeKikan_Nyu)
        Me.Panel3.Controls.Add(Me.radUriKikan_Nyu)
        Me.Panel3.Location = New System.Drawing.Point(707, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(231, 19)
        Me.Panel3.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "入金"
        '
        'radSimeKikan_Nyu
        '
        Me.radSimeKikan_Nyu.AutoSize = True
        Me.radSimeKikan_Nyu.Checked = True
        Me.radSimeKikan_Nyu.Location = New System.Drawing.Point(47, -1)
        Me.radSimeKikan_Nyu.Name = "radSimeKikan_Nyu"
        Me.radSimeKikan_Nyu.Size = New System.Drawing.Size(95, 17)
        Me.radSimeKikan_Nyu.TabIndex = 0
        Me.radSimeKikan_Nyu.TabStop = True
        Me.radSimeKikan_Nyu.Text = "請求締切日"
        Me.radSimeKikan_Nyu.UseVisualStyleBackColor = True
        '
        'radUriKikan_Nyu
        '
        Me.radUriKikan_Nyu.AutoSize = True
        Me.radUriKikan_Nyu.Location = New System.Drawing.Point(151, -1)
        Me.radUriKikan_Nyu.Name = "radUriKikan_Nyu"
        Me.radUriKikan_Nyu.Size = New System.Drawing.Size(81, 17)
        Me.radUriKikan_Nyu.TabIndex = 1
        Me.radUriKikan_Nyu.Text = "伝票日付"
        Me.radUriKikan_Nyu.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(390, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 19)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "請求先の事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(516, 47)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.radSimeKikan_Uri)
        Me.Panel2.Controls.Add(Me.radUriKikan_Uri)
        Me.Panel2.Location = New System.Drawing.Point(474, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(231, 19)
        Me.Panel2.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "売上"
        '
        'radSimeKikan_Uri
        '
        Me.radSimeKikan_Uri.AutoSize = True
        Me.radSimeKikan_Uri.Checked = True
        Me.radSimeKikan_Uri.Location = New System.Drawing.Point(42, -1)
        Me.radSimeKikan_Uri.Name = "radSimeKikan_Uri"
        Me.radSimeKikan_Uri.Size = New System.Drawing.Size(95, 17)
        Me.radSimeKikan_Uri.TabIndex = 0
        Me.radSimeKikan_Uri.TabStop = True
        Me.radSimeKikan_Uri.Text = "請求締切日"
        Me.radSimeKikan_Uri.UseVisualStyleBackColor = True
        '
        'radUriKikan_Uri
        '
        Me.radUriKikan_Uri.AutoSize = True
        Me.radUriKikan_Uri.Location = New System.Drawing.Point(146, -1)
        Me.radUriKikan_Uri.Name = "radUriKikan_Uri"
        Me.radUriKikan_Uri.Size = New System.Drawing.Size(81, 17)
        Me.radUriKikan_Uri.TabIndex = 1
        Me.radUriKikan_Uri.Text = "伝票日付"
        Me.radUriKikan_Uri.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(390, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 19)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "集計方法"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(246, 47)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(97, 19)
        Me.txtKikanTo.TabIndex = 2
        Me.txtKikanTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(114, 47)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 1
        Me.txtKikanFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'lblSEqskRmTo
        '
        Me.lblSEqskRmTo.AutoSize = True
        Me.lblSEqskRmTo.Location = New System.Drawing.Point(562, 72)
        Me.lblSEqskRmTo.Name = "lblSEqskRmTo"
        Me.lblSEqskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblSEqskRmTo.TabIndex = 18
        Me.lblSEqskRmTo.Text = "請求先略名ＫＫＫＫＱ"
        '
        'lblSeqskRmFr
        '
        Me.lblSeqskRmFr.AutoSize = True
        Me.lblSeqskRmFr.Location = New System.Drawing.Point(242, 72)
        Me.lblSeqskRmFr.Name = "lblSeqskRmFr"
        Me.lblSeqskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblSeqskRmFr.TabIndex = 18
        Me.lblSeqskRmFr.Text = "請求先略名ＫＫＫＫＱ"
        '
        'txtSeqskCdTo
        '
        Me.txtSeqskCdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSeqskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSeqskCdTo.Format = "Aa9#"
        Me.txtSeqskCdTo.HighlightText = True
        Me.txtSeqskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdTo.Location = New System.Drawing.Point(432, 69)
        Me.txtSeqskCdTo.MaxLength = 14
        Me.txtSeqskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCdTo.Name = "txtSeqskCdTo"
        Me.txtSeqskCdTo.orgGenbaCdText = Nothing
        Me.txtSeqskCdTo.orgGetSoukoZaikoNotNeed = True
        Me.txtSeqskCdTo.orgHinBnrCd1Text = Nothing
        Me.txtSeqskCdTo.orgHinBnrCd2Text = Nothing
        Me.txtSeqskCdTo.orgHinBnrCd3Text = Nothing
        Me.txtSeqskCdTo.orgInvalidCdClear = True
        Me.txtSeqskCdTo.orgLabelNm1 = Nothing
        Me.txtSeqskCdTo.orgLabelNm2 = Nothing
        Me.txtSeqskCdTo.orgLabelRm = Me.lblSEqskRmTo
        Me.txtSeqskCdTo.orgNeedHinSyokeihiFl = -1
        Me.txtSeqskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdTo.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtSeqskCdTo.orgNeedValidCheck = True
        Me.txtSeqskCdTo.orgNeedZaikoYou = False
        Me.txtSeqskCdTo.orgNotNeedZaikoYou = False
        Me.txtSeqskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCdTo.orgTokskCdText = Nothing
        Me.txtSeqskCdTo.Size = New System.Drawing.Size(124, 19)
        Me.txtSeqskCdTo.TabIndex = 6
        Me.txtSeqskCdTo.Text = "123456"
        '
        'txtSeqskCdFr
        '
        Me.txtSeqskCdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSeqskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSeqskCdFr.Format = "Aa9#"
        Me.txtSeqskCdFr.HighlightText = True
        Me.txtSeqskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdFr.Location = New System.Drawing.Point(114, 69)
        Me.txtSeqskCdFr.MaxLength = 14
        Me.txtSeqskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCdFr.Name = "txtSeqskCdFr"
        Me.txtSeqskCdFr.orgGenbaCdText = Nothing
        Me.txtSeqskCdFr.orgGetSoukoZaikoNotNeed = True
        Me.txtSeqskCdFr.orgHinBnrCd1Text = Nothing
        Me.txtSeqskCdFr.orgHinBnrCd2Text = Nothing
        Me.txtSeqskCdFr.orgHinBnrCd3Text = Nothing
        Me.txtSeqskCdFr.orgInvalidCdClear = True
        Me.txtSeqskCdFr.orgLabelNm1 = Nothing
        Me.txtSeqskCdFr.orgLabelNm2 = Nothing
        Me.txtSeqskCdFr.orgLabelRm = Me.lblSeqskRmFr
        Me.txtSeqskCdFr.orgNeedHinSyokeihiFl = -1
        Me.txtSeqskCdFr.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdFr.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtSeqskCdFr.orgNeedValidCheck = True
        Me.txtSeqskCdFr.orgNeedZaikoYou = False
        Me.txtSeqskCdFr.orgNotNeedZaikoYou = False
        Me.txtSeqskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCdFr.orgTokskCdText = Nothing
        Me.txtSeqskCdFr.Size = New System.Drawing.Size(124, 19)
        Me.txtSeqskCdFr.TabIndex = 5
        Me.txtSeqskCdFr.Text = "xxxxxx"
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 93)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 9
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 93)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 99)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 7
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(405, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "～"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "～"
        '
        'cboTyohyo
        '
        Me.cboTyohyo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTyohyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTyohyo.DropDown.AllowResize = False
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTyohyo.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem3.Value = "請求先コード順"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "分類別請求先コード順"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        SubItem5.Value = "主担当者別請求先コード順"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "請求先カナ順"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        SubItem7.Value = "分類別請求先カナ順"
        ListItem7.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem7})
        SubItem8.Value = "主担当者別請求先カナ順"
        ListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem8})
        Me.cboTyohyo.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4, ListItem5, ListItem6, ListItem7, ListItem8})
        Me.cboTyohyo.ListHeaderPane.Visible = False
        Me.cboTyohyo.Location = New System.Drawing.Point(114, 25)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTyohyo.Size = New System.Drawing.Size(270, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "請求先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "帳票種別"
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
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 128)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1, Me.spdMain_Sheet2})
        Me.spdMain.Size = New System.Drawing.Size(947, 358)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 5)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        Me.spdMain.SetViewportLeftColumn(1, 0, 5)
        Me.spdMain.SetActiveViewport(1, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 14
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 11).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 12).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 13).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = 99999999999L
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "繰越残高"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "売上額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).ColumnSpan = 6
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "入金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "残高"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "請求先コード(非表示）"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "請求先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "売上金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "消費税"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "合計"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "現預金"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "手形"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "値引"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "相殺等"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "消込"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "合計"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(1).Height = 18.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Columns.Get(1).Label = "請求先コード"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 115.0!
        Me.spdMain_Sheet1.Columns.Get(2).Width = 155.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "売上金額"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "消費税"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "合計"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "現預金"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "手形"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "値引"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "相殺等"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "消込"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "合計"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(13).Width = 100.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FrozenColumnCount = 5
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMain_Sheet2
        '
        Me.spdMain_Sheet2.Reset()
        Me.spdMain_Sheet2.SheetName = "Sheet2"
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet2.ColumnCount = 20
        Me.spdMain_Sheet2.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet2.RowCount = 1
        Me.spdMain_Sheet2.ActiveColumnIndex = 1
        Me.spdMain_Sheet2.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet2.Cells.Get(0, 1).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet2.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 3).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 4).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 5).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 6).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 7).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 8).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 9).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 10).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 14).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 14).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 15).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 15).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 16).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 16).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 17).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 17).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 18).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 18).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 19).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 19).Value = 99999999999L
        Me.spdMain_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "ｺｰﾄﾞ"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "略名"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "繰越残高"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 4).ColumnSpan = 6
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "売上額"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 10).ColumnSpan = 9
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "入金額"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 19).RowSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 19).Value = "残高"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 0).Value = "請求先コード（非表示）"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 4).Value = "売上"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 5).Value = "返品"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 6).Value = "値引"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 7).Value = "諸経費"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 8).Value = "消費税"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 9).Value = "合計"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 10).Value = "現金"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 11).Value = "小切手"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 12).Value = "振込"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 13).Value = "振込料"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 14).Value = "手形"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 15).Value = "値引"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 16).Value = "相殺等"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 17).Value = "消込"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 18).Value = "合計"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(1, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet2.ColumnHeader.Rows.Get(1).Height = 18.0!
        Me.spdMain_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Columns.Get(1).Width = 115.0!
        Me.spdMain_Sheet2.Columns.Get(2).Width = 155.0!
        Me.spdMain_Sheet2.Columns.Get(3).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(4).Label = "売上"
        Me.spdMain_Sheet2.Columns.Get(4).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(5).Label = "返品"
        Me.spdMain_Sheet2.Columns.Get(5).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(6).Label = "値引"
        Me.spdMain_Sheet2.Columns.Get(6).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(7).Label = "諸経費"
        Me.spdMain_Sheet2.Columns.Get(7).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(8).Label = "消費税"
        Me.spdMain_Sheet2.Columns.Get(8).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(9).Label = "合計"
        Me.spdMain_Sheet2.Columns.Get(9).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(10).Label = "現金"
        Me.spdMain_Sheet2.Columns.Get(10).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(11).Label = "小切手"
        Me.spdMain_Sheet2.Columns.Get(11).Locked = False
        Me.spdMain_Sheet2.Columns.Get(11).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(12).Label = "振込"
        Me.spdMain_Sheet2.Columns.Get(12).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(13).Label = "振込料"
        Me.spdMain_Sheet2.Columns.Get(13).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(14).Label = "手形"
        Me.spdMain_Sheet2.Columns.Get(14).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(15).Label = "値引"
        Me.spdMain_Sheet2.Columns.Get(15).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(16).Label = "相殺等"
        Me.spdMain_Sheet2.Columns.Get(16).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(17).Label = "消込"
        Me.spdMain_Sheet2.Columns.Get(17).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(18).Label = "合計"
        Me.spdMain_Sheet2.Columns.Get(18).Width = 100.0!
        Me.spdMain_Sheet2.Columns.Get(19).Width = 100.0!
        Me.spdMain_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FrozenColumnCount = 5
        Me.spdMain_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Protect = True
        Me.spdMain_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_LU30_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(951, 566)
        Me.Name = "FRM_LU30_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdFr As Ctl_GcCdBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblSEqskRmTo As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radSimeKikan_Uri As Ctl_ColorRadio
    Friend WithEvents radUriKikan_Uri As Ctl_ColorRadio
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents radSimeKikan_Nyu As Ctl_ColorRadio
    Friend WithEvents radUriKikan_Nyu As Ctl_ColorRadio
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboZeiSyutuHou As Ctl_GcColorCombo
End Class
