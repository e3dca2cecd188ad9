Partial Class FRM_LU31_001
    Inherits FRM_COM01_001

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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboZeiSyutuHou = New Ctl_GcColorCombo(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.radSimeKikan_Nyu = New Ctl_ColorRadio()
        Me.radUriKikan_Nyu = New Ctl_ColorRadio()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboTokJigyou = New Ctl_GcColorCombo(Me.components)
        Me.chkToksk_Out = New Ctl_ColorCheck()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.radSimeKikan_Uri = New Ctl_ColorRadio()
        Me.radUriKikan_Uri = New Ctl_ColorRadio()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkGenbaJun = New Ctl_ColorCheck()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblSeqskRmTo = New System.Windows.Forms.Label()
        Me.txtSeqskCdTo = New Ctl_GcCdBox(Me.components)
        Me.lblSeqskRmFr = New System.Windows.Forms.Label()
        Me.txtSeqskCdFr = New Ctl_GcCdBox(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtKikanTo = New Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New Ctl_ColorCheck()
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
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 564)
        Me.pnlFoot.Size = New System.Drawing.Size(1037, 42)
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
        Me.btnF12.TabIndex = 92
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
        Me.btnF10.TabIndex = 91
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(1037, 34)
        Me.lblFrmTitle.Text = "得意先元帳"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1037, 530)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cboZeiSyutuHou)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cboTokJigyou)
        Me.Panel1.Controls.Add(Me.chkToksk_Out)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.chkGenbaJun)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.lblSeqskRmTo)
        Me.Panel1.Controls.Add(Me.txtSeqskCdTo)
        Me.Panel1.Controls.Add(Me.lblSeqskRmFr)
        Me.Panel1.Controls.Add(Me.txtSeqskCdFr)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label9)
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
        Me.Panel1.Size = New System.Drawing.Size(1033, 152)
        Me.Panel1.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(345, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 19)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "税表示"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboZeiSyutuHou
        '
        Me.cboZeiSyutuHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZeiSyutuHou.DropDown.AllowResize = False
        Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeiSyutuHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "一括税"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "調整税"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboZeiSyutuHou.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboZeiSyutuHou.ListHeaderPane.Visible = False
        Me.cboZeiSyutuHou.Location = New System.Drawing.Point(430, 69)
        Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
        Me.cboZeiSyutuHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboZeiSyutuHou.Size = New System.Drawing.Size(126, 19)
        Me.cboZeiSyutuHou.TabIndex = 5
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.radSimeKikan_Nyu)
        Me.Panel3.Controls.Add(Me.radUriKikan_Nyu)
        Me.Panel3.Location = New System.Drawing.Point(669, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(228, 19)
        Me.Panel3.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "入金"
        '
        'radSimeKikan_Nyu
        '
        Me.radSimeKikan_Nyu.AutoSize = True
        Me.radSimeKikan_Nyu.Checked = True
        Me.radSimeKikan_Nyu.Location = New System.Drawing.Point(44, 0)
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
        Me.radUriKikan_Nyu.Location = New System.Drawing.Point(145, 0)
        Me.radUriKikan_Nyu.Name = "radUriKikan_Nyu"
        Me.radUriKikan_Nyu.Size = New System.Drawing.Size(81, 17)
        Me.radUriKikan_Nyu.TabIndex = 1
        Me.radUriKikan_Nyu.Text = "伝票日付"
        Me.radUriKikan_Nyu.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(12, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 19)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "請求先の事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTokJigyou
        '
        Me.cboTokJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTokJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTokJigyou.DropDown.AllowResize = False
        Me.cboTokJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTokJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTokJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTokJigyou.ListHeaderPane.Visible = False
        Me.cboTokJigyou.Location = New System.Drawing.Point(138, 69)
        Me.cboTokJigyou.Name = "cboTokJigyou"
        Me.cboTokJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTokJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboTokJigyou.TabIndex = 4
        '
        'chkToksk_Out
        '
        Me.chkToksk_Out.AutoSize = True
        Me.chkToksk_Out.Location = New System.Drawing.Point(95, 93)
        Me.chkToksk_Out.Name = "chkToksk_Out"
        Me.chkToksk_Out.Size = New System.Drawing.Size(110, 17)
        Me.chkToksk_Out.TabIndex = 6
        Me.chkToksk_Out.Text = "得意先別出力"
        Me.chkToksk_Out.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.radSimeKikan_Uri)
        Me.Panel2.Controls.Add(Me.radUriKikan_Uri)
        Me.Panel2.Location = New System.Drawing.Point(435, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(228, 19)
        Me.Panel2.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "売上"
        '
        'radSimeKikan_Uri
        '
        Me.radSimeKikan_Uri.AutoSize = True
        Me.radSimeKikan_Uri.Checked = True
        Me.radSimeKikan_Uri.Location = New System.Drawing.Point(44, 0)
        Me.radSimeKikan_Uri.Name = "radSimeKikan_Uri"
        Me.radSimeKikan_Uri.Size = New System.Drawing.Size(95, 17)
        Me.radSimeKikan_Uri.TabIndex = 1
        Me.radSimeKikan_Uri.TabStop = True
        Me.radSimeKikan_Uri.Text = "請求締切日"
        Me.radSimeKikan_Uri.UseVisualStyleBackColor = True
        '
        'radUriKikan_Uri
        '
        Me.radUriKikan_Uri.AutoSize = True
        Me.radUriKikan_Uri.Location = New System.Drawing.Point(147, 0)
        Me.radUriKikan_Uri.Name = "radUriKikan_Uri"
        Me.radUriKikan_Uri.Size = New System.Drawing.Size(81, 17)
        Me.radUriKikan_Uri.TabIndex = 1
        Me.radUriKikan_Uri.Text = "伝票日付"
        Me.radUriKikan_Uri.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(345, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 19)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "集計方法"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGenbaJun
        '
        Me.chkGenbaJun.AutoSize = True
        Me.chkGenbaJun.Location = New System.Drawing.Point(219, 93)
        Me.chkGenbaJun.Name = "chkGenbaJun"
        Me.chkGenbaJun.Size = New System.Drawing.Size(96, 17)
        Me.chkGenbaJun.TabIndex = 7
        Me.chkGenbaJun.Text = "現場順出力"
        Me.chkGenbaJun.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(369, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "～"
        '
        'lblSeqskRmTo
        '
        Me.lblSeqskRmTo.AutoSize = True
        Me.lblSeqskRmTo.Location = New System.Drawing.Point(524, 50)
        Me.lblSeqskRmTo.Name = "lblSeqskRmTo"
        Me.lblSeqskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblSeqskRmTo.TabIndex = 27
        Me.lblSeqskRmTo.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtSeqskCdTo
        '
        Me.txtSeqskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeqskCdTo.Format = "Aa9#"
        Me.txtSeqskCdTo.HighlightText = True
        Me.txtSeqskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdTo.Location = New System.Drawing.Point(396, 47)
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
        Me.txtSeqskCdTo.orgLabelRm = Me.lblSeqskRmTo
        Me.txtSeqskCdTo.orgNeedHinSyokeihiFl = -1
        Me.txtSeqskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdTo.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSeqskCdTo.orgNeedValidCheck = True
        Me.txtSeqskCdTo.orgNeedZaikoYou = False
        Me.txtSeqskCdTo.orgNotNeedZaikoYou = False
        Me.txtSeqskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCdTo.orgTokskCdText = Nothing
        Me.txtSeqskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtSeqskCdTo.TabIndex = 3
        Me.txtSeqskCdTo.Text = "123456"
        '
        'lblSeqskRmFr
        '
        Me.lblSeqskRmFr.AutoSize = True
        Me.lblSeqskRmFr.Location = New System.Drawing.Point(220, 50)
        Me.lblSeqskRmFr.Name = "lblSeqskRmFr"
        Me.lblSeqskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblSeqskRmFr.TabIndex = 25
        Me.lblSeqskRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtSeqskCdFr
        '
        Me.txtSeqskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeqskCdFr.Format = "Aa9#"
        Me.txtSeqskCdFr.HighlightText = True
        Me.txtSeqskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdFr.Location = New System.Drawing.Point(89, 47)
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
        Me.txtSeqskCdFr.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSeqskCdFr.orgNeedValidCheck = True
        Me.txtSeqskCdFr.orgNeedZaikoYou = False
        Me.txtSeqskCdFr.orgNotNeedZaikoYou = False
        Me.txtSeqskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCdFr.orgTokskCdText = Nothing
        Me.txtSeqskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtSeqskCdFr.TabIndex = 2
        Me.txtSeqskCdFr.Text = "123456"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(12, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "請求先"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(12, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "出力"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(219, 25)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetNull
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 1
        Me.txtKikanTo.Value = New Date(2010, 6, 29, 18, 33, 28, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(89, 25)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetNull
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 0
        Me.txtKikanFr.Value = New Date(2010, 6, 29, 18, 33, 29, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(646, 109)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 10
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(540, 109)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(15, 115)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 8
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(194, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "～"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 25)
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
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 152)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(1033, 374)
        Me.spdMain.TabIndex = 1
        Me.spdMain.SetViewportLeftColumn(0, 0, 1)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 16
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = 99
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "(課売10%)"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = "ＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 13).ColumnSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 0).Value = "99999999X"
        Me.spdMain_Sheet1.Cells.Get(1, 1).ColumnSpan = 2
        Me.spdMain_Sheet1.Cells.Get(1, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 3).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(1, 4).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 5).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 6).Value = 99
        Me.spdMain_Sheet1.Cells.Get(1, 7).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 8).ColumnSpan = 2
        Me.spdMain_Sheet1.Cells.Get(1, 8).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 9).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 10).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 11).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 12).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 14).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "伝票日付"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "商品コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "規格・型番"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "期間FROM"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "単位"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "種別"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "月数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "消費税"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "税区分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "伝区"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "入金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "売掛残高"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "消込入金日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "現場名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "DATA_TYPE"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "期間TO"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "日数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "売上金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "税込額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "税込額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "未消込額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "備考"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "得意先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 15).Value = "DATA_NO"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.Columns.Get(0).Label = "伝票No"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "品名"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 110.0!
        Me.spdMain_Sheet1.Columns.Get(2).Width = 170.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "期間TO"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "日数"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 40.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "売上金額"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "税込額"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 66.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "税込額"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 46.0!
        Me.spdMain_Sheet1.Columns.Get(10).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(11).Locked = False
        Me.spdMain_Sheet1.Columns.Get(11).Width = 90.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "未消込額"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "備考"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 164.0!
        Me.spdMain_Sheet1.Columns.Get(14).Label = "得意先略名"
        Me.spdMain_Sheet1.Columns.Get(14).Width = 150.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.FrozenColumnCount = 1
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.Rows.Default.Height = 17.0!
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White)
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_LU31_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1037, 606)
        Me.Name = "FRM_LU31_001"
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
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
