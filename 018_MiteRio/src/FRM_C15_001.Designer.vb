Partial Class FRM_C15_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer
        Dim ScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem7 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem7 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem8 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem8 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem9 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem9 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem10 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem10 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ScrollBarRenderer3 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer
        Dim ScrollBarRenderer4 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer
        Dim ListItem11 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem11 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem12 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem12 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem13 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem13 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem14 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem14 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem15 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem15 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem16 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem16 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem17 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem17 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem18 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem18 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem19 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem19 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem20 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem20 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker
        Me.Ani_ProgressRev1 = New Ani_ProgressRev
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker
        Me.pnlSentaku = New System.Windows.Forms.Panel
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.FpSpread1 = New FarPoint.Win.Spread.FpSpread
        Me.SheetView1 = New FarPoint.Win.Spread.SheetView
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.txtDummy = New Ctl_GcColorText(Me.components)
        Me.spdMain = New FarPoint.Win.Spread.FpSpread
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.txtItiranDate = New Ctl_GcColorDate(Me.components)
        Me.cboItiranCombo = New Ctl_GcColorCombo(Me.components)
        Me.txtItiranStr = New Ctl_GcColorText(Me.components)
        Me.txtItiranNum = New Ctl_GcColorNum(Me.components)
        Me.pnlDefault = New System.Windows.Forms.Panel
        Me.txtItiranMstCd = New Ctl_GcCdBox(Me.components)
        Me.pnlKaikei = New System.Windows.Forms.Panel
        Me.grpBugyo = New System.Windows.Forms.GroupBox
        Me.pnlBugyoI = New System.Windows.Forms.Panel
        Me.lblTitleBUGYO_I_KETA_KMK_CD = New System.Windows.Forms.Label
        Me.txtBUGYO_I_KETA_DENNO = New Ctl_GcColorNum(Me.components)
        Me.SpinButton6 = New GrapeCity.Win.Editors.SpinButton
        Me.lblBUGYO_I_KETA_DENNO = New System.Windows.Forms.Label
        Me.lblBUGYO_I_KETA_KMK_CD = New System.Windows.Forms.Label
        Me.lblTitleBUGYO_I_KETA_DENNO = New System.Windows.Forms.Label
        Me.txtBUGYO_I_KETA_KMK_CD = New Ctl_GcColorNum(Me.components)
        Me.SpinButton2 = New GrapeCity.Win.Editors.SpinButton
        Me.txtBUGYO_I_KETA_TORSK_CD = New Ctl_GcColorNum(Me.components)
        Me.SpinButton5 = New GrapeCity.Win.Editors.SpinButton
        Me.lblTitleBUGYO_I_KETA_HJO_CD = New System.Windows.Forms.Label
        Me.lblBUGYO_I_KETA_TORSK_CD = New System.Windows.Forms.Label
        Me.lblBUGYO_I_KETA_HJO_CD = New System.Windows.Forms.Label
        Me.lblTitleBUGYO_I_KETA_TORSK_CD = New System.Windows.Forms.Label
        Me.txtBUGYO_I_KETA_HJO_CD = New Ctl_GcColorNum(Me.components)
        Me.SpinButton3 = New GrapeCity.Win.Editors.SpinButton
        Me.txtBUGYO_I_KETA_BMN_CD = New Ctl_GcColorNum(Me.components)
        Me.SpinButton4 = New GrapeCity.Win.Editors.SpinButton
        Me.lblTitleBUGYO_I_KETA_BMN_CD = New System.Windows.Forms.Label
        Me.lblBUGYO_I_KETA_BMN_CD = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblTitleKAIKEI_SOFT = New System.Windows.Forms.Label
        Me.cboKAIKEI_SOFT = New Ctl_GcColorCombo(Me.components)
        Me.lblTitleSIWAKE_HIN_SYU_KIHON = New System.Windows.Forms.Label
        Me.lblTitleTENKIKYOKA_KBN = New System.Windows.Forms.Label
        Me.lblKAIKEI_SOFT = New System.Windows.Forms.Label
        Me.lblTitleAKAKUROTENKI_KBN = New System.Windows.Forms.Label
        Me.cboSIWAKE_HIN_SYU_KIHON = New Ctl_GcColorCombo(Me.components)
        Me.lblSIWAKE_BMN = New System.Windows.Forms.Label
        Me.cboTENKIKYOKA_KBN = New Ctl_GcColorCombo(Me.components)
        Me.lblAKAKUROTENKI_KBN = New System.Windows.Forms.Label
        Me.lblSIWAKE_HIN_SYU_KIHON = New System.Windows.Forms.Label
        Me.lblTitleSIWAKE_BMN = New System.Windows.Forms.Label
        Me.lblTENKIKYOKA_KBN = New System.Windows.Forms.Label
        Me.cboAKAKUROTENKI_KBN = New Ctl_GcColorCombo(Me.components)
        Me.cboSIWAKE_BMN = New Ctl_GcColorCombo(Me.components)
        Me.pnlHyoji = New System.Windows.Forms.Panel
        Me.Label27 = New System.Windows.Forms.Label
        Me.lblWEB_REPORT_OP_DBUserNm = New System.Windows.Forms.Label
        Me.txtWEB_REPORT_OP_DBUserNm = New Ctl_GcColorText(Me.components)
        Me.lblTitleWEB_REPORT_OP_DBUserNm = New System.Windows.Forms.Label
        Me.lblWEB_REPORT_OP_DBNm = New System.Windows.Forms.Label
        Me.txtWEB_REPORT_OP_DBNm = New Ctl_GcColorText(Me.components)
        Me.lblTitleWEB_REPORT_OP_DBNm = New System.Windows.Forms.Label
        Me.lblWEB_REPORT_OP_ServerNm = New System.Windows.Forms.Label
        Me.txtWEB_REPORT_OP_ServerNm = New Ctl_GcColorText(Me.components)
        Me.lblTitleWEB_REPORT_OP_ServerNm = New System.Windows.Forms.Label
        Me.lblWEB_REPORT_OP_KeiyakuId = New System.Windows.Forms.Label
        Me.txtWEB_REPORT_OP_KeiyakuId = New Ctl_GcColorText(Me.components)
        Me.lblTitleWEB_REPORT_OP_KeiyakuId = New System.Windows.Forms.Label
        Me.lblWEB_REPORT_OPTION = New System.Windows.Forms.Label
        Me.cboWEB_REPORT_OPTION = New Ctl_GcColorCombo(Me.components)
        Me.lblTitleWEB_REPORT_OPTION = New System.Windows.Forms.Label
        Me.lblOpelogSaveMo = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtOpelogSaveMo = New Ctl_GcColorText(Me.components)
        Me.lblTitleOpelogSaveMo = New System.Windows.Forms.Label
        Me.lblFAQ_Url = New System.Windows.Forms.LinkLabel
        Me.txtFAQ_UserId = New Ctl_GcColorText(Me.components)
        Me.txtFAQ_VerNo = New Ctl_GcColorText(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.spdHyoji = New FarPoint.Win.Spread.FpSpread
        Me.spdHyoji_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblW_SIR_AUTO_OPTION = New System.Windows.Forms.Label
        Me.lblFB_HIKI_NYUKIN_OPTION = New System.Windows.Forms.Label
        Me.cboW_SIR_AUTO_OPTION = New Ctl_GcColorCombo(Me.components)
        Me.cboFB_HIKI_NYUKIN_OPTION = New Ctl_GcColorCombo(Me.components)
        Me.lblTitleW_SIR_AUTO_OPTION = New System.Windows.Forms.Label
        Me.lblTitleFB_HIKI_NYUKIN_OPTION = New System.Windows.Forms.Label
        Me.cboOPTION_SIR_KANRI = New Ctl_GcColorCombo(Me.components)
        Me.cboHANDY_OPTION = New Ctl_GcColorCombo(Me.components)
        Me.cboMIHARAI_OPTION = New Ctl_GcColorCombo(Me.components)
        Me.lblTitleOPTION_SIR_KANRI = New System.Windows.Forms.Label
        Me.lblOPTION_SIR_KANRI = New System.Windows.Forms.Label
        Me.lblTitleHANDY_OPTION = New System.Windows.Forms.Label
        Me.lblHANDY_OPTION = New System.Windows.Forms.Label
        Me.lblMIHARAI_OPTION = New System.Windows.Forms.Label
        Me.lblTitleMIHARAI_OPTION = New System.Windows.Forms.Label
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.pnlSonota = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkNykNebiDenku_Siyo_2 = New Ctl_ColorCheck
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkNykNebiDenku_Siyo_1 = New Ctl_ColorCheck
        Me.txtNykNebiDenku_Rm_2 = New Ctl_GcColorText(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtNykNebiDenku_Rm_1 = New Ctl_GcColorText(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkNykFuriDenku_Siyo_2 = New Ctl_ColorCheck
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtNykFuriDenku_Rm_2 = New Ctl_GcColorText(Me.components)
        Me.chkNykFuriDenku_Siyo_1 = New Ctl_ColorCheck
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtNykFuriDenku_Rm_1 = New Ctl_GcColorText(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlSentaku.SuspendLayout()
        CType(Me.FpSpread1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SheetView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDefault.SuspendLayout()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKaikei.SuspendLayout()
        Me.grpBugyo.SuspendLayout()
        Me.pnlBugyoI.SuspendLayout()
        CType(Me.txtBUGYO_I_KETA_DENNO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBUGYO_I_KETA_KMK_CD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBUGYO_I_KETA_TORSK_CD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBUGYO_I_KETA_HJO_CD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBUGYO_I_KETA_BMN_CD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cboKAIKEI_SOFT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSIWAKE_HIN_SYU_KIHON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTENKIKYOKA_KBN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAKAKUROTENKI_KBN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSIWAKE_BMN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHyoji.SuspendLayout()
        CType(Me.txtWEB_REPORT_OP_DBUserNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWEB_REPORT_OP_DBNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWEB_REPORT_OP_ServerNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWEB_REPORT_OP_KeiyakuId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboWEB_REPORT_OPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOpelogSaveMo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFAQ_UserId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFAQ_VerNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdHyoji, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdHyoji_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboW_SIR_AUTO_OPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFB_HIKI_NYUKIN_OPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOPTION_SIR_KANRI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHANDY_OPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMIHARAI_OPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.pnlSonota.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtNykNebiDenku_Rm_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNykNebiDenku_Rm_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtNykFuriDenku_Rm_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNykFuriDenku_Rm_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(976, 42)
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 8
        Me.btnF5.Text = "更新"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 9
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 15
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 10
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 14
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 11
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 13
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 12
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(976, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "運用設定"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnlHyoji)
        Me.pnl1.Controls.Add(Me.pnlDefault)
        Me.pnl1.Controls.Add(Me.pnlKaikei)
        Me.pnl1.Controls.Add(Me.pnlSetumei)
        Me.pnl1.Controls.Add(Me.pnlSonota)
        Me.pnl1.Controls.Add(Me.pnlSentaku)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(976, 490)
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(864, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'bgWorkerKousin
        '
        '
        'pnlSentaku
        '
        Me.pnlSentaku.Controls.Add(Me.RadioButton4)
        Me.pnlSentaku.Controls.Add(Me.RadioButton3)
        Me.pnlSentaku.Controls.Add(Me.RadioButton2)
        Me.pnlSentaku.Controls.Add(Me.FpSpread1)
        Me.pnlSentaku.Controls.Add(Me.RadioButton1)
        Me.pnlSentaku.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSentaku.Location = New System.Drawing.Point(0, 0)
        Me.pnlSentaku.Name = "pnlSentaku"
        Me.pnlSentaku.Size = New System.Drawing.Size(972, 41)
        Me.pnlSentaku.TabIndex = 2
        '
        'RadioButton4
        '
        Me.RadioButton4.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.RadioButton4.ForeColor = System.Drawing.Color.White
        Me.RadioButton4.Location = New System.Drawing.Point(189, 6)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(117, 30)
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "その他"
        Me.RadioButton4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton4.UseVisualStyleBackColor = False
        '
        'RadioButton3
        '
        Me.RadioButton3.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.RadioButton3.ForeColor = System.Drawing.Color.White
        Me.RadioButton3.Location = New System.Drawing.Point(437, 6)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(117, 30)
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "オプション"
        Me.RadioButton3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton3.UseVisualStyleBackColor = False
        Me.RadioButton3.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.RadioButton2.ForeColor = System.Drawing.Color.White
        Me.RadioButton2.Location = New System.Drawing.Point(313, 6)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(117, 30)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "会計連動"
        Me.RadioButton2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'FpSpread1
        '
        Me.FpSpread1.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.FpSpread1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.FpSpread1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.FpSpread1.Location = New System.Drawing.Point(164, 202)
        Me.FpSpread1.Name = "FpSpread1"
        Me.FpSpread1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FpSpread1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SheetView1})
        Me.FpSpread1.Size = New System.Drawing.Size(737, 344)
        Me.FpSpread1.TabIndex = 6
        Me.FpSpread1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.FpSpread1.SetViewportLeftColumn(0, 0, 1)
        Me.FpSpread1.SetViewportTopRow(0, 0, 31)
        '
        'SheetView1
        '
        Me.SheetView1.Reset()
        Me.SheetView1.SheetName = "Sheet1"
        Me.SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SheetView1.RowCount = 65
        Me.SheetView1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.SheetView1.Cells.Get(0, 0).Value = "KAISI_YMD"
        Me.SheetView1.Cells.Get(1, 0).Value = "KESSAN_MD"
        Me.SheetView1.Cells.Get(2, 0).Value = "INP_KNS_YMD"
        Me.SheetView1.Cells.Get(3, 0).Value = "INP_LIM_YMD"
        Me.SheetView1.Cells.Get(4, 0).Value = "ZEI_SANSYUTU"
        Me.SheetView1.Cells.Get(5, 0).Value = "ZEI_KEISAN"
        Me.SheetView1.Cells.Get(6, 0).Value = "ZEI_CD"
        Me.SheetView1.Cells.Get(7, 0).Value = "TAX_LAST_LINE_NO"
        Me.SheetView1.Cells.Get(8, 0).Value = "KAZEI_URI_CD"
        Me.SheetView1.Cells.Get(9, 0).Value = "KAZEI_SIR_CD"
        Me.SheetView1.Cells.Get(10, 0).Value = "HIKAZEI_URI_CD"
        Me.SheetView1.Cells.Get(11, 0).Value = "HIKAZEI_SIR_CD"
        Me.SheetView1.Cells.Get(12, 0).Value = "INP_TAN_KBN"
        Me.SheetView1.Cells.Get(13, 0).Value = "YUKOUZAIKO_KBN"
        Me.SheetView1.Cells.Get(14, 0).Value = "TOKHIN_TANKA_KBN"
        Me.SheetView1.Cells.Get(15, 0).Value = "SIRHIN_TANKA_KBN"
        Me.SheetView1.Cells.Get(16, 0).Value = "USE_SOUKO"
        Me.SheetView1.Cells.Get(17, 0).Value = "USE_IRISU_CASE"
        Me.SheetView1.Cells.Get(18, 0).Value = "USE_KENMEI"
        Me.SheetView1.Cells.Get(19, 0).Value = "RIREKI_KBN"
        Me.SheetView1.Cells.Get(20, 0).Value = "TANA_SUR_KBN"
        Me.SheetView1.Cells.Get(21, 0).Value = "TANA_HOU"
        Me.SheetView1.Cells.Get(22, 0).Value = "GENKA_HOU"
        Me.SheetView1.Cells.Get(23, 0).Value = "ZAIKO_KJN"
        Me.SheetView1.Cells.Get(24, 0).Value = "SEIQKYOKA_KBN"
        Me.SheetView1.Cells.Get(25, 0).Value = "SIHAKYOKA_KBN"
        Me.SheetView1.Cells.Get(26, 0).Value = "TANAKYOKA_KBN"
        Me.SheetView1.Cells.Get(27, 0).Value = "ZANDAKA_DISP_KBN"
        Me.SheetView1.Cells.Get(28, 0).Value = "KNSK_INIT_JIGYOU"
        Me.SheetView1.Cells.Get(29, 0).Value = "KNSK_INIT_URI_NOUNYU"
        Me.SheetView1.Cells.Get(30, 0).Value = "KNSK_INIT_URI_HIN"
        Me.SheetView1.Cells.Get(31, 0).Value = "KNSK_INIT_SIR_CHOKUSO"
        Me.SheetView1.Cells.Get(32, 0).Value = "KNSK_INIT_SIR_HIN"
        Me.SheetView1.Cells.Get(33, 0).Value = "DLT_LOG_YMD"
        Me.SheetView1.Cells.Get(34, 0).Value = "DLT_SETL_YMD"
        Me.SheetView1.Cells.Get(35, 0).Value = "SEIQ_SIM_YMD"
        Me.SheetView1.Cells.Get(36, 0).Value = "SHA_SIM_YMD"
        Me.SheetView1.Cells.Get(37, 0).Value = "TANKA_SYOSU_DISP"
        Me.SheetView1.Cells.Get(38, 0).Value = "SUR_SYOSU_DISP"
        Me.SheetView1.Cells.Get(39, 0).Value = "JUR_SYOSU_DISP"
        Me.SheetView1.Cells.Get(40, 0).Value = "NAGASA_SYOSU_DISP"
        Me.SheetView1.Cells.Get(41, 0).Value = "TANKA_SYOSU_CALC"
        Me.SheetView1.Cells.Get(42, 0).Value = "SUR_SYOSU_CALC"
        Me.SheetView1.Cells.Get(43, 0).Value = "JUR_SYOSU_CALC"
        Me.SheetView1.Cells.Get(44, 0).Value = "NAGASA_SYOSU_CALC"
        Me.SheetView1.Cells.Get(45, 0).Value = "JUR_YUKO_CALC"
        Me.SheetView1.Cells.Get(46, 0).Value = "HINMST_TANKA_SYOSU_DISP"
        Me.SheetView1.Cells.Get(47, 0).Value = "HINMST_SUR_SYOSU_DISP"
        Me.SheetView1.Cells.Get(48, 0).Value = "HINMST_JUR_SYOSU_DISP"
        Me.SheetView1.Cells.Get(49, 0).Value = "HINMST_NAGASA_SYOSU_DISP"
        Me.SheetView1.Cells.Get(50, 0).Value = "TOKSK_KBN1"
        Me.SheetView1.Cells.Get(51, 0).Value = "TOKSK_KBN2"
        Me.SheetView1.Cells.Get(52, 0).Value = "TOKSK_KBN3"
        Me.SheetView1.Cells.Get(53, 0).Value = "TOKSK_KBN4"
        Me.SheetView1.Cells.Get(54, 0).Value = "TOKSK_KBN5"
        Me.SheetView1.Cells.Get(55, 0).Value = "SIRSK_KBN1"
        Me.SheetView1.Cells.Get(56, 0).Value = "SIRSK_KBN2"
        Me.SheetView1.Cells.Get(57, 0).Value = "SIRSK_KBN3"
        Me.SheetView1.Cells.Get(58, 0).Value = "SIRSK_KBN4"
        Me.SheetView1.Cells.Get(59, 0).Value = "SIRSK_KBN5"
        Me.SheetView1.Cells.Get(60, 0).Value = "HIN_KBN1"
        Me.SheetView1.Cells.Get(61, 0).Value = "HIN_KBN2"
        Me.SheetView1.Cells.Get(62, 0).Value = "HIN_KBN3"
        Me.SheetView1.Cells.Get(63, 0).Value = "HIN_KBN4"
        Me.SheetView1.Cells.Get(64, 0).Value = "HIN_KBN5"
        Me.SheetView1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SheetView1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.SheetView1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.SheetView1.ColumnFooter.DefaultStyle.Locked = False
        Me.SheetView1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.SheetView1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SheetView1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SheetView1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.SheetView1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.SheetView1.ColumnFooterSheetCornerStyle.Locked = False
        Me.SheetView1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.SheetView1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SheetView1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.ColumnHeader.Cells.Get(0, 0).Value = "運用設定キー"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 1).Value = "項目名"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 2).Value = "設定値（非表示）"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 3).Value = "設定値"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 4).Value = "変更後の設定値（非表示）"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 5).Value = "説明"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 6).Value = "変更可否"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 7).Value = "設定画面表示可否"
        Me.SheetView1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SheetView1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.SheetView1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.SheetView1.ColumnHeader.DefaultStyle.Locked = False
        Me.SheetView1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SheetView1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SheetView1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SheetView1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.SheetView1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.Columns.Get(0).Label = "運用設定キー"
        Me.SheetView1.Columns.Get(0).Width = 214.0!
        Me.SheetView1.Columns.Get(1).Label = "項目名"
        Me.SheetView1.Columns.Get(1).Width = 232.0!
        Me.SheetView1.Columns.Get(3).Label = "設定値"
        Me.SheetView1.Columns.Get(3).Width = 175.0!
        Me.SheetView1.Columns.Get(5).Label = "説明"
        Me.SheetView1.Columns.Get(5).Width = 643.0!
        Me.SheetView1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.SheetView1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.SheetView1.DefaultStyle.Locked = False
        Me.SheetView1.DefaultStyle.Parent = "DataAreaDefault"
        Me.SheetView1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.SheetView1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.SheetView1.FilterBar.DefaultStyle.Locked = False
        Me.SheetView1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.SheetView1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SheetView1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.SheetView1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.SheetView1.FilterBarHeaderStyle.Locked = False
        Me.SheetView1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.SheetView1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SheetView1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.SheetView1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.Protect = True
        Me.SheetView1.RowHeader.Columns.Default.Resizable = False
        Me.SheetView1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SheetView1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.SheetView1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.SheetView1.RowHeader.DefaultStyle.Locked = False
        Me.SheetView1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.SheetView1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SheetView1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SheetView1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.SheetView1.SelectionForeColor = System.Drawing.Color.White
        Me.SheetView1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.SheetView1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.SheetView1.SheetCornerStyle.Locked = False
        Me.SheetView1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.SheetView1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.SheetView1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.SheetView1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'RadioButton1
        '
        Me.RadioButton1.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.RadioButton1.ForeColor = System.Drawing.Color.White
        Me.RadioButton1.Location = New System.Drawing.Point(15, 6)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(168, 30)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "導入設定・規定値設定"
        Me.RadioButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(414, 4)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 3
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0"
        Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMain.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMain.HorizontalScrollBar.Name = ""
        ScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        ScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        ScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMain.HorizontalScrollBar.Renderer = ScrollBarRenderer1
        Me.spdMain.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(3, 114)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(737, 344)
        Me.spdMain.TabIndex = 6
        Me.spdMain.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMain.VerticalScrollBar.Name = ""
        ScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        ScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        ScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMain.VerticalScrollBar.Renderer = ScrollBarRenderer2
        Me.spdMain.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMain.SetViewportTopRow(0, 0, 15)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 20
        Me.spdMain_Sheet1.RowCount = 77
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 0).Value = "KAISI_YMD"
        Me.spdMain_Sheet1.Cells.Get(1, 0).Value = "ZAIKO_KAISI_YMD"
        Me.spdMain_Sheet1.Cells.Get(2, 0).Value = "KESSAN_MD"
        Me.spdMain_Sheet1.Cells.Get(3, 0).Value = "INP_MIN_YMD"
        Me.spdMain_Sheet1.Cells.Get(4, 0).Value = "INP_MAX_YMD"
        Me.spdMain_Sheet1.Cells.Get(5, 0).Value = "INP_MIN_YMD_JYUHTU"
        Me.spdMain_Sheet1.Cells.Get(6, 0).Value = "INP_MAX_YMD_JYUHTU"
        Me.spdMain_Sheet1.Cells.Get(7, 0).Value = "ZEI_SANSYUTU"
        Me.spdMain_Sheet1.Cells.Get(8, 0).Value = "TAX_LAST_LINE_NO"
        Me.spdMain_Sheet1.Cells.Get(9, 0).Value = "KAZEI_URI_CD"
        Me.spdMain_Sheet1.Cells.Get(10, 0).Value = "KAZEI_SIR_CD"
        Me.spdMain_Sheet1.Cells.Get(11, 0).Value = "HIKAZEI_URI_CD"
        Me.spdMain_Sheet1.Cells.Get(12, 0).Value = "HIKAZEI_SIR_CD"
        Me.spdMain_Sheet1.Cells.Get(13, 0).Value = "INP_TAN_KBN"
        Me.spdMain_Sheet1.Cells.Get(14, 0).Value = "TOKHIN_TANKA_KBN"
        Me.spdMain_Sheet1.Cells.Get(15, 0).Value = "SIRHIN_TANKA_KBN"
        Me.spdMain_Sheet1.Cells.Get(16, 0).Value = "SIME_DOUJI_KAKUTEI"
        Me.spdMain_Sheet1.Cells.Get(17, 0).Value = "CHECK_GENKAWARE"
        Me.spdMain_Sheet1.Cells.Get(18, 0).Value = "CHECK_ZAIKO"
        Me.spdMain_Sheet1.Cells.Get(19, 0).Value = "USE_NYUKN_KESI"
        Me.spdMain_Sheet1.Cells.Get(20, 0).Value = "USE_SHA_KESI"
        Me.spdMain_Sheet1.Cells.Get(21, 0).Value = "USE_GENKA_TO_TANKA"
        Me.spdMain_Sheet1.Cells.Get(22, 0).Value = "SIR_HISSU_HTUNO"
        Me.spdMain_Sheet1.Cells.Get(23, 0).Value = "USE_ZEIDENPYU"
        Me.spdMain_Sheet1.Cells.Get(24, 0).Value = "URI_AUTO_SYUKKAKBN"
        Me.spdMain_Sheet1.Cells.Get(25, 0).Value = "SIR_AUTO_SYUKKAKBN"
        Me.spdMain_Sheet1.Cells.Get(26, 0).Value = "JYU_USE_MITGENKA"
        Me.spdMain_Sheet1.Cells.Get(27, 0).Value = "SYUKKA_URI_YMD"
        Me.spdMain_Sheet1.Cells.Get(28, 0).Value = "KENSYU_DIRECT_URI"
        Me.spdMain_Sheet1.Cells.Get(29, 0).Value = "KENSYU_SEIBI_SUMI_SUR"
        Me.spdMain_Sheet1.Cells.Get(30, 0).Value = "KENSYU_INIT_KENSYU_YMD_BLANK"
        Me.spdMain_Sheet1.Cells.Get(31, 0).Value = "ZAIKO_KJN"
        Me.spdMain_Sheet1.Cells.Get(32, 0).Value = "SEIQKYOKA_KBN"
        Me.spdMain_Sheet1.Cells.Get(33, 0).Value = "SIHAKYOKA_KBN"
        Me.spdMain_Sheet1.Cells.Get(34, 0).Value = "KNSK_SIYO_HAJIMARU"
        Me.spdMain_Sheet1.Cells.Get(35, 0).Value = "KNSK_INIT_JIGYOU"
        Me.spdMain_Sheet1.Cells.Get(36, 0).Value = "KNSK_INIT_URI_HIN"
        Me.spdMain_Sheet1.Cells.Get(37, 0).Value = "KNSK_INIT_SIR_HIN"
        Me.spdMain_Sheet1.Cells.Get(38, 0).Value = "DENPYO_KENSAKU_INIT_ON"
        Me.spdMain_Sheet1.Cells.Get(39, 0).Value = "MST_SEARCH_TOP"
        Me.spdMain_Sheet1.Cells.Get(40, 0).Value = "DEN_SEARCH_TOP"
        Me.spdMain_Sheet1.Cells.Get(41, 0).Value = "HYOJI_SETTEI_TANTO"
        Me.spdMain_Sheet1.Cells.Get(42, 0).Value = "FB_NYUKIN_FORMAT"
        Me.spdMain_Sheet1.Cells.Get(43, 0).Value = "FB_NYUKIN_SEARCH_SEQSK"
        Me.spdMain_Sheet1.Cells.Get(44, 0).Value = "FB_NYUKIN_TESURYO_AUTO"
        Me.spdMain_Sheet1.Cells.Get(45, 0).Value = "FB_NYUKIN_TESURYO_MIN"
        Me.spdMain_Sheet1.Cells.Get(46, 0).Value = "FB_NYUKIN_TESURYO_MAX"
        Me.spdMain_Sheet1.Cells.Get(47, 0).Value = "TANKA_SYOSU_DISP"
        Me.spdMain_Sheet1.Cells.Get(48, 0).Value = "SUR_SYOSU_DISP"
        Me.spdMain_Sheet1.Cells.Get(49, 0).Value = "JUR_SYOSU_DISP"
        Me.spdMain_Sheet1.Cells.Get(50, 0).Value = "KIKAKU_TITLE"
        Me.spdMain_Sheet1.Cells.Get(51, 0).Value = "HIN_GAZO_DIR"
        Me.spdMain_Sheet1.Cells.Get(52, 0).Value = "HIWARI_TNK_HSU_HOU"
        Me.spdMain_Sheet1.Cells.Get(53, 0).Value = "HOSYO_TOUROKUSAKI"
        Me.spdMain_Sheet1.Cells.Get(54, 0).Value = "HOSYO_SEQ_KBN_INI"
        Me.spdMain_Sheet1.Cells.Get(55, 0).Value = "TOKSK_KBN1"
        Me.spdMain_Sheet1.Cells.Get(56, 0).Value = "TOKSK_KBN2"
        Me.spdMain_Sheet1.Cells.Get(57, 0).Value = "TOKSK_KBN3"
        Me.spdMain_Sheet1.Cells.Get(58, 0).Value = "TOKSK_KBN4"
        Me.spdMain_Sheet1.Cells.Get(59, 0).Value = "TOKSK_KBN5"
        Me.spdMain_Sheet1.Cells.Get(60, 0).Value = "SIRSK_KBN1"
        Me.spdMain_Sheet1.Cells.Get(61, 0).Value = "SIRSK_KBN2"
        Me.spdMain_Sheet1.Cells.Get(62, 0).Value = "SIRSK_KBN3"
        Me.spdMain_Sheet1.Cells.Get(63, 0).Value = "SIRSK_KBN4"
        Me.spdMain_Sheet1.Cells.Get(64, 0).Value = "SIRSK_KBN5"
        Me.spdMain_Sheet1.Cells.Get(65, 0).Value = "HIN_KBN1"
        Me.spdMain_Sheet1.Cells.Get(66, 0).Value = "HIN_KBN2"
        Me.spdMain_Sheet1.Cells.Get(67, 0).Value = "HIN_KBN3"
        Me.spdMain_Sheet1.Cells.Get(68, 0).Value = "HIN_KBN4"
        Me.spdMain_Sheet1.Cells.Get(69, 0).Value = "HIN_KBN5"
        Me.spdMain_Sheet1.Cells.Get(70, 0).Value = "HIN_BNR1"
        Me.spdMain_Sheet1.Cells.Get(71, 0).Value = "HIN_BNR2"
        Me.spdMain_Sheet1.Cells.Get(72, 0).Value = "HIN_BNR3"
        Me.spdMain_Sheet1.Cells.Get(73, 0).Value = "SEIBI_HIN_CD"
        Me.spdMain_Sheet1.Cells.Get(74, 0).Value = "SYANAI_SEIBI1_TITLE"
        Me.spdMain_Sheet1.Cells.Get(75, 0).Value = "SYANAI_SEIBI2_TITLE"
        Me.spdMain_Sheet1.Cells.Get(76, 0).Value = "SYANAI_SEIBI3_TITLE"
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "運用設定キー"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "項目名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "設定値（非表示）"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "設定値"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "変更後の設定値（非表示）"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "説明"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "変更可否"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "設定画面表示可否"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Columns.Get(0).Label = "運用設定キー"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 221.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "項目名"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 276.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "設定値"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 355.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "説明"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 1400.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtItiranDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDate.Location = New System.Drawing.Point(25, 3)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDate, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranDate}, New String() {"SwitchDropDown"}))
        Me.txtItiranDate.Size = New System.Drawing.Size(107, 21)
        Me.txtItiranDate.Spin.AllowSpin = False
        Me.txtItiranDate.Spin.SpinOnKeys = False
        Me.txtItiranDate.TabIndex = 0
        Me.txtItiranDate.Value = New Date(2010, 6, 23, 15, 59, 45, 0)
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(138, 4)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(120, 20)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 1
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.Location = New System.Drawing.Point(270, 4)
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranStr.TabIndex = 2
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(25, 30)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = False
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranNum.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 4
        '
        'pnlDefault
        '
        Me.pnlDefault.Controls.Add(Me.txtItiranMstCd)
        Me.pnlDefault.Controls.Add(Me.spdMain)
        Me.pnlDefault.Controls.Add(Me.txtDummy)
        Me.pnlDefault.Controls.Add(Me.txtItiranDate)
        Me.pnlDefault.Controls.Add(Me.txtItiranNum)
        Me.pnlDefault.Controls.Add(Me.cboItiranCombo)
        Me.pnlDefault.Controls.Add(Me.txtItiranStr)
        Me.pnlDefault.Location = New System.Drawing.Point(15, 274)
        Me.pnlDefault.Name = "pnlDefault"
        Me.pnlDefault.Size = New System.Drawing.Size(586, 172)
        Me.pnlDefault.TabIndex = 20
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtItiranMstCd.Format = "Aa9#"
        Me.txtItiranMstCd.HighlightText = True
        Me.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranMstCd.Location = New System.Drawing.Point(34, 61)
        Me.txtItiranMstCd.MaxLength = 14
        Me.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.orgGenbaCdText = Nothing
        Me.txtItiranMstCd.orgGetSoukoZaikoNotNeed = True
        Me.txtItiranMstCd.orgHinBnrCd1Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd2Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd3Text = Nothing
        Me.txtItiranMstCd.orgInvalidCdClear = False
        Me.txtItiranMstCd.orgLabelNm1 = Nothing
        Me.txtItiranMstCd.orgLabelNm2 = Nothing
        Me.txtItiranMstCd.orgLabelRm = Nothing
        Me.txtItiranMstCd.orgNeedHinSyokeihiFl = CType(-1, Short)
        Me.txtItiranMstCd.orgNeedKeyDownSansyo = True
        Me.txtItiranMstCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtItiranMstCd.orgNeedValidCheck = True
        Me.txtItiranMstCd.orgNeedZaikoYou = False
        Me.txtItiranMstCd.orgNotNeedZaikoYou = False
        Me.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtItiranMstCd.orgTokskCdText = Nothing
        Me.txtItiranMstCd.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranMstCd.TabIndex = 5
        '
        'pnlKaikei
        '
        Me.pnlKaikei.AutoScroll = True
        Me.pnlKaikei.Controls.Add(Me.grpBugyo)
        Me.pnlKaikei.Controls.Add(Me.Panel1)
        Me.pnlKaikei.Location = New System.Drawing.Point(691, 74)
        Me.pnlKaikei.Name = "pnlKaikei"
        Me.pnlKaikei.Size = New System.Drawing.Size(700, 440)
        Me.pnlKaikei.TabIndex = 21
        '
        'grpBugyo
        '
        Me.grpBugyo.Controls.Add(Me.pnlBugyoI)
        Me.grpBugyo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpBugyo.Location = New System.Drawing.Point(0, 174)
        Me.grpBugyo.Name = "grpBugyo"
        Me.grpBugyo.Size = New System.Drawing.Size(683, 286)
        Me.grpBugyo.TabIndex = 1
        Me.grpBugyo.TabStop = False
        Me.grpBugyo.Text = "奉行設定"
        '
        'pnlBugyoI
        '
        Me.pnlBugyoI.Controls.Add(Me.lblTitleBUGYO_I_KETA_KMK_CD)
        Me.pnlBugyoI.Controls.Add(Me.txtBUGYO_I_KETA_DENNO)
        Me.pnlBugyoI.Controls.Add(Me.lblBUGYO_I_KETA_DENNO)
        Me.pnlBugyoI.Controls.Add(Me.lblBUGYO_I_KETA_KMK_CD)
        Me.pnlBugyoI.Controls.Add(Me.lblTitleBUGYO_I_KETA_DENNO)
        Me.pnlBugyoI.Controls.Add(Me.txtBUGYO_I_KETA_KMK_CD)
        Me.pnlBugyoI.Controls.Add(Me.txtBUGYO_I_KETA_TORSK_CD)
        Me.pnlBugyoI.Controls.Add(Me.lblTitleBUGYO_I_KETA_HJO_CD)
        Me.pnlBugyoI.Controls.Add(Me.lblBUGYO_I_KETA_TORSK_CD)
        Me.pnlBugyoI.Controls.Add(Me.lblBUGYO_I_KETA_HJO_CD)
        Me.pnlBugyoI.Controls.Add(Me.lblTitleBUGYO_I_KETA_TORSK_CD)
        Me.pnlBugyoI.Controls.Add(Me.txtBUGYO_I_KETA_HJO_CD)
        Me.pnlBugyoI.Controls.Add(Me.txtBUGYO_I_KETA_BMN_CD)
        Me.pnlBugyoI.Controls.Add(Me.lblTitleBUGYO_I_KETA_BMN_CD)
        Me.pnlBugyoI.Controls.Add(Me.lblBUGYO_I_KETA_BMN_CD)
        Me.pnlBugyoI.Location = New System.Drawing.Point(231, 166)
        Me.pnlBugyoI.Name = "pnlBugyoI"
        Me.pnlBugyoI.Size = New System.Drawing.Size(678, 126)
        Me.pnlBugyoI.TabIndex = 7
        '
        'lblTitleBUGYO_I_KETA_KMK_CD
        '
        Me.lblTitleBUGYO_I_KETA_KMK_CD.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleBUGYO_I_KETA_KMK_CD.Location = New System.Drawing.Point(10, 4)
        Me.lblTitleBUGYO_I_KETA_KMK_CD.Name = "lblTitleBUGYO_I_KETA_KMK_CD"
        Me.lblTitleBUGYO_I_KETA_KMK_CD.Size = New System.Drawing.Size(157, 19)
        Me.lblTitleBUGYO_I_KETA_KMK_CD.TabIndex = 8
        Me.lblTitleBUGYO_I_KETA_KMK_CD.Text = "勘定科目コード桁数"
        Me.lblTitleBUGYO_I_KETA_KMK_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBUGYO_I_KETA_DENNO
        '
        Me.txtBUGYO_I_KETA_DENNO.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtBUGYO_I_KETA_DENNO.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtBUGYO_I_KETA_DENNO.Fields.IntegerPart.GroupSeparator = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBUGYO_I_KETA_DENNO.Fields.IntegerPart.MinDigits = 1
        Me.txtBUGYO_I_KETA_DENNO.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtBUGYO_I_KETA_DENNO.HighlightText = True
        Me.txtBUGYO_I_KETA_DENNO.Location = New System.Drawing.Point(167, 95)
        Me.txtBUGYO_I_KETA_DENNO.Name = "txtBUGYO_I_KETA_DENNO"
        Me.txtBUGYO_I_KETA_DENNO.orgDisableArrowKeys = False
        Me.txtBUGYO_I_KETA_DENNO.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtBUGYO_I_KETA_DENNO.orgMaxValue = New Decimal(New Integer() {15, 0, 0, 0})
        Me.txtBUGYO_I_KETA_DENNO.orgMinValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.GcShortcut1.SetShortcuts(Me.txtBUGYO_I_KETA_DENNO, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtBUGYO_I_KETA_DENNO, Me.txtBUGYO_I_KETA_DENNO, Me.txtBUGYO_I_KETA_DENNO, Me.txtBUGYO_I_KETA_DENNO}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtBUGYO_I_KETA_DENNO.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton6})
        Me.txtBUGYO_I_KETA_DENNO.Size = New System.Drawing.Size(84, 19)
        Me.txtBUGYO_I_KETA_DENNO.TabIndex = 4
        Me.txtBUGYO_I_KETA_DENNO.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'SpinButton6
        '
        Me.SpinButton6.Name = "SpinButton6"
        '
        'lblBUGYO_I_KETA_DENNO
        '
        Me.lblBUGYO_I_KETA_DENNO.AutoSize = True
        Me.lblBUGYO_I_KETA_DENNO.Location = New System.Drawing.Point(257, 98)
        Me.lblBUGYO_I_KETA_DENNO.Name = "lblBUGYO_I_KETA_DENNO"
        Me.lblBUGYO_I_KETA_DENNO.Size = New System.Drawing.Size(35, 13)
        Me.lblBUGYO_I_KETA_DENNO.TabIndex = 21
        Me.lblBUGYO_I_KETA_DENNO.Text = "説明"
        '
        'lblBUGYO_I_KETA_KMK_CD
        '
        Me.lblBUGYO_I_KETA_KMK_CD.AutoSize = True
        Me.lblBUGYO_I_KETA_KMK_CD.Location = New System.Drawing.Point(257, 7)
        Me.lblBUGYO_I_KETA_KMK_CD.Name = "lblBUGYO_I_KETA_KMK_CD"
        Me.lblBUGYO_I_KETA_KMK_CD.Size = New System.Drawing.Size(35, 13)
        Me.lblBUGYO_I_KETA_KMK_CD.TabIndex = 9
        Me.lblBUGYO_I_KETA_KMK_CD.Text = "説明"
        '
        'lblTitleBUGYO_I_KETA_DENNO
        '
        Me.lblTitleBUGYO_I_KETA_DENNO.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleBUGYO_I_KETA_DENNO.Location = New System.Drawing.Point(10, 95)
        Me.lblTitleBUGYO_I_KETA_DENNO.Name = "lblTitleBUGYO_I_KETA_DENNO"
        Me.lblTitleBUGYO_I_KETA_DENNO.Size = New System.Drawing.Size(157, 19)
        Me.lblTitleBUGYO_I_KETA_DENNO.TabIndex = 20
        Me.lblTitleBUGYO_I_KETA_DENNO.Text = "伝票No桁数"
        Me.lblTitleBUGYO_I_KETA_DENNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBUGYO_I_KETA_KMK_CD
        '
        Me.txtBUGYO_I_KETA_KMK_CD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtBUGYO_I_KETA_KMK_CD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtBUGYO_I_KETA_KMK_CD.Fields.IntegerPart.GroupSeparator = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBUGYO_I_KETA_KMK_CD.Fields.IntegerPart.MinDigits = 1
        Me.txtBUGYO_I_KETA_KMK_CD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtBUGYO_I_KETA_KMK_CD.HighlightText = True
        Me.txtBUGYO_I_KETA_KMK_CD.Location = New System.Drawing.Point(167, 4)
        Me.txtBUGYO_I_KETA_KMK_CD.Name = "txtBUGYO_I_KETA_KMK_CD"
        Me.txtBUGYO_I_KETA_KMK_CD.orgDisableArrowKeys = False
        Me.txtBUGYO_I_KETA_KMK_CD.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtBUGYO_I_KETA_KMK_CD.orgMaxValue = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtBUGYO_I_KETA_KMK_CD.orgMinValue = New Decimal(New Integer() {3, 0, 0, 0})
        Me.GcShortcut1.SetShortcuts(Me.txtBUGYO_I_KETA_KMK_CD, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtBUGYO_I_KETA_KMK_CD, Me.txtBUGYO_I_KETA_KMK_CD, Me.txtBUGYO_I_KETA_KMK_CD, Me.txtBUGYO_I_KETA_KMK_CD}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtBUGYO_I_KETA_KMK_CD.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton2})
        Me.txtBUGYO_I_KETA_KMK_CD.Size = New System.Drawing.Size(84, 19)
        Me.txtBUGYO_I_KETA_KMK_CD.TabIndex = 0
        Me.txtBUGYO_I_KETA_KMK_CD.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'SpinButton2
        '
        Me.SpinButton2.Name = "SpinButton2"
        '
        'txtBUGYO_I_KETA_TORSK_CD
        '
        Me.txtBUGYO_I_KETA_TORSK_CD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtBUGYO_I_KETA_TORSK_CD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtBUGYO_I_KETA_TORSK_CD.Fields.IntegerPart.GroupSeparator = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBUGYO_I_KETA_TORSK_CD.Fields.IntegerPart.MinDigits = 1
        Me.txtBUGYO_I_KETA_TORSK_CD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtBUGYO_I_KETA_TORSK_CD.HighlightText = True
        Me.txtBUGYO_I_KETA_TORSK_CD.Location = New System.Drawing.Point(167, 72)
        Me.txtBUGYO_I_KETA_TORSK_CD.Name = "txtBUGYO_I_KETA_TORSK_CD"
        Me.txtBUGYO_I_KETA_TORSK_CD.orgDisableArrowKeys = False
        Me.txtBUGYO_I_KETA_TORSK_CD.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtBUGYO_I_KETA_TORSK_CD.orgMaxValue = New Decimal(New Integer() {13, 0, 0, 0})
        Me.txtBUGYO_I_KETA_TORSK_CD.orgMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.GcShortcut1.SetShortcuts(Me.txtBUGYO_I_KETA_TORSK_CD, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtBUGYO_I_KETA_TORSK_CD, Me.txtBUGYO_I_KETA_TORSK_CD, Me.txtBUGYO_I_KETA_TORSK_CD, Me.txtBUGYO_I_KETA_TORSK_CD}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtBUGYO_I_KETA_TORSK_CD.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton5})
        Me.txtBUGYO_I_KETA_TORSK_CD.Size = New System.Drawing.Size(84, 19)
        Me.txtBUGYO_I_KETA_TORSK_CD.TabIndex = 3
        Me.txtBUGYO_I_KETA_TORSK_CD.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'SpinButton5
        '
        Me.SpinButton5.Name = "SpinButton5"
        '
        'lblTitleBUGYO_I_KETA_HJO_CD
        '
        Me.lblTitleBUGYO_I_KETA_HJO_CD.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleBUGYO_I_KETA_HJO_CD.Location = New System.Drawing.Point(10, 26)
        Me.lblTitleBUGYO_I_KETA_HJO_CD.Name = "lblTitleBUGYO_I_KETA_HJO_CD"
        Me.lblTitleBUGYO_I_KETA_HJO_CD.Size = New System.Drawing.Size(157, 19)
        Me.lblTitleBUGYO_I_KETA_HJO_CD.TabIndex = 11
        Me.lblTitleBUGYO_I_KETA_HJO_CD.Text = "補助科目コード桁数"
        Me.lblTitleBUGYO_I_KETA_HJO_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBUGYO_I_KETA_TORSK_CD
        '
        Me.lblBUGYO_I_KETA_TORSK_CD.AutoSize = True
        Me.lblBUGYO_I_KETA_TORSK_CD.Location = New System.Drawing.Point(257, 75)
        Me.lblBUGYO_I_KETA_TORSK_CD.Name = "lblBUGYO_I_KETA_TORSK_CD"
        Me.lblBUGYO_I_KETA_TORSK_CD.Size = New System.Drawing.Size(35, 13)
        Me.lblBUGYO_I_KETA_TORSK_CD.TabIndex = 18
        Me.lblBUGYO_I_KETA_TORSK_CD.Text = "説明"
        '
        'lblBUGYO_I_KETA_HJO_CD
        '
        Me.lblBUGYO_I_KETA_HJO_CD.AutoSize = True
        Me.lblBUGYO_I_KETA_HJO_CD.Location = New System.Drawing.Point(257, 29)
        Me.lblBUGYO_I_KETA_HJO_CD.Name = "lblBUGYO_I_KETA_HJO_CD"
        Me.lblBUGYO_I_KETA_HJO_CD.Size = New System.Drawing.Size(35, 13)
        Me.lblBUGYO_I_KETA_HJO_CD.TabIndex = 12
        Me.lblBUGYO_I_KETA_HJO_CD.Text = "説明"
        '
        'lblTitleBUGYO_I_KETA_TORSK_CD
        '
        Me.lblTitleBUGYO_I_KETA_TORSK_CD.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleBUGYO_I_KETA_TORSK_CD.Location = New System.Drawing.Point(10, 72)
        Me.lblTitleBUGYO_I_KETA_TORSK_CD.Name = "lblTitleBUGYO_I_KETA_TORSK_CD"
        Me.lblTitleBUGYO_I_KETA_TORSK_CD.Size = New System.Drawing.Size(157, 19)
        Me.lblTitleBUGYO_I_KETA_TORSK_CD.TabIndex = 17
        Me.lblTitleBUGYO_I_KETA_TORSK_CD.Text = "取引先コード桁数"
        Me.lblTitleBUGYO_I_KETA_TORSK_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBUGYO_I_KETA_HJO_CD
        '
        Me.txtBUGYO_I_KETA_HJO_CD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtBUGYO_I_KETA_HJO_CD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtBUGYO_I_KETA_HJO_CD.Fields.IntegerPart.GroupSeparator = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBUGYO_I_KETA_HJO_CD.Fields.IntegerPart.MinDigits = 1
        Me.txtBUGYO_I_KETA_HJO_CD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtBUGYO_I_KETA_HJO_CD.HighlightText = True
        Me.txtBUGYO_I_KETA_HJO_CD.Location = New System.Drawing.Point(167, 26)
        Me.txtBUGYO_I_KETA_HJO_CD.Name = "txtBUGYO_I_KETA_HJO_CD"
        Me.txtBUGYO_I_KETA_HJO_CD.orgDisableArrowKeys = False
        Me.txtBUGYO_I_KETA_HJO_CD.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtBUGYO_I_KETA_HJO_CD.orgMaxValue = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtBUGYO_I_KETA_HJO_CD.orgMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.GcShortcut1.SetShortcuts(Me.txtBUGYO_I_KETA_HJO_CD, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtBUGYO_I_KETA_HJO_CD, Me.txtBUGYO_I_KETA_HJO_CD, Me.txtBUGYO_I_KETA_HJO_CD, Me.txtBUGYO_I_KETA_HJO_CD}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtBUGYO_I_KETA_HJO_CD.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton3})
        Me.txtBUGYO_I_KETA_HJO_CD.Size = New System.Drawing.Size(84, 19)
        Me.txtBUGYO_I_KETA_HJO_CD.TabIndex = 1
        Me.txtBUGYO_I_KETA_HJO_CD.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'SpinButton3
        '
        Me.SpinButton3.Name = "SpinButton3"
        '
        'txtBUGYO_I_KETA_BMN_CD
        '
        Me.txtBUGYO_I_KETA_BMN_CD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtBUGYO_I_KETA_BMN_CD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtBUGYO_I_KETA_BMN_CD.Fields.IntegerPart.GroupSeparator = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBUGYO_I_KETA_BMN_CD.Fields.IntegerPart.MinDigits = 1
        Me.txtBUGYO_I_KETA_BMN_CD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtBUGYO_I_KETA_BMN_CD.HighlightText = True
        Me.txtBUGYO_I_KETA_BMN_CD.Location = New System.Drawing.Point(167, 49)
        Me.txtBUGYO_I_KETA_BMN_CD.Name = "txtBUGYO_I_KETA_BMN_CD"
        Me.txtBUGYO_I_KETA_BMN_CD.orgDisableArrowKeys = False
        Me.txtBUGYO_I_KETA_BMN_CD.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtBUGYO_I_KETA_BMN_CD.orgMaxValue = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtBUGYO_I_KETA_BMN_CD.orgMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.GcShortcut1.SetShortcuts(Me.txtBUGYO_I_KETA_BMN_CD, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtBUGYO_I_KETA_BMN_CD, Me.txtBUGYO_I_KETA_BMN_CD, Me.txtBUGYO_I_KETA_BMN_CD, Me.txtBUGYO_I_KETA_BMN_CD}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtBUGYO_I_KETA_BMN_CD.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton4})
        Me.txtBUGYO_I_KETA_BMN_CD.Size = New System.Drawing.Size(84, 19)
        Me.txtBUGYO_I_KETA_BMN_CD.TabIndex = 2
        Me.txtBUGYO_I_KETA_BMN_CD.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'SpinButton4
        '
        Me.SpinButton4.Name = "SpinButton4"
        '
        'lblTitleBUGYO_I_KETA_BMN_CD
        '
        Me.lblTitleBUGYO_I_KETA_BMN_CD.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleBUGYO_I_KETA_BMN_CD.Location = New System.Drawing.Point(10, 49)
        Me.lblTitleBUGYO_I_KETA_BMN_CD.Name = "lblTitleBUGYO_I_KETA_BMN_CD"
        Me.lblTitleBUGYO_I_KETA_BMN_CD.Size = New System.Drawing.Size(157, 19)
        Me.lblTitleBUGYO_I_KETA_BMN_CD.TabIndex = 14
        Me.lblTitleBUGYO_I_KETA_BMN_CD.Text = "部門コード桁数"
        Me.lblTitleBUGYO_I_KETA_BMN_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBUGYO_I_KETA_BMN_CD
        '
        Me.lblBUGYO_I_KETA_BMN_CD.AutoSize = True
        Me.lblBUGYO_I_KETA_BMN_CD.Location = New System.Drawing.Point(257, 52)
        Me.lblBUGYO_I_KETA_BMN_CD.Name = "lblBUGYO_I_KETA_BMN_CD"
        Me.lblBUGYO_I_KETA_BMN_CD.Size = New System.Drawing.Size(35, 13)
        Me.lblBUGYO_I_KETA_BMN_CD.TabIndex = 15
        Me.lblBUGYO_I_KETA_BMN_CD.Text = "説明"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblTitleKAIKEI_SOFT)
        Me.Panel1.Controls.Add(Me.cboKAIKEI_SOFT)
        Me.Panel1.Controls.Add(Me.lblTitleSIWAKE_HIN_SYU_KIHON)
        Me.Panel1.Controls.Add(Me.lblTitleTENKIKYOKA_KBN)
        Me.Panel1.Controls.Add(Me.lblKAIKEI_SOFT)
        Me.Panel1.Controls.Add(Me.lblTitleAKAKUROTENKI_KBN)
        Me.Panel1.Controls.Add(Me.cboSIWAKE_HIN_SYU_KIHON)
        Me.Panel1.Controls.Add(Me.lblSIWAKE_BMN)
        Me.Panel1.Controls.Add(Me.cboTENKIKYOKA_KBN)
        Me.Panel1.Controls.Add(Me.lblAKAKUROTENKI_KBN)
        Me.Panel1.Controls.Add(Me.lblSIWAKE_HIN_SYU_KIHON)
        Me.Panel1.Controls.Add(Me.lblTitleSIWAKE_BMN)
        Me.Panel1.Controls.Add(Me.lblTENKIKYOKA_KBN)
        Me.Panel1.Controls.Add(Me.cboAKAKUROTENKI_KBN)
        Me.Panel1.Controls.Add(Me.cboSIWAKE_BMN)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(683, 174)
        Me.Panel1.TabIndex = 0
        '
        'lblTitleKAIKEI_SOFT
        '
        Me.lblTitleKAIKEI_SOFT.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleKAIKEI_SOFT.Location = New System.Drawing.Point(15, 20)
        Me.lblTitleKAIKEI_SOFT.Name = "lblTitleKAIKEI_SOFT"
        Me.lblTitleKAIKEI_SOFT.Size = New System.Drawing.Size(132, 19)
        Me.lblTitleKAIKEI_SOFT.TabIndex = 1
        Me.lblTitleKAIKEI_SOFT.Text = "連動会計ソフト"
        Me.lblTitleKAIKEI_SOFT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKAIKEI_SOFT
        '
        Me.cboKAIKEI_SOFT.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboKAIKEI_SOFT.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKAIKEI_SOFT.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKAIKEI_SOFT.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKAIKEI_SOFT.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKAIKEI_SOFT.DropDown.AllowDrop = False
        Me.cboKAIKEI_SOFT.DropDown.AllowResize = False
        Me.cboKAIKEI_SOFT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKAIKEI_SOFT.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboKAIKEI_SOFT.ForeColor = System.Drawing.Color.Black
        Me.cboKAIKEI_SOFT.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKAIKEI_SOFT.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKAIKEI_SOFT.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKAIKEI_SOFT.ListHeaderPane.Visible = False
        Me.cboKAIKEI_SOFT.Location = New System.Drawing.Point(147, 20)
        Me.cboKAIKEI_SOFT.Name = "cboKAIKEI_SOFT"
        Me.cboKAIKEI_SOFT.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKAIKEI_SOFT.ReadOnly = True
        Me.cboKAIKEI_SOFT.Size = New System.Drawing.Size(120, 19)
        Me.cboKAIKEI_SOFT.TabIndex = 0
        '
        'lblTitleSIWAKE_HIN_SYU_KIHON
        '
        Me.lblTitleSIWAKE_HIN_SYU_KIHON.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleSIWAKE_HIN_SYU_KIHON.Location = New System.Drawing.Point(15, 142)
        Me.lblTitleSIWAKE_HIN_SYU_KIHON.Name = "lblTitleSIWAKE_HIN_SYU_KIHON"
        Me.lblTitleSIWAKE_HIN_SYU_KIHON.Size = New System.Drawing.Size(132, 19)
        Me.lblTitleSIWAKE_HIN_SYU_KIHON.TabIndex = 1
        Me.lblTitleSIWAKE_HIN_SYU_KIHON.Text = "基本料の科目設定"
        Me.lblTitleSIWAKE_HIN_SYU_KIHON.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitleTENKIKYOKA_KBN
        '
        Me.lblTitleTENKIKYOKA_KBN.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleTENKIKYOKA_KBN.Location = New System.Drawing.Point(15, 110)
        Me.lblTitleTENKIKYOKA_KBN.Name = "lblTitleTENKIKYOKA_KBN"
        Me.lblTitleTENKIKYOKA_KBN.Size = New System.Drawing.Size(132, 19)
        Me.lblTitleTENKIKYOKA_KBN.TabIndex = 1
        Me.lblTitleTENKIKYOKA_KBN.Text = "転記済修正"
        Me.lblTitleTENKIKYOKA_KBN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKAIKEI_SOFT
        '
        Me.lblKAIKEI_SOFT.AutoSize = True
        Me.lblKAIKEI_SOFT.Location = New System.Drawing.Point(273, 23)
        Me.lblKAIKEI_SOFT.Name = "lblKAIKEI_SOFT"
        Me.lblKAIKEI_SOFT.Size = New System.Drawing.Size(35, 13)
        Me.lblKAIKEI_SOFT.TabIndex = 1
        Me.lblKAIKEI_SOFT.Text = "説明"
        '
        'lblTitleAKAKUROTENKI_KBN
        '
        Me.lblTitleAKAKUROTENKI_KBN.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleAKAKUROTENKI_KBN.Location = New System.Drawing.Point(15, 80)
        Me.lblTitleAKAKUROTENKI_KBN.Name = "lblTitleAKAKUROTENKI_KBN"
        Me.lblTitleAKAKUROTENKI_KBN.Size = New System.Drawing.Size(132, 19)
        Me.lblTitleAKAKUROTENKI_KBN.TabIndex = 1
        Me.lblTitleAKAKUROTENKI_KBN.Text = "赤黒転記する"
        Me.lblTitleAKAKUROTENKI_KBN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSIWAKE_HIN_SYU_KIHON
        '
        Me.cboSIWAKE_HIN_SYU_KIHON.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboSIWAKE_HIN_SYU_KIHON.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSIWAKE_HIN_SYU_KIHON.DropDown.AllowResize = False
        Me.cboSIWAKE_HIN_SYU_KIHON.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSIWAKE_HIN_SYU_KIHON.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboSIWAKE_HIN_SYU_KIHON.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem1.Value = "しない"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        ListItem1.Tag = "0"
        SubItem2.Value = "する"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        ListItem2.Tag = "1"
        Me.cboSIWAKE_HIN_SYU_KIHON.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboSIWAKE_HIN_SYU_KIHON.ListHeaderPane.Visible = False
        Me.cboSIWAKE_HIN_SYU_KIHON.Location = New System.Drawing.Point(147, 142)
        Me.cboSIWAKE_HIN_SYU_KIHON.Name = "cboSIWAKE_HIN_SYU_KIHON"
        Me.cboSIWAKE_HIN_SYU_KIHON.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSIWAKE_HIN_SYU_KIHON.Size = New System.Drawing.Size(120, 19)
        Me.cboSIWAKE_HIN_SYU_KIHON.TabIndex = 4
        '
        'lblSIWAKE_BMN
        '
        Me.lblSIWAKE_BMN.AutoSize = True
        Me.lblSIWAKE_BMN.Location = New System.Drawing.Point(273, 53)
        Me.lblSIWAKE_BMN.Name = "lblSIWAKE_BMN"
        Me.lblSIWAKE_BMN.Size = New System.Drawing.Size(35, 13)
        Me.lblSIWAKE_BMN.TabIndex = 1
        Me.lblSIWAKE_BMN.Text = "説明"
        '
        'cboTENKIKYOKA_KBN
        '
        Me.cboTENKIKYOKA_KBN.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboTENKIKYOKA_KBN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTENKIKYOKA_KBN.DropDown.AllowResize = False
        Me.cboTENKIKYOKA_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTENKIKYOKA_KBN.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboTENKIKYOKA_KBN.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem3.Value = "しない"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        ListItem3.Tag = "0"
        SubItem4.Value = "する"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        ListItem4.Tag = "1"
        Me.cboTENKIKYOKA_KBN.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4})
        Me.cboTENKIKYOKA_KBN.ListHeaderPane.Visible = False
        Me.cboTENKIKYOKA_KBN.Location = New System.Drawing.Point(147, 110)
        Me.cboTENKIKYOKA_KBN.Name = "cboTENKIKYOKA_KBN"
        Me.cboTENKIKYOKA_KBN.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTENKIKYOKA_KBN.Size = New System.Drawing.Size(120, 19)
        Me.cboTENKIKYOKA_KBN.TabIndex = 3
        '
        'lblAKAKUROTENKI_KBN
        '
        Me.lblAKAKUROTENKI_KBN.AutoSize = True
        Me.lblAKAKUROTENKI_KBN.Location = New System.Drawing.Point(273, 83)
        Me.lblAKAKUROTENKI_KBN.Name = "lblAKAKUROTENKI_KBN"
        Me.lblAKAKUROTENKI_KBN.Size = New System.Drawing.Size(35, 13)
        Me.lblAKAKUROTENKI_KBN.TabIndex = 1
        Me.lblAKAKUROTENKI_KBN.Text = "説明"
        '
        'lblSIWAKE_HIN_SYU_KIHON
        '
        Me.lblSIWAKE_HIN_SYU_KIHON.AutoSize = True
        Me.lblSIWAKE_HIN_SYU_KIHON.Location = New System.Drawing.Point(273, 145)
        Me.lblSIWAKE_HIN_SYU_KIHON.Name = "lblSIWAKE_HIN_SYU_KIHON"
        Me.lblSIWAKE_HIN_SYU_KIHON.Size = New System.Drawing.Size(35, 13)
        Me.lblSIWAKE_HIN_SYU_KIHON.TabIndex = 1
        Me.lblSIWAKE_HIN_SYU_KIHON.Text = "説明"
        '
        'lblTitleSIWAKE_BMN
        '
        Me.lblTitleSIWAKE_BMN.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleSIWAKE_BMN.Location = New System.Drawing.Point(15, 50)
        Me.lblTitleSIWAKE_BMN.Name = "lblTitleSIWAKE_BMN"
        Me.lblTitleSIWAKE_BMN.Size = New System.Drawing.Size(132, 19)
        Me.lblTitleSIWAKE_BMN.TabIndex = 1
        Me.lblTitleSIWAKE_BMN.Text = "仕訳部門使用"
        Me.lblTitleSIWAKE_BMN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTENKIKYOKA_KBN
        '
        Me.lblTENKIKYOKA_KBN.AutoSize = True
        Me.lblTENKIKYOKA_KBN.Location = New System.Drawing.Point(273, 113)
        Me.lblTENKIKYOKA_KBN.Name = "lblTENKIKYOKA_KBN"
        Me.lblTENKIKYOKA_KBN.Size = New System.Drawing.Size(35, 13)
        Me.lblTENKIKYOKA_KBN.TabIndex = 1
        Me.lblTENKIKYOKA_KBN.Text = "説明"
        '
        'cboAKAKUROTENKI_KBN
        '
        Me.cboAKAKUROTENKI_KBN.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboAKAKUROTENKI_KBN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboAKAKUROTENKI_KBN.DropDown.AllowResize = False
        Me.cboAKAKUROTENKI_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAKAKUROTENKI_KBN.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboAKAKUROTENKI_KBN.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem5.Value = "しない"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        ListItem5.Tag = "0"
        SubItem6.Value = "する"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        ListItem6.Tag = "1"
        Me.cboAKAKUROTENKI_KBN.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem5, ListItem6})
        Me.cboAKAKUROTENKI_KBN.ListHeaderPane.Visible = False
        Me.cboAKAKUROTENKI_KBN.Location = New System.Drawing.Point(147, 80)
        Me.cboAKAKUROTENKI_KBN.Name = "cboAKAKUROTENKI_KBN"
        Me.cboAKAKUROTENKI_KBN.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboAKAKUROTENKI_KBN.Size = New System.Drawing.Size(120, 19)
        Me.cboAKAKUROTENKI_KBN.TabIndex = 2
        '
        'cboSIWAKE_BMN
        '
        Me.cboSIWAKE_BMN.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboSIWAKE_BMN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSIWAKE_BMN.DropDown.AllowResize = False
        Me.cboSIWAKE_BMN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSIWAKE_BMN.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboSIWAKE_BMN.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem7.Value = "しない"
        ListItem7.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem7})
        ListItem7.Tag = "0"
        SubItem8.Value = "する"
        ListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem8})
        ListItem8.Tag = "1"
        Me.cboSIWAKE_BMN.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem7, ListItem8})
        Me.cboSIWAKE_BMN.ListHeaderPane.Visible = False
        Me.cboSIWAKE_BMN.Location = New System.Drawing.Point(147, 50)
        Me.cboSIWAKE_BMN.Name = "cboSIWAKE_BMN"
        Me.cboSIWAKE_BMN.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSIWAKE_BMN.Size = New System.Drawing.Size(120, 19)
        Me.cboSIWAKE_BMN.TabIndex = 1
        '
        'pnlHyoji
        '
        Me.pnlHyoji.Controls.Add(Me.Label27)
        Me.pnlHyoji.Controls.Add(Me.lblWEB_REPORT_OP_DBUserNm)
        Me.pnlHyoji.Controls.Add(Me.txtWEB_REPORT_OP_DBUserNm)
        Me.pnlHyoji.Controls.Add(Me.lblTitleWEB_REPORT_OP_DBUserNm)
        Me.pnlHyoji.Controls.Add(Me.lblWEB_REPORT_OP_DBNm)
        Me.pnlHyoji.Controls.Add(Me.txtWEB_REPORT_OP_DBNm)
        Me.pnlHyoji.Controls.Add(Me.lblTitleWEB_REPORT_OP_DBNm)
        Me.pnlHyoji.Controls.Add(Me.lblWEB_REPORT_OP_ServerNm)
        Me.pnlHyoji.Controls.Add(Me.txtWEB_REPORT_OP_ServerNm)
        Me.pnlHyoji.Controls.Add(Me.lblTitleWEB_REPORT_OP_ServerNm)
        Me.pnlHyoji.Controls.Add(Me.lblWEB_REPORT_OP_KeiyakuId)
        Me.pnlHyoji.Controls.Add(Me.txtWEB_REPORT_OP_KeiyakuId)
        Me.pnlHyoji.Controls.Add(Me.lblTitleWEB_REPORT_OP_KeiyakuId)
        Me.pnlHyoji.Controls.Add(Me.lblWEB_REPORT_OPTION)
        Me.pnlHyoji.Controls.Add(Me.cboWEB_REPORT_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblTitleWEB_REPORT_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblOpelogSaveMo)
        Me.pnlHyoji.Controls.Add(Me.Label14)
        Me.pnlHyoji.Controls.Add(Me.txtOpelogSaveMo)
        Me.pnlHyoji.Controls.Add(Me.lblTitleOpelogSaveMo)
        Me.pnlHyoji.Controls.Add(Me.lblFAQ_Url)
        Me.pnlHyoji.Controls.Add(Me.txtFAQ_UserId)
        Me.pnlHyoji.Controls.Add(Me.txtFAQ_VerNo)
        Me.pnlHyoji.Controls.Add(Me.Label3)
        Me.pnlHyoji.Controls.Add(Me.Label2)
        Me.pnlHyoji.Controls.Add(Me.spdHyoji)
        Me.pnlHyoji.Controls.Add(Me.Label4)
        Me.pnlHyoji.Controls.Add(Me.Label1)
        Me.pnlHyoji.Controls.Add(Me.lblW_SIR_AUTO_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblFB_HIKI_NYUKIN_OPTION)
        Me.pnlHyoji.Controls.Add(Me.cboW_SIR_AUTO_OPTION)
        Me.pnlHyoji.Controls.Add(Me.cboFB_HIKI_NYUKIN_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblTitleW_SIR_AUTO_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblTitleFB_HIKI_NYUKIN_OPTION)
        Me.pnlHyoji.Controls.Add(Me.cboOPTION_SIR_KANRI)
        Me.pnlHyoji.Controls.Add(Me.cboHANDY_OPTION)
        Me.pnlHyoji.Controls.Add(Me.cboMIHARAI_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblTitleOPTION_SIR_KANRI)
        Me.pnlHyoji.Controls.Add(Me.lblOPTION_SIR_KANRI)
        Me.pnlHyoji.Controls.Add(Me.lblTitleHANDY_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblHANDY_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblMIHARAI_OPTION)
        Me.pnlHyoji.Controls.Add(Me.lblTitleMIHARAI_OPTION)
        Me.pnlHyoji.Location = New System.Drawing.Point(136, 74)
        Me.pnlHyoji.Name = "pnlHyoji"
        Me.pnlHyoji.Size = New System.Drawing.Size(717, 410)
        Me.pnlHyoji.TabIndex = 22
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(26, 277)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(140, 13)
        Me.Label27.TabIndex = 116
        Me.Label27.Text = "WebReportオプション"
        '
        'lblWEB_REPORT_OP_DBUserNm
        '
        Me.lblWEB_REPORT_OP_DBUserNm.AutoSize = True
        Me.lblWEB_REPORT_OP_DBUserNm.Location = New System.Drawing.Point(458, 388)
        Me.lblWEB_REPORT_OP_DBUserNm.Name = "lblWEB_REPORT_OP_DBUserNm"
        Me.lblWEB_REPORT_OP_DBUserNm.Size = New System.Drawing.Size(35, 13)
        Me.lblWEB_REPORT_OP_DBUserNm.TabIndex = 115
        Me.lblWEB_REPORT_OP_DBUserNm.Text = "説明"
        '
        'txtWEB_REPORT_OP_DBUserNm
        '
        Me.txtWEB_REPORT_OP_DBUserNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtWEB_REPORT_OP_DBUserNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtWEB_REPORT_OP_DBUserNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtWEB_REPORT_OP_DBUserNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWEB_REPORT_OP_DBUserNm.DropDown.AllowDrop = False
        Me.txtWEB_REPORT_OP_DBUserNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtWEB_REPORT_OP_DBUserNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtWEB_REPORT_OP_DBUserNm.Format = "Aa9#"
        Me.txtWEB_REPORT_OP_DBUserNm.HighlightText = True
        Me.txtWEB_REPORT_OP_DBUserNm.Location = New System.Drawing.Point(213, 385)
        Me.txtWEB_REPORT_OP_DBUserNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtWEB_REPORT_OP_DBUserNm.Name = "txtWEB_REPORT_OP_DBUserNm"
        Me.GcShortcut1.SetShortcuts(Me.txtWEB_REPORT_OP_DBUserNm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtWEB_REPORT_OP_DBUserNm}, New String() {"ShortcutClear"}))
        Me.txtWEB_REPORT_OP_DBUserNm.Size = New System.Drawing.Size(239, 19)
        Me.txtWEB_REPORT_OP_DBUserNm.TabIndex = 57
        '
        'lblTitleWEB_REPORT_OP_DBUserNm
        '
        Me.lblTitleWEB_REPORT_OP_DBUserNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleWEB_REPORT_OP_DBUserNm.Location = New System.Drawing.Point(26, 385)
        Me.lblTitleWEB_REPORT_OP_DBUserNm.Name = "lblTitleWEB_REPORT_OP_DBUserNm"
        Me.lblTitleWEB_REPORT_OP_DBUserNm.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleWEB_REPORT_OP_DBUserNm.TabIndex = 113
        Me.lblTitleWEB_REPORT_OP_DBUserNm.Text = "WebReportDBアカウント名"
        Me.lblTitleWEB_REPORT_OP_DBUserNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWEB_REPORT_OP_DBNm
        '
        Me.lblWEB_REPORT_OP_DBNm.AutoSize = True
        Me.lblWEB_REPORT_OP_DBNm.Location = New System.Drawing.Point(458, 365)
        Me.lblWEB_REPORT_OP_DBNm.Name = "lblWEB_REPORT_OP_DBNm"
        Me.lblWEB_REPORT_OP_DBNm.Size = New System.Drawing.Size(35, 13)
        Me.lblWEB_REPORT_OP_DBNm.TabIndex = 112
        Me.lblWEB_REPORT_OP_DBNm.Text = "説明"
        '
        'txtWEB_REPORT_OP_DBNm
        '
        Me.txtWEB_REPORT_OP_DBNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtWEB_REPORT_OP_DBNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtWEB_REPORT_OP_DBNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtWEB_REPORT_OP_DBNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWEB_REPORT_OP_DBNm.DropDown.AllowDrop = False
        Me.txtWEB_REPORT_OP_DBNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtWEB_REPORT_OP_DBNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtWEB_REPORT_OP_DBNm.Format = "Aa9#"
        Me.txtWEB_REPORT_OP_DBNm.HighlightText = True
        Me.txtWEB_REPORT_OP_DBNm.Location = New System.Drawing.Point(213, 362)
        Me.txtWEB_REPORT_OP_DBNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtWEB_REPORT_OP_DBNm.Name = "txtWEB_REPORT_OP_DBNm"
        Me.GcShortcut1.SetShortcuts(Me.txtWEB_REPORT_OP_DBNm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtWEB_REPORT_OP_DBNm}, New String() {"ShortcutClear"}))
        Me.txtWEB_REPORT_OP_DBNm.Size = New System.Drawing.Size(239, 19)
        Me.txtWEB_REPORT_OP_DBNm.TabIndex = 56
        '
        'lblTitleWEB_REPORT_OP_DBNm
        '
        Me.lblTitleWEB_REPORT_OP_DBNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleWEB_REPORT_OP_DBNm.Location = New System.Drawing.Point(26, 362)
        Me.lblTitleWEB_REPORT_OP_DBNm.Name = "lblTitleWEB_REPORT_OP_DBNm"
        Me.lblTitleWEB_REPORT_OP_DBNm.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleWEB_REPORT_OP_DBNm.TabIndex = 110
        Me.lblTitleWEB_REPORT_OP_DBNm.Text = "WebReportDB名"
        Me.lblTitleWEB_REPORT_OP_DBNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWEB_REPORT_OP_ServerNm
        '
        Me.lblWEB_REPORT_OP_ServerNm.AutoSize = True
        Me.lblWEB_REPORT_OP_ServerNm.Location = New System.Drawing.Point(458, 342)
        Me.lblWEB_REPORT_OP_ServerNm.Name = "lblWEB_REPORT_OP_ServerNm"
        Me.lblWEB_REPORT_OP_ServerNm.Size = New System.Drawing.Size(35, 13)
        Me.lblWEB_REPORT_OP_ServerNm.TabIndex = 109
        Me.lblWEB_REPORT_OP_ServerNm.Text = "説明"
        '
        'txtWEB_REPORT_OP_ServerNm
        '
        Me.txtWEB_REPORT_OP_ServerNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtWEB_REPORT_OP_ServerNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtWEB_REPORT_OP_ServerNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtWEB_REPORT_OP_ServerNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWEB_REPORT_OP_ServerNm.DropDown.AllowDrop = False
        Me.txtWEB_REPORT_OP_ServerNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtWEB_REPORT_OP_ServerNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtWEB_REPORT_OP_ServerNm.Format = "Aa9#"
        Me.txtWEB_REPORT_OP_ServerNm.HighlightText = True
        Me.txtWEB_REPORT_OP_ServerNm.Location = New System.Drawing.Point(213, 339)
        Me.txtWEB_REPORT_OP_ServerNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtWEB_REPORT_OP_ServerNm.Name = "txtWEB_REPORT_OP_ServerNm"
        Me.GcShortcut1.SetShortcuts(Me.txtWEB_REPORT_OP_ServerNm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtWEB_REPORT_OP_ServerNm}, New String() {"ShortcutClear"}))
        Me.txtWEB_REPORT_OP_ServerNm.Size = New System.Drawing.Size(239, 19)
        Me.txtWEB_REPORT_OP_ServerNm.TabIndex = 55
        '
        'lblTitleWEB_REPORT_OP_ServerNm
        '
        Me.lblTitleWEB_REPORT_OP_ServerNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleWEB_REPORT_OP_ServerNm.Location = New System.Drawing.Point(26, 339)
        Me.lblTitleWEB_REPORT_OP_ServerNm.Name = "lblTitleWEB_REPORT_OP_ServerNm"
        Me.lblTitleWEB_REPORT_OP_ServerNm.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleWEB_REPORT_OP_ServerNm.TabIndex = 107
        Me.lblTitleWEB_REPORT_OP_ServerNm.Text = "WebReportサーバ名"
        Me.lblTitleWEB_REPORT_OP_ServerNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWEB_REPORT_OP_KeiyakuId
        '
        Me.lblWEB_REPORT_OP_KeiyakuId.AutoSize = True
        Me.lblWEB_REPORT_OP_KeiyakuId.Location = New System.Drawing.Point(338, 319)
        Me.lblWEB_REPORT_OP_KeiyakuId.Name = "lblWEB_REPORT_OP_KeiyakuId"
        Me.lblWEB_REPORT_OP_KeiyakuId.Size = New System.Drawing.Size(35, 13)
        Me.lblWEB_REPORT_OP_KeiyakuId.TabIndex = 106
        Me.lblWEB_REPORT_OP_KeiyakuId.Text = "説明"
        '
        'txtWEB_REPORT_OP_KeiyakuId
        '
        Me.txtWEB_REPORT_OP_KeiyakuId.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtWEB_REPORT_OP_KeiyakuId.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtWEB_REPORT_OP_KeiyakuId.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtWEB_REPORT_OP_KeiyakuId.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWEB_REPORT_OP_KeiyakuId.DropDown.AllowDrop = False
        Me.txtWEB_REPORT_OP_KeiyakuId.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtWEB_REPORT_OP_KeiyakuId.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtWEB_REPORT_OP_KeiyakuId.Format = "Aa9"
        Me.txtWEB_REPORT_OP_KeiyakuId.HighlightText = True
        Me.txtWEB_REPORT_OP_KeiyakuId.Location = New System.Drawing.Point(213, 316)
        Me.txtWEB_REPORT_OP_KeiyakuId.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtWEB_REPORT_OP_KeiyakuId.Name = "txtWEB_REPORT_OP_KeiyakuId"
        Me.GcShortcut1.SetShortcuts(Me.txtWEB_REPORT_OP_KeiyakuId, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtWEB_REPORT_OP_KeiyakuId}, New String() {"ShortcutClear"}))
        Me.txtWEB_REPORT_OP_KeiyakuId.Size = New System.Drawing.Size(71, 19)
        Me.txtWEB_REPORT_OP_KeiyakuId.TabIndex = 54
        '
        'lblTitleWEB_REPORT_OP_KeiyakuId
        '
        Me.lblTitleWEB_REPORT_OP_KeiyakuId.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleWEB_REPORT_OP_KeiyakuId.Location = New System.Drawing.Point(26, 316)
        Me.lblTitleWEB_REPORT_OP_KeiyakuId.Name = "lblTitleWEB_REPORT_OP_KeiyakuId"
        Me.lblTitleWEB_REPORT_OP_KeiyakuId.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleWEB_REPORT_OP_KeiyakuId.TabIndex = 104
        Me.lblTitleWEB_REPORT_OP_KeiyakuId.Text = "WebReport契約者ID"
        Me.lblTitleWEB_REPORT_OP_KeiyakuId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWEB_REPORT_OPTION
        '
        Me.lblWEB_REPORT_OPTION.AutoSize = True
        Me.lblWEB_REPORT_OPTION.Location = New System.Drawing.Point(338, 296)
        Me.lblWEB_REPORT_OPTION.Name = "lblWEB_REPORT_OPTION"
        Me.lblWEB_REPORT_OPTION.Size = New System.Drawing.Size(35, 13)
        Me.lblWEB_REPORT_OPTION.TabIndex = 103
        Me.lblWEB_REPORT_OPTION.Text = "説明"
        '
        'cboWEB_REPORT_OPTION
        '
        Me.cboWEB_REPORT_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboWEB_REPORT_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboWEB_REPORT_OPTION.DropDown.AllowResize = False
        Me.cboWEB_REPORT_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWEB_REPORT_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboWEB_REPORT_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem9.Value = "しない"
        ListItem9.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem9})
        ListItem9.Tag = "0"
        SubItem10.Value = "する"
        ListItem10.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem10})
        ListItem10.Tag = "1"
        Me.cboWEB_REPORT_OPTION.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem9, ListItem10})
        Me.cboWEB_REPORT_OPTION.ListHeaderPane.Visible = False
        Me.cboWEB_REPORT_OPTION.Location = New System.Drawing.Point(213, 293)
        Me.cboWEB_REPORT_OPTION.Name = "cboWEB_REPORT_OPTION"
        Me.cboWEB_REPORT_OPTION.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboWEB_REPORT_OPTION.Size = New System.Drawing.Size(120, 19)
        Me.cboWEB_REPORT_OPTION.TabIndex = 53
        '
        'lblTitleWEB_REPORT_OPTION
        '
        Me.lblTitleWEB_REPORT_OPTION.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleWEB_REPORT_OPTION.Location = New System.Drawing.Point(26, 293)
        Me.lblTitleWEB_REPORT_OPTION.Name = "lblTitleWEB_REPORT_OPTION"
        Me.lblTitleWEB_REPORT_OPTION.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleWEB_REPORT_OPTION.TabIndex = 102
        Me.lblTitleWEB_REPORT_OPTION.Text = "WebReportオプション"
        Me.lblTitleWEB_REPORT_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOpelogSaveMo
        '
        Me.lblOpelogSaveMo.AutoSize = True
        Me.lblOpelogSaveMo.Location = New System.Drawing.Point(337, 164)
        Me.lblOpelogSaveMo.Name = "lblOpelogSaveMo"
        Me.lblOpelogSaveMo.Size = New System.Drawing.Size(35, 13)
        Me.lblOpelogSaveMo.TabIndex = 34
        Me.lblOpelogSaveMo.Text = "説明"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(288, 164)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "ヶ月"
        '
        'txtOpelogSaveMo
        '
        Me.txtOpelogSaveMo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtOpelogSaveMo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtOpelogSaveMo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtOpelogSaveMo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtOpelogSaveMo.DropDown.AllowDrop = False
        Me.txtOpelogSaveMo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtOpelogSaveMo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtOpelogSaveMo.Format = "9"
        Me.txtOpelogSaveMo.HighlightText = True
        Me.txtOpelogSaveMo.Location = New System.Drawing.Point(211, 161)
        Me.txtOpelogSaveMo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtOpelogSaveMo.Name = "txtOpelogSaveMo"
        Me.GcShortcut1.SetShortcuts(Me.txtOpelogSaveMo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtOpelogSaveMo}, New String() {"ShortcutClear"}))
        Me.txtOpelogSaveMo.Size = New System.Drawing.Size(71, 19)
        Me.txtOpelogSaveMo.TabIndex = 32
        '
        'lblTitleOpelogSaveMo
        '
        Me.lblTitleOpelogSaveMo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleOpelogSaveMo.Location = New System.Drawing.Point(24, 161)
        Me.lblTitleOpelogSaveMo.Name = "lblTitleOpelogSaveMo"
        Me.lblTitleOpelogSaveMo.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleOpelogSaveMo.TabIndex = 31
        Me.lblTitleOpelogSaveMo.Text = "操作ログ保持期間"
        Me.lblTitleOpelogSaveMo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFAQ_Url
        '
        Me.lblFAQ_Url.AutoSize = True
        Me.lblFAQ_Url.Location = New System.Drawing.Point(216, 250)
        Me.lblFAQ_Url.Name = "lblFAQ_Url"
        Me.lblFAQ_Url.Size = New System.Drawing.Size(77, 13)
        Me.lblFAQ_Url.TabIndex = 52
        Me.lblFAQ_Url.TabStop = True
        Me.lblFAQ_Url.Text = "LinkLabel1"
        '
        'txtFAQ_UserId
        '
        Me.txtFAQ_UserId.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtFAQ_UserId.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtFAQ_UserId.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtFAQ_UserId.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFAQ_UserId.DropDown.AllowDrop = False
        Me.txtFAQ_UserId.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtFAQ_UserId.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtFAQ_UserId.Format = "H"
        Me.txtFAQ_UserId.HighlightText = True
        Me.txtFAQ_UserId.Location = New System.Drawing.Point(211, 223)
        Me.txtFAQ_UserId.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtFAQ_UserId.Name = "txtFAQ_UserId"
        Me.txtFAQ_UserId.Size = New System.Drawing.Size(71, 19)
        Me.txtFAQ_UserId.TabIndex = 51
        '
        'txtFAQ_VerNo
        '
        Me.txtFAQ_VerNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtFAQ_VerNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtFAQ_VerNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtFAQ_VerNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFAQ_VerNo.DropDown.AllowDrop = False
        Me.txtFAQ_VerNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtFAQ_VerNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtFAQ_VerNo.Format = "9"
        Me.txtFAQ_VerNo.HighlightText = True
        Me.txtFAQ_VerNo.Location = New System.Drawing.Point(211, 200)
        Me.txtFAQ_VerNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtFAQ_VerNo.Name = "txtFAQ_VerNo"
        Me.GcShortcut1.SetShortcuts(Me.txtFAQ_VerNo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtFAQ_VerNo}, New String() {"ShortcutClear"}))
        Me.txtFAQ_VerNo.Size = New System.Drawing.Size(71, 19)
        Me.txtFAQ_VerNo.TabIndex = 50
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 185)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "FAQ"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(24, 223)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(186, 19)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "ユーザID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'spdHyoji
        '
        Me.spdHyoji.AccessibleDescription = "spdHyoji, Sheet1, Row 0, Column 0, SEIQ_SIM_YMD"
        Me.spdHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdHyoji.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdHyoji.HorizontalScrollBar.Name = ""
        ScrollBarRenderer3.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        ScrollBarRenderer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ScrollBarRenderer3.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        ScrollBarRenderer3.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdHyoji.HorizontalScrollBar.Renderer = ScrollBarRenderer3
        Me.spdHyoji.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdHyoji.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdHyoji.Location = New System.Drawing.Point(459, 47)
        Me.spdHyoji.Name = "spdHyoji"
        Me.spdHyoji.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdHyoji.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdHyoji_Sheet1})
        Me.spdHyoji.Size = New System.Drawing.Size(737, 184)
        Me.spdHyoji.TabIndex = 100
        Me.spdHyoji.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdHyoji.VerticalScrollBar.Name = ""
        ScrollBarRenderer4.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        ScrollBarRenderer4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ScrollBarRenderer4.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        ScrollBarRenderer4.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdHyoji.VerticalScrollBar.Renderer = ScrollBarRenderer4
        Me.spdHyoji.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdHyoji.Visible = False
        '
        'spdHyoji_Sheet1
        '
        Me.spdHyoji_Sheet1.Reset()
        Me.spdHyoji_Sheet1.SheetName = "Sheet1"
        Me.spdHyoji_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdHyoji_Sheet1.RowCount = 4
        Me.spdHyoji_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdHyoji_Sheet1.Cells.Get(0, 0).Value = "SEIQ_SIM_YMD"
        Me.spdHyoji_Sheet1.Cells.Get(1, 0).Value = "SHA_SIM_YMD"
        Me.spdHyoji_Sheet1.Cells.Get(2, 0).Value = "DLT_LOG_YMD"
        Me.spdHyoji_Sheet1.Cells.Get(3, 0).Value = "DLT_SETL_YMD"
        Me.spdHyoji_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "運用設定キー"
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "項目名"
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "設定値（非表示）"
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "設定値"
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "変更後の設定値（非表示）"
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "説明"
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "変更可否"
        Me.spdHyoji_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "設定画面表示可否"
        Me.spdHyoji_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdHyoji_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdHyoji_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdHyoji_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.Columns.Get(0).Label = "運用設定キー"
        Me.spdHyoji_Sheet1.Columns.Get(0).Width = 214.0!
        Me.spdHyoji_Sheet1.Columns.Get(1).Label = "項目名"
        Me.spdHyoji_Sheet1.Columns.Get(1).Width = 232.0!
        Me.spdHyoji_Sheet1.Columns.Get(3).Label = "設定値"
        Me.spdHyoji_Sheet1.Columns.Get(3).Width = 175.0!
        Me.spdHyoji_Sheet1.Columns.Get(5).Label = "説明"
        Me.spdHyoji_Sheet1.Columns.Get(5).Width = 643.0!
        Me.spdHyoji_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdHyoji_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdHyoji_Sheet1.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdHyoji_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdHyoji_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdHyoji_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdHyoji_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.Protect = True
        Me.spdHyoji_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdHyoji_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdHyoji_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdHyoji_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdHyoji_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdHyoji_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdHyoji_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdHyoji_Sheet1.SheetCornerStyle.Locked = False
        Me.spdHyoji_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdHyoji_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdHyoji_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdHyoji_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdHyoji_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdHyoji_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(24, 247)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 19)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "顧客別FAQサーチURL"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(24, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 19)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "バージョンNo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblW_SIR_AUTO_OPTION
        '
        Me.lblW_SIR_AUTO_OPTION.AutoSize = True
        Me.lblW_SIR_AUTO_OPTION.Location = New System.Drawing.Point(337, 125)
        Me.lblW_SIR_AUTO_OPTION.Name = "lblW_SIR_AUTO_OPTION"
        Me.lblW_SIR_AUTO_OPTION.Size = New System.Drawing.Size(35, 13)
        Me.lblW_SIR_AUTO_OPTION.TabIndex = 21
        Me.lblW_SIR_AUTO_OPTION.Text = "説明"
        Me.lblW_SIR_AUTO_OPTION.Visible = False
        '
        'lblFB_HIKI_NYUKIN_OPTION
        '
        Me.lblFB_HIKI_NYUKIN_OPTION.AutoSize = True
        Me.lblFB_HIKI_NYUKIN_OPTION.Location = New System.Drawing.Point(337, 103)
        Me.lblFB_HIKI_NYUKIN_OPTION.Name = "lblFB_HIKI_NYUKIN_OPTION"
        Me.lblFB_HIKI_NYUKIN_OPTION.Size = New System.Drawing.Size(35, 13)
        Me.lblFB_HIKI_NYUKIN_OPTION.TabIndex = 21
        Me.lblFB_HIKI_NYUKIN_OPTION.Text = "説明"
        Me.lblFB_HIKI_NYUKIN_OPTION.Visible = False
        '
        'cboW_SIR_AUTO_OPTION
        '
        Me.cboW_SIR_AUTO_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboW_SIR_AUTO_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboW_SIR_AUTO_OPTION.DropDown.AllowResize = False
        Me.cboW_SIR_AUTO_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboW_SIR_AUTO_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboW_SIR_AUTO_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem11.Value = "しない"
        ListItem11.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem11})
        ListItem11.Tag = "0"
        SubItem12.Value = "する"
        ListItem12.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem12})
        ListItem12.Tag = "1"
        Me.cboW_SIR_AUTO_OPTION.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem11, ListItem12})
        Me.cboW_SIR_AUTO_OPTION.ListHeaderPane.Visible = False
        Me.cboW_SIR_AUTO_OPTION.Location = New System.Drawing.Point(212, 122)
        Me.cboW_SIR_AUTO_OPTION.Name = "cboW_SIR_AUTO_OPTION"
        Me.cboW_SIR_AUTO_OPTION.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboW_SIR_AUTO_OPTION.Size = New System.Drawing.Size(120, 19)
        Me.cboW_SIR_AUTO_OPTION.TabIndex = 4
        '
        'cboFB_HIKI_NYUKIN_OPTION
        '
        Me.cboFB_HIKI_NYUKIN_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboFB_HIKI_NYUKIN_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboFB_HIKI_NYUKIN_OPTION.DropDown.AllowResize = False
        Me.cboFB_HIKI_NYUKIN_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFB_HIKI_NYUKIN_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboFB_HIKI_NYUKIN_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem13.Value = "しない"
        ListItem13.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem13})
        ListItem13.Tag = "0"
        SubItem14.Value = "する"
        ListItem14.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem14})
        ListItem14.Tag = "1"
        Me.cboFB_HIKI_NYUKIN_OPTION.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem13, ListItem14})
        Me.cboFB_HIKI_NYUKIN_OPTION.ListHeaderPane.Visible = False
        Me.cboFB_HIKI_NYUKIN_OPTION.Location = New System.Drawing.Point(212, 100)
        Me.cboFB_HIKI_NYUKIN_OPTION.Name = "cboFB_HIKI_NYUKIN_OPTION"
        Me.cboFB_HIKI_NYUKIN_OPTION.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboFB_HIKI_NYUKIN_OPTION.Size = New System.Drawing.Size(120, 19)
        Me.cboFB_HIKI_NYUKIN_OPTION.TabIndex = 3
        '
        'lblTitleW_SIR_AUTO_OPTION
        '
        Me.lblTitleW_SIR_AUTO_OPTION.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleW_SIR_AUTO_OPTION.Location = New System.Drawing.Point(25, 122)
        Me.lblTitleW_SIR_AUTO_OPTION.Name = "lblTitleW_SIR_AUTO_OPTION"
        Me.lblTitleW_SIR_AUTO_OPTION.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleW_SIR_AUTO_OPTION.TabIndex = 20
        Me.lblTitleW_SIR_AUTO_OPTION.Text = "仕入自動計上オプション"
        Me.lblTitleW_SIR_AUTO_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitleFB_HIKI_NYUKIN_OPTION
        '
        Me.lblTitleFB_HIKI_NYUKIN_OPTION.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleFB_HIKI_NYUKIN_OPTION.Location = New System.Drawing.Point(25, 100)
        Me.lblTitleFB_HIKI_NYUKIN_OPTION.Name = "lblTitleFB_HIKI_NYUKIN_OPTION"
        Me.lblTitleFB_HIKI_NYUKIN_OPTION.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleFB_HIKI_NYUKIN_OPTION.TabIndex = 20
        Me.lblTitleFB_HIKI_NYUKIN_OPTION.Text = "FB引落・入金オプション"
        Me.lblTitleFB_HIKI_NYUKIN_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboOPTION_SIR_KANRI
        '
        Me.cboOPTION_SIR_KANRI.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboOPTION_SIR_KANRI.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboOPTION_SIR_KANRI.DropDown.AllowResize = False
        Me.cboOPTION_SIR_KANRI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOPTION_SIR_KANRI.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboOPTION_SIR_KANRI.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem15.Value = "しない"
        ListItem15.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem15})
        ListItem15.Tag = "0"
        SubItem16.Value = "する"
        ListItem16.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem16})
        ListItem16.Tag = "1"
        Me.cboOPTION_SIR_KANRI.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem15, ListItem16})
        Me.cboOPTION_SIR_KANRI.ListHeaderPane.Visible = False
        Me.cboOPTION_SIR_KANRI.Location = New System.Drawing.Point(212, 33)
        Me.cboOPTION_SIR_KANRI.Name = "cboOPTION_SIR_KANRI"
        Me.cboOPTION_SIR_KANRI.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboOPTION_SIR_KANRI.Size = New System.Drawing.Size(120, 19)
        Me.cboOPTION_SIR_KANRI.TabIndex = 0
        '
        'cboHANDY_OPTION
        '
        Me.cboHANDY_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboHANDY_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHANDY_OPTION.DropDown.AllowResize = False
        Me.cboHANDY_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHANDY_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboHANDY_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem17.Value = "しない"
        ListItem17.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem17})
        ListItem17.Tag = "0"
        SubItem18.Value = "する"
        ListItem18.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem18})
        ListItem18.Tag = "1"
        Me.cboHANDY_OPTION.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem17, ListItem18})
        Me.cboHANDY_OPTION.ListHeaderPane.Visible = False
        Me.cboHANDY_OPTION.Location = New System.Drawing.Point(212, 78)
        Me.cboHANDY_OPTION.Name = "cboHANDY_OPTION"
        Me.cboHANDY_OPTION.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHANDY_OPTION.Size = New System.Drawing.Size(120, 19)
        Me.cboHANDY_OPTION.TabIndex = 2
        Me.cboHANDY_OPTION.Visible = False
        '
        'cboMIHARAI_OPTION
        '
        Me.cboMIHARAI_OPTION.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboMIHARAI_OPTION.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboMIHARAI_OPTION.DropDown.AllowResize = False
        Me.cboMIHARAI_OPTION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMIHARAI_OPTION.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.cboMIHARAI_OPTION.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem19.Value = "しない"
        ListItem19.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem19})
        ListItem19.Tag = "0"
        SubItem20.Value = "する"
        ListItem20.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem20})
        ListItem20.Tag = "1"
        Me.cboMIHARAI_OPTION.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem19, ListItem20})
        Me.cboMIHARAI_OPTION.ListHeaderPane.Visible = False
        Me.cboMIHARAI_OPTION.Location = New System.Drawing.Point(212, 56)
        Me.cboMIHARAI_OPTION.Name = "cboMIHARAI_OPTION"
        Me.cboMIHARAI_OPTION.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboMIHARAI_OPTION.Size = New System.Drawing.Size(120, 19)
        Me.cboMIHARAI_OPTION.TabIndex = 1
        '
        'lblTitleOPTION_SIR_KANRI
        '
        Me.lblTitleOPTION_SIR_KANRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleOPTION_SIR_KANRI.Location = New System.Drawing.Point(25, 33)
        Me.lblTitleOPTION_SIR_KANRI.Name = "lblTitleOPTION_SIR_KANRI"
        Me.lblTitleOPTION_SIR_KANRI.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleOPTION_SIR_KANRI.TabIndex = 15
        Me.lblTitleOPTION_SIR_KANRI.Text = "仕入管理オプション"
        Me.lblTitleOPTION_SIR_KANRI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOPTION_SIR_KANRI
        '
        Me.lblOPTION_SIR_KANRI.AutoSize = True
        Me.lblOPTION_SIR_KANRI.Location = New System.Drawing.Point(338, 36)
        Me.lblOPTION_SIR_KANRI.Name = "lblOPTION_SIR_KANRI"
        Me.lblOPTION_SIR_KANRI.Size = New System.Drawing.Size(35, 13)
        Me.lblOPTION_SIR_KANRI.TabIndex = 12
        Me.lblOPTION_SIR_KANRI.Text = "説明"
        '
        'lblTitleHANDY_OPTION
        '
        Me.lblTitleHANDY_OPTION.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleHANDY_OPTION.Location = New System.Drawing.Point(25, 78)
        Me.lblTitleHANDY_OPTION.Name = "lblTitleHANDY_OPTION"
        Me.lblTitleHANDY_OPTION.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleHANDY_OPTION.TabIndex = 16
        Me.lblTitleHANDY_OPTION.Text = "ハンディ連携オプション"
        Me.lblTitleHANDY_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTitleHANDY_OPTION.Visible = False
        '
        'lblHANDY_OPTION
        '
        Me.lblHANDY_OPTION.AutoSize = True
        Me.lblHANDY_OPTION.Location = New System.Drawing.Point(338, 81)
        Me.lblHANDY_OPTION.Name = "lblHANDY_OPTION"
        Me.lblHANDY_OPTION.Size = New System.Drawing.Size(35, 13)
        Me.lblHANDY_OPTION.TabIndex = 13
        Me.lblHANDY_OPTION.Text = "説明"
        Me.lblHANDY_OPTION.Visible = False
        '
        'lblMIHARAI_OPTION
        '
        Me.lblMIHARAI_OPTION.AutoSize = True
        Me.lblMIHARAI_OPTION.Location = New System.Drawing.Point(338, 59)
        Me.lblMIHARAI_OPTION.Name = "lblMIHARAI_OPTION"
        Me.lblMIHARAI_OPTION.Size = New System.Drawing.Size(35, 13)
        Me.lblMIHARAI_OPTION.TabIndex = 14
        Me.lblMIHARAI_OPTION.Text = "説明"
        '
        'lblTitleMIHARAI_OPTION
        '
        Me.lblTitleMIHARAI_OPTION.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleMIHARAI_OPTION.Location = New System.Drawing.Point(25, 56)
        Me.lblTitleMIHARAI_OPTION.Name = "lblTitleMIHARAI_OPTION"
        Me.lblTitleMIHARAI_OPTION.Size = New System.Drawing.Size(186, 19)
        Me.lblTitleMIHARAI_OPTION.TabIndex = 17
        Me.lblTitleMIHARAI_OPTION.Text = "未払金オプション"
        Me.lblTitleMIHARAI_OPTION.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GcShortcut1
        '
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 458)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(972, 28)
        Me.pnlSetumei.TabIndex = 25
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(972, 28)
        Me.lblSetumei.TabIndex = 47
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSonota
        '
        Me.pnlSonota.Controls.Add(Me.GroupBox3)
        Me.pnlSonota.Controls.Add(Me.GroupBox1)
        Me.pnlSonota.Controls.Add(Me.Label13)
        Me.pnlSonota.Location = New System.Drawing.Point(142, 71)
        Me.pnlSonota.Name = "pnlSonota"
        Me.pnlSonota.Size = New System.Drawing.Size(474, 212)
        Me.pnlSonota.TabIndex = 26
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.chkNykNebiDenku_Siyo_2)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.chkNykNebiDenku_Siyo_1)
        Me.GroupBox3.Controls.Add(Me.txtNykNebiDenku_Rm_2)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtNykNebiDenku_Rm_1)
        Me.GroupBox3.Location = New System.Drawing.Point(19, 118)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(478, 73)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "値引型　値引入金と同じ動作をする伝区を２つ追加できます"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "追加２："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "追加１："
        '
        'chkNykNebiDenku_Siyo_2
        '
        Me.chkNykNebiDenku_Siyo_2.AutoSize = True
        Me.chkNykNebiDenku_Siyo_2.Location = New System.Drawing.Point(87, 46)
        Me.chkNykNebiDenku_Siyo_2.Name = "chkNykNebiDenku_Siyo_2"
        Me.chkNykNebiDenku_Siyo_2.Size = New System.Drawing.Size(82, 17)
        Me.chkNykNebiDenku_Siyo_2.TabIndex = 2
        Me.chkNykNebiDenku_Siyo_2.Text = "使用する"
        Me.chkNykNebiDenku_Siyo_2.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(174, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 19)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "伝区略名"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkNykNebiDenku_Siyo_1
        '
        Me.chkNykNebiDenku_Siyo_1.AutoSize = True
        Me.chkNykNebiDenku_Siyo_1.Location = New System.Drawing.Point(87, 24)
        Me.chkNykNebiDenku_Siyo_1.Name = "chkNykNebiDenku_Siyo_1"
        Me.chkNykNebiDenku_Siyo_1.Size = New System.Drawing.Size(82, 17)
        Me.chkNykNebiDenku_Siyo_1.TabIndex = 0
        Me.chkNykNebiDenku_Siyo_1.Text = "使用する"
        Me.chkNykNebiDenku_Siyo_1.UseVisualStyleBackColor = True
        '
        'txtNykNebiDenku_Rm_2
        '
        Me.txtNykNebiDenku_Rm_2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtNykNebiDenku_Rm_2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtNykNebiDenku_Rm_2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtNykNebiDenku_Rm_2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNykNebiDenku_Rm_2.DropDown.AllowDrop = False
        Me.txtNykNebiDenku_Rm_2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtNykNebiDenku_Rm_2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtNykNebiDenku_Rm_2.HighlightText = True
        Me.txtNykNebiDenku_Rm_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNykNebiDenku_Rm_2.Location = New System.Drawing.Point(256, 44)
        Me.txtNykNebiDenku_Rm_2.MaxLength = 6
        Me.txtNykNebiDenku_Rm_2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNykNebiDenku_Rm_2.Name = "txtNykNebiDenku_Rm_2"
        Me.txtNykNebiDenku_Rm_2.Size = New System.Drawing.Size(71, 19)
        Me.txtNykNebiDenku_Rm_2.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(174, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 19)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "伝区略名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNykNebiDenku_Rm_1
        '
        Me.txtNykNebiDenku_Rm_1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtNykNebiDenku_Rm_1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtNykNebiDenku_Rm_1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtNykNebiDenku_Rm_1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNykNebiDenku_Rm_1.DropDown.AllowDrop = False
        Me.txtNykNebiDenku_Rm_1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtNykNebiDenku_Rm_1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtNykNebiDenku_Rm_1.HighlightText = True
        Me.txtNykNebiDenku_Rm_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNykNebiDenku_Rm_1.Location = New System.Drawing.Point(256, 22)
        Me.txtNykNebiDenku_Rm_1.MaxLength = 6
        Me.txtNykNebiDenku_Rm_1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNykNebiDenku_Rm_1.Name = "txtNykNebiDenku_Rm_1"
        Me.txtNykNebiDenku_Rm_1.Size = New System.Drawing.Size(71, 19)
        Me.txtNykNebiDenku_Rm_1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkNykFuriDenku_Siyo_2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtNykFuriDenku_Rm_2)
        Me.GroupBox1.Controls.Add(Me.chkNykFuriDenku_Siyo_1)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtNykFuriDenku_Rm_1)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(478, 73)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "振込型　振込入金と同じ動作をする伝区を２つ追加できます"
        '
        'chkNykFuriDenku_Siyo_2
        '
        Me.chkNykFuriDenku_Siyo_2.AutoSize = True
        Me.chkNykFuriDenku_Siyo_2.Location = New System.Drawing.Point(87, 46)
        Me.chkNykFuriDenku_Siyo_2.Name = "chkNykFuriDenku_Siyo_2"
        Me.chkNykFuriDenku_Siyo_2.Size = New System.Drawing.Size(82, 17)
        Me.chkNykFuriDenku_Siyo_2.TabIndex = 2
        Me.chkNykFuriDenku_Siyo_2.Text = "使用する"
        Me.chkNykFuriDenku_Siyo_2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(174, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 19)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "伝区略名"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "追加２："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "追加１："
        '
        'txtNykFuriDenku_Rm_2
        '
        Me.txtNykFuriDenku_Rm_2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtNykFuriDenku_Rm_2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtNykFuriDenku_Rm_2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtNykFuriDenku_Rm_2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNykFuriDenku_Rm_2.DropDown.AllowDrop = False
        Me.txtNykFuriDenku_Rm_2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtNykFuriDenku_Rm_2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtNykFuriDenku_Rm_2.HighlightText = True
        Me.txtNykFuriDenku_Rm_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNykFuriDenku_Rm_2.Location = New System.Drawing.Point(256, 44)
        Me.txtNykFuriDenku_Rm_2.MaxLength = 6
        Me.txtNykFuriDenku_Rm_2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNykFuriDenku_Rm_2.Name = "txtNykFuriDenku_Rm_2"
        Me.txtNykFuriDenku_Rm_2.Size = New System.Drawing.Size(71, 19)
        Me.txtNykFuriDenku_Rm_2.TabIndex = 3
        '
        'chkNykFuriDenku_Siyo_1
        '
        Me.chkNykFuriDenku_Siyo_1.AutoSize = True
        Me.chkNykFuriDenku_Siyo_1.Location = New System.Drawing.Point(87, 24)
        Me.chkNykFuriDenku_Siyo_1.Name = "chkNykFuriDenku_Siyo_1"
        Me.chkNykFuriDenku_Siyo_1.Size = New System.Drawing.Size(82, 17)
        Me.chkNykFuriDenku_Siyo_1.TabIndex = 0
        Me.chkNykFuriDenku_Siyo_1.Text = "使用する"
        Me.chkNykFuriDenku_Siyo_1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(174, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 19)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "伝区略名"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNykFuriDenku_Rm_1
        '
        Me.txtNykFuriDenku_Rm_1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtNykFuriDenku_Rm_1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Enable
        Me.txtNykFuriDenku_Rm_1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtNykFuriDenku_Rm_1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNykFuriDenku_Rm_1.DropDown.AllowDrop = False
        Me.txtNykFuriDenku_Rm_1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtNykFuriDenku_Rm_1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtNykFuriDenku_Rm_1.HighlightText = True
        Me.txtNykFuriDenku_Rm_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNykFuriDenku_Rm_1.Location = New System.Drawing.Point(256, 22)
        Me.txtNykFuriDenku_Rm_1.MaxLength = 6
        Me.txtNykFuriDenku_Rm_1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNykFuriDenku_Rm_1.Name = "txtNykFuriDenku_Rm_1"
        Me.txtNykFuriDenku_Rm_1.Size = New System.Drawing.Size(71, 19)
        Me.txtNykFuriDenku_Rm_1.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "入金伝区"
        '
        'FRM_C15_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(976, 566)
        Me.Name = "FRM_C15_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlSentaku.ResumeLayout(False)
        CType(Me.FpSpread1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SheetView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDefault.ResumeLayout(False)
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKaikei.ResumeLayout(False)
        Me.grpBugyo.ResumeLayout(False)
        Me.pnlBugyoI.ResumeLayout(False)
        Me.pnlBugyoI.PerformLayout()
        CType(Me.txtBUGYO_I_KETA_DENNO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBUGYO_I_KETA_KMK_CD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBUGYO_I_KETA_TORSK_CD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBUGYO_I_KETA_HJO_CD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBUGYO_I_KETA_BMN_CD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboKAIKEI_SOFT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSIWAKE_HIN_SYU_KIHON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTENKIKYOKA_KBN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAKAKUROTENKI_KBN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSIWAKE_BMN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHyoji.ResumeLayout(False)
        Me.pnlHyoji.PerformLayout()
        CType(Me.txtWEB_REPORT_OP_DBUserNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWEB_REPORT_OP_DBNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWEB_REPORT_OP_ServerNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWEB_REPORT_OP_KeiyakuId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWEB_REPORT_OPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOpelogSaveMo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFAQ_UserId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFAQ_VerNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdHyoji, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdHyoji_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboW_SIR_AUTO_OPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFB_HIKI_NYUKIN_OPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOPTION_SIR_KANRI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHANDY_OPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMIHARAI_OPTION, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSonota.ResumeLayout(False)
        Me.pnlSonota.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.txtNykNebiDenku_Rm_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNykNebiDenku_Rm_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtNykFuriDenku_Rm_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNykFuriDenku_Rm_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
