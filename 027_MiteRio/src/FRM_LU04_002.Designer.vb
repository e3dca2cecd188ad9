<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU04_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU04_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBikou = New Ctl_GcColorText(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSirskCd = New Ctl_GcCdBox(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.txtKensyuYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtKensyuYmdFr = New Ctl_GcColorDate(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcCdBox(Me.components)
        Me.lblTikuTitle = New System.Windows.Forms.Label()
        Me.txtTokskBnrNm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New Ctl_GcCdBox(Me.components)
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTudo.SuspendLayout()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.btnCancel)
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.btnOk)
        Me.pnlPrinter.Controls.Add(Me.lblNoUsed14)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 119)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 93)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(578, 60)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Reject
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(106, 33)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 60)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(6, 11)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(22, 33)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.Label1)
        Me.pnlTudo.Controls.Add(Me.Label7)
        Me.pnlTudo.Controls.Add(Me.txtBikou)
        Me.pnlTudo.Controls.Add(Me.Label9)
        Me.pnlTudo.Controls.Add(Me.txtSirskCd)
        Me.pnlTudo.Controls.Add(Me.lblSirskRm)
        Me.pnlTudo.Controls.Add(Me.txtKensyuYmdTo)
        Me.pnlTudo.Controls.Add(Me.txtKensyuYmdFr)
        Me.pnlTudo.Controls.Add(Me.Label5)
        Me.pnlTudo.Controls.Add(Me.Label4)
        Me.pnlTudo.Controls.Add(Me.Label15)
        Me.pnlTudo.Controls.Add(Me.lblTanRm)
        Me.pnlTudo.Controls.Add(Me.txtTanCd)
        Me.pnlTudo.Controls.Add(Me.lblTikuTitle)
        Me.pnlTudo.Controls.Add(Me.txtTokskBnrNm)
        Me.pnlTudo.Controls.Add(Me.txtSoukoCd)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 110)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(373, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 19)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "備考"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(604, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 95
        Me.Label7.Text = "を含む"
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Reject
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Reject
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(450, 78)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(150, 19)
        Me.txtBikou.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(21, 75)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 89
        Me.Label9.Text = "仕入先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Reject
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(98, 75)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgGenbaCdText = Nothing
        Me.txtSirskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSirskCd.orgHinBnrCd1Text = Nothing
        Me.txtSirskCd.orgHinBnrCd2Text = Nothing
        Me.txtSirskCd.orgHinBnrCd3Text = Nothing
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
        Me.txtSirskCd.orgNeedHinSyokeihiFl = -1
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgNotNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.orgTokskCdText = Nothing
        Me.txtSirskCd.Size = New System.Drawing.Size(99, 19)
        Me.txtSirskCd.TabIndex = 5
        Me.txtSirskCd.Text = "123456"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(199, 78)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 90
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'txtKensyuYmdTo
        '
        Me.txtKensyuYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Reject
        Me.txtKensyuYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKensyuYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKensyuYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKensyuYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKensyuYmdTo.Location = New System.Drawing.Point(230, 31)
        Me.txtKensyuYmdTo.Name = "txtKensyuYmdTo"
        Me.txtKensyuYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correct
        Me.txtKensyuYmdTo.orgMaxValue = "9999/12/31"
        Me.txtKensyuYmdTo.orgMinValue = "0001/01/01"
        Me.txtKensyuYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKensyuYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKensyuYmdTo.TabIndex = 1
        Me.txtKensyuYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtKensyuYmdFr
        '
        Me.txtKensyuYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Reject
        Me.txtKensyuYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKensyuYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKensyuYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKensyuYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKensyuYmdFr.Location = New System.Drawing.Point(98, 31)
        Me.txtKensyuYmdFr.Name = "txtKensyuYmdFr"
        Me.txtKensyuYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correct
        Me.txtKensyuYmdFr.orgMaxValue = "9999/12/31"
        Me.txtKensyuYmdFr.orgMinValue = "0001/01/01"
        Me.txtKensyuYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKensyuYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKensyuYmdFr.TabIndex = 0
        Me.txtKensyuYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(201, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 87
        Me.Label5.Text = "～"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "検収日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(21, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(159, 56)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 30
        Me.lblTanRm.Text = "担当略名"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Reject
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(98, 53)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgGenbaCdText = Nothing
        Me.txtTanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTanCd.orgHinBnrCd1Text = Nothing
        Me.txtTanCd.orgHinBnrCd2Text = Nothing
        Me.txtTanCd.orgHinBnrCd3Text = Nothing
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedHinSyokeihiFl = -1
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgNotNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.orgTokskCdText = Nothing
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 3
        Me.txtTanCd.Text = "1234"
        '
        'lblTikuTitle
        '
        Me.lblTikuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTikuTitle.Location = New System.Drawing.Point(373, 31)
        Me.lblTikuTitle.Name = "lblTikuTitle"
        Me.lblTikuTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTikuTitle.TabIndex = 24
        Me.lblTikuTitle.Text = "引取倉庫"
        Me.lblTikuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskBnrNm
        '
        Me.txtTokskBnrNm.AutoSize = True
        Me.txtTokskBnrNm.Location = New System.Drawing.Point(511, 34)
        Me.txtTokskBnrNm.Name = "txtTokskBnrNm"
        Me.txtTokskBnrNm.Size = New System.Drawing.Size(63, 13)
        Me.txtTokskBnrNm.TabIndex = 25
        Me.txtTokskBnrNm.Text = "倉庫略名"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Reject
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(450, 31)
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
        Me.txtSoukoCd.orgLabelRm = Me.txtTokskBnrNm
        Me.txtSoukoCd.orgNeedHinSyokeihiFl = -1
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgNotNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.orgTokskCdText = Nothing
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 2
        Me.txtSoukoCd.Text = "1234"
        '
        'lblTudoSitei
        '
        Me.lblTudoSitei.AutoSize = True
        Me.lblTudoSitei.Location = New System.Drawing.Point(6, 8)
        Me.lblTudoSitei.Name = "lblTudoSitei"
        Me.lblTudoSitei.Size = New System.Drawing.Size(63, 13)
        Me.lblTudoSitei.TabIndex = 0
        Me.lblTudoSitei.Text = "都度指定"
        '
        'FRM_LU04_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 224)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU04_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "検収一覧表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlTudo As System.Windows.Forms.Panel
    Friend WithEvents lblTudoSitei As System.Windows.Forms.Label
    Friend WithEvents lblTikuTitle As System.Windows.Forms.Label
    Friend WithEvents txtTokskBnrNm As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtKensyuYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtKensyuYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSirskRm As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBikou As MiteRio.Ctl_GcColorText
End Class
