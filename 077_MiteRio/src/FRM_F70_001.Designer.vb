<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F70_001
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
        Me.pnlObject = New System.Windows.Forms.Panel()
        Me.pnlToksk = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.PnlCd = New System.Windows.Forms.Panel()
        Me.lblTitleOldCd = New System.Windows.Forms.Label()
        Me.txtOldCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNm1 = New System.Windows.Forms.Label()
        Me.lblNm2 = New System.Windows.Forms.Label()
        Me.lblTitleNewCd = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNewCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtForChkNewCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnr3Setumei2 = New System.Windows.Forms.Label()
        Me.lblHinBnr3Setumei1 = New System.Windows.Forms.Label()
        Me.lblGenbaSetumei2 = New System.Windows.Forms.Label()
        Me.lblHinBnr2Setumei2 = New System.Windows.Forms.Label()
        Me.lblGenbaSetumei1 = New System.Windows.Forms.Label()
        Me.lblHinBnr2Setumei1 = New System.Windows.Forms.Label()
        Me.pnlHinBnr = New System.Windows.Forms.Panel()
        Me.lblHinBnr1Title = New System.Windows.Forms.Label()
        Me.lblHinBnr2Title = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblExplanation01_01 = New System.Windows.Forms.Label()
        Me.lblExplanation02_02 = New System.Windows.Forms.Label()
        Me.lblExplanation02_01 = New System.Windows.Forms.Label()
        Me.cboTaisyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkSkipFirst = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radConvImport = New MiteRio.Ctl_ColorRadio()
        Me.radConvHandInput = New MiteRio.Ctl_ColorRadio()
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlObject.SuspendLayout()
        Me.pnlToksk.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlCd.SuspendLayout()
        CType(Me.txtOldCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNewCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtForChkNewCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHinBnr.SuspendLayout()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboTaisyo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 401)
        Me.pnlFoot.Size = New System.Drawing.Size(785, 42)
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 0
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 1
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 7
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 2
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 6
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 3
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 5
        Me.btnF10.Text = "履歴"
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 4
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(785, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "コード変更"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnl1.Controls.Add(Me.pnlObject)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(785, 367)
        '
        'pnlObject
        '
        Me.pnlObject.Controls.Add(Me.pnlToksk)
        Me.pnlObject.Controls.Add(Me.PnlCd)
        Me.pnlObject.Controls.Add(Me.lblHinBnr3Setumei2)
        Me.pnlObject.Controls.Add(Me.lblHinBnr3Setumei1)
        Me.pnlObject.Controls.Add(Me.lblGenbaSetumei2)
        Me.pnlObject.Controls.Add(Me.lblHinBnr2Setumei2)
        Me.pnlObject.Controls.Add(Me.lblGenbaSetumei1)
        Me.pnlObject.Controls.Add(Me.lblHinBnr2Setumei1)
        Me.pnlObject.Controls.Add(Me.pnlHinBnr)
        Me.pnlObject.Controls.Add(Me.GroupBox1)
        Me.pnlObject.Controls.Add(Me.cboTaisyo)
        Me.pnlObject.Controls.Add(Me.Label4)
        Me.pnlObject.Controls.Add(Me.chkSkipFirst)
        Me.pnlObject.Controls.Add(Me.Label2)
        Me.pnlObject.Controls.Add(Me.Label1)
        Me.pnlObject.Controls.Add(Me.radConvImport)
        Me.pnlObject.Controls.Add(Me.radConvHandInput)
        Me.pnlObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlObject.Location = New System.Drawing.Point(0, 0)
        Me.pnlObject.Name = "pnlObject"
        Me.pnlObject.Size = New System.Drawing.Size(785, 367)
        Me.pnlObject.TabIndex = 0
        '
        'pnlToksk
        '
        Me.pnlToksk.Controls.Add(Me.Label9)
        Me.pnlToksk.Controls.Add(Me.lblTokskRm)
        Me.pnlToksk.Controls.Add(Me.txtTokskCd)
        Me.pnlToksk.Location = New System.Drawing.Point(14, 245)
        Me.pnlToksk.Name = "pnlToksk"
        Me.pnlToksk.Size = New System.Drawing.Size(579, 28)
        Me.pnlToksk.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(8, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 19)
        Me.Label9.TabIndex = 158
        Me.Label9.Text = "得意先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(252, 8)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskRm.TabIndex = 157
        Me.lblTokskRm.Text = "得意先略名"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Static]
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(103, 5)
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
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.orgTokskCdText = Nothing
        Me.txtTokskCd.Size = New System.Drawing.Size(133, 19)
        Me.txtTokskCd.TabIndex = 5
        Me.txtTokskCd.Text = "123456"
        '
        'PnlCd
        '
        Me.PnlCd.Controls.Add(Me.lblTitleOldCd)
        Me.PnlCd.Controls.Add(Me.txtOldCd)
        Me.PnlCd.Controls.Add(Me.lblNm1)
        Me.PnlCd.Controls.Add(Me.lblNm2)
        Me.PnlCd.Controls.Add(Me.lblTitleNewCd)
        Me.PnlCd.Controls.Add(Me.Label3)
        Me.PnlCd.Controls.Add(Me.txtNewCd)
        Me.PnlCd.Controls.Add(Me.txtForChkNewCd)
        Me.PnlCd.Location = New System.Drawing.Point(14, 288)
        Me.PnlCd.Name = "PnlCd"
        Me.PnlCd.Size = New System.Drawing.Size(885, 70)
        Me.PnlCd.TabIndex = 7
        '
        'lblTitleOldCd
        '
        Me.lblTitleOldCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleOldCd.ForeColor = System.Drawing.Color.Black
        Me.lblTitleOldCd.Location = New System.Drawing.Point(8, 3)
        Me.lblTitleOldCd.Name = "lblTitleOldCd"
        Me.lblTitleOldCd.Size = New System.Drawing.Size(94, 19)
        Me.lblTitleOldCd.TabIndex = 0
        Me.lblTitleOldCd.Text = "旧コード"
        Me.lblTitleOldCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtOldCd
        '
        Me.txtOldCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtOldCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtOldCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtOldCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtOldCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtOldCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Static]
        Me.txtOldCd.Format = "Aa9#"
        Me.txtOldCd.HighlightText = True
        Me.txtOldCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOldCd.Location = New System.Drawing.Point(103, 3)
        Me.txtOldCd.MaxLength = 14
        Me.txtOldCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtOldCd.Name = "txtOldCd"
        Me.txtOldCd.orgGenbaCdText = Nothing
        Me.txtOldCd.orgGetSoukoZaikoNotNeed = True
        Me.txtOldCd.orgHinBnrCd1Text = Nothing
        Me.txtOldCd.orgHinBnrCd2Text = Nothing
        Me.txtOldCd.orgHinBnrCd3Text = Nothing
        Me.txtOldCd.orgInvalidCdClear = True
        Me.txtOldCd.orgLabelNm1 = Me.lblNm1
        Me.txtOldCd.orgLabelNm2 = Me.lblNm2
        Me.txtOldCd.orgLabelRm = Nothing
        Me.txtOldCd.orgNeedKeyDownSansyo = True
        Me.txtOldCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtOldCd.orgNeedValidCheck = True
        Me.txtOldCd.orgNeedZaikoYou = False
        Me.txtOldCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtOldCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtOldCd.orgTokskCdText = Nothing
        Me.txtOldCd.Size = New System.Drawing.Size(133, 19)
        Me.txtOldCd.TabIndex = 8
        Me.txtOldCd.Text = "XXXXXX"
        '
        'lblNm1
        '
        Me.lblNm1.AutoSize = True
        Me.lblNm1.Location = New System.Drawing.Point(242, 6)
        Me.lblNm1.Name = "lblNm1"
        Me.lblNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblNm1.TabIndex = 0
        Me.lblNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNm2
        '
        Me.lblNm2.AutoSize = True
        Me.lblNm2.Location = New System.Drawing.Point(242, 22)
        Me.lblNm2.Name = "lblNm2"
        Me.lblNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblNm2.TabIndex = 90
        Me.lblNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitleNewCd
        '
        Me.lblTitleNewCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleNewCd.ForeColor = System.Drawing.Color.Black
        Me.lblTitleNewCd.Location = New System.Drawing.Point(8, 41)
        Me.lblTitleNewCd.Name = "lblTitleNewCd"
        Me.lblTitleNewCd.Size = New System.Drawing.Size(94, 19)
        Me.lblTitleNewCd.TabIndex = 0
        Me.lblTitleNewCd.Text = "新コード"
        Me.lblTitleNewCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(381, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(490, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "←新コードの登録済みチェック用"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'txtNewCd
        '
        Me.txtNewCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtNewCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtNewCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNewCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNewCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNewCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNewCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Static]
        Me.txtNewCd.HighlightText = True
        Me.txtNewCd.Location = New System.Drawing.Point(103, 41)
        Me.txtNewCd.MaxLength = 14
        Me.txtNewCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNewCd.Name = "txtNewCd"
        Me.txtNewCd.Size = New System.Drawing.Size(133, 19)
        Me.txtNewCd.TabIndex = 9
        Me.txtNewCd.Text = "XXXXXXXXX0XXXX"
        '
        'txtForChkNewCd
        '
        Me.txtForChkNewCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtForChkNewCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtForChkNewCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtForChkNewCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtForChkNewCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtForChkNewCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Static]
        Me.txtForChkNewCd.Format = "Aa9#"
        Me.txtForChkNewCd.HighlightText = True
        Me.txtForChkNewCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtForChkNewCd.Location = New System.Drawing.Point(242, 41)
        Me.txtForChkNewCd.MaxLength = 14
        Me.txtForChkNewCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtForChkNewCd.Name = "txtForChkNewCd"
        Me.txtForChkNewCd.orgGenbaCdText = Nothing
        Me.txtForChkNewCd.orgGetSoukoZaikoNotNeed = True
        Me.txtForChkNewCd.orgHinBnrCd1Text = Nothing
        Me.txtForChkNewCd.orgHinBnrCd2Text = Nothing
        Me.txtForChkNewCd.orgHinBnrCd3Text = Nothing
        Me.txtForChkNewCd.orgInvalidCdClear = True
        Me.txtForChkNewCd.orgLabelNm1 = Nothing
        Me.txtForChkNewCd.orgLabelNm2 = Nothing
        Me.txtForChkNewCd.orgLabelRm = Nothing
        Me.txtForChkNewCd.orgNeedKeyDownSansyo = True
        Me.txtForChkNewCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtForChkNewCd.orgNeedValidCheck = True
        Me.txtForChkNewCd.orgNeedZaikoYou = False
        Me.txtForChkNewCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtForChkNewCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtForChkNewCd.orgTokskCdText = Nothing
        Me.txtForChkNewCd.Size = New System.Drawing.Size(133, 19)
        Me.txtForChkNewCd.TabIndex = 88
        Me.txtForChkNewCd.Text = "XXXXXX"
        Me.txtForChkNewCd.Visible = False
        '
        'lblHinBnr3Setumei2
        '
        Me.lblHinBnr3Setumei2.AutoSize = True
        Me.lblHinBnr3Setumei2.Location = New System.Drawing.Point(488, 120)
        Me.lblHinBnr3Setumei2.Name = "lblHinBnr3Setumei2"
        Me.lblHinBnr3Setumei2.Size = New System.Drawing.Size(553, 13)
        Me.lblHinBnr3Setumei2.TabIndex = 165
        Me.lblHinBnr3Setumei2.Text = "旧商品分類3コード (tab)　新商品分類3コード (tab) 商品分類1 (tab)　商品分類2   "
        Me.lblHinBnr3Setumei2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinBnr3Setumei1
        '
        Me.lblHinBnr3Setumei1.AutoSize = True
        Me.lblHinBnr3Setumei1.Location = New System.Drawing.Point(444, 101)
        Me.lblHinBnr3Setumei1.Name = "lblHinBnr3Setumei1"
        Me.lblHinBnr3Setumei1.Size = New System.Drawing.Size(602, 13)
        Me.lblHinBnr3Setumei1.TabIndex = 164
        Me.lblHinBnr3Setumei1.Text = "※商品分類3を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        Me.lblHinBnr3Setumei1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenbaSetumei2
        '
        Me.lblGenbaSetumei2.AutoSize = True
        Me.lblGenbaSetumei2.Location = New System.Drawing.Point(463, 172)
        Me.lblGenbaSetumei2.Name = "lblGenbaSetumei2"
        Me.lblGenbaSetumei2.Size = New System.Drawing.Size(371, 13)
        Me.lblGenbaSetumei2.TabIndex = 163
        Me.lblGenbaSetumei2.Text = "旧現場コード (tab)　新現場コード (tab) 得意先ｺｰﾄﾞ 　"
        Me.lblGenbaSetumei2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinBnr2Setumei2
        '
        Me.lblHinBnr2Setumei2.AutoSize = True
        Me.lblHinBnr2Setumei2.Location = New System.Drawing.Point(182, 230)
        Me.lblHinBnr2Setumei2.Name = "lblHinBnr2Setumei2"
        Me.lblHinBnr2Setumei2.Size = New System.Drawing.Size(434, 13)
        Me.lblHinBnr2Setumei2.TabIndex = 163
        Me.lblHinBnr2Setumei2.Text = "旧商品分類2コード (tab)　新商品分類2コード (tab) 商品分類1 　"
        Me.lblHinBnr2Setumei2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenbaSetumei1
        '
        Me.lblGenbaSetumei1.AutoSize = True
        Me.lblGenbaSetumei1.Location = New System.Drawing.Point(444, 154)
        Me.lblGenbaSetumei1.Name = "lblGenbaSetumei1"
        Me.lblGenbaSetumei1.Size = New System.Drawing.Size(567, 13)
        Me.lblGenbaSetumei1.TabIndex = 162
        Me.lblGenbaSetumei1.Text = "※現場を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        Me.lblGenbaSetumei1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinBnr2Setumei1
        '
        Me.lblHinBnr2Setumei1.AutoSize = True
        Me.lblHinBnr2Setumei1.Location = New System.Drawing.Point(138, 212)
        Me.lblHinBnr2Setumei1.Name = "lblHinBnr2Setumei1"
        Me.lblHinBnr2Setumei1.Size = New System.Drawing.Size(602, 13)
        Me.lblHinBnr2Setumei1.TabIndex = 162
        Me.lblHinBnr2Setumei1.Text = "※商品分類2を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        Me.lblHinBnr2Setumei1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHinBnr
        '
        Me.pnlHinBnr.Controls.Add(Me.lblHinBnr1Title)
        Me.pnlHinBnr.Controls.Add(Me.lblHinBnr2Title)
        Me.pnlHinBnr.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlHinBnr.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlHinBnr.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlHinBnr.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlHinBnr.Location = New System.Drawing.Point(14, 256)
        Me.pnlHinBnr.Name = "pnlHinBnr"
        Me.pnlHinBnr.Size = New System.Drawing.Size(579, 28)
        Me.pnlHinBnr.TabIndex = 4
        '
        'lblHinBnr1Title
        '
        Me.lblHinBnr1Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr1Title.Location = New System.Drawing.Point(8, 5)
        Me.lblHinBnr1Title.Name = "lblHinBnr1Title"
        Me.lblHinBnr1Title.Size = New System.Drawing.Size(94, 19)
        Me.lblHinBnr1Title.TabIndex = 158
        Me.lblHinBnr1Title.Text = "商品分類１"
        Me.lblHinBnr1Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnr2Title
        '
        Me.lblHinBnr2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr2Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr2Title.Location = New System.Drawing.Point(267, 5)
        Me.lblHinBnr2Title.Name = "lblHinBnr2Title"
        Me.lblHinBnr2Title.Size = New System.Drawing.Size(94, 19)
        Me.lblHinBnr2Title.TabIndex = 160
        Me.lblHinBnr2Title.Text = "商品分類２"
        Me.lblHinBnr2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(158, 9)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm1.TabIndex = 157
        Me.lblHinBnrNm1.Text = "商品分類名１２"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Static]
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(362, 5)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgGenbaCdText = Nothing
        Me.txtHinBnrCd2.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.orgTokskCdText = Nothing
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 6
        Me.txtHinBnrCd2.Text = "1234"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Static]
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(103, 5)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgGenbaCdText = Nothing
        Me.txtHinBnrCd1.orgGetSoukoZaikoNotNeed = True
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.orgTokskCdText = Nothing
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 5
        Me.txtHinBnrCd1.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(417, 9)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm2.TabIndex = 159
        Me.lblHinBnrNm2.Text = "商品分類名１２"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblExplanation01_01)
        Me.GroupBox1.Controls.Add(Me.lblExplanation02_02)
        Me.GroupBox1.Controls.Add(Me.lblExplanation02_01)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(773, 98)
        Me.GroupBox1.TabIndex = 89
        Me.GroupBox1.TabStop = False
        '
        'lblExplanation01_01
        '
        Me.lblExplanation01_01.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation01_01.Location = New System.Drawing.Point(14, 16)
        Me.lblExplanation01_01.Name = "lblExplanation01_01"
        Me.lblExplanation01_01.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation01_01.TabIndex = 0
        Me.lblExplanation01_01.Text = "★マスターやデータ及び累計ファイルの旧コードを、登録されていない新コードに変換します。"
        Me.lblExplanation01_01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExplanation02_02
        '
        Me.lblExplanation02_02.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation02_02.Location = New System.Drawing.Point(14, 69)
        Me.lblExplanation02_02.Name = "lblExplanation02_02"
        Me.lblExplanation02_02.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation02_02.TabIndex = 0
        Me.lblExplanation02_02.Text = "　復元してから再処理を行ってください。"
        Me.lblExplanation02_02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExplanation02_01
        '
        Me.lblExplanation02_01.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation02_01.Location = New System.Drawing.Point(14, 55)
        Me.lblExplanation02_01.Name = "lblExplanation02_01"
        Me.lblExplanation02_01.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation02_01.TabIndex = 0
        Me.lblExplanation02_01.Text = "★変更処理中にエラーが発生した場合は、新旧コードが混在している可能性がありますので"
        Me.lblExplanation02_01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTaisyo
        '
        Me.cboTaisyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTaisyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaisyo.DropDown.AllowResize = False
        Me.cboTaisyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaisyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Static]
        Me.cboTaisyo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTaisyo.ListHeaderPane.Visible = False
        Me.cboTaisyo.Location = New System.Drawing.Point(117, 107)
        Me.cboTaisyo.Name = "cboTaisyo"
        Me.cboTaisyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaisyo.Size = New System.Drawing.Size(226, 19)
        Me.cboTaisyo.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(138, 194)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(483, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "※旧コードと新コードはタブで区切ったテキストファイルを指定して下さい"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSkipFirst
        '
        Me.chkSkipFirst.AutoSize = True
        Me.chkSkipFirst.Location = New System.Drawing.Point(141, 173)
        Me.chkSkipFirst.Name = "chkSkipFirst"
        Me.chkSkipFirst.Size = New System.Drawing.Size(152, 17)
        Me.chkSkipFirst.TabIndex = 3
        Me.chkSkipFirst.Text = "２行目から読み込む"
        Me.chkSkipFirst.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(22, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 19)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "対象"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(22, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 19)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "変換方法"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radConvImport
        '
        Me.radConvImport.Location = New System.Drawing.Point(122, 154)
        Me.radConvImport.Name = "radConvImport"
        Me.radConvImport.Size = New System.Drawing.Size(207, 20)
        Me.radConvImport.TabIndex = 2
        Me.radConvImport.Text = "指定のファイルから変換する"
        Me.radConvImport.UseVisualStyleBackColor = True
        '
        'radConvHandInput
        '
        Me.radConvHandInput.Checked = True
        Me.radConvHandInput.Location = New System.Drawing.Point(122, 128)
        Me.radConvHandInput.Name = "radConvHandInput"
        Me.radConvHandInput.Size = New System.Drawing.Size(221, 20)
        Me.radConvHandInput.TabIndex = 1
        Me.radConvHandInput.TabStop = True
        Me.radConvHandInput.Text = "この画面から手入力で変換する"
        Me.radConvHandInput.UseVisualStyleBackColor = True
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'FRM_F70_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(785, 443)
        Me.Name = "FRM_F70_001"
        Me.Text = "コード変更"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlObject.ResumeLayout(False)
        Me.pnlObject.PerformLayout()
        Me.pnlToksk.ResumeLayout(False)
        Me.pnlToksk.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlCd.ResumeLayout(False)
        Me.PnlCd.PerformLayout()
        CType(Me.txtOldCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNewCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtForChkNewCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHinBnr.ResumeLayout(False)
        Me.pnlHinBnr.PerformLayout()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.cboTaisyo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblExplanation02_01 As System.Windows.Forms.Label
    Friend WithEvents lblExplanation02_02 As System.Windows.Forms.Label
    Friend WithEvents lblExplanation01_01 As System.Windows.Forms.Label
    Friend WithEvents radConvHandInput As MiteRio.Ctl_ColorRadio
    Friend WithEvents radConvImport As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblTitleNewCd As System.Windows.Forms.Label
    Friend WithEvents lblTitleOldCd As System.Windows.Forms.Label
    Friend WithEvents lblNm1 As System.Windows.Forms.Label
    Friend WithEvents txtNewCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtOldCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents chkSkipFirst As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlObject As System.Windows.Forms.Panel
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboTaisyo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtForChkNewCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNm2 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlHinBnr As System.Windows.Forms.Panel
    Friend WithEvents lblHinBnr1Title As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr2Title As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr2Setumei2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr2Setumei1 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr3Setumei2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr3Setumei1 As System.Windows.Forms.Label
    Friend WithEvents PnlCd As System.Windows.Forms.Panel
    Friend WithEvents pnlToksk As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblGenbaSetumei2 As System.Windows.Forms.Label
    Friend WithEvents lblGenbaSetumei1 As System.Windows.Forms.Label
End Class
