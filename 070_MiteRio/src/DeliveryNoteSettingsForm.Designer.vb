<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeliveryNoteSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeliveryNoteSettingsForm))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboPrinter_NouhinHikae = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboPrinter_Nouhin = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboPrinter_Chumon = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPrinter_Juryo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblPrinterFormal = New System.Windows.Forms.Label()
        Me.cboPrinter_Syukka = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpJoken3 = New System.Windows.Forms.GroupBox()
        Me.chkSokudenPreviewOn = New MiteRio.Ctl_ColorCheck()
        Me.chkSortTokskCd = New MiteRio.Ctl_ColorCheck()
        Me.grpJoken1 = New System.Windows.Forms.GroupBox()
        Me.PanelKyoyu = New System.Windows.Forms.Panel()
        Me.chkWrNouhinHikae = New MiteRio.Ctl_ColorCheck()
        Me.chkWrNouhinSei = New MiteRio.Ctl_ColorCheck()
        Me.chkWrJuryo = New MiteRio.Ctl_ColorCheck()
        Me.lblWebReport = New System.Windows.Forms.Label()
        Me.chkInji_Kihon = New MiteRio.Ctl_ColorCheck()
        Me._webReportShippingOrderCheck = New MiteRio.Ctl_ColorCheck()
        Me.chkInji_Tanka = New MiteRio.Ctl_ColorCheck()
        Me.Label9 = New System.Windows.Forms.Label()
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
        Me._toggleConditionsButton = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkWrJuryo_Sd = New MiteRio.Ctl_ColorCheck()
        Me._instantWebReportShippingOrderCheck = New MiteRio.Ctl_ColorCheck()
        Me.chkWrNouhinHikae_Sd = New MiteRio.Ctl_ColorCheck()
        Me.chkWrNouhinSei_Sd = New MiteRio.Ctl_ColorCheck()
        Me.lblWebReport_Sd = New System.Windows.Forms.Label()
        Me.grpJoken4.SuspendLayout()
        CType(Me.cboPrinter_NouhinHikae, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Nouhin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Chumon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Juryo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Syukka, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'grpJoken4
        '
        Me.grpJoken4.Controls.Add(Me.Label7)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_NouhinHikae)
        Me.grpJoken4.Controls.Add(Me.Label18)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Nouhin)
        Me.grpJoken4.Controls.Add(Me.Label10)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Chumon)
        Me.grpJoken4.Controls.Add(Me.Label5)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Juryo)
        Me.grpJoken4.Controls.Add(Me.lblPrinterFormal)
        Me.grpJoken4.Controls.Add(Me.cboPrinter_Syukka)
        Me.grpJoken4.Location = New System.Drawing.Point(7, 189)
        Me.grpJoken4.Name = "grpJoken4"
        Me.grpJoken4.Size = New System.Drawing.Size(725, 133)
        Me.grpJoken4.TabIndex = 3
        Me.grpJoken4.TabStop = False
        Me.grpJoken4.Text = "印刷設定"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(13, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(124, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "納品書(控)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_NouhinHikae
        '
        Me.cboPrinter_NouhinHikae.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_NouhinHikae.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_NouhinHikae.DropDown.AllowResize = False
        Me.cboPrinter_NouhinHikae.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_NouhinHikae.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter_NouhinHikae.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_NouhinHikae.ListHeaderPane.Visible = False
        Me.cboPrinter_NouhinHikae.Location = New System.Drawing.Point(137, 42)
        Me.cboPrinter_NouhinHikae.Name = "cboPrinter_NouhinHikae"
        Me.cboPrinter_NouhinHikae.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_NouhinHikae.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_NouhinHikae.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(13, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(124, 19)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "納品書(正)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Nouhin
        '
        Me.cboPrinter_Nouhin.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Nouhin.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Nouhin.DropDown.AllowResize = False
        Me.cboPrinter_Nouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Nouhin.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter_Nouhin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Nouhin.ListHeaderPane.Visible = False
        Me.cboPrinter_Nouhin.Location = New System.Drawing.Point(137, 20)
        Me.cboPrinter_Nouhin.Name = "cboPrinter_Nouhin"
        Me.cboPrinter_Nouhin.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Nouhin.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Nouhin.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(13, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 19)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "注文書"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Chumon
        '
        Me.cboPrinter_Chumon.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Chumon.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Chumon.DropDown.AllowResize = False
        Me.cboPrinter_Chumon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Chumon.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter_Chumon.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Chumon.ListHeaderPane.Visible = False
        Me.cboPrinter_Chumon.Location = New System.Drawing.Point(137, 108)
        Me.cboPrinter_Chumon.Name = "cboPrinter_Chumon"
        Me.cboPrinter_Chumon.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Chumon.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Chumon.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(13, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 19)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "受領書"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Juryo
        '
        Me.cboPrinter_Juryo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Juryo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Juryo.DropDown.AllowResize = False
        Me.cboPrinter_Juryo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Juryo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter_Juryo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Juryo.ListHeaderPane.Visible = False
        Me.cboPrinter_Juryo.Location = New System.Drawing.Point(137, 86)
        Me.cboPrinter_Juryo.Name = "cboPrinter_Juryo"
        Me.cboPrinter_Juryo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Juryo.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Juryo.TabIndex = 3
        '
        'lblPrinterFormal
        '
        Me.lblPrinterFormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinterFormal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterFormal.ForeColor = System.Drawing.Color.Black
        Me.lblPrinterFormal.Location = New System.Drawing.Point(13, 64)
        Me.lblPrinterFormal.Name = "lblPrinterFormal"
        Me.lblPrinterFormal.Size = New System.Drawing.Size(124, 19)
        Me.lblPrinterFormal.TabIndex = 6
        Me.lblPrinterFormal.Text = "出荷指示書"
        Me.lblPrinterFormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Syukka
        '
        Me.cboPrinter_Syukka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Syukka.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Syukka.DropDown.AllowResize = False
        Me.cboPrinter_Syukka.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Syukka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter_Syukka.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Syukka.ListHeaderPane.Visible = False
        Me.cboPrinter_Syukka.Location = New System.Drawing.Point(137, 64)
        Me.cboPrinter_Syukka.Name = "cboPrinter_Syukka"
        Me.cboPrinter_Syukka.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Syukka.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Syukka.TabIndex = 2
        '
        'grpJoken3
        '
        Me.grpJoken3.Controls.Add(Me.chkSokudenPreviewOn)
        Me.grpJoken3.Controls.Add(Me.chkSortTokskCd)
        Me.grpJoken3.Location = New System.Drawing.Point(7, 140)
        Me.grpJoken3.Name = "grpJoken3"
        Me.grpJoken3.Size = New System.Drawing.Size(725, 43)
        Me.grpJoken3.TabIndex = 2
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
        Me.grpJoken1.Size = New System.Drawing.Size(725, 128)
        Me.grpJoken1.TabIndex = 0
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "共有設定"
        '
        'PanelKyoyu
        '
        Me.PanelKyoyu.Controls.Add(Me.chkWrJuryo_Sd)
        Me.PanelKyoyu.Controls.Add(Me._instantWebReportShippingOrderCheck)
        Me.PanelKyoyu.Controls.Add(Me.chkWrNouhinHikae_Sd)
        Me.PanelKyoyu.Controls.Add(Me.chkWrNouhinSei_Sd)
        Me.PanelKyoyu.Controls.Add(Me.lblWebReport_Sd)
        Me.PanelKyoyu.Controls.Add(Me.chkWrJuryo)
        Me.PanelKyoyu.Controls.Add(Me._webReportShippingOrderCheck)
        Me.PanelKyoyu.Controls.Add(Me.chkWrNouhinHikae)
        Me.PanelKyoyu.Controls.Add(Me.chkWrNouhinSei)
        Me.PanelKyoyu.Controls.Add(Me.lblWebReport)
        Me.PanelKyoyu.Controls.Add(Me.chkInji_Kihon)
        Me.PanelKyoyu.Controls.Add(Me.chkInji_Tanka)
        Me.PanelKyoyu.Controls.Add(Me.Label9)
        Me.PanelKyoyu.Controls.Add(Me.Panel3)
        Me.PanelKyoyu.Controls.Add(Me.Panel2)
        Me.PanelKyoyu.Controls.Add(Me.Label8)
        Me.PanelKyoyu.Controls.Add(Me.Label13)
        Me.PanelKyoyu.Controls.Add(Me.Label14)
        Me.PanelKyoyu.Location = New System.Drawing.Point(6, 22)
        Me.PanelKyoyu.Name = "PanelKyoyu"
        Me.PanelKyoyu.Size = New System.Drawing.Size(710, 98)
        Me.PanelKyoyu.TabIndex = 1
        '
        'chkWrNouhinHikae
        '
        Me.chkWrNouhinHikae.AutoSize = True
        Me.chkWrNouhinHikae.Location = New System.Drawing.Point(445, 32)
        Me.chkWrNouhinHikae.Name = "chkWrNouhinHikae"
        Me.chkWrNouhinHikae.Size = New System.Drawing.Size(96, 17)
        Me.chkWrNouhinHikae.TabIndex = 5
        Me.chkWrNouhinHikae.Text = "納品書(控)"
        Me.chkWrNouhinHikae.UseVisualStyleBackColor = True
        '
        'chkWrNouhinSei
        '
        Me.chkWrNouhinSei.AutoSize = True
        Me.chkWrNouhinSei.Location = New System.Drawing.Point(351, 32)
        Me.chkWrNouhinSei.Name = "chkWrNouhinSei"
        Me.chkWrNouhinSei.Size = New System.Drawing.Size(96, 17)
        Me.chkWrNouhinSei.TabIndex = 4
        Me.chkWrNouhinSei.Text = "納品書(正)"
        Me.chkWrNouhinSei.UseVisualStyleBackColor = True
        '
        'chkWrJuryo
        '
        Me.chkWrJuryo.AutoSize = True
        Me.chkWrJuryo.Location = New System.Drawing.Point(636, 32)
        Me.chkWrJuryo.Name = "chkWrJuryo"
        Me.chkWrJuryo.Size = New System.Drawing.Size(68, 17)
        Me.chkWrJuryo.TabIndex = 7
        Me.chkWrJuryo.Text = "受領書"
        Me.chkWrJuryo.UseVisualStyleBackColor = True
        '
        'lblWebReport
        '
        Me.lblWebReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblWebReport.ForeColor = System.Drawing.Color.Black
        Me.lblWebReport.Location = New System.Drawing.Point(348, 7)
        Me.lblWebReport.Name = "lblWebReport"
        Me.lblWebReport.Size = New System.Drawing.Size(123, 19)
        Me.lblWebReport.TabIndex = 54
        Me.lblWebReport.Text = "WebReport対象"
        Me.lblWebReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkInji_Kihon
        '
        Me.chkInji_Kihon.AutoSize = True
        Me.chkInji_Kihon.Location = New System.Drawing.Point(136, 74)
        Me.chkInji_Kihon.Name = "chkInji_Kihon"
        Me.chkInji_Kihon.Size = New System.Drawing.Size(68, 17)
        Me.chkInji_Kihon.TabIndex = 3
        Me.chkInji_Kihon.Text = "基本料"
        Me.chkInji_Kihon.UseVisualStyleBackColor = True
        '
        '_webReportShippingOrderCheck
        '
        Me._webReportShippingOrderCheck.AutoSize = True
        Me._webReportShippingOrderCheck.Location = New System.Drawing.Point(538, 32)
        Me._webReportShippingOrderCheck.Name = "chkWrSyukka"
        Me._webReportShippingOrderCheck.Size = New System.Drawing.Size(96, 17)
        Me._webReportShippingOrderCheck.TabIndex = 6
        Me._webReportShippingOrderCheck.Text = "出荷指示書"
        Me._webReportShippingOrderCheck.UseVisualStyleBackColor = True
        '
        'chkInji_Tanka
        '
        Me.chkInji_Tanka.AutoSize = True
        Me.chkInji_Tanka.Location = New System.Drawing.Point(76, 74)
        Me.chkInji_Tanka.Name = "chkInji_Tanka"
        Me.chkInji_Tanka.Size = New System.Drawing.Size(54, 17)
        Me.chkInji_Tanka.TabIndex = 2
        Me.chkInji_Tanka.Text = "単価"
        Me.chkInji_Tanka.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(7, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 19)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "印字する"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Label14.Size = New System.Drawing.Size(335, 19)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "小数点以下が全て0の場合の印字方法"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_toggleConditionsButton
        '
        Me._toggleConditionsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me._toggleConditionsButton.ForeColor = System.Drawing.Color.White
        Me._toggleConditionsButton.Location = New System.Drawing.Point(83, 2)
        Me._toggleConditionsButton.Name = "btnKyouyu"
        Me._toggleConditionsButton.Size = New System.Drawing.Size(61, 22)
        Me._toggleConditionsButton.TabIndex = 5
        Me._toggleConditionsButton.Text = "表示"
        Me._toggleConditionsButton.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(7, 328)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 30)
        Me.Panel1.TabIndex = 4
        '
        'chkWrJuryo_Sd
        '
        Me.chkWrJuryo_Sd.AutoSize = True
        Me.chkWrJuryo_Sd.Location = New System.Drawing.Point(636, 77)
        Me.chkWrJuryo_Sd.Name = "chkWrJuryo_Sd"
        Me.chkWrJuryo_Sd.Size = New System.Drawing.Size(68, 17)
        Me.chkWrJuryo_Sd.TabIndex = 58
        Me.chkWrJuryo_Sd.Text = "受領書"
        Me.chkWrJuryo_Sd.UseVisualStyleBackColor = True
        '
        '_instantWebReportShippingOrderCheck
        '
        Me._instantWebReportShippingOrderCheck.AutoSize = True
        Me._instantWebReportShippingOrderCheck.Location = New System.Drawing.Point(538, 77)
        Me._instantWebReportShippingOrderCheck.Name = "chkWrSyukka_Sd"
        Me._instantWebReportShippingOrderCheck.Size = New System.Drawing.Size(96, 17)
        Me._instantWebReportShippingOrderCheck.TabIndex = 57
        Me._instantWebReportShippingOrderCheck.Text = "出荷指示書"
        Me._instantWebReportShippingOrderCheck.UseVisualStyleBackColor = True
        '
        'chkWrNouhinHikae_Sd
        '
        Me.chkWrNouhinHikae_Sd.AutoSize = True
        Me.chkWrNouhinHikae_Sd.Location = New System.Drawing.Point(445, 77)
        Me.chkWrNouhinHikae_Sd.Name = "chkWrNouhinHikae_Sd"
        Me.chkWrNouhinHikae_Sd.Size = New System.Drawing.Size(96, 17)
        Me.chkWrNouhinHikae_Sd.TabIndex = 56
        Me.chkWrNouhinHikae_Sd.Text = "納品書(控)"
        Me.chkWrNouhinHikae_Sd.UseVisualStyleBackColor = True
        '
        'chkWrNouhinSei_Sd
        '
        Me.chkWrNouhinSei_Sd.AutoSize = True
        Me.chkWrNouhinSei_Sd.Location = New System.Drawing.Point(351, 77)
        Me.chkWrNouhinSei_Sd.Name = "chkWrNouhinSei_Sd"
        Me.chkWrNouhinSei_Sd.Size = New System.Drawing.Size(96, 17)
        Me.chkWrNouhinSei_Sd.TabIndex = 55
        Me.chkWrNouhinSei_Sd.Text = "納品書(正)"
        Me.chkWrNouhinSei_Sd.UseVisualStyleBackColor = True
        '
        'lblWebReport_Sd
        '
        Me.lblWebReport_Sd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblWebReport_Sd.ForeColor = System.Drawing.Color.Black
        Me.lblWebReport_Sd.Location = New System.Drawing.Point(348, 52)
        Me.lblWebReport_Sd.Name = "lblWebReport_Sd"
        Me.lblWebReport_Sd.Size = New System.Drawing.Size(123, 19)
        Me.lblWebReport_Sd.TabIndex = 59
        Me.lblWebReport_Sd.Text = "WebReport即伝"
        Me.lblWebReport_Sd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DeliveryNoteSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(738, 366)
        Me.Controls.Add(Me.grpJoken4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me._toggleConditionsButton)
        Me.Controls.Add(Me.grpJoken1)
        Me.Controls.Add(Me.grpJoken3)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_DL10_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "納品書　詳細設定"
        Me.grpJoken4.ResumeLayout(False)
        CType(Me.cboPrinter_NouhinHikae, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Nouhin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Chumon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Juryo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Syukka, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpJoken3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSortTokskCd As Ctl_ColorCheck
    Friend WithEvents grpJoken1 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelKyoyu As System.Windows.Forms.Panel
    Friend WithEvents _toggleConditionsButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpJoken4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinterFormal As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_Syukka As Ctl_GcColorCombo
    Friend WithEvents chkSokudenPreviewOn As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radTankaDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radSurDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radSurDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radSurDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_Nouhin As Ctl_GcColorCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_Juryo As Ctl_GcColorCombo
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_NouhinHikae As Ctl_GcColorCombo
    Friend WithEvents chkInji_Kihon As Ctl_ColorCheck
    Friend WithEvents chkInji_Tanka As Ctl_ColorCheck
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter_Chumon As Ctl_GcColorCombo
    Friend WithEvents lblWebReport As System.Windows.Forms.Label
    Friend WithEvents chkWrNouhinHikae As Ctl_ColorCheck
    Friend WithEvents chkWrNouhinSei As Ctl_ColorCheck
    Friend WithEvents chkWrJuryo As Ctl_ColorCheck
    Friend WithEvents _webReportShippingOrderCheck As Ctl_ColorCheck
    Friend WithEvents chkWrJuryo_Sd As Ctl_ColorCheck
    Friend WithEvents _instantWebReportShippingOrderCheck As Ctl_ColorCheck
    Friend WithEvents chkWrNouhinHikae_Sd As Ctl_ColorCheck
    Friend WithEvents chkWrNouhinSei_Sd As Ctl_ColorCheck
    Friend WithEvents lblWebReport_Sd As System.Windows.Forms.Label
End Class
