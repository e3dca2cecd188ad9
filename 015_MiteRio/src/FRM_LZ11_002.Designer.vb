<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LZ11_002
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
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LZ11_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.chkSoukoKbn_Azukari = New MiteRio.Ctl_ColorCheck()
        Me.chkSoukoKbn_Azuke = New MiteRio.Ctl_ColorCheck()
        Me.chkSoukoKbn_ZaikoNotNeed = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkSoukoKbn_Jisya = New MiteRio.Ctl_ColorCheck()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radZaikoYou_All = New MiteRio.Ctl_ColorRadio()
        Me.radZaikoYou_Only = New MiteRio.Ctl_ColorRadio()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkJogai_All0 = New MiteRio.Ctl_ColorCheck()
        Me.chkJogai_EndZan0 = New MiteRio.Ctl_ColorCheck()
        Me.pnlZaiko = New System.Windows.Forms.Panel()
        Me.radZaikoWare = New MiteRio.Ctl_ColorRadio()
        Me.radZaikoNoCheck = New MiteRio.Ctl_ColorRadio()
        Me.radZaikoKoe = New MiteRio.Ctl_ColorRadio()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkJogai_Hassei0 = New MiteRio.Ctl_ColorCheck()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboHinNarabi = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtKeta = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKotei.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlZaiko.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        CType(Me.cboHinNarabi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 244)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 92)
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
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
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
        'pnlKotei
        '
        Me.pnlKotei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKotei.Controls.Add(Me.chkSoukoKbn_Azukari)
        Me.pnlKotei.Controls.Add(Me.chkSoukoKbn_Azuke)
        Me.pnlKotei.Controls.Add(Me.chkSoukoKbn_ZaikoNotNeed)
        Me.pnlKotei.Controls.Add(Me.Label2)
        Me.pnlKotei.Controls.Add(Me.chkSoukoKbn_Jisya)
        Me.pnlKotei.Controls.Add(Me.Panel1)
        Me.pnlKotei.Controls.Add(Me.Label3)
        Me.pnlKotei.Controls.Add(Me.chkJogai_All0)
        Me.pnlKotei.Controls.Add(Me.chkJogai_EndZan0)
        Me.pnlKotei.Controls.Add(Me.pnlZaiko)
        Me.pnlKotei.Controls.Add(Me.Label4)
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Controls.Add(Me.Label1)
        Me.pnlKotei.Controls.Add(Me.chkJogai_Hassei0)
        Me.pnlKotei.Location = New System.Drawing.Point(2, 111)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(687, 128)
        Me.pnlKotei.TabIndex = 1
        Me.pnlKotei.TabStop = True
        '
        'chkSoukoKbn_Azukari
        '
        Me.chkSoukoKbn_Azukari.AutoSize = True
        Me.chkSoukoKbn_Azukari.Location = New System.Drawing.Point(450, 75)
        Me.chkSoukoKbn_Azukari.Name = "chkSoukoKbn_Azukari"
        Me.chkSoukoKbn_Azukari.Size = New System.Drawing.Size(54, 17)
        Me.chkSoukoKbn_Azukari.TabIndex = 7
        Me.chkSoukoKbn_Azukari.Text = "預り"
        Me.chkSoukoKbn_Azukari.UseVisualStyleBackColor = True
        '
        'chkSoukoKbn_Azuke
        '
        Me.chkSoukoKbn_Azuke.AutoSize = True
        Me.chkSoukoKbn_Azuke.Location = New System.Drawing.Point(369, 75)
        Me.chkSoukoKbn_Azuke.Name = "chkSoukoKbn_Azuke"
        Me.chkSoukoKbn_Azuke.Size = New System.Drawing.Size(54, 17)
        Me.chkSoukoKbn_Azuke.TabIndex = 6
        Me.chkSoukoKbn_Azuke.Text = "預け"
        Me.chkSoukoKbn_Azuke.UseVisualStyleBackColor = True
        '
        'chkSoukoKbn_ZaikoNotNeed
        '
        Me.chkSoukoKbn_ZaikoNotNeed.AutoSize = True
        Me.chkSoukoKbn_ZaikoNotNeed.Location = New System.Drawing.Point(187, 75)
        Me.chkSoukoKbn_ZaikoNotNeed.Name = "chkSoukoKbn_ZaikoNotNeed"
        Me.chkSoukoKbn_ZaikoNotNeed.Size = New System.Drawing.Size(152, 17)
        Me.chkSoukoKbn_ZaikoNotNeed.TabIndex = 5
        Me.chkSoukoKbn_ZaikoNotNeed.Text = "直送等在庫管理不要"
        Me.chkSoukoKbn_ZaikoNotNeed.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 19)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "倉庫区分"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSoukoKbn_Jisya
        '
        Me.chkSoukoKbn_Jisya.AutoSize = True
        Me.chkSoukoKbn_Jisya.Location = New System.Drawing.Point(109, 75)
        Me.chkSoukoKbn_Jisya.Name = "chkSoukoKbn_Jisya"
        Me.chkSoukoKbn_Jisya.Size = New System.Drawing.Size(54, 17)
        Me.chkSoukoKbn_Jisya.TabIndex = 4
        Me.chkSoukoKbn_Jisya.Text = "自社"
        Me.chkSoukoKbn_Jisya.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radZaikoYou_All)
        Me.Panel1.Controls.Add(Me.radZaikoYou_Only)
        Me.Panel1.Location = New System.Drawing.Point(209, 96)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(168, 19)
        Me.Panel1.TabIndex = 8
        Me.Panel1.Visible = False
        '
        'radZaikoYou_All
        '
        Me.radZaikoYou_All.AutoSize = True
        Me.radZaikoYou_All.Checked = True
        Me.radZaikoYou_All.Location = New System.Drawing.Point(2, 1)
        Me.radZaikoYou_All.Name = "radZaikoYou_All"
        Me.radZaikoYou_All.Size = New System.Drawing.Size(53, 17)
        Me.radZaikoYou_All.TabIndex = 0
        Me.radZaikoYou_All.TabStop = True
        Me.radZaikoYou_All.Text = "する"
        Me.radZaikoYou_All.UseVisualStyleBackColor = True
        '
        'radZaikoYou_Only
        '
        Me.radZaikoYou_Only.AutoSize = True
        Me.radZaikoYou_Only.Location = New System.Drawing.Point(77, 1)
        Me.radZaikoYou_Only.Name = "radZaikoYou_Only"
        Me.radZaikoYou_Only.Size = New System.Drawing.Size(67, 17)
        Me.radZaikoYou_Only.TabIndex = 1
        Me.radZaikoYou_Only.Text = "しない"
        Me.radZaikoYou_Only.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(21, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(186, 19)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "在庫管理無しの商品も出力"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'chkJogai_All0
        '
        Me.chkJogai_All0.AutoSize = True
        Me.chkJogai_All0.Location = New System.Drawing.Point(369, 52)
        Me.chkJogai_All0.Name = "chkJogai_All0"
        Me.chkJogai_All0.Size = New System.Drawing.Size(138, 17)
        Me.chkJogai_All0.TabIndex = 3
        Me.chkJogai_All0.Text = "同時に全て０除外"
        Me.chkJogai_All0.UseVisualStyleBackColor = True
        '
        'chkJogai_EndZan0
        '
        Me.chkJogai_EndZan0.AutoSize = True
        Me.chkJogai_EndZan0.Location = New System.Drawing.Point(239, 52)
        Me.chkJogai_EndZan0.Name = "chkJogai_EndZan0"
        Me.chkJogai_EndZan0.Size = New System.Drawing.Size(124, 17)
        Me.chkJogai_EndZan0.TabIndex = 2
        Me.chkJogai_EndZan0.Text = "残高数量０除外"
        Me.chkJogai_EndZan0.UseVisualStyleBackColor = True
        '
        'pnlZaiko
        '
        Me.pnlZaiko.Controls.Add(Me.radZaikoWare)
        Me.pnlZaiko.Controls.Add(Me.radZaikoNoCheck)
        Me.pnlZaiko.Controls.Add(Me.radZaikoKoe)
        Me.pnlZaiko.Location = New System.Drawing.Point(108, 27)
        Me.pnlZaiko.Name = "pnlZaiko"
        Me.pnlZaiko.Size = New System.Drawing.Size(415, 19)
        Me.pnlZaiko.TabIndex = 0
        '
        'radZaikoWare
        '
        Me.radZaikoWare.AutoSize = True
        Me.radZaikoWare.Location = New System.Drawing.Point(2, 1)
        Me.radZaikoWare.Name = "radZaikoWare"
        Me.radZaikoWare.Size = New System.Drawing.Size(137, 17)
        Me.radZaikoWare.TabIndex = 0
        Me.radZaikoWare.TabStop = True
        Me.radZaikoWare.Text = "最低在庫割れのみ"
        Me.radZaikoWare.UseVisualStyleBackColor = True
        '
        'radZaikoNoCheck
        '
        Me.radZaikoNoCheck.AutoSize = True
        Me.radZaikoNoCheck.Location = New System.Drawing.Point(288, 1)
        Me.radZaikoNoCheck.Name = "radZaikoNoCheck"
        Me.radZaikoNoCheck.Size = New System.Drawing.Size(67, 17)
        Me.radZaikoNoCheck.TabIndex = 2
        Me.radZaikoNoCheck.TabStop = True
        Me.radZaikoNoCheck.Text = "無条件"
        Me.radZaikoNoCheck.UseVisualStyleBackColor = True
        '
        'radZaikoKoe
        '
        Me.radZaikoKoe.AutoSize = True
        Me.radZaikoKoe.Location = New System.Drawing.Point(159, 1)
        Me.radZaikoKoe.Name = "radZaikoKoe"
        Me.radZaikoKoe.Size = New System.Drawing.Size(123, 17)
        Me.radZaikoKoe.TabIndex = 1
        Me.radZaikoKoe.TabStop = True
        Me.radZaikoKoe.Text = "最大在庫超のみ"
        Me.radZaikoKoe.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 19)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "在庫状態"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKotei
        '
        Me.lblKotei.AutoSize = True
        Me.lblKotei.Location = New System.Drawing.Point(6, 11)
        Me.lblKotei.Name = "lblKotei"
        Me.lblKotei.Size = New System.Drawing.Size(63, 13)
        Me.lblKotei.TabIndex = 0
        Me.lblKotei.Text = "固定条件"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(21, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "除外項目"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkJogai_Hassei0
        '
        Me.chkJogai_Hassei0.AutoSize = True
        Me.chkJogai_Hassei0.Location = New System.Drawing.Point(109, 52)
        Me.chkJogai_Hassei0.Name = "chkJogai_Hassei0"
        Me.chkJogai_Hassei0.Size = New System.Drawing.Size(124, 17)
        Me.chkJogai_Hassei0.TabIndex = 1
        Me.chkJogai_Hassei0.Text = "発生数量０除外"
        Me.chkJogai_Hassei0.UseVisualStyleBackColor = True
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.Label6)
        Me.pnlTudo.Controls.Add(Me.cboHinNarabi)
        Me.pnlTudo.Controls.Add(Me.Label8)
        Me.pnlTudo.Controls.Add(Me.Label10)
        Me.pnlTudo.Controls.Add(Me.txtKeta)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn1)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn2)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn3)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn4)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn5)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTudo.Controls.Add(Me.Label39)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 104)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(21, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "商品並び順"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHinNarabi
        '
        Me.cboHinNarabi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHinNarabi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinNarabi.DropDown.AllowResize = False
        Me.cboHinNarabi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinNarabi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinNarabi.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "商品コード"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "商品カナ"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboHinNarabi.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4})
        Me.cboHinNarabi.ListHeaderPane.Visible = False
        Me.cboHinNarabi.Location = New System.Drawing.Point(97, 29)
        Me.cboHinNarabi.Name = "cboHinNarabi"
        Me.cboHinNarabi.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinNarabi.Size = New System.Drawing.Size(120, 19)
        Me.cboHinNarabi.TabIndex = 29
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(21, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 19)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "商品コードの頭"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(178, 77)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 13)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "桁集計出力"
        '
        'txtKeta
        '
        Me.txtKeta.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKeta.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKeta.BackColor = System.Drawing.Color.White
        Me.txtKeta.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtKeta.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKeta.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKeta.ForeColor = System.Drawing.Color.Black
        Me.txtKeta.Format = "9"
        Me.txtKeta.HighlightText = True
        Me.txtKeta.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKeta.Location = New System.Drawing.Point(146, 74)
        Me.txtKeta.MaxLength = 2
        Me.txtKeta.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKeta.Name = "txtKeta"
        Me.txtKeta.Size = New System.Drawing.Size(20, 19)
        Me.txtKeta.TabIndex = 35
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(187, 52)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 30
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(297, 52)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 31
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(411, 52)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 32
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(569, 55)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm5.TabIndex = 38
        Me.lblHinKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(530, 52)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 33
        '
        'lblHinKbnNm4
        '
        Me.lblHinKbnNm4.AutoSize = True
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(447, 55)
        Me.lblHinKbnNm4.Name = "lblHinKbnNm4"
        Me.lblHinKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm4.TabIndex = 40
        Me.lblHinKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(652, 52)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 34
        '
        'lblHinKbnNm3
        '
        Me.lblHinKbnNm3.AutoSize = True
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(332, 55)
        Me.lblHinKbnNm3.Name = "lblHinKbnNm3"
        Me.lblHinKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm3.TabIndex = 41
        Me.lblHinKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm2
        '
        Me.lblHinKbnNm2.AutoSize = True
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(217, 55)
        Me.lblHinKbnNm2.Name = "lblHinKbnNm2"
        Me.lblHinKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm2.TabIndex = 39
        Me.lblHinKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm1
        '
        Me.lblHinKbnNm1.AutoSize = True
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(109, 55)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm1.TabIndex = 37
        Me.lblHinKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(21, 52)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(84, 19)
        Me.Label39.TabIndex = 36
        Me.Label39.Text = "商品区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'FRM_LZ11_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 340)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LZ11_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "帳簿在庫一覧表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlZaiko.ResumeLayout(False)
        Me.pnlZaiko.PerformLayout()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.cboHinNarabi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkJogai_Hassei0 As Ctl_ColorCheck
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents cboPrinter As MiteRio.Ctl_GcColorCombo
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlKotei As System.Windows.Forms.Panel
    Friend WithEvents lblKotei As System.Windows.Forms.Label
    Friend WithEvents pnlTudo As System.Windows.Forms.Panel
    Friend WithEvents lblTudoSitei As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlZaiko As System.Windows.Forms.Panel
    Friend WithEvents radZaikoWare As MiteRio.Ctl_ColorRadio
    Friend WithEvents radZaikoNoCheck As MiteRio.Ctl_ColorRadio
    Friend WithEvents radZaikoKoe As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkJogai_EndZan0 As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkJogai_All0 As MiteRio.Ctl_ColorCheck
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboHinNarabi As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtKeta As MiteRio.Ctl_GcColorText
    Friend WithEvents txtHinKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtHinKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblHinKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents chkSoukoKbn_Azukari As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSoukoKbn_Azuke As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSoukoKbn_ZaikoNotNeed As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkSoukoKbn_Jisya As MiteRio.Ctl_ColorCheck
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radZaikoYou_All As MiteRio.Ctl_ColorRadio
    Friend WithEvents radZaikoYou_Only As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
