<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CarRentalSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CarRentalSettingsForm))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtKinOtherNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboKinOtherTitle = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboMokuteki = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboUntenLicenseSyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboMiseNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtMokuteki = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtUntenLicenseSyu = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMiseNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKinOtherTitle = New MiteRio.Ctl_GcColorText(Me.components)
        Me.grpJoken1 = New System.Windows.Forms.GroupBox()
        Me.lblKinOtherNm = New System.Windows.Forms.Label()
        Me.btnAddKinOther = New System.Windows.Forms.Button()
        Me.btnAddMiseNm = New System.Windows.Forms.Button()
        Me.btnAddUntenLicenseSyu = New System.Windows.Forms.Button()
        Me.btnAddMokuteki = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radTankaDecInjiNasi = New MiteRio.Ctl_ColorRadio()
        Me.radTankaDecInjiSpace = New MiteRio.Ctl_ColorRadio()
        Me.radTankaDecInjiZero = New MiteRio.Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnDelKinOther = New System.Windows.Forms.Button()
        Me.btnDelMokuteki = New System.Windows.Forms.Button()
        Me.btnDelUntenLicenseSyu = New System.Windows.Forms.Button()
        Me.btnDelMiseNm = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblNonyuSaki = New System.Windows.Forms.Label()
        Me.lblGenbaNmTitle = New System.Windows.Forms.Label()
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpJoken2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPrinter_Kasiwatasibo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPrinter_Ryosyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblPrinterFormal = New System.Windows.Forms.Label()
        Me.cboPrinter_Kasiwatasisyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        CType(Me.txtKinOtherNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKinOtherTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMokuteki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUntenLicenseSyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMiseNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMokuteki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUntenLicenseSyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMiseNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOtherTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpJoken2.SuspendLayout()
        CType(Me.cboPrinter_Kasiwatasibo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Ryosyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Kasiwatasisyou, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'txtKinOtherNm
        '
        Me.txtKinOtherNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinOtherNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKinOtherNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKinOtherNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinOtherNm.HighlightText = True
        Me.txtKinOtherNm.Location = New System.Drawing.Point(190, 141)
        Me.txtKinOtherNm.MaxLength = 30
        Me.txtKinOtherNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKinOtherNm.Name = "txtKinOtherNm"
        Me.txtKinOtherNm.Size = New System.Drawing.Size(220, 19)
        Me.txtKinOtherNm.TabIndex = 20
        Me.txtKinOtherNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        '
        'cboKinOtherTitle
        '
        Me.cboKinOtherTitle.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKinOtherTitle.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKinOtherTitle.DropDown.AllowResize = False
        Me.cboKinOtherTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKinOtherTitle.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKinOtherTitle.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKinOtherTitle.ListHeaderPane.Visible = False
        Me.cboKinOtherTitle.Location = New System.Drawing.Point(92, 121)
        Me.cboKinOtherTitle.MaxLength = 10
        Me.cboKinOtherTitle.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.cboKinOtherTitle.Name = "cboKinOtherTitle"
        Me.cboKinOtherTitle.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKinOtherTitle.Size = New System.Drawing.Size(100, 19)
        Me.cboKinOtherTitle.TabIndex = 17
        '
        'cboMokuteki
        '
        Me.cboMokuteki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboMokuteki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboMokuteki.DropDown.AllowResize = False
        Me.cboMokuteki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMokuteki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboMokuteki.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboMokuteki.ListHeaderPane.Visible = False
        Me.cboMokuteki.Location = New System.Drawing.Point(355, 16)
        Me.cboMokuteki.MaxLength = 4
        Me.cboMokuteki.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.cboMokuteki.Name = "cboMokuteki"
        Me.cboMokuteki.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboMokuteki.Size = New System.Drawing.Size(70, 19)
        Me.cboMokuteki.TabIndex = 9
        '
        'cboUntenLicenseSyu
        '
        Me.cboUntenLicenseSyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboUntenLicenseSyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboUntenLicenseSyu.DropDown.AllowResize = False
        Me.cboUntenLicenseSyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUntenLicenseSyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboUntenLicenseSyu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUntenLicenseSyu.ListHeaderPane.Visible = False
        Me.cboUntenLicenseSyu.Location = New System.Drawing.Point(92, 16)
        Me.cboUntenLicenseSyu.MaxLength = 10
        Me.cboUntenLicenseSyu.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.cboUntenLicenseSyu.Name = "cboUntenLicenseSyu"
        Me.cboUntenLicenseSyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboUntenLicenseSyu.Size = New System.Drawing.Size(100, 19)
        Me.cboUntenLicenseSyu.TabIndex = 5
        '
        'cboMiseNm
        '
        Me.cboMiseNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboMiseNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboMiseNm.DropDown.AllowResize = False
        Me.cboMiseNm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMiseNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboMiseNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboMiseNm.ListHeaderPane.Visible = False
        Me.cboMiseNm.Location = New System.Drawing.Point(137, 70)
        Me.cboMiseNm.MaxLength = 40
        Me.cboMiseNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.cboMiseNm.Name = "cboMiseNm"
        Me.cboMiseNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboMiseNm.Size = New System.Drawing.Size(310, 19)
        Me.cboMiseNm.TabIndex = 13
        '
        'txtMokuteki
        '
        Me.txtMokuteki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMokuteki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMokuteki.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMokuteki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMokuteki.HighlightText = True
        Me.txtMokuteki.Location = New System.Drawing.Point(355, 37)
        Me.txtMokuteki.MaxLength = 6
        Me.txtMokuteki.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMokuteki.Name = "txtMokuteki"
        Me.txtMokuteki.Size = New System.Drawing.Size(70, 19)
        Me.txtMokuteki.TabIndex = 11
        Me.txtMokuteki.Text = "ＫＫＫ"
        '
        'txtUntenLicenseSyu
        '
        Me.txtUntenLicenseSyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUntenLicenseSyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUntenLicenseSyu.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtUntenLicenseSyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUntenLicenseSyu.HighlightText = True
        Me.txtUntenLicenseSyu.Location = New System.Drawing.Point(92, 36)
        Me.txtUntenLicenseSyu.MaxLength = 10
        Me.txtUntenLicenseSyu.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtUntenLicenseSyu.Name = "txtUntenLicenseSyu"
        Me.txtUntenLicenseSyu.Size = New System.Drawing.Size(100, 19)
        Me.txtUntenLicenseSyu.TabIndex = 7
        Me.txtUntenLicenseSyu.Text = "ＫＫＫＫＱ"
        '
        'txtMiseNm
        '
        Me.txtMiseNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMiseNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMiseNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMiseNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMiseNm.HighlightText = True
        Me.txtMiseNm.Location = New System.Drawing.Point(137, 90)
        Me.txtMiseNm.MaxLength = 40
        Me.txtMiseNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMiseNm.Name = "txtMiseNm"
        Me.txtMiseNm.Size = New System.Drawing.Size(310, 19)
        Me.txtMiseNm.TabIndex = 15
        Me.txtMiseNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtKinOtherTitle
        '
        Me.txtKinOtherTitle.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinOtherTitle.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKinOtherTitle.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKinOtherTitle.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinOtherTitle.HighlightText = True
        Me.txtKinOtherTitle.Location = New System.Drawing.Point(92, 141)
        Me.txtKinOtherTitle.MaxLength = 10
        Me.txtKinOtherTitle.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKinOtherTitle.Name = "txtKinOtherTitle"
        Me.txtKinOtherTitle.Size = New System.Drawing.Size(100, 19)
        Me.txtKinOtherTitle.TabIndex = 19
        Me.txtKinOtherTitle.Text = "ＫＫＫＫＱ"
        '
        'grpJoken1
        '
        Me.grpJoken1.Controls.Add(Me.lblKinOtherNm)
        Me.grpJoken1.Controls.Add(Me.txtKinOtherTitle)
        Me.grpJoken1.Controls.Add(Me.btnAddKinOther)
        Me.grpJoken1.Controls.Add(Me.btnAddMiseNm)
        Me.grpJoken1.Controls.Add(Me.txtMiseNm)
        Me.grpJoken1.Controls.Add(Me.btnAddUntenLicenseSyu)
        Me.grpJoken1.Controls.Add(Me.txtUntenLicenseSyu)
        Me.grpJoken1.Controls.Add(Me.btnAddMokuteki)
        Me.grpJoken1.Controls.Add(Me.txtMokuteki)
        Me.grpJoken1.Controls.Add(Me.Panel3)
        Me.grpJoken1.Controls.Add(Me.Label8)
        Me.grpJoken1.Controls.Add(Me.Label6)
        Me.grpJoken1.Controls.Add(Me.btnDelKinOther)
        Me.grpJoken1.Controls.Add(Me.txtKinOtherNm)
        Me.grpJoken1.Controls.Add(Me.cboKinOtherTitle)
        Me.grpJoken1.Controls.Add(Me.btnDelMokuteki)
        Me.grpJoken1.Controls.Add(Me.cboMokuteki)
        Me.grpJoken1.Controls.Add(Me.btnDelUntenLicenseSyu)
        Me.grpJoken1.Controls.Add(Me.cboUntenLicenseSyu)
        Me.grpJoken1.Controls.Add(Me.btnDelMiseNm)
        Me.grpJoken1.Controls.Add(Me.cboMiseNm)
        Me.grpJoken1.Controls.Add(Me.Label14)
        Me.grpJoken1.Controls.Add(Me.lblNonyuSaki)
        Me.grpJoken1.Controls.Add(Me.lblGenbaNmTitle)
        Me.grpJoken1.Controls.Add(Me.lblToksk)
        Me.grpJoken1.Location = New System.Drawing.Point(7, 10)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(725, 201)
        Me.grpJoken1.TabIndex = 2
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "共有指定"
        '
        'lblKinOtherNm
        '
        Me.lblKinOtherNm.AutoSize = True
        Me.lblKinOtherNm.Location = New System.Drawing.Point(190, 123)
        Me.lblKinOtherNm.Name = "lblKinOtherNm"
        Me.lblKinOtherNm.Size = New System.Drawing.Size(217, 13)
        Me.lblKinOtherNm.TabIndex = 82
        Me.lblKinOtherNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        '
        'btnAddKinOther
        '
        Me.btnAddKinOther.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddKinOther.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAddKinOther.ForeColor = System.Drawing.Color.White
        Me.btnAddKinOther.Location = New System.Drawing.Point(407, 141)
        Me.btnAddKinOther.Name = "btnAddKinOther"
        Me.btnAddKinOther.Size = New System.Drawing.Size(71, 20)
        Me.btnAddKinOther.TabIndex = 21
        Me.btnAddKinOther.Text = "追加"
        Me.btnAddKinOther.UseVisualStyleBackColor = False
        '
        'btnAddMiseNm
        '
        Me.btnAddMiseNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddMiseNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAddMiseNm.ForeColor = System.Drawing.Color.White
        Me.btnAddMiseNm.Location = New System.Drawing.Point(445, 90)
        Me.btnAddMiseNm.Name = "btnAddMiseNm"
        Me.btnAddMiseNm.Size = New System.Drawing.Size(71, 20)
        Me.btnAddMiseNm.TabIndex = 16
        Me.btnAddMiseNm.Text = "追加"
        Me.btnAddMiseNm.UseVisualStyleBackColor = False
        '
        'btnAddUntenLicenseSyu
        '
        Me.btnAddUntenLicenseSyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddUntenLicenseSyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAddUntenLicenseSyu.ForeColor = System.Drawing.Color.White
        Me.btnAddUntenLicenseSyu.Location = New System.Drawing.Point(189, 36)
        Me.btnAddUntenLicenseSyu.Name = "btnAddUntenLicenseSyu"
        Me.btnAddUntenLicenseSyu.Size = New System.Drawing.Size(71, 20)
        Me.btnAddUntenLicenseSyu.TabIndex = 8
        Me.btnAddUntenLicenseSyu.Text = "追加"
        Me.btnAddUntenLicenseSyu.UseVisualStyleBackColor = False
        '
        'btnAddMokuteki
        '
        Me.btnAddMokuteki.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddMokuteki.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAddMokuteki.ForeColor = System.Drawing.Color.White
        Me.btnAddMokuteki.Location = New System.Drawing.Point(422, 36)
        Me.btnAddMokuteki.Name = "btnAddMokuteki"
        Me.btnAddMokuteki.Size = New System.Drawing.Size(71, 20)
        Me.btnAddMokuteki.TabIndex = 12
        Me.btnAddMokuteki.Text = "追加"
        Me.btnAddMokuteki.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radTankaDecInjiNasi)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiSpace)
        Me.Panel3.Controls.Add(Me.radTankaDecInjiZero)
        Me.Panel3.Location = New System.Drawing.Point(331, 169)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(278, 19)
        Me.Panel3.TabIndex = 22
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
        Me.radTankaDecInjiZero.Location = New System.Drawing.Point(6, 0)
        Me.radTankaDecInjiZero.Name = "radTankaDecInjiZero"
        Me.radTankaDecInjiZero.Size = New System.Drawing.Size(74, 17)
        Me.radTankaDecInjiZero.TabIndex = 0
        Me.radTankaDecInjiZero.TabStop = True
        Me.radTankaDecInjiZero.Text = "0を印字"
        Me.radTankaDecInjiZero.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(275, 169)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 19)
        Me.Label8.TabIndex = 75
        Me.Label8.Text = "単価"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(12, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(259, 19)
        Me.Label6.TabIndex = 74
        Me.Label6.Text = "小数点以下が全て0の場合の印字方法"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDelKinOther
        '
        Me.btnDelKinOther.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelKinOther.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDelKinOther.ForeColor = System.Drawing.Color.White
        Me.btnDelKinOther.Location = New System.Drawing.Point(407, 121)
        Me.btnDelKinOther.Name = "btnDelKinOther"
        Me.btnDelKinOther.Size = New System.Drawing.Size(71, 20)
        Me.btnDelKinOther.TabIndex = 18
        Me.btnDelKinOther.Text = "削除"
        Me.btnDelKinOther.UseVisualStyleBackColor = False
        '
        'btnDelMokuteki
        '
        Me.btnDelMokuteki.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelMokuteki.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDelMokuteki.ForeColor = System.Drawing.Color.White
        Me.btnDelMokuteki.Location = New System.Drawing.Point(422, 16)
        Me.btnDelMokuteki.Name = "btnDelMokuteki"
        Me.btnDelMokuteki.Size = New System.Drawing.Size(71, 20)
        Me.btnDelMokuteki.TabIndex = 10
        Me.btnDelMokuteki.Text = "削除"
        Me.btnDelMokuteki.UseVisualStyleBackColor = False
        '
        'btnDelUntenLicenseSyu
        '
        Me.btnDelUntenLicenseSyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelUntenLicenseSyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDelUntenLicenseSyu.ForeColor = System.Drawing.Color.White
        Me.btnDelUntenLicenseSyu.Location = New System.Drawing.Point(189, 16)
        Me.btnDelUntenLicenseSyu.Name = "btnDelUntenLicenseSyu"
        Me.btnDelUntenLicenseSyu.Size = New System.Drawing.Size(71, 20)
        Me.btnDelUntenLicenseSyu.TabIndex = 6
        Me.btnDelUntenLicenseSyu.Text = "削除"
        Me.btnDelUntenLicenseSyu.UseVisualStyleBackColor = False
        '
        'btnDelMiseNm
        '
        Me.btnDelMiseNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelMiseNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDelMiseNm.ForeColor = System.Drawing.Color.White
        Me.btnDelMiseNm.Location = New System.Drawing.Point(445, 70)
        Me.btnDelMiseNm.Name = "btnDelMiseNm"
        Me.btnDelMiseNm.Size = New System.Drawing.Size(71, 20)
        Me.btnDelMiseNm.TabIndex = 14
        Me.btnDelMiseNm.Text = "削除"
        Me.btnDelMiseNm.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(12, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "免許種別"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonyuSaki
        '
        Me.lblNonyuSaki.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNonyuSaki.ForeColor = System.Drawing.Color.Black
        Me.lblNonyuSaki.Location = New System.Drawing.Point(12, 121)
        Me.lblNonyuSaki.Name = "lblNonyuSaki"
        Me.lblNonyuSaki.Size = New System.Drawing.Size(80, 19)
        Me.lblNonyuSaki.TabIndex = 0
        Me.lblNonyuSaki.Text = "その他料金"
        Me.lblNonyuSaki.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenbaNmTitle
        '
        Me.lblGenbaNmTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenbaNmTitle.ForeColor = System.Drawing.Color.Black
        Me.lblGenbaNmTitle.Location = New System.Drawing.Point(275, 16)
        Me.lblGenbaNmTitle.Name = "lblGenbaNmTitle"
        Me.lblGenbaNmTitle.Size = New System.Drawing.Size(80, 19)
        Me.lblGenbaNmTitle.TabIndex = 0
        Me.lblGenbaNmTitle.Text = "使用目的"
        Me.lblGenbaNmTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(12, 70)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(125, 19)
        Me.lblToksk.TabIndex = 0
        Me.lblToksk.Text = "貸渡/返還事務所"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(7, 317)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(725, 30)
        Me.Panel1.TabIndex = 5
        '
        'grpJoken2
        '
        Me.grpJoken2.Controls.Add(Me.Label1)
        Me.grpJoken2.Controls.Add(Me.cboPrinter_Kasiwatasibo)
        Me.grpJoken2.Controls.Add(Me.Label5)
        Me.grpJoken2.Controls.Add(Me.cboPrinter_Ryosyu)
        Me.grpJoken2.Controls.Add(Me.lblPrinterFormal)
        Me.grpJoken2.Controls.Add(Me.cboPrinter_Kasiwatasisyou)
        Me.grpJoken2.Location = New System.Drawing.Point(7, 217)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(725, 85)
        Me.grpJoken2.TabIndex = 4
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "印刷設定"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "貸渡簿"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Kasiwatasibo
        '
        Me.cboPrinter_Kasiwatasibo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Kasiwatasibo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Kasiwatasibo.DropDown.AllowResize = False
        Me.cboPrinter_Kasiwatasibo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Kasiwatasibo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter_Kasiwatasibo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Kasiwatasibo.ListHeaderPane.Visible = False
        Me.cboPrinter_Kasiwatasibo.Location = New System.Drawing.Point(92, 58)
        Me.cboPrinter_Kasiwatasibo.Name = "cboPrinter_Kasiwatasibo"
        Me.cboPrinter_Kasiwatasibo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Kasiwatasibo.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Kasiwatasibo.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(12, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "領収書"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Ryosyu
        '
        Me.cboPrinter_Ryosyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Ryosyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Ryosyu.DropDown.AllowResize = False
        Me.cboPrinter_Ryosyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Ryosyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter_Ryosyu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Ryosyu.ListHeaderPane.Visible = False
        Me.cboPrinter_Ryosyu.Location = New System.Drawing.Point(92, 37)
        Me.cboPrinter_Ryosyu.Name = "cboPrinter_Ryosyu"
        Me.cboPrinter_Ryosyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Ryosyu.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Ryosyu.TabIndex = 3
        '
        'lblPrinterFormal
        '
        Me.lblPrinterFormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinterFormal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterFormal.ForeColor = System.Drawing.Color.Black
        Me.lblPrinterFormal.Location = New System.Drawing.Point(12, 16)
        Me.lblPrinterFormal.Name = "lblPrinterFormal"
        Me.lblPrinterFormal.Size = New System.Drawing.Size(80, 19)
        Me.lblPrinterFormal.TabIndex = 6
        Me.lblPrinterFormal.Text = "貸渡証"
        Me.lblPrinterFormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter_Kasiwatasisyou
        '
        Me.cboPrinter_Kasiwatasisyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Kasiwatasisyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter_Kasiwatasisyou.DropDown.AllowResize = False
        Me.cboPrinter_Kasiwatasisyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Kasiwatasisyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter_Kasiwatasisyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Kasiwatasisyou.ListHeaderPane.Visible = False
        Me.cboPrinter_Kasiwatasisyou.Location = New System.Drawing.Point(92, 16)
        Me.cboPrinter_Kasiwatasisyou.Name = "cboPrinter_Kasiwatasisyou"
        Me.cboPrinter_Kasiwatasisyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Kasiwatasisyou.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter_Kasiwatasisyou.TabIndex = 1
        '
        'CarRentalSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(738, 355)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpJoken2)
        Me.Controls.Add(Me.grpJoken1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D17_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "自動車貸渡入力　設定画面"
        CType(Me.txtKinOtherNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKinOtherTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMokuteki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUntenLicenseSyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMiseNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMokuteki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUntenLicenseSyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMiseNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinOtherTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken1.ResumeLayout(False)
        Me.grpJoken1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.grpJoken2.ResumeLayout(False)
        CType(Me.cboPrinter_Kasiwatasibo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Ryosyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Kasiwatasisyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpJoken1 As GroupBox
    Friend WithEvents lblNonyuSaki As Label
    Friend WithEvents lblGenbaNmTitle As Label
    Friend WithEvents lblToksk As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents grpJoken2 As GroupBox
    Friend WithEvents lblPrinterFormal As Label
    Friend WithEvents cboPrinter_Kasiwatasisyou As Ctl_GcColorCombo
    Friend WithEvents Label5 As Label
    Friend WithEvents cboPrinter_Ryosyu As Ctl_GcColorCombo
    Friend WithEvents Label14 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cboPrinter_Kasiwatasibo As Ctl_GcColorCombo
    Friend WithEvents btnDelMiseNm As Button
    Friend WithEvents btnAddMiseNm As Button
    Friend WithEvents cboMiseNm As Ctl_GcColorCombo
    Friend WithEvents btnDelMokuteki As Button
    Friend WithEvents btnAddMokuteki As Button
    Friend WithEvents cboMokuteki As Ctl_GcColorCombo
    Friend WithEvents btnDelUntenLicenseSyu As Button
    Friend WithEvents btnAddUntenLicenseSyu As Button
    Friend WithEvents cboUntenLicenseSyu As Ctl_GcColorCombo
    Friend WithEvents cboKinOtherTitle As Ctl_GcColorCombo
    Friend WithEvents btnDelKinOther As Button
    Friend WithEvents btnAddKinOther As Button
    Friend WithEvents txtKinOtherNm As Ctl_GcColorText
    Friend WithEvents Panel3 As Panel
    Friend WithEvents radTankaDecInjiNasi As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiSpace As Ctl_ColorRadio
    Friend WithEvents radTankaDecInjiZero As Ctl_ColorRadio
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtUntenLicenseSyu As Ctl_GcColorText
    Friend WithEvents txtMokuteki As Ctl_GcColorText
    Friend WithEvents lblKinOtherNm As Label
    Friend WithEvents txtKinOtherTitle As Ctl_GcColorText
    Friend WithEvents txtMiseNm As Ctl_GcColorText
End Class
