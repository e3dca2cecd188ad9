<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LG03_001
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
        Me.components = New System.ComponentModel.Container
        Dim cultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim SheetSkin2 As FarPoint.Win.Spread.SheetSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Vertical, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Dim SheetSkin1 As FarPoint.Win.Spread.SheetSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Vertical, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkKihonKin = New Ctl_ColorCheck
        Me.chkHihyoji = New Ctl_ColorCheck
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.txtJyuNoFr = New Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton
        Me.txtJyuNoTo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton
        Me.lblHinNm = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label
        Me.txtKikanTo = New Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New Ctl_GcColorDate(Me.components)
        Me.txtHinCd = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblHinBnr2Title = New System.Windows.Forms.Label
        Me.lblHinBnr1Title = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.spdMain = New FarPoint.Win.Spread.FpSpread
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnl2 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnlDenpyo = New System.Windows.Forms.Panel
        Me.spdDenpyo = New FarPoint.Win.Spread.FpSpread
        Me.spdDenpyo_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.lblHin = New System.Windows.Forms.Label
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2.SuspendLayout()
        Me.pnlDenpyo.SuspendLayout()
        CType(Me.spdDenpyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdDenpyo_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(807, 42)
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
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "エクセル"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(807, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "貸出機材確認表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnl2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(807, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkKihonKin)
        Me.Panel1.Controls.Add(Me.chkHihyoji)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label71)
        Me.Panel1.Controls.Add(Me.txtJyuNoFr)
        Me.Panel1.Controls.Add(Me.txtJyuNoTo)
        Me.Panel1.Controls.Add(Me.lblHinNm)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lblHinBnrNm2)
        Me.Panel1.Controls.Add(Me.lblHinBnrNm1)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.txtHinBnrCd2)
        Me.Panel1.Controls.Add(Me.txtHinBnrCd1)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblHinBnr2Title)
        Me.Panel1.Controls.Add(Me.lblHinBnr1Title)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(803, 119)
        Me.Panel1.TabIndex = 0
        '
        'chkKihonKin
        '
        Me.chkKihonKin.AutoSize = True
        Me.chkKihonKin.Location = New System.Drawing.Point(268, 96)
        Me.chkKihonKin.Name = "chkKihonKin"
        Me.chkKihonKin.Size = New System.Drawing.Size(152, 17)
        Me.chkKihonKin.TabIndex = 11
        Me.chkKihonKin.Text = "回収額に基本料含む"
        Me.chkKihonKin.UseVisualStyleBackColor = True
        '
        'chkHihyoji
        '
        Me.chkHihyoji.AutoSize = True
        Me.chkHihyoji.Location = New System.Drawing.Point(40, 96)
        Me.chkHihyoji.Name = "chkHihyoji"
        Me.chkHihyoji.Size = New System.Drawing.Size(222, 17)
        Me.chkHihyoji.TabIndex = 10
        Me.chkHihyoji.Text = "取得日～回収率の列を表示する"
        Me.chkHihyoji.UseVisualStyleBackColor = True
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(507, 25)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(136, 19)
        Me.cboJigyou.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(402, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "受注No"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(582, 50)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(21, 13)
        Me.Label71.TabIndex = 24
        Me.Label71.Text = "～"
        '
        'txtJyuNoFr
        '
        Me.txtJyuNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtJyuNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNoFr.BackColor = System.Drawing.Color.White
        Me.txtJyuNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJyuNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoFr.Format = "Aa9"
        Me.txtJyuNoFr.HighlightText = True
        Me.txtJyuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoFr.Location = New System.Drawing.Point(479, 47)
        Me.txtJyuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoFr.Name = "txtJyuNoFr"
        Me.txtJyuNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtJyuNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoFr.TabIndex = 6
        Me.txtJyuNoFr.Text = "123456789"
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'txtJyuNoTo
        '
        Me.txtJyuNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtJyuNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNoTo.BackColor = System.Drawing.Color.White
        Me.txtJyuNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJyuNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoTo.Format = "Aa9"
        Me.txtJyuNoTo.HighlightText = True
        Me.txtJyuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoTo.Location = New System.Drawing.Point(606, 47)
        Me.txtJyuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoTo.Name = "txtJyuNoTo"
        Me.txtJyuNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton12})
        Me.txtJyuNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoTo.TabIndex = 7
        Me.txtJyuNoTo.Text = "123456789"
        '
        'DropDownButton12
        '
        Me.DropDownButton12.Name = "DropDownButton12"
        '
        'lblHinNm
        '
        Me.lblHinNm.AutoSize = True
        Me.lblHinNm.Location = New System.Drawing.Point(245, 50)
        Me.lblHinNm.Name = "lblHinNm"
        Me.lblHinNm.Size = New System.Drawing.Size(147, 13)
        Me.lblHinNm.TabIndex = 18
        Me.lblHinNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHinNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "～"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(541, 72)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm2.TabIndex = 18
        Me.lblHinBnrNm2.Text = "商品分類２"
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(177, 72)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm1.TabIndex = 18
        Me.lblHinBnrNm1.Text = "商品分類１"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(246, 25)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.UnifyAndRaiseError
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 1
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(114, 25)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.UnifyAndRaiseError
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 0
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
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
        Me.txtHinCd.Location = New System.Drawing.Point(113, 47)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgGenbaCdText = Nothing
        Me.txtHinCd.orgGetSoukoZaikoNotNeed = True
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblHinNm
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.Need
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = True
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.orgTokskCdText = Nothing
        Me.txtHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCd.TabIndex = 5
        Me.txtHinCd.Text = "12345678901234"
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
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(479, 69)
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
        Me.txtHinBnrCd2.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.orgTokskCdText = Nothing
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(57, 19)
        Me.txtHinBnrCd2.TabIndex = 4
        Me.txtHinBnrCd2.Text = "1234"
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
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(114, 69)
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
        Me.txtHinBnrCd1.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.orgTokskCdText = Nothing
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(57, 19)
        Me.txtHinBnrCd1.TabIndex = 3
        Me.txtHinBnrCd1.Text = "1234"
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(695, 90)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 21
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(589, 90)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 20
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "商品"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(402, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "商品の事業所"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnr2Title
        '
        Me.lblHinBnr2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr2Title.Location = New System.Drawing.Point(402, 69)
        Me.lblHinBnr2Title.Name = "lblHinBnr2Title"
        Me.lblHinBnr2Title.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr2Title.TabIndex = 0
        Me.lblHinBnr2Title.Text = "商品分類２"
        Me.lblHinBnr2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnr1Title
        '
        Me.lblHinBnr1Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1Title.Location = New System.Drawing.Point(37, 69)
        Me.lblHinBnr1Title.Name = "lblHinBnr1Title"
        Me.lblHinBnr1Title.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr1Title.TabIndex = 0
        Me.lblHinBnr1Title.Text = "商品分類１"
        Me.lblHinBnr1Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "期間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, XXXXQXXXXQXXXX"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Location = New System.Drawing.Point(0, 0)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(803, 240)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 3)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 12
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 3
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = SheetSkin2
        Me.spdMain_Sheet1.Cells.Get(0, 0).RowSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 0).Value = "XXXXQXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 1).RowSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 2).RowSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "KKKKKKKKKQKKKKKKKKKQ"
        Me.spdMain_Sheet1.Cells.Get(0, 3).RowSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 4).RowSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "YYYY/MM/DD"
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 5).RowSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 6).RowSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 1
        Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatString = "N"
        Me.spdMain_Sheet1.Cells.Get(0, 7).RowSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 9999.9
        Me.spdMain_Sheet1.Cells.Get(0, 8).BackColor = System.Drawing.Color.Aqua
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "'''"
        Me.spdMain_Sheet1.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.Cells.Get(0, 9).BackColor = System.Drawing.Color.Pink
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = "'''"
        Me.spdMain_Sheet1.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.Cells.Get(0, 10).BackColor = System.Drawing.Color.SandyBrown
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = "'''"
        Me.spdMain_Sheet1.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.Cells.Get(0, 11).BackColor = System.Drawing.Color.Gold
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = "'''"
        Me.spdMain_Sheet1.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.Cells.Get(1, 4).Value = "YYYY/MM/DD"
        Me.spdMain_Sheet1.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(1, 8).BackColor = System.Drawing.Color.PaleGreen
        Me.spdMain_Sheet1.Cells.Get(1, 9).BackColor = System.Drawing.Color.CornflowerBlue
        Me.spdMain_Sheet1.Cells.Get(1, 10).BackColor = System.Drawing.Color.LightGray
        Me.spdMain_Sheet1.Cells.Get(1, 11).BackColor = System.Drawing.Color.DarkKhaki
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "商品ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "規格・型番"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "現在倉庫"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "取得日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "取得価格"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "回収額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "回収率"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "9999年99月"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "商品コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "99"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "99"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "99"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "99"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 0).Value = "商品ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 8).Value = "月"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 9).Value = "火"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 10).Value = "火"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 11).Value = "火"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 17.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(1).Height = 17.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(2).Height = 17.0!
        Me.spdMain_Sheet1.Columns.Get(0).Label = "商品ｺｰﾄﾞ"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 215.0!
        Me.spdMain_Sheet1.Columns.Get(2).Width = 109.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 84.0!
        Me.spdMain_Sheet1.Columns.Get(4).Width = 81.0!
        Me.spdMain_Sheet1.Columns.Get(5).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(6).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "月"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 35.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "火"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 35.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "火"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 35.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "火"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 35.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FrozenColumnCount = 3
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.Rows.Default.Height = 9.0!
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'GcShortcut1
        '
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.spdMain)
        Me.pnl2.Controls.Add(Me.Splitter1)
        Me.pnl2.Controls.Add(Me.pnlDenpyo)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl2.Location = New System.Drawing.Point(0, 119)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(803, 367)
        Me.pnl2.TabIndex = 2
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Silver
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 240)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(803, 5)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'pnlDenpyo
        '
        Me.pnlDenpyo.Controls.Add(Me.spdDenpyo)
        Me.pnlDenpyo.Controls.Add(Me.lblHin)
        Me.pnlDenpyo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDenpyo.Location = New System.Drawing.Point(0, 245)
        Me.pnlDenpyo.Name = "pnlDenpyo"
        Me.pnlDenpyo.Size = New System.Drawing.Size(803, 122)
        Me.pnlDenpyo.TabIndex = 1
        '
        'spdDenpyo
        '
        Me.spdDenpyo.AccessibleDescription = "spdDenpyo, Sheet1, Row 0, Column 0, "
        Me.spdDenpyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdDenpyo.Location = New System.Drawing.Point(0, 30)
        Me.spdDenpyo.Name = "spdDenpyo"
        Me.spdDenpyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdDenpyo.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdDenpyo_Sheet1})
        Me.spdDenpyo.Size = New System.Drawing.Size(803, 92)
        Me.spdDenpyo.TabIndex = 1
        Me.spdDenpyo.TabStripRatio = 0.32815734989648
        Me.spdDenpyo.SetViewportLeftColumn(0, 0, 4)
        Me.spdDenpyo.SetActiveViewport(0, 0, -1)
        '
        'spdDenpyo_Sheet1
        '
        Me.spdDenpyo_Sheet1.Reset()
        Me.spdDenpyo_Sheet1.SheetName = "Sheet1"
        Me.spdDenpyo_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdDenpyo_Sheet1.ColumnCount = 11
        Me.spdDenpyo_Sheet1.ColumnHeader.RowCount = 2
        Me.spdDenpyo_Sheet1.RowCount = 2
        Me.spdDenpyo_Sheet1.ActiveSkin = SheetSkin1
        Me.spdDenpyo_Sheet1.Cells.Get(0, 2).Value = "受注残"
        Me.spdDenpyo_Sheet1.Cells.Get(0, 4).Value = "XXXXXX"
        Me.spdDenpyo_Sheet1.Cells.Get(0, 5).Value = "XXXXXXXXXX"
        Me.spdDenpyo_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＫ"
        Me.spdDenpyo_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdDenpyo_Sheet1.Cells.Get(0, 8).Value = "9999/99/99 99:99"
        Me.spdDenpyo_Sheet1.Cells.Get(0, 10).Value = "9999/99/99"
        Me.spdDenpyo_Sheet1.Cells.Get(1, 4).ColumnSpan = 2
        Me.spdDenpyo_Sheet1.Cells.Get(1, 4).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdDenpyo_Sheet1.Cells.Get(1, 7).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdDenpyo_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdDenpyo_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdDenpyo_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdDenpyo_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdDenpyo_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdDenpyo_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "状況"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "受注No"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 4).ColumnSpan = 2
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "得意先、現場ｺｰﾄﾞ"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "出庫倉庫"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "現場名"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "配達日時"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "配区"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "返区"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "データNo"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "非表示＿終了日"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = " "
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 4).ColumnSpan = 2
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "得意先略名"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = " "
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "現場住所"
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 8).ColumnSpan = 3
        Me.spdDenpyo_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "レンタル期間"
        Me.spdDenpyo_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdDenpyo_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdDenpyo_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdDenpyo_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdDenpyo_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdDenpyo_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdDenpyo_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdDenpyo_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdDenpyo_Sheet1.ColumnHeader.Rows.Get(1).Height = 19.0!
        Me.spdDenpyo_Sheet1.Columns.Get(1).Label = "非表示＿終了日"
        Me.spdDenpyo_Sheet1.Columns.Get(1).Width = 82.0!
        Me.spdDenpyo_Sheet1.Columns.Get(2).Width = 53.0!
        Me.spdDenpyo_Sheet1.Columns.Get(3).Label = " "
        Me.spdDenpyo_Sheet1.Columns.Get(3).Width = 92.0!
        Me.spdDenpyo_Sheet1.Columns.Get(4).Label = "得意先略名"
        Me.spdDenpyo_Sheet1.Columns.Get(4).Width = 70.0!
        Me.spdDenpyo_Sheet1.Columns.Get(5).Width = 81.0!
        Me.spdDenpyo_Sheet1.Columns.Get(6).Label = " "
        Me.spdDenpyo_Sheet1.Columns.Get(6).Width = 94.0!
        Me.spdDenpyo_Sheet1.Columns.Get(7).Label = "現場住所"
        Me.spdDenpyo_Sheet1.Columns.Get(7).Width = 333.0!
        Me.spdDenpyo_Sheet1.Columns.Get(8).Label = "レンタル期間"
        Me.spdDenpyo_Sheet1.Columns.Get(8).Width = 142.0!
        Me.spdDenpyo_Sheet1.Columns.Get(9).Width = 50.0!
        Me.spdDenpyo_Sheet1.Columns.Get(10).Locked = False
        Me.spdDenpyo_Sheet1.Columns.Get(10).Width = 50.0!
        Me.spdDenpyo_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdDenpyo_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdDenpyo_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdDenpyo_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdDenpyo_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdDenpyo_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdDenpyo_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdDenpyo_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdDenpyo_Sheet1.FrozenColumnCount = 4
        Me.spdDenpyo_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdDenpyo_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdDenpyo_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdDenpyo_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdDenpyo_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdDenpyo_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdDenpyo_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdDenpyo_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdDenpyo_Sheet1.Rows.Default.Height = 9.0!
        Me.spdDenpyo_Sheet1.Rows.Get(0).Height = 19.0!
        Me.spdDenpyo_Sheet1.Rows.Get(1).Height = 19.0!
        Me.spdDenpyo_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdDenpyo_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdDenpyo_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdDenpyo_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdDenpyo_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdDenpyo_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdDenpyo_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblHin
        '
        Me.lblHin.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHin.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHin.ForeColor = System.Drawing.Color.Blue
        Me.lblHin.Location = New System.Drawing.Point(0, 0)
        Me.lblHin.Name = "lblHin"
        Me.lblHin.Size = New System.Drawing.Size(803, 30)
        Me.lblHin.TabIndex = 2
        Me.lblHin.Text = "商品コード　商品名"
        Me.lblHin.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FRM_LG03_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(807, 566)
        Me.Name = "FRM_LG03_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.Protect = True
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2.ResumeLayout(False)
        Me.pnlDenpyo.ResumeLayout(False)
        CType(Me.spdDenpyo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdDenpyo_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdDenpyo_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdDenpyo_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdDenpyo_Sheet1.SheetCornerStyle.Locked = False
        Me.spdDenpyo_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdDenpyo_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdDenpyo_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdDenpyo_Sheet1.DefaultStyle.Locked = False
        Me.spdDenpyo_Sheet1.Protect = True
        CType(Me.spdDenpyo_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblHinBnr1Title As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents pnlDenpyo As System.Windows.Forms.Panel
    Friend WithEvents lblHin As System.Windows.Forms.Label
    Friend WithEvents spdDenpyo As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdDenpyo_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lblHinNm As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents txtJyuNoFr As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtJyuNoTo As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents lblHinBnr2Title As System.Windows.Forms.Label
    Friend WithEvents chkKihonKin As Ctl_ColorCheck
    Friend WithEvents chkHihyoji As Ctl_ColorCheck

End Class
