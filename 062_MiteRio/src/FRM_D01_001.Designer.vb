Partial Class FRM_D01_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DateHourDisplayField1 As GrapeCity.Win.Editors.Fields.DateHourDisplayField = New GrapeCity.Win.Editors.Fields.DateHourDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMinuteDisplayField1 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateHourField1 As GrapeCity.Win.Editors.Fields.DateHourField = New GrapeCity.Win.Editors.Fields.DateHourField()
        Dim DateLiteralField1 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateMinuteField1 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Dim ListHeader2 As GrapeCity.Win.Editors.ListHeader = New GrapeCity.Win.Editors.ListHeader()
        Dim ItemTemplate1 As GrapeCity.Win.Editors.ItemTemplate = New GrapeCity.Win.Editors.ItemTemplate()
        Dim ItemTemplate2 As GrapeCity.Win.Editors.ItemTemplate = New GrapeCity.Win.Editors.ItemTemplate()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType6 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.lblJyuRelayFl = New System.Windows.Forms.Label()
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtMitNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblMitNo_Title = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtTokskNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.lblTokskSime = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.txtTokskNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_9 = New System.Windows.Forms.Panel()
        Me.txtNounyuKigenCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton13 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtNounyuKigenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblNounyuKigen_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_8 = New System.Windows.Forms.Panel()
        Me.txtYukoKigenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTorihiki_Title = New System.Windows.Forms.Label()
        Me.txtYukoKigenCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton16 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtTorihikiCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton15 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblYukoKigen_Title = New System.Windows.Forms.Label()
        Me.txtTorihikiNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlHdLine_7 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.txtTekiCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtTekiNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlHdLine_6 = New System.Windows.Forms.Panel()
        Me.txtKenmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.lblTokskTno_Title = New System.Windows.Forms.Label()
        Me.txtTokskTno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.txtHaitTime = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.txtStartYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblHaitTime_Title = New System.Windows.Forms.Label()
        Me.lblHaitYmd_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblStartYmd_Title = New System.Windows.Forms.Label()
        Me.txtHaitYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.txtTelNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtGenbaNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblGenba_Title = New System.Windows.Forms.Label()
        Me.lblTelNo_Title = New System.Windows.Forms.Label()
        Me.txtGenbaNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtGenbaCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.txtJyuKakudo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblJyuKakudo_Title = New System.Windows.Forms.Label()
        Me.pnlMitState = New System.Windows.Forms.Panel()
        Me.radMitState_Kari = New MiteRio.Ctl_ColorRadio()
        Me.radMitState_Sit = New MiteRio.Ctl_ColorRadio()
        Me.radMitState_Mit = New MiteRio.Ctl_ColorRadio()
        Me.lblMitState_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlSokuden = New System.Windows.Forms.Panel()
        Me.chkSokuden_Mit = New MiteRio.Ctl_ColorCheck()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.cboEditor_IdleKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_KanriNo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Kazei = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_HenkKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_HaitKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorStr_Cd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboEditor_Tani = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Hinsyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Denku = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorStr_Nm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblGokeiKin = New System.Windows.Forms.Label()
        Me.lblZeiOffSum = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblZeiOffSum_Title = New System.Windows.Forms.Label()
        Me.lblKihonSum = New System.Windows.Forms.Label()
        Me.lblKihonSum_Title = New System.Windows.Forms.Label()
        Me.lblOtherSum = New System.Windows.Forms.Label()
        Me.lblOtherSum_Title = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblJurSum = New System.Windows.Forms.Label()
        Me.lblJurSum_Title = New System.Windows.Forms.Label()
        Me.txtZeiSum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblZeiSum_Title = New System.Windows.Forms.Label()
        Me.lblArariRitu = New System.Windows.Forms.Label()
        Me.lblArariRitu_Title = New System.Windows.Forms.Label()
        Me.lblArariGak = New System.Windows.Forms.Label()
        Me.lblArariGak_Title = New System.Windows.Forms.Label()
        Me.lblRentalSum = New System.Windows.Forms.Label()
        Me.lblRentalSum_Title = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.mnuSpd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRowIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHint = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwKick_WithWait = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.bgwKick_NoWait = New System.ComponentModel.BackgroundWorker()
        Me.lblDenpyoInfo = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMitNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_9.SuspendLayout()
        CType(Me.txtNounyuKigenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuKigenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_8.SuspendLayout()
        CType(Me.txtYukoKigenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYukoKigenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihikiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihikiNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_7.SuspendLayout()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_6.SuspendLayout()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_5.SuspendLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_4.SuspendLayout()
        CType(Me.txtHaitTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_3.SuspendLayout()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_2.SuspendLayout()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenbaNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenbaNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.txtJyuKakudo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMitState.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.pnlSokuden.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.cboEditor_IdleKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_KanriNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_HenkKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_HaitKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        CType(Me.txtZeiSum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSpd.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 560)
        Me.pnlFoot.Size = New System.Drawing.Size(1421, 42)
        Me.pnlFoot.TabIndex = 3
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblDenpyoInfo, 0)
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF11
        '
        Me.btnF11.Text = "明細拡大"
        '
        'btnF8
        '
        Me.btnF8.Text = "修正"
        '
        'btnF10
        '
        Me.btnF10.Text = "伝票複写"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1421, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1421, 478)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(456, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(80, 8)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(1419, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblJyuRelayFl)
        Me.pnlKey.Controls.Add(Me.cboTaxProcFl)
        Me.pnlKey.Controls.Add(Me.txtMitNo)
        Me.pnlKey.Controls.Add(Me.lblMitNo_Title)
        Me.pnlKey.Controls.Add(Me.txtTokskCd)
        Me.pnlKey.Controls.Add(Me.txtTokskNm2)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.lblTokskSime)
        Me.pnlKey.Controls.Add(Me.lblToksk_Title)
        Me.pnlKey.Controls.Add(Me.txtTokskNm1)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1413, 45)
        Me.pnlKey.TabIndex = 0
        '
        'lblJyuRelayFl
        '
        Me.lblJyuRelayFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblJyuRelayFl.ForeColor = System.Drawing.Color.Black
        Me.lblJyuRelayFl.Location = New System.Drawing.Point(345, 1)
        Me.lblJyuRelayFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuRelayFl.Name = "lblJyuRelayFl"
        Me.lblJyuRelayFl.Size = New System.Drawing.Size(95, 19)
        Me.lblJyuRelayFl.TabIndex = 14
        Me.lblJyuRelayFl.Text = "受注済み"
        Me.lblJyuRelayFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTaxProcFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.DropDown.AllowResize = False
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTaxProcFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.ListHeaderPane.Visible = False
        Me.cboTaxProcFl.Location = New System.Drawing.Point(545, 1)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(125, 19)
        Me.cboTaxProcFl.Spin.Wrap = False
        Me.cboTaxProcFl.TabIndex = 4
        '
        'txtMitNo
        '
        Me.txtMitNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMitNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMitNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtMitNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMitNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMitNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMitNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMitNo.Format = "Aa9"
        Me.txtMitNo.HighlightText = True
        Me.txtMitNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMitNo.Location = New System.Drawing.Point(91, 1)
        Me.txtMitNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtMitNo.MaxLength = 9
        Me.txtMitNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtMitNo.Name = "txtMitNo"
        Me.txtMitNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtMitNo.Size = New System.Drawing.Size(90, 19)
        Me.txtMitNo.TabIndex = 0
        Me.txtMitNo.Text = "XXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblMitNo_Title
        '
        Me.lblMitNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMitNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMitNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblMitNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMitNo_Title.Name = "lblMitNo_Title"
        Me.lblMitNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMitNo_Title.TabIndex = 2
        Me.lblMitNo_Title.Text = "見積No"
        Me.lblMitNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.BackColor = System.Drawing.Color.White
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Format = "Aa9"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(91, 22)
        Me.txtTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton10})
        Me.txtTokskCd.Size = New System.Drawing.Size(135, 19)
        Me.txtTokskCd.TabIndex = 1
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton10
        '
        Me.DropDownButton10.Name = "DropDownButton10"
        '
        'txtTokskNm2
        '
        Me.txtTokskNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskNm2.HighlightText = True
        Me.txtTokskNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm2.Location = New System.Drawing.Point(519, 22)
        Me.txtTokskNm2.MaxLength = 40
        Me.txtTokskNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskNm2.Name = "txtTokskNm2"
        Me.txtTokskNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtTokskNm2.TabIndex = 3
        Me.txtTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblZeiKbn_Title
        '
        Me.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(454, 1)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 12
        Me.lblZeiKbn_Title.Text = "税処理区分"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskSime
        '
        Me.lblTokskSime.AutoSize = True
        Me.lblTokskSime.ForeColor = System.Drawing.Color.Black
        Me.lblTokskSime.Location = New System.Drawing.Point(679, 5)
        Me.lblTokskSime.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskSime.Name = "lblTokskSime"
        Me.lblTokskSime.Size = New System.Drawing.Size(49, 13)
        Me.lblTokskSime.TabIndex = 11
        Me.lblTokskSime.Text = "XX締め"
        Me.lblTokskSime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 4
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskNm1
        '
        Me.txtTokskNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskNm1.HighlightText = True
        Me.txtTokskNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm1.Location = New System.Drawing.Point(229, 22)
        Me.txtTokskNm1.MaxLength = 40
        Me.txtTokskNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskNm1.Name = "txtTokskNm1"
        Me.txtTokskNm1.Size = New System.Drawing.Size(290, 19)
        Me.txtTokskNm1.TabIndex = 2
        Me.txtTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1419, 210)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_9)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_8)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_7)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_6)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_5)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_4)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1413, 191)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_9
        '
        Me.pnlHdLine_9.Controls.Add(Me.txtNounyuKigenCd)
        Me.pnlHdLine_9.Controls.Add(Me.txtNounyuKigenNm)
        Me.pnlHdLine_9.Controls.Add(Me.lblNounyuKigen_Title)
        Me.pnlHdLine_9.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_9.Location = New System.Drawing.Point(0, 168)
        Me.pnlHdLine_9.Name = "pnlHdLine_9"
        Me.pnlHdLine_9.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_9.TabIndex = 8
        '
        'txtNounyuKigenCd
        '
        Me.txtNounyuKigenCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNounyuKigenCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNounyuKigenCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuKigenCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuKigenCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuKigenCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuKigenCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuKigenCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuKigenCd.Format = "Aa9"
        Me.txtNounyuKigenCd.HighlightText = True
        Me.txtNounyuKigenCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuKigenCd.Location = New System.Drawing.Point(91, 1)
        Me.txtNounyuKigenCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtNounyuKigenCd.MaxLength = 3
        Me.txtNounyuKigenCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuKigenCd.Name = "txtNounyuKigenCd"
        Me.txtNounyuKigenCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton13})
        Me.txtNounyuKigenCd.Size = New System.Drawing.Size(75, 19)
        Me.txtNounyuKigenCd.TabIndex = 0
        Me.txtNounyuKigenCd.Text = "XXX"
        '
        'DropDownButton13
        '
        Me.DropDownButton13.Name = "DropDownButton13"
        '
        'txtNounyuKigenNm
        '
        Me.txtNounyuKigenNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNounyuKigenNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNounyuKigenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuKigenNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuKigenNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuKigenNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuKigenNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuKigenNm.HighlightText = True
        Me.txtNounyuKigenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuKigenNm.Location = New System.Drawing.Point(166, 1)
        Me.txtNounyuKigenNm.MaxLength = 32
        Me.txtNounyuKigenNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuKigenNm.Name = "txtNounyuKigenNm"
        Me.txtNounyuKigenNm.Size = New System.Drawing.Size(235, 19)
        Me.txtNounyuKigenNm.TabIndex = 1
        Me.txtNounyuKigenNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫ"
        '
        'lblNounyuKigen_Title
        '
        Me.lblNounyuKigen_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyuKigen_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyuKigen_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblNounyuKigen_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyuKigen_Title.Name = "lblNounyuKigen_Title"
        Me.lblNounyuKigen_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyuKigen_Title.TabIndex = 5
        Me.lblNounyuKigen_Title.Text = "納入期限"
        Me.lblNounyuKigen_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_8
        '
        Me.pnlHdLine_8.Controls.Add(Me.txtYukoKigenNm)
        Me.pnlHdLine_8.Controls.Add(Me.lblTorihiki_Title)
        Me.pnlHdLine_8.Controls.Add(Me.txtYukoKigenCd)
        Me.pnlHdLine_8.Controls.Add(Me.txtTorihikiCd)
        Me.pnlHdLine_8.Controls.Add(Me.lblYukoKigen_Title)
        Me.pnlHdLine_8.Controls.Add(Me.txtTorihikiNm)
        Me.pnlHdLine_8.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_8.Location = New System.Drawing.Point(0, 147)
        Me.pnlHdLine_8.Name = "pnlHdLine_8"
        Me.pnlHdLine_8.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_8.TabIndex = 7
        '
        'txtYukoKigenNm
        '
        Me.txtYukoKigenNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtYukoKigenNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtYukoKigenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYukoKigenNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtYukoKigenNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtYukoKigenNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtYukoKigenNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtYukoKigenNm.HighlightText = True
        Me.txtYukoKigenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtYukoKigenNm.Location = New System.Drawing.Point(621, 1)
        Me.txtYukoKigenNm.MaxLength = 32
        Me.txtYukoKigenNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtYukoKigenNm.Name = "txtYukoKigenNm"
        Me.txtYukoKigenNm.Size = New System.Drawing.Size(235, 19)
        Me.txtYukoKigenNm.TabIndex = 3
        Me.txtYukoKigenNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫ"
        '
        'lblTorihiki_Title
        '
        Me.lblTorihiki_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTorihiki_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTorihiki_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTorihiki_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTorihiki_Title.Name = "lblTorihiki_Title"
        Me.lblTorihiki_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTorihiki_Title.TabIndex = 3
        Me.lblTorihiki_Title.Text = "取引方法"
        Me.lblTorihiki_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtYukoKigenCd
        '
        Me.txtYukoKigenCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtYukoKigenCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtYukoKigenCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtYukoKigenCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYukoKigenCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtYukoKigenCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtYukoKigenCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtYukoKigenCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtYukoKigenCd.Format = "Aa9"
        Me.txtYukoKigenCd.HighlightText = True
        Me.txtYukoKigenCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYukoKigenCd.Location = New System.Drawing.Point(545, 1)
        Me.txtYukoKigenCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtYukoKigenCd.MaxLength = 3
        Me.txtYukoKigenCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtYukoKigenCd.Name = "txtYukoKigenCd"
        Me.txtYukoKigenCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton16})
        Me.txtYukoKigenCd.Size = New System.Drawing.Size(75, 19)
        Me.txtYukoKigenCd.TabIndex = 2
        Me.txtYukoKigenCd.Text = "XXX"
        '
        'DropDownButton16
        '
        Me.DropDownButton16.Name = "DropDownButton16"
        '
        'txtTorihikiCd
        '
        Me.txtTorihikiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTorihikiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTorihikiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTorihikiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTorihikiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTorihikiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTorihikiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTorihikiCd.Format = "Aa9"
        Me.txtTorihikiCd.HighlightText = True
        Me.txtTorihikiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTorihikiCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTorihikiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTorihikiCd.MaxLength = 3
        Me.txtTorihikiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTorihikiCd.Name = "txtTorihikiCd"
        Me.txtTorihikiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton15})
        Me.txtTorihikiCd.Size = New System.Drawing.Size(75, 19)
        Me.txtTorihikiCd.TabIndex = 0
        Me.txtTorihikiCd.Text = "XXX"
        '
        'DropDownButton15
        '
        Me.DropDownButton15.Name = "DropDownButton15"
        '
        'lblYukoKigen_Title
        '
        Me.lblYukoKigen_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblYukoKigen_Title.ForeColor = System.Drawing.Color.Black
        Me.lblYukoKigen_Title.Location = New System.Drawing.Point(454, 1)
        Me.lblYukoKigen_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblYukoKigen_Title.Name = "lblYukoKigen_Title"
        Me.lblYukoKigen_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblYukoKigen_Title.TabIndex = 9
        Me.lblYukoKigen_Title.Text = "有効期限"
        Me.lblYukoKigen_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTorihikiNm
        '
        Me.txtTorihikiNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTorihikiNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTorihikiNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTorihikiNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTorihikiNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTorihikiNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTorihikiNm.HighlightText = True
        Me.txtTorihikiNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTorihikiNm.Location = New System.Drawing.Point(166, 1)
        Me.txtTorihikiNm.MaxLength = 32
        Me.txtTorihikiNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTorihikiNm.Name = "txtTorihikiNm"
        Me.txtTorihikiNm.Size = New System.Drawing.Size(235, 19)
        Me.txtTorihikiNm.TabIndex = 1
        Me.txtTorihikiNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫ"
        '
        'pnlHdLine_7
        '
        Me.pnlHdLine_7.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_7.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_7.Controls.Add(Me.btnMemo)
        Me.pnlHdLine_7.Controls.Add(Me.txtTekiCd)
        Me.pnlHdLine_7.Controls.Add(Me.txtTekiNm)
        Me.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_7.Location = New System.Drawing.Point(0, 126)
        Me.pnlHdLine_7.Name = "pnlHdLine_7"
        Me.pnlHdLine_7.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_7.TabIndex = 6
        '
        'lblMemo
        '
        Me.lblMemo.AutoEllipsis = True
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(551, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 4
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMemo.Visible = False
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(454, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(94, 21)
        Me.btnMemo.TabIndex = 2
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'txtTekiCd
        '
        Me.txtTekiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTekiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTekiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiCd.Format = "Aa9"
        Me.txtTekiCd.HighlightText = True
        Me.txtTekiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTekiCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTekiCd.MaxLength = 7
        Me.txtTekiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTekiCd.Name = "txtTekiCd"
        Me.txtTekiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtTekiCd.Size = New System.Drawing.Size(75, 19)
        Me.txtTekiCd.TabIndex = 0
        Me.txtTekiCd.Text = "XXXXQXX"
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'txtTekiNm
        '
        Me.txtTekiNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTekiNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm.HighlightText = True
        Me.txtTekiNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm.Location = New System.Drawing.Point(166, 1)
        Me.txtTekiNm.MaxLength = 40
        Me.txtTekiNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTekiNm.Name = "txtTekiNm"
        Me.txtTekiNm.Size = New System.Drawing.Size(290, 19)
        Me.txtTekiNm.TabIndex = 1
        Me.txtTekiNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'pnlHdLine_6
        '
        Me.pnlHdLine_6.Controls.Add(Me.txtKenmei)
        Me.pnlHdLine_6.Controls.Add(Me.lblKenmei_Title)
        Me.pnlHdLine_6.Controls.Add(Me.lblTokskTno_Title)
        Me.pnlHdLine_6.Controls.Add(Me.txtTokskTno)
        Me.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_6.Location = New System.Drawing.Point(0, 105)
        Me.pnlHdLine_6.Name = "pnlHdLine_6"
        Me.pnlHdLine_6.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_6.TabIndex = 5
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKenmei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKenmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKenmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(91, 1)
        Me.txtKenmei.MaxLength = 40
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(290, 19)
        Me.txtKenmei.TabIndex = 0
        Me.txtKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKenmei_Title.TabIndex = 0
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskTno_Title
        '
        Me.lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTno_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTokskTno_Title.Location = New System.Drawing.Point(454, 1)
        Me.lblTokskTno_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskTno_Title.Name = "lblTokskTno_Title"
        Me.lblTokskTno_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTokskTno_Title.TabIndex = 2
        Me.lblTokskTno_Title.Text = "先方注文No"
        Me.lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskTno
        '
        Me.txtTokskTno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskTno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskTno.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskTno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskTno.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskTno.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskTno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskTno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskTno.HighlightText = True
        Me.txtTokskTno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskTno.Location = New System.Drawing.Point(545, 1)
        Me.txtTokskTno.MaxLength = 20
        Me.txtTokskTno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Size = New System.Drawing.Size(150, 19)
        Me.txtTokskTno.TabIndex = 1
        Me.txtTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ"
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Controls.Add(Me.lblGotantou_Sama)
        Me.pnlHdLine_5.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_5.Controls.Add(Me.txtGotantou)
        Me.pnlHdLine_5.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_5.Controls.Add(Me.lblGotantou_Title)
        Me.pnlHdLine_5.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_5.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_5.Controls.Add(Me.txtTanCd)
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 84)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_5.TabIndex = 4
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(696, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 4
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGotantou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(545, 1)
        Me.txtGotantou.MaxLength = 20
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(150, 19)
        Me.txtGotantou.TabIndex = 1
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(454, 1)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotantou_Title.TabIndex = 2
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(321, 1)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(146, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 0
        Me.txtTanCd.Text = "XXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.txtHaitTime)
        Me.pnlHdLine_4.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_4.Controls.Add(Me.txtStartYmd)
        Me.pnlHdLine_4.Controls.Add(Me.lblHaitTime_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblHaitYmd_Title)
        Me.pnlHdLine_4.Controls.Add(Me.txtDenYmd)
        Me.pnlHdLine_4.Controls.Add(Me.lblStartYmd_Title)
        Me.pnlHdLine_4.Controls.Add(Me.txtHaitYmd)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_4.TabIndex = 3
        '
        'txtHaitTime
        '
        Me.txtHaitTime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHaitTime.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitTime.DisabledForeColor = System.Drawing.Color.Black
        DateHourDisplayField1.ShowLeadingZero = True
        DateLiteralDisplayField1.Text = ":"
        DateMinuteDisplayField1.ShowLeadingZero = True
        Me.txtHaitTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateHourDisplayField1, DateLiteralDisplayField1, DateMinuteDisplayField1})
        Me.txtHaitTime.DropDown.AllowDrop = False
        DateLiteralField1.Text = ":"
        Me.txtHaitTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateHourField1, DateLiteralField1, DateMinuteField1})
        Me.txtHaitTime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHaitTime.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHaitTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitTime.Location = New System.Drawing.Point(714, 1)
        Me.txtHaitTime.Name = "txtHaitTime"
        Me.txtHaitTime.orgDisableArrowKeys = False
        Me.txtHaitTime.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtHaitTime.orgMaxValue = "9999/12/31"
        Me.txtHaitTime.orgMinValue = "0001/01/01"
        Me.txtHaitTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtHaitTime, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.txtHaitTime, Me.txtHaitTime, Me.txtHaitTime}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtHaitTime.Size = New System.Drawing.Size(50, 19)
        Me.txtHaitTime.Spin.AllowSpin = False
        Me.txtHaitTime.Spin.SpinOnKeys = False
        Me.txtHaitTime.Spin.SpinOnWheel = False
        Me.txtHaitTime.Spin.Wrap = False
        Me.txtHaitTime.TabIndex = 3
        Me.txtHaitTime.Value = New Date(2011, 4, 18, 22, 46, 6, 0)
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 0
        Me.lblDenYmd_Title.Text = "見積日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStartYmd
        '
        Me.txtStartYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtStartYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtStartYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtStartYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtStartYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtStartYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmd.Location = New System.Drawing.Point(321, 1)
        Me.txtStartYmd.Name = "txtStartYmd"
        Me.txtStartYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtStartYmd.orgMaxValue = "9999/12/31"
        Me.txtStartYmd.orgMinValue = "0001/01/01"
        Me.txtStartYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtStartYmd.Spin.AllowSpin = False
        Me.txtStartYmd.Spin.SpinOnKeys = False
        Me.txtStartYmd.Spin.SpinOnWheel = False
        Me.txtStartYmd.Spin.Wrap = False
        Me.txtStartYmd.TabIndex = 1
        Me.txtStartYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblHaitTime_Title
        '
        Me.lblHaitTime_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitTime_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitTime_Title.Location = New System.Drawing.Point(668, 1)
        Me.lblHaitTime_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitTime_Title.Name = "lblHaitTime_Title"
        Me.lblHaitTime_Title.Size = New System.Drawing.Size(45, 19)
        Me.lblHaitTime_Title.TabIndex = 2
        Me.lblHaitTime_Title.Text = "時刻"
        Me.lblHaitTime_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaitYmd_Title
        '
        Me.lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd_Title.Location = New System.Drawing.Point(454, 1)
        Me.lblHaitYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd_Title.Name = "lblHaitYmd_Title"
        Me.lblHaitYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHaitYmd_Title.TabIndex = 0
        Me.lblHaitYmd_Title.Text = "配達日"
        Me.lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtDenYmd.Spin.AllowSpin = False
        Me.txtDenYmd.TabIndex = 0
        Me.txtDenYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblStartYmd_Title
        '
        Me.lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblStartYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblStartYmd_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblStartYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblStartYmd_Title.Name = "lblStartYmd_Title"
        Me.lblStartYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblStartYmd_Title.TabIndex = 0
        Me.lblStartYmd_Title.Text = "開始日"
        Me.lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHaitYmd
        '
        Me.txtHaitYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHaitYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHaitYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHaitYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmd.Location = New System.Drawing.Point(545, 1)
        Me.txtHaitYmd.Name = "txtHaitYmd"
        Me.txtHaitYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtHaitYmd.orgMaxValue = "9999/12/31"
        Me.txtHaitYmd.orgMinValue = "0001/01/01"
        Me.txtHaitYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHaitYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtHaitYmd.Spin.AllowSpin = False
        Me.txtHaitYmd.Spin.SpinOnKeys = False
        Me.txtHaitYmd.Spin.SpinOnWheel = False
        Me.txtHaitYmd.Spin.Wrap = False
        Me.txtHaitYmd.TabIndex = 2
        Me.txtHaitYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.txtAdr2)
        Me.pnlHdLine_3.Controls.Add(Me.lblAdr_Title)
        Me.pnlHdLine_3.Controls.Add(Me.txtAdr1)
        Me.pnlHdLine_3.Controls.Add(Me.txtPostNo)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_3.TabIndex = 2
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(454, 1)
        Me.txtAdr2.MaxLength = 40
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(290, 19)
        Me.txtAdr2.TabIndex = 2
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "現場住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(166, 1)
        Me.txtAdr1.MaxLength = 40
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(290, 19)
        Me.txtAdr1.TabIndex = 1
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtPostNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPostNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo.Location = New System.Drawing.Point(91, 1)
        Me.txtPostNo.MaxLength = 8
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(75, 19)
        Me.txtPostNo.TabIndex = 0
        Me.txtPostNo.Text = "XXXXQXXX"
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.txtTelNo)
        Me.pnlHdLine_2.Controls.Add(Me.txtGenbaNm2)
        Me.pnlHdLine_2.Controls.Add(Me.lblGenba_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblTelNo_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtGenbaNm1)
        Me.pnlHdLine_2.Controls.Add(Me.txtGenbaCd)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'txtTelNo
        '
        Me.txtTelNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTelNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTelNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTelNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTelNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTelNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTelNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTelNo.HighlightText = True
        Me.txtTelNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelNo.Location = New System.Drawing.Point(814, 1)
        Me.txtTelNo.MaxLength = 15
        Me.txtTelNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(115, 19)
        Me.txtTelNo.TabIndex = 3
        Me.txtTelNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtGenbaNm2
        '
        Me.txtGenbaNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGenbaNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGenbaNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenbaNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenbaNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGenbaNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaNm2.HighlightText = True
        Me.txtGenbaNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm2.Location = New System.Drawing.Point(454, 1)
        Me.txtGenbaNm2.MaxLength = 40
        Me.txtGenbaNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtGenbaNm2.Name = "txtGenbaNm2"
        Me.txtGenbaNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtGenbaNm2.TabIndex = 2
        Me.txtGenbaNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblGenba_Title
        '
        Me.lblGenba_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenba_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGenba_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblGenba_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenba_Title.Name = "lblGenba_Title"
        Me.lblGenba_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGenba_Title.TabIndex = 0
        Me.lblGenba_Title.Text = "現場"
        Me.lblGenba_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTelNo_Title
        '
        Me.lblTelNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTelNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTelNo_Title.Location = New System.Drawing.Point(770, 1)
        Me.lblTelNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelNo_Title.Name = "lblTelNo_Title"
        Me.lblTelNo_Title.Size = New System.Drawing.Size(45, 19)
        Me.lblTelNo_Title.TabIndex = 4
        Me.lblTelNo_Title.Text = "TEL"
        Me.lblTelNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGenbaNm1
        '
        Me.txtGenbaNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGenbaNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGenbaNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenbaNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenbaNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGenbaNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaNm1.HighlightText = True
        Me.txtGenbaNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm1.Location = New System.Drawing.Point(166, 1)
        Me.txtGenbaNm1.MaxLength = 40
        Me.txtGenbaNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtGenbaNm1.Name = "txtGenbaNm1"
        Me.txtGenbaNm1.Size = New System.Drawing.Size(290, 19)
        Me.txtGenbaNm1.TabIndex = 1
        Me.txtGenbaNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtGenbaCd
        '
        Me.txtGenbaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGenbaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGenbaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtGenbaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenbaCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenbaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGenbaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenbaCd.Format = "Aa9"
        Me.txtGenbaCd.HighlightText = True
        Me.txtGenbaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGenbaCd.Location = New System.Drawing.Point(91, 1)
        Me.txtGenbaCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtGenbaCd.MaxLength = 6
        Me.txtGenbaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtGenbaCd.Name = "txtGenbaCd"
        Me.txtGenbaCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtGenbaCd.Size = New System.Drawing.Size(75, 19)
        Me.txtGenbaCd.TabIndex = 0
        Me.txtGenbaCd.Text = "XXXXQX"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.txtJyuKakudo)
        Me.pnlHdLine_1.Controls.Add(Me.lblJyuKakudo_Title)
        Me.pnlHdLine_1.Controls.Add(Me.pnlMitState)
        Me.pnlHdLine_1.Controls.Add(Me.lblMitState_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1413, 21)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'txtJyuKakudo
        '
        Me.txtJyuKakudo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuKakudo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtJyuKakudo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtJyuKakudo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuKakudo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJyuKakudo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtJyuKakudo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuKakudo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuKakudo.HighlightText = True
        Me.txtJyuKakudo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJyuKakudo.Location = New System.Drawing.Point(545, 1)
        Me.txtJyuKakudo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtJyuKakudo.MaxLength = 9
        Me.txtJyuKakudo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtJyuKakudo.Name = "txtJyuKakudo"
        Me.txtJyuKakudo.Size = New System.Drawing.Size(75, 19)
        Me.txtJyuKakudo.TabIndex = 1
        Me.txtJyuKakudo.Text = "XXXXQXXXX"
        '
        'lblJyuKakudo_Title
        '
        Me.lblJyuKakudo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuKakudo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuKakudo_Title.Location = New System.Drawing.Point(454, 1)
        Me.lblJyuKakudo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuKakudo_Title.Name = "lblJyuKakudo_Title"
        Me.lblJyuKakudo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuKakudo_Title.TabIndex = 4
        Me.lblJyuKakudo_Title.Text = "受注確度"
        Me.lblJyuKakudo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMitState
        '
        Me.pnlMitState.BackColor = System.Drawing.Color.Transparent
        Me.pnlMitState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMitState.Controls.Add(Me.radMitState_Kari)
        Me.pnlMitState.Controls.Add(Me.radMitState_Sit)
        Me.pnlMitState.Controls.Add(Me.radMitState_Mit)
        Me.pnlMitState.Location = New System.Drawing.Point(91, 1)
        Me.pnlMitState.Name = "pnlMitState"
        Me.pnlMitState.Size = New System.Drawing.Size(204, 19)
        Me.pnlMitState.TabIndex = 0
        '
        'radMitState_Kari
        '
        Me.radMitState_Kari.AutoSize = True
        Me.radMitState_Kari.Location = New System.Drawing.Point(4, 0)
        Me.radMitState_Kari.Name = "radMitState_Kari"
        Me.radMitState_Kari.Size = New System.Drawing.Size(67, 17)
        Me.radMitState_Kari.TabIndex = 0
        Me.radMitState_Kari.Text = "仮見積"
        Me.radMitState_Kari.UseVisualStyleBackColor = True
        '
        'radMitState_Sit
        '
        Me.radMitState_Sit.AutoSize = True
        Me.radMitState_Sit.Location = New System.Drawing.Point(139, 0)
        Me.radMitState_Sit.Name = "radMitState_Sit"
        Me.radMitState_Sit.Size = New System.Drawing.Size(53, 17)
        Me.radMitState_Sit.TabIndex = 2
        Me.radMitState_Sit.Text = "失注"
        Me.radMitState_Sit.UseVisualStyleBackColor = True
        '
        'radMitState_Mit
        '
        Me.radMitState_Mit.AutoSize = True
        Me.radMitState_Mit.Checked = True
        Me.radMitState_Mit.Location = New System.Drawing.Point(77, 0)
        Me.radMitState_Mit.Name = "radMitState_Mit"
        Me.radMitState_Mit.Size = New System.Drawing.Size(53, 17)
        Me.radMitState_Mit.TabIndex = 1
        Me.radMitState_Mit.TabStop = True
        Me.radMitState_Mit.Text = "見積"
        Me.radMitState_Mit.UseVisualStyleBackColor = True
        '
        'lblMitState_Title
        '
        Me.lblMitState_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMitState_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMitState_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblMitState_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMitState_Title.Name = "lblMitState_Title"
        Me.lblMitState_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMitState_Title.TabIndex = 2
        Me.lblMitState_Title.Text = "状況"
        Me.lblMitState_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Controls.Add(Me.pnlSokuden)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 512)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1421, 48)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1421, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSokuden
        '
        Me.pnlSokuden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSokuden.Controls.Add(Me.chkSokuden_Mit)
        Me.pnlSokuden.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSokuden.Location = New System.Drawing.Point(0, 27)
        Me.pnlSokuden.Name = "pnlSokuden"
        Me.pnlSokuden.Size = New System.Drawing.Size(1421, 21)
        Me.pnlSokuden.TabIndex = 23
        '
        'chkSokuden_Mit
        '
        Me.chkSokuden_Mit.Location = New System.Drawing.Point(16, 1)
        Me.chkSokuden_Mit.Name = "chkSokuden_Mit"
        Me.chkSokuden_Mit.Size = New System.Drawing.Size(90, 18)
        Me.chkSokuden_Mit.TabIndex = 1
        Me.chkSokuden_Mit.TabStop = False
        Me.chkSokuden_Mit.Text = "見積書"
        Me.chkSokuden_Mit.UseVisualStyleBackColor = True
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 274)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1419, 202)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_IdleKbn)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_KanriNo)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Kazei)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_HenkKbn)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_HaitKbn)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Tani)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Hinsyu)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Denku)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1413, 143)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'cboEditor_IdleKbn
        '
        Me.cboEditor_IdleKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_IdleKbn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_IdleKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_IdleKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboEditor_IdleKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_IdleKbn.DropDown.AllowResize = False
        Me.cboEditor_IdleKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_IdleKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_IdleKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_IdleKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_IdleKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_IdleKbn.ListHeaderPane.Visible = False
        Me.cboEditor_IdleKbn.Location = New System.Drawing.Point(645, 75)
        Me.cboEditor_IdleKbn.Name = "cboEditor_IdleKbn"
        Me.cboEditor_IdleKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_IdleKbn.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_IdleKbn.Spin.AllowSpin = False
        Me.cboEditor_IdleKbn.Spin.SpinOnKeys = False
        Me.cboEditor_IdleKbn.Spin.Wrap = False
        Me.cboEditor_IdleKbn.TabIndex = 13
        Me.cboEditor_IdleKbn.Visible = False
        '
        'cboEditor_KanriNo
        '
        Me.cboEditor_KanriNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_KanriNo.AutoSelect = True
        Me.cboEditor_KanriNo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_KanriNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_KanriNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_KanriNo.HighlightText = True
        Me.cboEditor_KanriNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboEditor_KanriNo.ListDefaultColumn.AutoWidth = True
        ListHeader2.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(115, Byte), Integer))
        ListHeader2.Text = "Column"
        Me.cboEditor_KanriNo.ListDefaultColumn.Header = ListHeader2
        Me.cboEditor_KanriNo.ListGridLines.HorizontalLines = New GrapeCity.Win.Editors.Line(GrapeCity.Win.Editors.LineStyle.Solid, System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(102, Byte), Integer)))
        Me.cboEditor_KanriNo.ListGridLines.VerticalLines = New GrapeCity.Win.Editors.Line(GrapeCity.Win.Editors.LineStyle.Solid, System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(102, Byte), Integer)))
        Me.cboEditor_KanriNo.ListHeaderPane.BackColor = System.Drawing.Color.Gainsboro
        ItemTemplate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(201, Byte), Integer))
        ItemTemplate2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboEditor_KanriNo.ListItemTemplates.Add(ItemTemplate1)
        Me.cboEditor_KanriNo.ListItemTemplates.Add(ItemTemplate2)
        Me.cboEditor_KanriNo.ListSelectedItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(159, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.cboEditor_KanriNo.Location = New System.Drawing.Point(190, 65)
        Me.cboEditor_KanriNo.Name = "cboEditor_KanriNo"
        Me.cboEditor_KanriNo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboEditor_KanriNo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.cboEditor_KanriNo, Me.cboEditor_KanriNo}, New String() {"ShortcutClear", "ApplyRecommendedValue"}))
        Me.cboEditor_KanriNo.Size = New System.Drawing.Size(120, 19)
        Me.cboEditor_KanriNo.Spin.AllowSpin = False
        Me.cboEditor_KanriNo.Spin.SpinOnKeys = False
        Me.cboEditor_KanriNo.Spin.SpinOnWheel = False
        Me.cboEditor_KanriNo.Spin.Wrap = False
        Me.cboEditor_KanriNo.TabIndex = 12
        Me.cboEditor_KanriNo.Text = "kanriNo"
        Me.cboEditor_KanriNo.Visible = False
        '
        'cboEditor_Kazei
        '
        Me.cboEditor_Kazei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Kazei.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Kazei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Kazei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboEditor_Kazei.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.DropDown.AllowResize = False
        Me.cboEditor_Kazei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Kazei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Kazei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Kazei.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.ListHeaderPane.Visible = False
        Me.cboEditor_Kazei.Location = New System.Drawing.Point(966, 51)
        Me.cboEditor_Kazei.Name = "cboEditor_Kazei"
        Me.cboEditor_Kazei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Kazei.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Kazei.Spin.AllowSpin = False
        Me.cboEditor_Kazei.Spin.SpinOnKeys = False
        Me.cboEditor_Kazei.Spin.Wrap = False
        Me.cboEditor_Kazei.TabIndex = 11
        Me.cboEditor_Kazei.Visible = False
        '
        'cboEditor_HenkKbn
        '
        Me.cboEditor_HenkKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_HenkKbn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_HenkKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_HenkKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboEditor_HenkKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_HenkKbn.DropDown.AllowResize = False
        Me.cboEditor_HenkKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_HenkKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_HenkKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_HenkKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_HenkKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_HenkKbn.ListHeaderPane.Visible = False
        Me.cboEditor_HenkKbn.Location = New System.Drawing.Point(902, 51)
        Me.cboEditor_HenkKbn.Name = "cboEditor_HenkKbn"
        Me.cboEditor_HenkKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_HenkKbn.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_HenkKbn.Spin.AllowSpin = False
        Me.cboEditor_HenkKbn.Spin.SpinOnKeys = False
        Me.cboEditor_HenkKbn.Spin.Wrap = False
        Me.cboEditor_HenkKbn.TabIndex = 10
        Me.cboEditor_HenkKbn.Visible = False
        '
        'cboEditor_HaitKbn
        '
        Me.cboEditor_HaitKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_HaitKbn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_HaitKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_HaitKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboEditor_HaitKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_HaitKbn.DropDown.AllowResize = False
        Me.cboEditor_HaitKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_HaitKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_HaitKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_HaitKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_HaitKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_HaitKbn.ListHeaderPane.Visible = False
        Me.cboEditor_HaitKbn.Location = New System.Drawing.Point(838, 51)
        Me.cboEditor_HaitKbn.Name = "cboEditor_HaitKbn"
        Me.cboEditor_HaitKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_HaitKbn.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_HaitKbn.Spin.AllowSpin = False
        Me.cboEditor_HaitKbn.Spin.SpinOnKeys = False
        Me.cboEditor_HaitKbn.Spin.Wrap = False
        Me.cboEditor_HaitKbn.TabIndex = 9
        Me.cboEditor_HaitKbn.Visible = False
        '
        'txtEditorStr_Cd
        '
        Me.txtEditorStr_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorStr_Cd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtEditorStr_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtEditorStr_Cd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Cd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtEditorStr_Cd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Cd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Cd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(160, 50)
        Me.txtEditorStr_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 1
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'cboEditor_Tani
        '
        Me.cboEditor_Tani.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Tani.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Tani.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Tani.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboEditor_Tani.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.DropDown.AllowResize = False
        Me.cboEditor_Tani.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Tani.HighlightText = True
        Me.cboEditor_Tani.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Tani.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.ListHeaderPane.Visible = False
        Me.cboEditor_Tani.Location = New System.Drawing.Point(773, 50)
        Me.cboEditor_Tani.Name = "cboEditor_Tani"
        Me.cboEditor_Tani.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Tani.Size = New System.Drawing.Size(50, 19)
        Me.cboEditor_Tani.Spin.AllowSpin = False
        Me.cboEditor_Tani.Spin.SpinOnKeys = False
        Me.cboEditor_Tani.Spin.Wrap = False
        Me.cboEditor_Tani.TabIndex = 8
        Me.cboEditor_Tani.Text = "ＫＫ"
        Me.cboEditor_Tani.Visible = False
        '
        'cboEditor_Hinsyu
        '
        Me.cboEditor_Hinsyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Hinsyu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Hinsyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Hinsyu.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboEditor_Hinsyu.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.DropDown.AllowResize = False
        Me.cboEditor_Hinsyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Hinsyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Hinsyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.ListHeaderPane.Visible = False
        Me.cboEditor_Hinsyu.Location = New System.Drawing.Point(709, 50)
        Me.cboEditor_Hinsyu.Name = "cboEditor_Hinsyu"
        Me.cboEditor_Hinsyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Hinsyu.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Hinsyu.Spin.AllowSpin = False
        Me.cboEditor_Hinsyu.Spin.SpinOnKeys = False
        Me.cboEditor_Hinsyu.Spin.Wrap = False
        Me.cboEditor_Hinsyu.TabIndex = 7
        Me.cboEditor_Hinsyu.Visible = False
        '
        'cboEditor_Denku
        '
        Me.cboEditor_Denku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Denku.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Denku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Denku.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboEditor_Denku.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.DropDown.AllowResize = False
        Me.cboEditor_Denku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Denku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Denku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Denku.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.ListHeaderPane.Visible = False
        Me.cboEditor_Denku.Location = New System.Drawing.Point(645, 50)
        Me.cboEditor_Denku.Name = "cboEditor_Denku"
        Me.cboEditor_Denku.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Denku.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Denku.Spin.AllowSpin = False
        Me.cboEditor_Denku.Spin.SpinOnKeys = False
        Me.cboEditor_Denku.Spin.Wrap = False
        Me.cboEditor_Denku.TabIndex = 6
        Me.cboEditor_Denku.Visible = False
        '
        'txtEditorYmd
        '
        Me.txtEditorYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(471, 50)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtEditorYmd.orgMaxValue = "9999/12/31"
        Me.txtEditorYmd.orgMinValue = "0001/01/01"
        Me.txtEditorYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEditorYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtEditorYmd.Spin.AllowSpin = False
        Me.txtEditorYmd.Spin.SpinOnKeys = False
        Me.txtEditorYmd.Spin.SpinOnWheel = False
        Me.txtEditorYmd.Spin.Wrap = False
        Me.txtEditorYmd.TabIndex = 4
        Me.txtEditorYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.txtEditorYmd.Visible = False
        '
        'txtEditorNum
        '
        Me.txtEditorNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(345, 50)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.Spin.SpinOnKeys = False
        Me.txtEditorNum.Spin.Wrap = False
        Me.txtEditorNum.TabIndex = 3
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorStr_Nm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Nm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(235, 50)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, False"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1413, 143)
        Me.spd1.TabIndex = 99
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1.SetViewportLeftColumn(0, 0, 4)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 51
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.Cells.Get(0, 0).Value = False
        Me.spd1_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).CellType = CheckBoxCellType2
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).RowSpan = 2
        Me.spd1_Main.Cells.Get(0, 1).Value = False
        Me.spd1_Main.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Locked = True
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 3).Value = "XXXXQXXXXQXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 5).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 7).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 7).Value = "ＫＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 8).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 9).Value = 999
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 10).ParseFormatString = "n"
        NumberCellType1.DecimalPlaces = 4
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 11).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 11).Value = 9999999.9999R
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 12).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 12).Value = 999999999
        NumberCellType3.DecimalPlaces = 4
        NumberCellType3.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 13).CellType = NumberCellType3
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 13).Value = 9999999.9999R
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 14).CellType = NumberCellType4
        Me.spd1_Main.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 14).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 15).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 15).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 15).Value = "ＫＫＫＫＱＫＫＫＫＱ ▼"
        Me.spd1_Main.Cells.Get(0, 16).CellType = CheckBoxCellType3
        Me.spd1_Main.Cells.Get(0, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 16).Value = False
        Me.spd1_Main.Cells.Get(0, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 2).CellType = CheckBoxCellType4
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 2).Value = False
        Me.spd1_Main.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(1, 3).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 5).Locked = True
        Me.spd1_Main.Cells.Get(1, 5).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 6).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 6).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(1, 7).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 7).Value = "YYYY/MM/DD ▼"
        Me.spd1_Main.Cells.Get(1, 8).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 8).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 8).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 9).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 9).Value = 999
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 10).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 10).Value = 999
        Me.spd1_Main.Cells.Get(1, 11).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 11).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 11).Value = "9,999,999.9999 ▼"
        NumberCellType5.DecimalPlaces = 0
        NumberCellType5.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 12).CellType = NumberCellType5
        Me.spd1_Main.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 12).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 13).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 13).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 13).Value = "9,999,999.9999"
        NumberCellType6.DecimalPlaces = 0
        NumberCellType6.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 14).CellType = NumberCellType6
        Me.spd1_Main.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 14).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 15).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 15).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 15).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 16).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 16).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 16).Value = "ＫＫ ▼"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "失注"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "倉庫"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "種別"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "配区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "月数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "原単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "見積原価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "基本料原単"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).Value = "基本料原価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).Value = "仕入先"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 16).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "受注済"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "返却予定日"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "日数"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "保証日数"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "見積金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "基本料単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = "基本料金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 16).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 30.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 30.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = "受注済"
        Me.spd1_Main.Columns.Get(2).Locked = False
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 65.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(3).Label = "品名"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 140.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 150.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "数量"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 45.0!
        Me.spd1_Main.Columns.Get(6).Label = "単位"
        Me.spd1_Main.Columns.Get(6).Width = 55.0!
        Me.spd1_Main.Columns.Get(7).Label = "返却予定日"
        Me.spd1_Main.Columns.Get(7).Width = 101.0!
        Me.spd1_Main.Columns.Get(8).Label = " "
        Me.spd1_Main.Columns.Get(8).Width = 55.0!
        Me.spd1_Main.Columns.Get(9).Label = "日数"
        Me.spd1_Main.Columns.Get(9).Width = 50.0!
        Me.spd1_Main.Columns.Get(11).Label = "単価"
        Me.spd1_Main.Columns.Get(11).Width = 90.0!
        Me.spd1_Main.Columns.Get(12).Label = "見積金額"
        Me.spd1_Main.Columns.Get(12).Width = 90.0!
        Me.spd1_Main.Columns.Get(13).Label = "基本料単価"
        Me.spd1_Main.Columns.Get(13).Width = 90.0!
        Me.spd1_Main.Columns.Get(14).Label = "基本料金額"
        Me.spd1_Main.Columns.Get(14).Width = 90.0!
        Me.spd1_Main.Columns.Get(15).Label = "備考"
        Me.spd1_Main.Columns.Get(15).Width = 165.0!
        Me.spd1_Main.Columns.Get(16).Label = "税区分"
        Me.spd1_Main.Columns.Get(16).Width = 54.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FrozenColumnCount = 4
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiOffSum)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiOffSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblKihonSum)
        Me.pnlBd_Total.Controls.Add(Me.lblKihonSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblOtherSum)
        Me.pnlBd_Total.Controls.Add(Me.lblOtherSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.Label1)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.txtZeiSum)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblArariRitu)
        Me.pnlBd_Total.Controls.Add(Me.lblArariRitu_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblArariGak)
        Me.pnlBd_Total.Controls.Add(Me.lblArariGak_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblRentalSum)
        Me.pnlBd_Total.Controls.Add(Me.lblRentalSum_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 159)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1413, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblGokeiKin
        '
        Me.lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin.Location = New System.Drawing.Point(690, 20)
        Me.lblGokeiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGokeiKin.Name = "lblGokeiKin"
        Me.lblGokeiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin.TabIndex = 39
        Me.lblGokeiKin.Text = "99,999,999,999"
        Me.lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZeiOffSum
        '
        Me.lblZeiOffSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblZeiOffSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiOffSum.ForeColor = System.Drawing.Color.Black
        Me.lblZeiOffSum.Location = New System.Drawing.Point(480, 20)
        Me.lblZeiOffSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblZeiOffSum.Name = "lblZeiOffSum"
        Me.lblZeiOffSum.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiOffSum.TabIndex = 39
        Me.lblZeiOffSum.Text = "99,999,999,999"
        Me.lblZeiOffSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGokeiKin_Title
        '
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(690, 1)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 38
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiOffSum_Title
        '
        Me.lblZeiOffSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiOffSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiOffSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiOffSum_Title.Location = New System.Drawing.Point(480, 1)
        Me.lblZeiOffSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiOffSum_Title.Name = "lblZeiOffSum_Title"
        Me.lblZeiOffSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiOffSum_Title.TabIndex = 38
        Me.lblZeiOffSum_Title.Text = "税抜合計"
        Me.lblZeiOffSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKihonSum
        '
        Me.lblKihonSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKihonSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKihonSum.ForeColor = System.Drawing.Color.Black
        Me.lblKihonSum.Location = New System.Drawing.Point(358, 20)
        Me.lblKihonSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKihonSum.Name = "lblKihonSum"
        Me.lblKihonSum.Size = New System.Drawing.Size(110, 19)
        Me.lblKihonSum.TabIndex = 24
        Me.lblKihonSum.Text = "99,999,999,999"
        Me.lblKihonSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKihonSum_Title
        '
        Me.lblKihonSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKihonSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKihonSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKihonSum_Title.Location = New System.Drawing.Point(358, 1)
        Me.lblKihonSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKihonSum_Title.Name = "lblKihonSum_Title"
        Me.lblKihonSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKihonSum_Title.TabIndex = 23
        Me.lblKihonSum_Title.Text = "基本料合計"
        Me.lblKihonSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOtherSum
        '
        Me.lblOtherSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblOtherSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherSum.ForeColor = System.Drawing.Color.Black
        Me.lblOtherSum.Location = New System.Drawing.Point(270, 20)
        Me.lblOtherSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblOtherSum.Name = "lblOtherSum"
        Me.lblOtherSum.Size = New System.Drawing.Size(88, 19)
        Me.lblOtherSum.TabIndex = 22
        Me.lblOtherSum.Text = "999,999,999"
        Me.lblOtherSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOtherSum_Title
        '
        Me.lblOtherSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblOtherSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblOtherSum_Title.Location = New System.Drawing.Point(270, 1)
        Me.lblOtherSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblOtherSum_Title.Name = "lblOtherSum_Title"
        Me.lblOtherSum_Title.Size = New System.Drawing.Size(88, 19)
        Me.lblOtherSum_Title.TabIndex = 21
        Me.lblOtherSum_Title.Text = "その他計"
        Me.lblOtherSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(896, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 19)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Kg"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJurSum
        '
        Me.lblJurSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJurSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurSum.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum.Location = New System.Drawing.Point(816, 20)
        Me.lblJurSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJurSum.Name = "lblJurSum"
        Me.lblJurSum.Size = New System.Drawing.Size(80, 19)
        Me.lblJurSum.TabIndex = 17
        Me.lblJurSum.Text = "99,999.99"
        Me.lblJurSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJurSum_Title
        '
        Me.lblJurSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum_Title.Location = New System.Drawing.Point(816, 1)
        Me.lblJurSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJurSum_Title.Name = "lblJurSum_Title"
        Me.lblJurSum_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblJurSum_Title.TabIndex = 16
        Me.lblJurSum_Title.Text = "総重量"
        Me.lblJurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtZeiSum
        '
        Me.txtZeiSum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtZeiSum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZeiSum.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZeiSum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZeiSum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZeiSum.HighlightText = True
        Me.txtZeiSum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZeiSum.Location = New System.Drawing.Point(590, 20)
        Me.txtZeiSum.Name = "txtZeiSum"
        Me.txtZeiSum.orgDisableArrowKeys = False
        Me.txtZeiSum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtZeiSum.orgMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtZeiSum.orgMinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtZeiSum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        Me.txtZeiSum.Size = New System.Drawing.Size(100, 19)
        Me.txtZeiSum.Spin.Wrap = False
        Me.txtZeiSum.TabIndex = 13
        Me.txtZeiSum.Value = New Decimal(New Integer() {99999999, 0, 0, 0})
        '
        'DropDownButton9
        '
        Me.DropDownButton9.Name = "DropDownButton9"
        '
        'lblZeiSum_Title
        '
        Me.lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum_Title.Location = New System.Drawing.Point(590, 1)
        Me.lblZeiSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiSum_Title.Name = "lblZeiSum_Title"
        Me.lblZeiSum_Title.Size = New System.Drawing.Size(100, 19)
        Me.lblZeiSum_Title.TabIndex = 12
        Me.lblZeiSum_Title.Text = "外税計"
        Me.lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariRitu
        '
        Me.lblArariRitu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariRitu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu.Location = New System.Drawing.Point(110, 20)
        Me.lblArariRitu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariRitu.Name = "lblArariRitu"
        Me.lblArariRitu.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu.TabIndex = 9
        Me.lblArariRitu.Text = "999%"
        Me.lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArariRitu_Title
        '
        Me.lblArariRitu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblArariRitu_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu_Title.Location = New System.Drawing.Point(110, 1)
        Me.lblArariRitu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariRitu_Title.Name = "lblArariRitu_Title"
        Me.lblArariRitu_Title.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu_Title.TabIndex = 8
        Me.lblArariRitu_Title.Text = "率"
        Me.lblArariRitu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariGak
        '
        Me.lblArariGak.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariGak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak.Location = New System.Drawing.Point(0, 20)
        Me.lblArariGak.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariGak.Name = "lblArariGak"
        Me.lblArariGak.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak.TabIndex = 7
        Me.lblArariGak.Text = "99,999,999,999"
        Me.lblArariGak.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArariGak_Title
        '
        Me.lblArariGak_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblArariGak_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblArariGak_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariGak_Title.Name = "lblArariGak_Title"
        Me.lblArariGak_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak_Title.TabIndex = 6
        Me.lblArariGak_Title.Text = "粗利"
        Me.lblArariGak_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRentalSum
        '
        Me.lblRentalSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblRentalSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRentalSum.ForeColor = System.Drawing.Color.Black
        Me.lblRentalSum.Location = New System.Drawing.Point(160, 20)
        Me.lblRentalSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRentalSum.Name = "lblRentalSum"
        Me.lblRentalSum.Size = New System.Drawing.Size(110, 19)
        Me.lblRentalSum.TabIndex = 5
        Me.lblRentalSum.Text = "99,999,999,999"
        Me.lblRentalSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRentalSum_Title
        '
        Me.lblRentalSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRentalSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRentalSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRentalSum_Title.Location = New System.Drawing.Point(160, 1)
        Me.lblRentalSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblRentalSum_Title.Name = "lblRentalSum_Title"
        Me.lblRentalSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblRentalSum_Title.TabIndex = 4
        Me.lblRentalSum_Title.Text = "レンタル計"
        Me.lblRentalSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(456, 15)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 19)
        Me.lblMode.TabIndex = 3
        Me.lblMode.Text = "新規伝票"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnuSpd
        '
        Me.mnuSpd.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSpd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRowIns, Me.mnuRowUp, Me.mnuRowDown, Me.ToolStripSeparator1, Me.mnuHint})
        Me.mnuSpd.Name = "ContextMenuStrip1"
        Me.mnuSpd.Size = New System.Drawing.Size(149, 98)
        '
        'mnuRowIns
        '
        Me.mnuRowIns.Name = "mnuRowIns"
        Me.mnuRowIns.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowIns.Text = "行の挿入"
        Me.mnuRowIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuRowUp
        '
        Me.mnuRowUp.Name = "mnuRowUp"
        Me.mnuRowUp.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowUp.Text = "行を上に移動"
        Me.mnuRowUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuRowDown
        '
        Me.mnuRowDown.Name = "mnuRowDown"
        Me.mnuRowDown.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowDown.Text = "行を下に移動"
        Me.mnuRowDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(145, 6)
        '
        'mnuHint
        '
        Me.mnuHint.Name = "mnuHint"
        Me.mnuHint.Size = New System.Drawing.Size(148, 22)
        Me.mnuHint.Text = "入力ヒント"
        Me.mnuHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenpyoInfo
        '
        Me.lblDenpyoInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDenpyoInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDenpyoInfo.Location = New System.Drawing.Point(789, 3)
        Me.lblDenpyoInfo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoInfo.Name = "lblDenpyoInfo"
        Me.lblDenpyoInfo.Size = New System.Drawing.Size(295, 37)
        Me.lblDenpyoInfo.TabIndex = 59
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_D01_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1421, 602)
        Me.Controls.Add(Me.pnlSetumei)
        Me.MinimumSize = New System.Drawing.Size(500, 560)
        Me.Name = "FRM_D01_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        Me.pnlKey.PerformLayout()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMitNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_9.ResumeLayout(False)
        CType(Me.txtNounyuKigenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuKigenNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_8.ResumeLayout(False)
        CType(Me.txtYukoKigenNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYukoKigenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorihikiCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorihikiNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_7.ResumeLayout(False)
        Me.pnlHdLine_7.PerformLayout()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_6.ResumeLayout(False)
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_5.ResumeLayout(False)
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_4.ResumeLayout(False)
        CType(Me.txtHaitTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_3.ResumeLayout(False)
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_2.ResumeLayout(False)
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenbaNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenbaNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenbaCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        CType(Me.txtJyuKakudo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMitState.ResumeLayout(False)
        Me.pnlMitState.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSokuden.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.cboEditor_IdleKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_KanriNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_HenkKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_HaitKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        CType(Me.txtZeiSum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSpd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
