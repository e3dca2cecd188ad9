<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_DL15_002
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_DL15_002))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken2 = New System.Windows.Forms.GroupBox()
        Me.txtTantoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTantoNm = New System.Windows.Forms.Label()
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblShohinNm = New System.Windows.Forms.Label()
        Me.lblInputNm = New System.Windows.Forms.Label()
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblBukaNm = New System.Windows.Forms.Label()
        Me.lblTanto = New System.Windows.Forms.Label()
        Me.lblBuka = New System.Windows.Forms.Label()
        Me.txtHinNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblNoUsed06 = New System.Windows.Forms.Label()
        Me.txtInpman = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblShohin = New System.Windows.Forms.Label()
        Me.lblHinNm = New System.Windows.Forms.Label()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.grpJoken4 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpJoken3 = New System.Windows.Forms.GroupBox()
        Me.chkSokudenPreviewOn = New MiteRio.Ctl_ColorCheck()
        Me.chkSortTokskCd = New MiteRio.Ctl_ColorCheck()
        Me.grpJoken1 = New System.Windows.Forms.GroupBox()
        Me.PanelKyoyu = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radTankaDecInjiNasi = New MiteRio.Ctl_ColorRadio()
        Me.radTankaDecInjiSpace = New MiteRio.Ctl_ColorRadio()
        Me.radTankaDecInjiZero = New MiteRio.Ctl_ColorRadio()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radSurDecInjiNasi = New MiteRio.Ctl_ColorRadio()
        Me.radSurDecInjiSpace = New MiteRio.Ctl_ColorRadio()
        Me.radSurDecInjiZero = New MiteRio.Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnKyouyu = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkWrOn_Kensyu_Sd = New MiteRio.Ctl_ColorCheck()
        Me.lblWebReport_Sd = New System.Windows.Forms.Label()
        Me.grpJoken2.SuspendLayout()
        CType(Me.txtTantoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken4.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken3.SuspendLayout()
        Me.grpJoken1.SuspendLayout()
        Me.PanelKyoyu.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(621, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(516, 2)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'grpJoken2
        '
        Me.grpJoken2.Controls.Add(Me.txtTantoCd)
        Me.grpJoken2.Controls.Add(Me.txtHinCd)
        Me.grpJoken2.Controls.Add(Me.lblInputNm)
        Me.grpJoken2.Controls.Add(Me.txtBukaCd)
        Me.grpJoken2.Controls.Add(Me.lblShohinNm)
        Me.grpJoken2.Controls.Add(Me.lblTanto)
        Me.grpJoken2.Controls.Add(Me.lblBuka)
        Me.grpJoken2.Controls.Add(Me.lblTantoNm)
        Me.grpJoken2.Controls.Add(Me.txtHinNm)
        Me.grpJoken2.Controls.Add(Me.lblNoUsed06)
        Me.grpJoken2.Controls.Add(Me.txtInpman)
        Me.grpJoken2.Controls.Add(Me.lblShohin)
        Me.grpJoken2.Controls.Add(Me.lblBukaNm)
        Me.grpJoken2.Controls.Add(Me.lblHinNm)
        Me.grpJoken2.Controls.Add(Me.lblInput)
        Me.grpJoken2.Location = New System.Drawing.Point(7, 115)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(725, 87)
        Me.grpJoken2.TabIndex = 2
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "都度指定"
        '
        'txtTantoCd
        '
        Me.txtTantoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTantoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTantoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTantoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTantoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTantoCd.Format = "Aa9#"
        Me.txtTantoCd.HighlightText = True
        Me.txtTantoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTantoCd.Location = New System.Drawing.Point(464, 16)
        Me.txtTantoCd.MaxLength = 4
        Me.txtTantoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTantoCd.Name = "txtTantoCd"
        Me.txtTantoCd.orgGenbaCdText = Nothing
        Me.txtTantoCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTantoCd.orgHinBnrCd1Text = Nothing
        Me.txtTantoCd.orgHinBnrCd2Text = Nothing
        Me.txtTantoCd.orgHinBnrCd3Text = Nothing
        Me.txtTantoCd.orgInvalidCdClear = False
        Me.txtTantoCd.orgLabelNm1 = Nothing
        Me.txtTantoCd.orgLabelNm2 = Nothing
        Me.txtTantoCd.orgLabelRm = Me.lblTantoNm
        Me.txtTantoCd.orgNeedHinSyokeihiFl = -1
        Me.txtTantoCd.orgNeedKeyDownSansyo = True
        Me.txtTantoCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTantoCd.orgNeedValidCheck = True
        Me.txtTantoCd.orgNeedZaikoYou = False
        Me.txtTantoCd.orgNotNeedZaikoYou = False
        Me.txtTantoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTantoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTantoCd.orgTokskCdText = Nothing
        Me.txtTantoCd.Size = New System.Drawing.Size(56, 19)
        Me.txtTantoCd.TabIndex = 8
        Me.txtTantoCd.Text = "XXXQ"
        '
        'lblTantoNm
        '
        Me.lblTantoNm.Location = New System.Drawing.Point(520, 16)
        Me.lblTantoNm.Name = "lblTantoNm"
        Me.lblTantoNm.Size = New System.Drawing.Size(77, 19)
        Me.lblTantoNm.TabIndex = 0
        Me.lblTantoNm.Text = "ＫＫＫＫＱ"
        Me.lblTantoNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.txtHinCd.Location = New System.Drawing.Point(98, 38)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgGenbaCdText = Nothing
        Me.txtHinCd.orgGetSoukoZaikoNotNeed = True
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = False
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblShohinNm
        Me.txtHinCd.orgNeedHinSyokeihiFl = -1
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgNotNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.orgTokskCdText = Nothing
        Me.txtHinCd.Size = New System.Drawing.Size(127, 19)
        Me.txtHinCd.TabIndex = 9
        Me.txtHinCd.Text = "XXXXXXXXXXXXXQ"
        '
        'lblShohinNm
        '
        Me.lblShohinNm.Location = New System.Drawing.Point(224, 38)
        Me.lblShohinNm.Name = "lblShohinNm"
        Me.lblShohinNm.Size = New System.Drawing.Size(147, 19)
        Me.lblShohinNm.TabIndex = 0
        Me.lblShohinNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblShohinNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInputNm
        '
        Me.lblInputNm.Location = New System.Drawing.Point(153, 61)
        Me.lblInputNm.Name = "lblInputNm"
        Me.lblInputNm.Size = New System.Drawing.Size(77, 19)
        Me.lblInputNm.TabIndex = 0
        Me.lblInputNm.Text = "ＫＫＫＫＱ"
        Me.lblInputNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(98, 16)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.orgGenbaCdText = Nothing
        Me.txtBukaCd.orgGetSoukoZaikoNotNeed = True
        Me.txtBukaCd.orgHinBnrCd1Text = Nothing
        Me.txtBukaCd.orgHinBnrCd2Text = Nothing
        Me.txtBukaCd.orgHinBnrCd3Text = Nothing
        Me.txtBukaCd.orgInvalidCdClear = False
        Me.txtBukaCd.orgLabelNm1 = Nothing
        Me.txtBukaCd.orgLabelNm2 = Nothing
        Me.txtBukaCd.orgLabelRm = Me.lblBukaNm
        Me.txtBukaCd.orgNeedHinSyokeihiFl = -1
        Me.txtBukaCd.orgNeedKeyDownSansyo = True
        Me.txtBukaCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtBukaCd.orgNeedValidCheck = True
        Me.txtBukaCd.orgNeedZaikoYou = False
        Me.txtBukaCd.orgNotNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.orgTokskCdText = Nothing
        Me.txtBukaCd.Size = New System.Drawing.Size(56, 19)
        Me.txtBukaCd.TabIndex = 7
        Me.txtBukaCd.Text = "XXXQ"
        '
        'lblBukaNm
        '
        Me.lblBukaNm.Location = New System.Drawing.Point(153, 15)
        Me.lblBukaNm.Name = "lblBukaNm"
        Me.lblBukaNm.Size = New System.Drawing.Size(77, 19)
        Me.lblBukaNm.TabIndex = 0
        Me.lblBukaNm.Text = "ＫＫＫＫＱ"
        Me.lblBukaNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto
        '
        Me.lblTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto.ForeColor = System.Drawing.Color.Black
        Me.lblTanto.Location = New System.Drawing.Point(379, 16)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Size = New System.Drawing.Size(84, 19)
        Me.lblTanto.TabIndex = 0
        Me.lblTanto.Text = "引取担当者"
        Me.lblTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBuka
        '
        Me.lblBuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBuka.ForeColor = System.Drawing.Color.Black
        Me.lblBuka.Location = New System.Drawing.Point(13, 16)
        Me.lblBuka.Name = "lblBuka"
        Me.lblBuka.Size = New System.Drawing.Size(84, 19)
        Me.lblBuka.TabIndex = 0
        Me.lblBuka.Text = "部課"
        Me.lblBuka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinNm
        '
        Me.txtHinNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm.DropDown.AllowDrop = False
        Me.txtHinNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinNm.HighlightText = True
        Me.txtHinNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm.Location = New System.Drawing.Point(464, 38)
        Me.txtHinNm.MaxLength = 30
        Me.txtHinNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm.Name = "txtHinNm"
        Me.txtHinNm.Size = New System.Drawing.Size(151, 19)
        Me.txtHinNm.TabIndex = 10
        Me.txtHinNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblNoUsed06
        '
        Me.lblNoUsed06.AutoSize = True
        Me.lblNoUsed06.Location = New System.Drawing.Point(621, 41)
        Me.lblNoUsed06.Name = "lblNoUsed06"
        Me.lblNoUsed06.Size = New System.Drawing.Size(49, 13)
        Me.lblNoUsed06.TabIndex = 0
        Me.lblNoUsed06.Text = "を含む"
        '
        'txtInpman
        '
        Me.txtInpman.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtInpman.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtInpman.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtInpman.Format = "Aa9#"
        Me.txtInpman.HighlightText = True
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.Location = New System.Drawing.Point(98, 60)
        Me.txtInpman.MaxLength = 4
        Me.txtInpman.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.orgGenbaCdText = Nothing
        Me.txtInpman.orgGetSoukoZaikoNotNeed = True
        Me.txtInpman.orgHinBnrCd1Text = Nothing
        Me.txtInpman.orgHinBnrCd2Text = Nothing
        Me.txtInpman.orgHinBnrCd3Text = Nothing
        Me.txtInpman.orgInvalidCdClear = False
        Me.txtInpman.orgLabelNm1 = Nothing
        Me.txtInpman.orgLabelNm2 = Nothing
        Me.txtInpman.orgLabelRm = Me.lblInputNm
        Me.txtInpman.orgNeedHinSyokeihiFl = -1
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtInpman.orgNeedValidCheck = True
        Me.txtInpman.orgNeedZaikoYou = False
        Me.txtInpman.orgNotNeedZaikoYou = False
        Me.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtInpman.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.orgTokskCdText = Nothing
        Me.txtInpman.Size = New System.Drawing.Size(56, 19)
        Me.txtInpman.TabIndex = 11
        Me.txtInpman.Text = "XXXQ"
        '
        'lblShohin
        '
        Me.lblShohin.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShohin.ForeColor = System.Drawing.Color.Black
        Me.lblShohin.Location = New System.Drawing.Point(13, 38)
        Me.lblShohin.Name = "lblShohin"
        Me.lblShohin.Size = New System.Drawing.Size(84, 19)
        Me.lblShohin.TabIndex = 0
        Me.lblShohin.Text = "商品"
        Me.lblShohin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinNm
        '
        Me.lblHinNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm.ForeColor = System.Drawing.Color.Black
        Me.lblHinNm.Location = New System.Drawing.Point(379, 38)
        Me.lblHinNm.Name = "lblHinNm"
        Me.lblHinNm.Size = New System.Drawing.Size(84, 19)
        Me.lblHinNm.TabIndex = 0
        Me.lblHinNm.Text = "商品名"
        Me.lblHinNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInput
        '
        Me.lblInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblInput.ForeColor = System.Drawing.Color.Black
        Me.lblInput.Location = New System.Drawing.Point(13, 60)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(84, 19)
        Me.lblInput.TabIndex = 0
        Me.lblInput.Text = "入力者"
        Me.lblInput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpJoken4
        '
        Me.grpJoken4.Controls.Add(Me.Label19)
        Me.grpJoken4.Controls.Add(Me.cboPrinter)
        Me.grpJoken4.Location = New System.Drawing.Point(7, 253)
        Me.grpJoken4.Name = "grpJoken4"
        Me.grpJoken4.Size = New System.Drawing.Size(725, 56)
        Me.grpJoken4.TabIndex = 4
        Me.grpJoken4.TabStop = False
        Me.grpJoken4.Text = "印刷設定"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(13, 19)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(124, 19)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "検収報告書"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(137, 19)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter.TabIndex = 0
        '
        'grpJoken3
        '
        Me.grpJoken3.Controls.Add(Me.chkSokudenPreviewOn)
        Me.grpJoken3.Controls.Add(Me.chkSortTokskCd)
        Me.grpJoken3.Location = New System.Drawing.Point(7, 206)
        Me.grpJoken3.Name = "grpJoken3"
        Me.grpJoken3.Size = New System.Drawing.Size(725, 43)
        Me.grpJoken3.TabIndex = 3
        Me.grpJoken3.TabStop = False
        Me.grpJoken3.Text = "固定条件"
        '
        'chkSokudenPreviewOn
        '
        Me.chkSokudenPreviewOn.AutoSize = True
        Me.chkSokudenPreviewOn.Location = New System.Drawing.Point(230, 17)
        Me.chkSokudenPreviewOn.Name = "chkSokudenPreviewOn"
        Me.chkSokudenPreviewOn.Size = New System.Drawing.Size(222, 17)
        Me.chkSokudenPreviewOn.TabIndex = 1
        Me.chkSokudenPreviewOn.Text = "即伝時にプレビューを表示する"
        Me.chkSokudenPreviewOn.UseVisualStyleBackColor = True
        '
        'chkSortTokskCd
        '
        Me.chkSortTokskCd.Location = New System.Drawing.Point(30, 16)
        Me.chkSortTokskCd.Name = "chkSortTokskCd"
        Me.chkSortTokskCd.Size = New System.Drawing.Size(152, 19)
        Me.chkSortTokskCd.TabIndex = 0
        Me.chkSortTokskCd.Text = "得意先コード順"
        Me.chkSortTokskCd.UseVisualStyleBackColor = True
        '
        'grpJoken1
        '
        Me.grpJoken1.Controls.Add(Me.PanelKyoyu)
        Me.grpJoken1.Location = New System.Drawing.Point(7, 6)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(725, 103)
        Me.grpJoken1.TabIndex = 0
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "共有設定"
        '
        'PanelKyoyu
        '
        Me.PanelKyoyu.Controls.Add(Me.chkWrOn_Kensyu_Sd)
        Me.PanelKyoyu.Controls.Add(Me.lblWebReport_Sd)
        Me.PanelKyoyu.Controls.Add(Me.Panel3)
        Me.PanelKyoyu.Controls.Add(Me.Panel2)
        Me.PanelKyoyu.Controls.Add(Me.Label8)
        Me.PanelKyoyu.Controls.Add(Me.Label13)
        Me.PanelKyoyu.Controls.Add(Me.Label14)
        Me.PanelKyoyu.Location = New System.Drawing.Point(6, 22)
        Me.PanelKyoyu.Name = "PanelKyoyu"
        Me.PanelKyoyu.Size = New System.Drawing.Size(710, 76)
        Me.PanelKyoyu.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radTankaDecInjiNasi)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiSpace)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiZero)
        Me.Panel3.Location = New System.Drawing.Point(64, 50)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(278, 19)
        Me.Panel3.TabIndex = 1
        '
        'radTankaDecInjiNasi
        '
        Me.radTankaDecInjiNasi.AutoSize = True
        Me.radTankaDecInjiNasi.Location = New System.Drawing.Point(185, 1)
        Me.radTankaDecInjiNasi.Name = "radTankaDecInjiNasi"
        Me.radTankaDecInjiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radTankaDecInjiNasi.TabIndex = 2
        Me.radTankaDecInjiNasi.TabStop = True
        Me.radTankaDecInjiNasi.Text = "右詰"
        Me.radTankaDecInjiNasi.UseVisualStyleBackColor = True
        '
        'radTankaDecInjiSpace
        '
        Me.radTankaDecInjiSpace.AutoSize = True
        Me.radTankaDecInjiSpace.Location = New System.Drawing.Point(86, 1)
        Me.radTankaDecInjiSpace.Name = "radTankaDecInjiSpace"
        Me.radTankaDecInjiSpace.Size = New System.Drawing.Size(88, 17)
        Me.radTankaDecInjiSpace.TabIndex = 1
        Me.radTankaDecInjiSpace.TabStop = True
        Me.radTankaDecInjiSpace.Text = "ｽﾍﾟｰｽ埋め"
        Me.radTankaDecInjiSpace.UseVisualStyleBackColor = True
        '
        'radTankaDecInjiZero
        '
        Me.radTankaDecInjiZero.AutoSize = True
        Me.radTankaDecInjiZero.Location = New System.Drawing.Point(6, 1)
        Me.radTankaDecInjiZero.Name = "radTankaDecInjiZero"
        Me.radTankaDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radTankaDecInjiZero.TabIndex = 0
        Me.radTankaDecInjiZero.TabStop = True
        Me.radTankaDecInjiZero.Text = "0を印字"
        Me.radTankaDecInjiZero.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radSurDecInjiNasi)
        Me.Panel2.Controls.Add(Me.radSurDecInjiSpace)
        Me.Panel2.Controls.Add(Me.radSurDecInjiZero)
        Me.Panel2.Location = New System.Drawing.Point(64, 29)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(278, 19)
        Me.Panel2.TabIndex = 0
        '
        'radSurDecInjiNasi
        '
        Me.radSurDecInjiNasi.AutoSize = True
        Me.radSurDecInjiNasi.Location = New System.Drawing.Point(185, 1)
        Me.radSurDecInjiNasi.Name = "radSurDecInjiNasi"
        Me.radSurDecInjiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radSurDecInjiNasi.TabIndex = 2
        Me.radSurDecInjiNasi.TabStop = True
        Me.radSurDecInjiNasi.Text = "右詰"
        Me.radSurDecInjiNasi.UseVisualStyleBackColor = True
        '
        'radSurDecInjiSpace
        '
        Me.radSurDecInjiSpace.AutoSize = True
        Me.radSurDecInjiSpace.Location = New System.Drawing.Point(86, 1)
        Me.radSurDecInjiSpace.Name = "radSurDecInjiSpace"
        Me.radSurDecInjiSpace.Size = New System.Drawing.Size(88, 17)
        Me.radSurDecInjiSpace.TabIndex = 1
        Me.radSurDecInjiSpace.TabStop = True
        Me.radSurDecInjiSpace.Text = "ｽﾍﾟｰｽ埋め"
        Me.radSurDecInjiSpace.UseVisualStyleBackColor = True
        '
        'radSurDecInjiZero
        '
        Me.radSurDecInjiZero.AutoSize = True
        Me.radSurDecInjiZero.Location = New System.Drawing.Point(6, 1)
        Me.radSurDecInjiZero.Name = "radSurDecInjiZero"
        Me.radSurDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radSurDecInjiZero.TabIndex = 0
        Me.radSurDecInjiZero.TabStop = True
        Me.radSurDecInjiZero.Text = "0を印字"
        Me.radSurDecInjiZero.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(7, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 19)
        Me.Label8.TabIndex = 52
        Me.Label8.Text = "単価"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(7, 29)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 19)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "数量"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(7, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(259, 19)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "小数点以下が全て0の場合の印字方法"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnKyouyu
        '
        Me.btnKyouyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKyouyu.ForeColor = System.Drawing.Color.White
        Me.btnKyouyu.Location = New System.Drawing.Point(83, 2)
        Me.btnKyouyu.Name = "btnKyouyu"
        Me.btnKyouyu.Size = New System.Drawing.Size(61, 22)
        Me.btnKyouyu.TabIndex = 1
        Me.btnKyouyu.Text = "表示"
        Me.btnKyouyu.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(7, 313)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 30)
        Me.Panel1.TabIndex = 5
        '
        'chkWrOn_Kensyu_Sd
        '
        Me.chkWrOn_Kensyu_Sd.AutoSize = True
        Me.chkWrOn_Kensyu_Sd.Location = New System.Drawing.Point(502, 9)
        Me.chkWrOn_Kensyu_Sd.Name = "chkWrOn_Kensyu_Sd"
        Me.chkWrOn_Kensyu_Sd.Size = New System.Drawing.Size(124, 17)
        Me.chkWrOn_Kensyu_Sd.TabIndex = 2
        Me.chkWrOn_Kensyu_Sd.Text = "検収報告書(正)"
        Me.chkWrOn_Kensyu_Sd.UseVisualStyleBackColor = True
        '
        'lblWebReport_Sd
        '
        Me.lblWebReport_Sd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblWebReport_Sd.ForeColor = System.Drawing.Color.Black
        Me.lblWebReport_Sd.Location = New System.Drawing.Point(373, 7)
        Me.lblWebReport_Sd.Name = "lblWebReport_Sd"
        Me.lblWebReport_Sd.Size = New System.Drawing.Size(123, 19)
        Me.lblWebReport_Sd.TabIndex = 85
        Me.lblWebReport_Sd.Text = "WebReport即伝"
        Me.lblWebReport_Sd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_DL15_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(738, 348)
        Me.Controls.Add(Me.grpJoken4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnKyouyu)
        Me.Controls.Add(Me.grpJoken1)
        Me.Controls.Add(Me.grpJoken3)
        Me.Controls.Add(Me.grpJoken2)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_DL15_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "検収報告書　詳細設定"
        Me.grpJoken2.ResumeLayout(False)
        Me.grpJoken2.PerformLayout()
        CType(Me.txtTantoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken4.ResumeLayout(False)
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken3.ResumeLayout(False)
        Me.grpJoken3.PerformLayout()
        Me.grpJoken1.ResumeLayout(False)
        Me.PanelKyoyu.ResumeLayout(False)
        Me.PanelKyoyu.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpJoken2 As GroupBox
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents txtTantoCd As Ctl_GcCdBox
    Friend WithEvents lblTantoNm As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents lblShohinNm As Label
    Friend WithEvents lblInputNm As Label
    Friend WithEvents txtBukaCd As Ctl_GcCdBox
    Friend WithEvents lblBukaNm As Label
    Friend WithEvents lblJigyo As Label
    Friend WithEvents lblTanto As Label
    Friend WithEvents lblBuka As Label
    Friend WithEvents txtHinNm As Ctl_GcColorText
    Friend WithEvents lblNoUsed06 As Label
    Friend WithEvents txtInpman As Ctl_GcCdBox
    Friend WithEvents lblShohin As Label
    Friend WithEvents lblHinNm As Label
    Friend WithEvents lblInput As Label
    Friend WithEvents grpJoken3 As GroupBox
    Friend WithEvents chkSortTokskCd As Ctl_ColorCheck
    Friend WithEvents grpJoken1 As GroupBox
    Friend WithEvents PanelKyoyu As Panel
    Friend WithEvents btnKyouyu As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents grpJoken4 As GroupBox
    Friend WithEvents chkSokudenPreviewOn As Ctl_ColorCheck
    Friend WithEvents Panel3 As Panel
    Friend WithEvents radTankaDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Panel2 As Panel
    Friend WithEvents radSurDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radSurDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radSurDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Label8 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents chkWrOn_Kensyu_Sd As Ctl_ColorCheck
    Friend WithEvents lblWebReport_Sd As Label
End Class
