<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvoiceDetailSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceDetailSettingsForm))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken2 = New System.Windows.Forms.GroupBox()
        Me.cboNyukinGrpKbn = New Ctl_GcColorCombo(Me.components)
        Me.Label75 = New System.Windows.Forms.Label()
        Me.chkGokeiSeiqsyo = New Ctl_ColorCheck()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTokskBnr = New Ctl_GcCdBox(Me.components)
        Me.lblTokskBnrNm = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcCdBox(Me.components)
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.lblTanto = New System.Windows.Forms.Label()
        Me.grpJoken3 = New System.Windows.Forms.GroupBox()
        Me.chkInji_TokskTanNm = New Ctl_ColorCheck()
        Me.PrintLabel = New System.Windows.Forms.Label()
        Me.grpJoken4 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPrinter_Sei = New Ctl_GcColorCombo(Me.components)
        Me.lblPrinterFormal = New System.Windows.Forms.Label()
        Me.cboPrinter_Hikae = New Ctl_GcColorCombo(Me.components)
        Me.grpJoken1 = New System.Windows.Forms.GroupBox()
        Me.PanelKyoyu = New System.Windows.Forms.Panel()
        Me.chkGenbaBetu = New Ctl_ColorCheck()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radTankaDecInjiNasi = New Ctl_ColorRadio()
        Me.radTankaDecInjiSpace = New Ctl_ColorRadio()
        Me.radTankaDecInjiZero = New Ctl_ColorRadio()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radSurDecInjiNasi = New Ctl_ColorRadio()
        Me.radSurDecInjiSpace = New Ctl_ColorRadio()
        Me.radSurDecInjiZero = New Ctl_ColorRadio()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.gbxDataSelect = New System.Windows.Forms.GroupBox()
        Me.radJogai_Uri_Zero = New Ctl_ColorRadio()
        Me.radJogai_Sei_Zero = New Ctl_ColorRadio()
        Me.radJogai_None = New Ctl_ColorRadio()
        Me.radJogai_Uri_Sei_Zero = New Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.radJogai_Uri_Nyu_Sei_Zero = New Ctl_ColorRadio()
        Me.chkFuyoFukumu = New Ctl_ColorCheck()
        Me.gbxGokei = New System.Windows.Forms.GroupBox()
        Me.chkGokeiUriOnly = New Ctl_ColorCheck()
        Me.gbxInji = New System.Windows.Forms.GroupBox()
        Me.chkInjiIkkatuHenkyaku = New Ctl_ColorCheck()
        Me.chkInjiIkkatuKeizoku = New Ctl_ColorCheck()
        Me.chkInjiGenbaNmAdr = New Ctl_ColorCheck()
        Me.chkInjiHinCd = New Ctl_ColorCheck()
        Me.chkInjiSeqskAdd = New Ctl_ColorCheck()
        Me.chkInjiHakkoDate = New Ctl_ColorCheck()
        Me.chkInjiUriGokei = New Ctl_ColorCheck()
        Me.chkInjiTekiyo = New Ctl_ColorCheck()
        Me.chkInjiNyukinMeisai = New Ctl_ColorCheck()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnKyouyu = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkInjiTaxInvoiceNo = New Ctl_ColorCheck()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.chkInjiKubunKisai = New Ctl_ColorCheck()
        Me.grpJoken2.SuspendLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskBnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken3.SuspendLayout()
        Me.grpJoken4.SuspendLayout()
        CType(Me.cboPrinter_Sei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Hikae, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken1.SuspendLayout()
        Me.PanelKyoyu.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gbxDataSelect.SuspendLayout()
        Me.gbxGokei.SuspendLayout()
        Me.gbxInji.SuspendLayout()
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
        Me.grpJoken2.Controls.Add(Me.cboNyukinGrpKbn)
        Me.grpJoken2.Controls.Add(Me.Label75)
        Me.grpJoken2.Controls.Add(Me.chkGokeiSeiqsyo)
        Me.grpJoken2.Controls.Add(Me.Label15)
        Me.grpJoken2.Controls.Add(Me.txtTokskBnr)
        Me.grpJoken2.Controls.Add(Me.txtTanCd)
        Me.grpJoken2.Controls.Add(Me.lblTanto)
        Me.grpJoken2.Controls.Add(Me.lblTokskBnrNm)
        Me.grpJoken2.Controls.Add(Me.lblTikuNm)
        Me.grpJoken2.Location = New System.Drawing.Point(7, 312)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(725, 77)
        Me.grpJoken2.TabIndex = 2
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "都度指定"
        '
        'cboNyukinGrpKbn
        '
        Me.cboNyukinGrpKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Both_To_Environment
        Me.cboNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboNyukinGrpKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboNyukinGrpKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboNyukinGrpKbn.DropDown.AllowResize = False
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNyukinGrpKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboNyukinGrpKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNyukinGrpKbn.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboNyukinGrpKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboNyukinGrpKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboNyukinGrpKbn.ListHeaderPane.Visible = False
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(103, 49)
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(111, 19)
        Me.cboNyukinGrpKbn.TabIndex = 2
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label75.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Black
        Me.Label75.Location = New System.Drawing.Point(10, 49)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(93, 19)
        Me.Label75.TabIndex = 207
        Me.Label75.Text = "入金ｸﾞﾙｰﾌﾟ"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGokeiSeiqsyo
        '
        Me.chkGokeiSeiqsyo.Location = New System.Drawing.Point(220, 49)
        Me.chkGokeiSeiqsyo.Name = "chkGokeiSeiqsyo"
        Me.chkGokeiSeiqsyo.Size = New System.Drawing.Size(132, 19)
        Me.chkGokeiSeiqsyo.TabIndex = 206
        Me.chkGokeiSeiqsyo.Text = "合計請求書出力"
        Me.chkGokeiSeiqsyo.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(382, 26)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 59
        Me.Label15.Text = "得意先の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskBnr
        '
        Me.txtTokskBnr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Both_To_Environment
        Me.txtTokskBnr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokskBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskBnr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Char
        Me.txtTokskBnr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskBnr.Format = "Aa9#"
        Me.txtTokskBnr.HighlightText = True
        Me.txtTokskBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskBnr.Location = New System.Drawing.Point(105, 26)
        Me.txtTokskBnr.MaxLength = 4
        Me.txtTokskBnr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskBnr.Name = "txtTokskBnr"
        Me.txtTokskBnr.orgGenbaCdText = Nothing
        Me.txtTokskBnr.orgGetSoukoZaikoNotNeed = True
        Me.txtTokskBnr.orgHinBnrCd1Text = Nothing
        Me.txtTokskBnr.orgHinBnrCd2Text = Nothing
        Me.txtTokskBnr.orgHinBnrCd3Text = Nothing
        Me.txtTokskBnr.orgInvalidCdClear = False
        Me.txtTokskBnr.orgLabelNm1 = Nothing
        Me.txtTokskBnr.orgLabelNm2 = Nothing
        Me.txtTokskBnr.orgLabelRm = Me.lblTokskBnrNm
        Me.txtTokskBnr.orgNeedKeyDownSansyo = True
        Me.txtTokskBnr.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTokskBnr.orgNeedValidCheck = True
        Me.txtTokskBnr.orgNeedZaikoYou = False
        Me.txtTokskBnr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskBnr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokskBnr.orgTokskCdText = Nothing
        Me.txtTokskBnr.Size = New System.Drawing.Size(56, 19)
        Me.txtTokskBnr.TabIndex = 0
        Me.txtTokskBnr.Text = "XXXQ"
        '
        'lblTokskBnrNm
        '
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(164, 26)
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        Me.lblTokskBnrNm.Size = New System.Drawing.Size(77, 19)
        Me.lblTokskBnrNm.TabIndex = 0
        Me.lblTokskBnrNm.Text = "ＫＫＫＫＱ"
        Me.lblTokskBnrNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Both_To_Environment
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Char
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(508, 26)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgGenbaCdText = Nothing
        Me.txtTanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTanCd.orgHinBnrCd1Text = Nothing
        Me.txtTanCd.orgHinBnrCd2Text = Nothing
        Me.txtTanCd.orgHinBnrCd3Text = Nothing
        Me.txtTanCd.orgInvalidCdClear = False
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTikuNm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.orgTokskCdText = Nothing
        Me.txtTanCd.Size = New System.Drawing.Size(56, 19)
        Me.txtTanCd.TabIndex = 1
        Me.txtTanCd.Text = "XXXQ"
        '
        'lblTikuNm
        '
        Me.lblTikuNm.Location = New System.Drawing.Point(564, 26)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(77, 19)
        Me.lblTikuNm.TabIndex = 0
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto
        '
        Me.lblTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto.ForeColor = System.Drawing.Color.Black
        Me.lblTanto.Location = New System.Drawing.Point(10, 26)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Size = New System.Drawing.Size(96, 19)
        Me.lblTanto.TabIndex = 0
        Me.lblTanto.Text = "得意先分類"
        Me.lblTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpJoken3
        '
        Me.grpJoken3.Controls.Add(Me.chkInji_TokskTanNm)
        Me.grpJoken3.Controls.Add(Me.PrintLabel)
        Me.grpJoken3.Location = New System.Drawing.Point(7, 394)
        Me.grpJoken3.Name = "grpJoken3"
        Me.grpJoken3.Size = New System.Drawing.Size(725, 46)
        Me.grpJoken3.TabIndex = 3
        Me.grpJoken3.TabStop = False
        Me.grpJoken3.Text = "固定条件"
        '
        'chkInji_TokskTanNm
        '
        Me.chkInji_TokskTanNm.AutoSize = True
        Me.chkInji_TokskTanNm.Location = New System.Drawing.Point(112, 18)
        Me.chkInji_TokskTanNm.Name = "chkInji_TokskTanNm"
        Me.chkInji_TokskTanNm.Size = New System.Drawing.Size(124, 17)
        Me.chkInji_TokskTanNm.TabIndex = 2
        Me.chkInji_TokskTanNm.Text = "得意先担当者名"
        Me.chkInji_TokskTanNm.UseVisualStyleBackColor = True
        '
        'PrintLabel
        '
        Me.PrintLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.PrintLabel.ForeColor = System.Drawing.Color.Black
        Me.PrintLabel.Location = New System.Drawing.Point(10, 16)
        Me.PrintLabel.Name = "PrintLabel"
        Me.PrintLabel.Size = New System.Drawing.Size(96, 19)
        Me.PrintLabel.TabIndex = 0
        Me.PrintLabel.Text = "印字する"
        Me.PrintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpJoken4
        '
        Me.grpJoken4.Controls.Add(Me.Label1)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Sei)
        Me.grpJoken4.Controls.Add(Me.lblPrinterFormal)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Hikae)
        Me.grpJoken4.Location = New System.Drawing.Point(7, 431)
        Me.grpJoken4.Name = "grpJoken4"
        Me.grpJoken4.Size = New System.Drawing.Size(725, 68)
        Me.grpJoken4.TabIndex = 4
        Me.grpJoken4.TabStop = False
        Me.grpJoken4.Text = "印刷設定"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "請求書(正)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Sei
        '
        Me.cboPrinter_Sei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Both_To_Environment
        Me.cboPrinter_Sei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Sei.DropDown.AllowResize = False
        Me.cboPrinter_Sei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Sei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter_Sei.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Sei.ListHeaderPane.Visible = False
        Me.cboPrinter_Sei.Location = New System.Drawing.Point(116, 19)
        Me.cboPrinter_Sei.Name = "cboPrinter_Sei"
        Me.cboPrinter_Sei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Sei.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Sei.TabIndex = 3
        '
        'lblPrinterFormal
        '
        Me.lblPrinterFormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinterFormal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterFormal.ForeColor = System.Drawing.Color.Black
        Me.lblPrinterFormal.Location = New System.Drawing.Point(10, 41)
        Me.lblPrinterFormal.Name = "lblPrinterFormal"
        Me.lblPrinterFormal.Size = New System.Drawing.Size(106, 19)
        Me.lblPrinterFormal.TabIndex = 6
        Me.lblPrinterFormal.Text = "請求書(控)"
        Me.lblPrinterFormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Hikae
        '
        Me.cboPrinter_Hikae.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Both_To_Environment
        Me.cboPrinter_Hikae.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Hikae.DropDown.AllowResize = False
        Me.cboPrinter_Hikae.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Hikae.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter_Hikae.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Hikae.ListHeaderPane.Visible = False
        Me.cboPrinter_Hikae.Location = New System.Drawing.Point(116, 41)
        Me.cboPrinter_Hikae.Name = "cboPrinter_Hikae"
        Me.cboPrinter_Hikae.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Hikae.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Hikae.TabIndex = 2
        '
        'grpJoken1
        '
        Me.grpJoken1.Controls.Add(Me.chkInjiTaxInvoiceNo)
        Me.grpJoken1.Controls.Add(Me.Label23)
        Me.grpJoken1.Controls.Add(Me.chkInjiKubunKisai)
        Me.grpJoken1.Controls.Add(Me.PanelKyoyu)
        Me.grpJoken1.Location = New System.Drawing.Point(7, 6)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(725, 300)
        Me.grpJoken1.TabIndex = 0
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "共有設定"
        '
        'PanelKyoyu
        '
        Me.PanelKyoyu.Controls.Add(Me.chkGenbaBetu)
        Me.PanelKyoyu.Controls.Add(Me.Panel3)
        Me.PanelKyoyu.Controls.Add(Me.Panel2)
        Me.PanelKyoyu.Controls.Add(Me.Label5)
        Me.PanelKyoyu.Controls.Add(Me.Label6)
        Me.PanelKyoyu.Controls.Add(Me.Label13)
        Me.PanelKyoyu.Controls.Add(Me.gbxDataSelect)
        Me.PanelKyoyu.Controls.Add(Me.gbxGokei)
        Me.PanelKyoyu.Controls.Add(Me.gbxInji)
        Me.PanelKyoyu.Controls.Add(Me.Label3)
        Me.PanelKyoyu.Location = New System.Drawing.Point(6, 46)
        Me.PanelKyoyu.Name = "PanelKyoyu"
        Me.PanelKyoyu.Size = New System.Drawing.Size(709, 248)
        Me.PanelKyoyu.TabIndex = 3
        '
        'chkGenbaBetu
        '
        Me.chkGenbaBetu.AutoSize = True
        Me.chkGenbaBetu.Location = New System.Drawing.Point(105, 140)
        Me.chkGenbaBetu.Name = "chkGenbaBetu"
        Me.chkGenbaBetu.Size = New System.Drawing.Size(222, 17)
        Me.chkGenbaBetu.TabIndex = 3
        Me.chkGenbaBetu.Text = "得意先・現場別に改ページする"
        Me.chkGenbaBetu.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radTankaDecInjiNasi)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiSpace)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiZero)
        Me.Panel3.Location = New System.Drawing.Point(329, 224)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(278, 19)
        Me.Panel3.TabIndex = 8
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
        Me.Panel2.Location = New System.Drawing.Point(329, 203)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(278, 19)
        Me.Panel2.TabIndex = 7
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
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(272, 224)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 19)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "単価"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(272, 203)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 19)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "数量"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(10, 203)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(259, 19)
        Me.Label13.TabIndex = 60
        Me.Label13.Text = "小数点以下が全て0の場合の印字方法"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbxDataSelect
        '
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Zero)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_None)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.Label8)
        Me.gbxDataSelect.Controls.Add(Me.radJogai_Uri_Nyu_Sei_Zero)
        Me.gbxDataSelect.Controls.Add(Me.chkFuyoFukumu)
        Me.gbxDataSelect.Location = New System.Drawing.Point(358, 45)
        Me.gbxDataSelect.Name = "gbxDataSelect"
        Me.gbxDataSelect.Size = New System.Drawing.Size(338, 155)
        Me.gbxDataSelect.TabIndex = 3
        Me.gbxDataSelect.TabStop = False
        Me.gbxDataSelect.Text = "抽出条件"
        '
        'radJogai_Uri_Zero
        '
        Me.radJogai_Uri_Zero.AutoSize = True
        Me.radJogai_Uri_Zero.Location = New System.Drawing.Point(34, 97)
        Me.radJogai_Uri_Zero.Name = "radJogai_Uri_Zero"
        Me.radJogai_Uri_Zero.Size = New System.Drawing.Size(137, 17)
        Me.radJogai_Uri_Zero.TabIndex = 4
        Me.radJogai_Uri_Zero.TabStop = True
        Me.radJogai_Uri_Zero.Text = "今回売上額が０円"
        Me.radJogai_Uri_Zero.UseVisualStyleBackColor = True
        '
        'radJogai_Sei_Zero
        '
        Me.radJogai_Sei_Zero.AutoSize = True
        Me.radJogai_Sei_Zero.Location = New System.Drawing.Point(34, 116)
        Me.radJogai_Sei_Zero.Name = "radJogai_Sei_Zero"
        Me.radJogai_Sei_Zero.Size = New System.Drawing.Size(137, 17)
        Me.radJogai_Sei_Zero.TabIndex = 5
        Me.radJogai_Sei_Zero.TabStop = True
        Me.radJogai_Sei_Zero.Text = "今回請求額が０円"
        Me.radJogai_Sei_Zero.UseVisualStyleBackColor = True
        '
        'radJogai_None
        '
        Me.radJogai_None.AutoSize = True
        Me.radJogai_None.Location = New System.Drawing.Point(34, 134)
        Me.radJogai_None.Name = "radJogai_None"
        Me.radJogai_None.Size = New System.Drawing.Size(81, 17)
        Me.radJogai_None.TabIndex = 6
        Me.radJogai_None.TabStop = True
        Me.radJogai_None.Text = "全て出力"
        Me.radJogai_None.UseVisualStyleBackColor = True
        '
        'radJogai_Uri_Sei_Zero
        '
        Me.radJogai_Uri_Sei_Zero.AutoSize = True
        Me.radJogai_Uri_Sei_Zero.Location = New System.Drawing.Point(34, 78)
        Me.radJogai_Uri_Sei_Zero.Name = "radJogai_Uri_Sei_Zero"
        Me.radJogai_Uri_Sei_Zero.Size = New System.Drawing.Size(207, 17)
        Me.radJogai_Uri_Sei_Zero.TabIndex = 3
        Me.radJogai_Uri_Sei_Zero.TabStop = True
        Me.radJogai_Uri_Sei_Zero.Text = "今回売上・請求額が全て０円"
        Me.radJogai_Uri_Sei_Zero.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(21, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "除外項目"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radJogai_Uri_Nyu_Sei_Zero
        '
        Me.radJogai_Uri_Nyu_Sei_Zero.AutoSize = True
        Me.radJogai_Uri_Nyu_Sei_Zero.Location = New System.Drawing.Point(34, 60)
        Me.radJogai_Uri_Nyu_Sei_Zero.Name = "radJogai_Uri_Nyu_Sei_Zero"
        Me.radJogai_Uri_Nyu_Sei_Zero.Size = New System.Drawing.Size(249, 17)
        Me.radJogai_Uri_Nyu_Sei_Zero.TabIndex = 2
        Me.radJogai_Uri_Nyu_Sei_Zero.TabStop = True
        Me.radJogai_Uri_Nyu_Sei_Zero.Text = "今回売上・入金・請求額が全て０円"
        Me.radJogai_Uri_Nyu_Sei_Zero.UseVisualStyleBackColor = True
        '
        'chkFuyoFukumu
        '
        Me.chkFuyoFukumu.AutoSize = True
        Me.chkFuyoFukumu.Location = New System.Drawing.Point(23, 17)
        Me.chkFuyoFukumu.Name = "chkFuyoFukumu"
        Me.chkFuyoFukumu.Size = New System.Drawing.Size(264, 17)
        Me.chkFuyoFukumu.TabIndex = 1
        Me.chkFuyoFukumu.Text = "請求書種類が「不要」の請求先を含む"
        Me.chkFuyoFukumu.UseVisualStyleBackColor = True
        '
        'gbxGokei
        '
        Me.gbxGokei.Controls.Add(Me.chkGokeiUriOnly)
        Me.gbxGokei.Location = New System.Drawing.Point(358, 3)
        Me.gbxGokei.Name = "gbxGokei"
        Me.gbxGokei.Size = New System.Drawing.Size(338, 36)
        Me.gbxGokei.TabIndex = 2
        Me.gbxGokei.TabStop = False
        Me.gbxGokei.Text = "合計"
        '
        'chkGokeiUriOnly
        '
        Me.chkGokeiUriOnly.AutoSize = True
        Me.chkGokeiUriOnly.Location = New System.Drawing.Point(23, 14)
        Me.chkGokeiUriOnly.Name = "chkGokeiUriOnly"
        Me.chkGokeiUriOnly.Size = New System.Drawing.Size(222, 17)
        Me.chkGokeiUriOnly.TabIndex = 1
        Me.chkGokeiUriOnly.Text = "今回請求額は売上のみ合計する"
        Me.chkGokeiUriOnly.UseVisualStyleBackColor = True
        '
        'gbxInji
        '
        Me.gbxInji.Controls.Add(Me.chkInjiIkkatuHenkyaku)
        Me.gbxInji.Controls.Add(Me.chkInjiIkkatuKeizoku)
        Me.gbxInji.Controls.Add(Me.chkInjiGenbaNmAdr)
        Me.gbxInji.Controls.Add(Me.chkInjiHinCd)
        Me.gbxInji.Controls.Add(Me.chkInjiSeqskAdd)
        Me.gbxInji.Controls.Add(Me.chkInjiHakkoDate)
        Me.gbxInji.Controls.Add(Me.chkInjiUriGokei)
        Me.gbxInji.Controls.Add(Me.chkInjiTekiyo)
        Me.gbxInji.Controls.Add(Me.chkInjiNyukinMeisai)
        Me.gbxInji.Location = New System.Drawing.Point(10, 3)
        Me.gbxInji.Name = "gbxInji"
        Me.gbxInji.Size = New System.Drawing.Size(341, 131)
        Me.gbxInji.TabIndex = 0
        Me.gbxInji.TabStop = False
        Me.gbxInji.Text = "印字する"
        '
        'chkInjiIkkatuHenkyaku
        '
        Me.chkInjiIkkatuHenkyaku.AutoSize = True
        Me.chkInjiIkkatuHenkyaku.Location = New System.Drawing.Point(151, 36)
        Me.chkInjiIkkatuHenkyaku.Name = "chkInjiIkkatuHenkyaku"
        Me.chkInjiIkkatuHenkyaku.Size = New System.Drawing.Size(180, 17)
        Me.chkInjiIkkatuHenkyaku.TabIndex = 10
        Me.chkInjiIkkatuHenkyaku.Text = "一括レンタルの返却伝票"
        Me.chkInjiIkkatuHenkyaku.UseVisualStyleBackColor = True
        '
        'chkInjiIkkatuKeizoku
        '
        Me.chkInjiIkkatuKeizoku.AutoSize = True
        Me.chkInjiIkkatuKeizoku.Location = New System.Drawing.Point(151, 19)
        Me.chkInjiIkkatuKeizoku.Name = "chkInjiIkkatuKeizoku"
        Me.chkInjiIkkatuKeizoku.Size = New System.Drawing.Size(180, 17)
        Me.chkInjiIkkatuKeizoku.TabIndex = 9
        Me.chkInjiIkkatuKeizoku.Text = "一括レンタルの継続伝票"
        Me.chkInjiIkkatuKeizoku.UseVisualStyleBackColor = True
        '
        'chkInjiGenbaNmAdr
        '
        Me.chkInjiGenbaNmAdr.Location = New System.Drawing.Point(21, 71)
        Me.chkInjiGenbaNmAdr.Name = "chkInjiGenbaNmAdr"
        Me.chkInjiGenbaNmAdr.Size = New System.Drawing.Size(278, 17)
        Me.chkInjiGenbaNmAdr.TabIndex = 6
        Me.chkInjiGenbaNmAdr.Text = "現場請求先は宛先に現場情報を印字する"
        Me.chkInjiGenbaNmAdr.UseVisualStyleBackColor = True
        Me.chkInjiGenbaNmAdr.Visible = False
        '
        'chkInjiHinCd
        '
        Me.chkInjiHinCd.AutoSize = True
        Me.chkInjiHinCd.Location = New System.Drawing.Point(192, 104)
        Me.chkInjiHinCd.Name = "chkInjiHinCd"
        Me.chkInjiHinCd.Size = New System.Drawing.Size(96, 17)
        Me.chkInjiHinCd.TabIndex = 7
        Me.chkInjiHinCd.Text = "商品コード"
        Me.chkInjiHinCd.UseVisualStyleBackColor = True
        Me.chkInjiHinCd.Visible = False
        '
        'chkInjiSeqskAdd
        '
        Me.chkInjiSeqskAdd.AutoSize = True
        Me.chkInjiSeqskAdd.Location = New System.Drawing.Point(21, 54)
        Me.chkInjiSeqskAdd.Name = "chkInjiSeqskAdd"
        Me.chkInjiSeqskAdd.Size = New System.Drawing.Size(82, 17)
        Me.chkInjiSeqskAdd.TabIndex = 5
        Me.chkInjiSeqskAdd.Text = "宛先住所"
        Me.chkInjiSeqskAdd.UseVisualStyleBackColor = True
        '
        'chkInjiHakkoDate
        '
        Me.chkInjiHakkoDate.AutoSize = True
        Me.chkInjiHakkoDate.Location = New System.Drawing.Point(21, 36)
        Me.chkInjiHakkoDate.Name = "chkInjiHakkoDate"
        Me.chkInjiHakkoDate.Size = New System.Drawing.Size(68, 17)
        Me.chkInjiHakkoDate.TabIndex = 4
        Me.chkInjiHakkoDate.Text = "発行日"
        Me.chkInjiHakkoDate.UseVisualStyleBackColor = True
        '
        'chkInjiUriGokei
        '
        Me.chkInjiUriGokei.AutoSize = True
        Me.chkInjiUriGokei.Location = New System.Drawing.Point(236, 94)
        Me.chkInjiUriGokei.Name = "chkInjiUriGokei"
        Me.chkInjiUriGokei.Size = New System.Drawing.Size(82, 17)
        Me.chkInjiUriGokei.TabIndex = 3
        Me.chkInjiUriGokei.Text = "売上合計"
        Me.chkInjiUriGokei.UseVisualStyleBackColor = True
        Me.chkInjiUriGokei.Visible = False
        '
        'chkInjiTekiyo
        '
        Me.chkInjiTekiyo.AutoSize = True
        Me.chkInjiTekiyo.Location = New System.Drawing.Point(236, 108)
        Me.chkInjiTekiyo.Name = "chkInjiTekiyo"
        Me.chkInjiTekiyo.Size = New System.Drawing.Size(110, 17)
        Me.chkInjiTekiyo.TabIndex = 2
        Me.chkInjiTekiyo.Text = "明細の摘要行"
        Me.chkInjiTekiyo.UseVisualStyleBackColor = True
        Me.chkInjiTekiyo.Visible = False
        '
        'chkInjiNyukinMeisai
        '
        Me.chkInjiNyukinMeisai.AutoSize = True
        Me.chkInjiNyukinMeisai.Location = New System.Drawing.Point(21, 19)
        Me.chkInjiNyukinMeisai.Name = "chkInjiNyukinMeisai"
        Me.chkInjiNyukinMeisai.Size = New System.Drawing.Size(82, 17)
        Me.chkInjiNyukinMeisai.TabIndex = 1
        Me.chkInjiNyukinMeisai.Text = "入金明細"
        Me.chkInjiNyukinMeisai.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(10, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 19)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "改ページ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Panel1.Location = New System.Drawing.Point(7, 506)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 30)
        Me.Panel1.TabIndex = 5
        '
        'chkInjiTaxInvoiceNo
        '
        Me.chkInjiTaxInvoiceNo.AutoSize = True
        Me.chkInjiTaxInvoiceNo.Location = New System.Drawing.Point(376, 23)
        Me.chkInjiTaxInvoiceNo.Name = "chkInjiTaxInvoiceNo"
        Me.chkInjiTaxInvoiceNo.Size = New System.Drawing.Size(152, 17)
        Me.chkInjiTaxInvoiceNo.TabIndex = 2
        Me.chkInjiTaxInvoiceNo.Text = "登録番号を印刷する"
        Me.chkInjiTaxInvoiceNo.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(10, 21)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(93, 19)
        Me.Label23.TabIndex = 66
        Me.Label23.Text = "出力形式"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkInjiKubunKisai
        '
        Me.chkInjiKubunKisai.AutoSize = True
        Me.chkInjiKubunKisai.Location = New System.Drawing.Point(106, 23)
        Me.chkInjiKubunKisai.Name = "chkInjiKubunKisai"
        Me.chkInjiKubunKisai.Size = New System.Drawing.Size(264, 17)
        Me.chkInjiKubunKisai.TabIndex = 1
        Me.chkInjiKubunKisai.Text = "区分記載請求書等保存方式で印刷する"
        Me.chkInjiKubunKisai.UseVisualStyleBackColor = True
        '
        'InvoiceDetailSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(739, 542)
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
        Me.Name = "FRM_DL18_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "請求書　詳細設定"
        Me.grpJoken2.ResumeLayout(False)
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskBnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken3.ResumeLayout(False)
        Me.grpJoken3.PerformLayout()
        Me.grpJoken4.ResumeLayout(False)
        CType(Me.cboPrinter_Sei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Hikae, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken1.ResumeLayout(False)
        Me.grpJoken1.PerformLayout()
        Me.PanelKyoyu.ResumeLayout(False)
        Me.PanelKyoyu.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.gbxDataSelect.ResumeLayout(False)
        Me.gbxDataSelect.PerformLayout()
        Me.gbxGokei.ResumeLayout(False)
        Me.gbxGokei.PerformLayout()
        Me.gbxInji.ResumeLayout(False)
        Me.gbxInji.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpJoken2 As GroupBox
    Friend WithEvents txtTokskBnr As Ctl_GcCdBox
    Friend WithEvents lblTokskBnrNm As Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents lblTikuNm As Label
    Friend WithEvents PrintLabel As Label
    Friend WithEvents lblTanto As Label
    Friend WithEvents grpJoken3 As GroupBox
    Friend WithEvents grpJoken1 As GroupBox
    Friend WithEvents PanelKyoyu As Panel
    Friend WithEvents btnKyouyu As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents grpJoken4 As GroupBox
    Friend WithEvents lblPrinterFormal As Label
    Friend WithEvents cboPrinter_Hikae As Ctl_GcColorCombo
    Friend WithEvents chkGenbaBetu As Ctl_ColorCheck
    Friend WithEvents gbxInji As GroupBox
    Friend WithEvents chkInjiSeqskAdd As Ctl_ColorCheck
    Friend WithEvents chkInjiHakkoDate As Ctl_ColorCheck
    Friend WithEvents chkInjiUriGokei As Ctl_ColorCheck
    Friend WithEvents chkInjiTekiyo As Ctl_ColorCheck
    Friend WithEvents chkInjiNyukinMeisai As Ctl_ColorCheck
    Friend WithEvents gbxDataSelect As GroupBox
    Friend WithEvents radJogai_Uri_Zero As Ctl_ColorRadio
    Friend WithEvents radJogai_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents radJogai_None As Ctl_ColorRadio
    Friend WithEvents radJogai_Uri_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents Label8 As Label
    Friend WithEvents radJogai_Uri_Nyu_Sei_Zero As Ctl_ColorRadio
    Friend WithEvents chkFuyoFukumu As Ctl_ColorCheck
    Friend WithEvents chkGokeiUriOnly As Ctl_ColorCheck
    Friend WithEvents Label1 As Label
    Friend WithEvents cboPrinter_Sei As Ctl_GcColorCombo
    Friend WithEvents gbxGokei As GroupBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents radTankaDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Panel2 As Panel
    Friend WithEvents radSurDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radSurDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radSurDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents chkInjiHinCd As Ctl_ColorCheck
    Friend WithEvents Label3 As Label
    Friend WithEvents chkInji_TokskTanNm As Ctl_ColorCheck
    Friend WithEvents chkInjiGenbaNmAdr As Ctl_ColorCheck
    Friend WithEvents chkInjiIkkatuKeizoku As Ctl_ColorCheck
    Friend WithEvents chkInjiIkkatuHenkyaku As Ctl_ColorCheck
    Friend WithEvents cboNyukinGrpKbn As Ctl_GcColorCombo
    Friend WithEvents Label75 As Label
    Friend WithEvents chkGokeiSeiqsyo As Ctl_ColorCheck
    Friend WithEvents chkInjiTaxInvoiceNo As Ctl_ColorCheck
    Friend WithEvents Label23 As Label
    Friend WithEvents chkInjiKubunKisai As Ctl_ColorCheck
End Class
