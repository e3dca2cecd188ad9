<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU01_002
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents menuKoumoku As System.Windows.Forms.Panel
    Friend WithEvents cboJoken As MiteRio.Ctl_GcColorCombo
    Friend WithEvents btnHozonSakujo As System.Windows.Forms.Button
    Friend WithEvents btnHozonUwagaki As System.Windows.Forms.Button
    Friend WithEvents btnHozonNamae As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkKessanJogai As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkKesiAll As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkKesiZan As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkHanbai As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkRental As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblSyukeiType As System.Windows.Forms.Label
    Friend WithEvents chkSouGokeiOn As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblLineCount As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents cboZeiSyutuHou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radKeizokuDenAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKeizokuDenOnly As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKeizokuDenOther As MiteRio.Ctl_ColorRadio
    Friend WithEvents cboKey1 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents chkGokeiOn3 As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkZeiKomi As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkGokeiOn2 As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkGokeiOn1 As MiteRio.Ctl_ColorCheck
    Friend WithEvents cboKey2 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboKey3 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab2 As System.Windows.Forms.Panel
    Friend WithEvents pnlKoumokuGoukei As System.Windows.Forms.Panel
    Friend WithEvents lblKoumokuGoukei As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents spdOutputItem As FarPoint.Win.Spread.FpSpread
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuItemToLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemToRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents spdOutputItem_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdOutputItem_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnMoveLeft As System.Windows.Forms.Button
    Friend WithEvents btnDelColumn As System.Windows.Forms.Button
    Friend WithEvents btnAddColumn As System.Windows.Forms.Button
    Friend WithEvents btnMoveRight As System.Windows.Forms.Button
    Friend WithEvents btnSelectOutput As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab3 As System.Windows.Forms.Panel
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents chkSimeType_Tudo As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSimeType_Tuki As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRmTo As System.Windows.Forms.Label
    Friend WithEvents lblTokskTnoHukumu As System.Windows.Forms.Label
    Friend WithEvents lblTokskTnoTitle As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As MiteRio.Ctl_GcColorText
    Friend WithEvents txtChgYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txtSeibiUriNoTo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblKensyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtKensyuNoTo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtSeibiUriNoFr As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblJyuNoTitle As System.Windows.Forms.Label
    Friend WithEvents txtKensyuNoFr As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents txtJyuNoTo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton14 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtChgYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtJyuNoFr As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton13 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblJyuNoKara As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents pnlTorihiki As System.Windows.Forms.Panel
    Friend WithEvents radTorihikiAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents radTorihikiKake As MiteRio.Ctl_ColorRadio
    Friend WithEvents radTorihikiCash As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkKeijoOff As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkKeijoOn As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtDenNoFr As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtDenNoTo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblInpmanRm As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtInpman As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTekiyouHukumu As System.Windows.Forms.Label
    Friend WithEvents txtTekiyou As MiteRio.Ctl_GcColorText
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblKenmeiTitle As System.Windows.Forms.Label
    Friend WithEvents lblMemoHukumu As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lblMemoTitle As System.Windows.Forms.Label
    Friend WithEvents lblKenmeiHukumu As System.Windows.Forms.Label
    Friend WithEvents lblGotantouHukumu As System.Windows.Forms.Label
    Friend WithEvents lblGotantouTitle As System.Windows.Forms.Label
    Friend WithEvents txtMemo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtGenbaNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtKenmei As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTekiyouTitle As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtTokskCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRmFr As System.Windows.Forms.Label
    Friend WithEvents lblBukaRm As System.Windows.Forms.Label
    Friend WithEvents txtBukaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab4 As System.Windows.Forms.Panel
    Friend WithEvents txtIdleNissuTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtIdleNissuFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents txtHosyoNissuTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtHosyoNissuFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents cboHinSyuRm3 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboHinSyuRm2 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtKadouNissuTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtKadouNissuFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents txtKikanToTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtKikanToFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtKikanFromTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtKikanFromFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cboHaitKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtGenkaTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtKinTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents cboDenkuRm As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents txtTankaTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtHinCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinRmFr As System.Windows.Forms.Label
    Friend WithEvents txtSurTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtHinCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinRmTo As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSirskRm As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSoukoNm As System.Windows.Forms.Label
    Friend WithEvents pnlMark As System.Windows.Forms.Panel
    Friend WithEvents radMarkAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMarkNasi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMarkAri As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtKikaku As MiteRio.Ctl_GcColorText
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cboHinSyuRm1 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtSurFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents txtTankaFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtGenkaFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtKinFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents txtBikou As MiteRio.Ctl_GcColorText
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblSirskTitle As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lblSoukoTitle As System.Windows.Forms.Label
    Friend WithEvents lblHinNm2Title As System.Windows.Forms.Label
    Friend WithEvents txtHinmei As MiteRio.Ctl_GcColorText
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab5 As System.Windows.Forms.Panel
    Friend WithEvents pnlHsk As System.Windows.Forms.Panel
    Friend WithEvents chkHsk_Mukou As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHsk_Nyuko As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHsk_Syukko As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents cboNyukinGrpKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm3 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd3 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents lblTokTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokBukaRm As System.Windows.Forms.Label
    Friend WithEvents txtTokSime As MiteRio.Ctl_GcColorText
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokBnrNm As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents txtTokBnrCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents cboTokJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblHinKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents txtTokBukaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents txtTokTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents pnl6 As System.Windows.Forms.Panel
    Friend WithEvents txtDesignSheetNm As MiteRio.Ctl_GcColorText
    Friend WithEvents btnShowDesignXls As System.Windows.Forms.Button
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents chkKaiPage As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboPrinter As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents txtDataStartLine As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtPageRowCount As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.spdOutputItem_Sheet2.SheetName = "Sheet2"
        Me.TabPage3.Controls.Add(Me.pnlTab3)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "抜粋条件(伝票情報)"
        Me.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab3.Name = "pnlTab3"
        Me.pnlTab3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label53, Me.txtDenNoFr, Me.Label1, Me.txtDenNoTo, Me.Label15, Me.chkKeijoOn, Me.chkKeijoOff, Me.Label6, Me.cboJigyou, Me.Label7, Me.txtBukaCd, Me.lblBukaRm, Me.Label9, Me.txtTanCd, Me.lblTanRm, Me.Label10, Me.txtTokskCdFr, Me.lblTokskRmFr, Me.Label11, Me.txtTokskCdTo, Me.lblTokskRmTo, Me.Label35, Me.txtGenbaNm, Me.Label31, Me.lblGotantouTitle, Me.txtGotantou, Me.lblGotantouHukumu, Me.lblKenmeiTitle, Me.txtKenmei, Me.lblKenmeiHukumu, Me.lblTokskTnoTitle, Me.txtTokskTno, Me.lblTokskTnoHukumu, Me.lblTekiyouTitle, Me.txtTekiyou, Me.lblTekiyouHukumu, Me.lblMemoTitle, Me.txtMemo, Me.lblMemoHukumu, Me.lblJyuNoTitle, Me.txtJyuNoFr, Me.lblJyuNoKara, Me.txtJyuNoTo, Me.lblKensyuNo_Title, Me.txtKensyuNoFr, Me.Label67, Me.txtKensyuNoTo, Me.Label68, Me.txtSeibiUriNoFr, Me.Label69, Me.txtSeibiUriNoTo, Me.Label30, Me.chkSimeType_Tuki, Me.chkSimeType_Tudo, Me.Label12, Me.pnlTorihiki, Me.Label14, Me.txtInpman, Me.lblInpmanRm, Me.Label16, Me.txtChgYmdFr, Me.Label18, Me.txtChgYmdTo})
        Me.pnlTorihiki.Controls.AddRange(New System.Windows.Forms.Control() {Me.radTorihikiAll, Me.radTorihikiKake, Me.radTorihikiCash})
        Me.Label53.Name = "Label53"
        Me.Label53.Location = New System.Drawing.Point(9, 10)
        Me.Label53.Size = New System.Drawing.Size(77, 19)
        Me.Label53.Text = "伝票No"
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.Location = New System.Drawing.Point(86, 10)
        Me.txtDenNoFr.Size = New System.Drawing.Size(80, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(170, 13)
        Me.Label1.Size = New System.Drawing.Size(16, 13)
        Me.Label1.Text = "～"
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.Location = New System.Drawing.Point(190, 10)
        Me.txtDenNoTo.Size = New System.Drawing.Size(80, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(360, 10)
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.Text = "計上"
        Me.chkKeijoOn.Name = "chkKeijoOn"
        Me.chkKeijoOn.Location = New System.Drawing.Point(437, 10)
        Me.chkKeijoOn.Size = New System.Drawing.Size(70, 19)
        Me.chkKeijoOn.Text = "計上済"
        Me.chkKeijoOff.Name = "chkKeijoOff"
        Me.chkKeijoOff.Location = New System.Drawing.Point(510, 10)
        Me.chkKeijoOff.Size = New System.Drawing.Size(70, 19)
        Me.chkKeijoOff.Text = "未計上"
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(9, 32)
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.Text = "事業所"
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(218, 32)
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.Text = "部課"
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(447, 32)
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.Text = "担当者"
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(9, 54)
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.Text = "得意先"
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(360, 57)
        Me.Label11.Size = New System.Drawing.Size(16, 13)
        Me.Label11.Text = "～"
        Me.txtTokskCdTo.Name = "txtTokskCdTo"
        Me.txtTokskCdTo.Location = New System.Drawing.Point(380, 54)
        Me.txtTokskCdTo.Size = New System.Drawing.Size(125, 19)
        Me.lblTokskRmTo.Name = "lblTokskRmTo"
        Me.lblTokskRmTo.Location = New System.Drawing.Point(508, 57)
        Me.lblTokskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmTo.Text = ""
        Me.lblTokskTnoTitle.Name = "lblTokskTnoTitle"
        Me.lblTokskTnoTitle.Location = New System.Drawing.Point(360, 98)
        Me.lblTokskTnoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTokskTnoTitle.Text = "得意先注文No"
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Location = New System.Drawing.Point(437, 98)
        Me.txtTokskTno.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskTnoHukumu.Name = "lblTokskTnoHukumu"
        Me.lblTokskTnoHukumu.Location = New System.Drawing.Point(591, 101)
        Me.lblTokskTnoHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblTokskTnoHukumu.Text = "を含む"
        Me.lblTekiyouHukumu.Name = "lblTekiyouHukumu"
        Me.lblTekiyouHukumu.Location = New System.Drawing.Point(240, 123)
        Me.lblTekiyouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblTekiyouHukumu.Text = "を含む"
        Me.lblJyuNoTitle.Name = "lblJyuNoTitle"
        Me.lblJyuNoTitle.Location = New System.Drawing.Point(9, 142)
        Me.lblJyuNoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblJyuNoTitle.Text = "受注No"
        Me.txtJyuNoFr.Name = "txtJyuNoFr"
        Me.txtJyuNoFr.Location = New System.Drawing.Point(86, 142)
        Me.txtJyuNoFr.Size = New System.Drawing.Size(80, 19)
        Me.lblJyuNoKara.Name = "lblJyuNoKara"
        Me.lblJyuNoKara.Location = New System.Drawing.Point(170, 145)
        Me.lblJyuNoKara.Size = New System.Drawing.Size(16, 13)
        Me.lblJyuNoKara.Text = "～"
        Me.txtJyuNoTo.Name = "txtJyuNoTo"
        Me.txtJyuNoTo.Location = New System.Drawing.Point(190, 142)
        Me.txtJyuNoTo.Size = New System.Drawing.Size(80, 19)
        Me.lblKensyuNo_Title.Name = "lblKensyuNo_Title"
        Me.lblKensyuNo_Title.Location = New System.Drawing.Point(360, 142)
        Me.lblKensyuNo_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblKensyuNo_Title.Text = "検収No"
        Me.txtKensyuNoFr.Name = "txtKensyuNoFr"
        Me.txtKensyuNoFr.Location = New System.Drawing.Point(437, 142)
        Me.txtKensyuNoFr.Size = New System.Drawing.Size(80, 19)
        Me.Label67.Name = "Label67"
        Me.Label67.Location = New System.Drawing.Point(521, 145)
        Me.Label67.Size = New System.Drawing.Size(16, 13)
        Me.Label67.Text = "～"
        Me.txtKensyuNoTo.Name = "txtKensyuNoTo"
        Me.txtKensyuNoTo.Location = New System.Drawing.Point(541, 142)
        Me.txtKensyuNoTo.Size = New System.Drawing.Size(80, 19)
        Me.Label68.Name = "Label68"
        Me.Label68.Location = New System.Drawing.Point(9, 164)
        Me.Label68.Size = New System.Drawing.Size(77, 19)
        Me.Label68.Text = "整備売上No"
        Me.txtSeibiUriNoFr.Name = "txtSeibiUriNoFr"
        Me.txtSeibiUriNoFr.Location = New System.Drawing.Point(86, 164)
        Me.txtSeibiUriNoFr.Size = New System.Drawing.Size(80, 19)
        Me.Label69.Name = "Label69"
        Me.Label69.Location = New System.Drawing.Point(170, 167)
        Me.Label69.Size = New System.Drawing.Size(16, 13)
        Me.Label69.Text = "～"
        Me.txtSeibiUriNoTo.Name = "txtSeibiUriNoTo"
        Me.txtSeibiUriNoTo.Location = New System.Drawing.Point(190, 164)
        Me.txtSeibiUriNoTo.Size = New System.Drawing.Size(80, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Location = New System.Drawing.Point(360, 164)
        Me.Label30.Size = New System.Drawing.Size(77, 19)
        Me.Label30.Text = "締切形式"
        Me.chkSimeType_Tuki.Name = "chkSimeType_Tuki"
        Me.chkSimeType_Tuki.Location = New System.Drawing.Point(437, 164)
        Me.chkSimeType_Tuki.Size = New System.Drawing.Size(60, 19)
        Me.chkSimeType_Tuki.Text = "月締"
        Me.chkSimeType_Tudo.Name = "chkSimeType_Tudo"
        Me.chkSimeType_Tudo.Location = New System.Drawing.Point(500, 164)
        Me.chkSimeType_Tudo.Size = New System.Drawing.Size(60, 19)
        Me.chkSimeType_Tudo.Text = "都度"
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(9, 186)
        Me.Label12.Size = New System.Drawing.Size(77, 19)
        Me.Label12.Text = "取引"
        Me.pnlTorihiki.Name = "pnlTorihiki"
        Me.pnlTorihiki.Location = New System.Drawing.Point(86, 184)
        Me.pnlTorihiki.Size = New System.Drawing.Size(220, 22)
        Me.radTorihikiAll.Name = "radTorihikiAll"
        Me.radTorihikiAll.Location = New System.Drawing.Point(0, 2)
        Me.radTorihikiAll.Size = New System.Drawing.Size(65, 19)
        Me.radTorihikiAll.Text = "全て"
        Me.radTorihikiKake.Name = "radTorihikiKake"
        Me.radTorihikiKake.Location = New System.Drawing.Point(70, 2)
        Me.radTorihikiKake.Size = New System.Drawing.Size(65, 19)
        Me.radTorihikiKake.Text = "掛"
        Me.radTorihikiCash.Name = "radTorihikiCash"
        Me.radTorihikiCash.Location = New System.Drawing.Point(140, 2)
        Me.radTorihikiCash.Size = New System.Drawing.Size(65, 19)
        Me.radTorihikiCash.Text = "現金"
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.Location = New System.Drawing.Point(86, 209)
        Me.txtInpman.Size = New System.Drawing.Size(55, 19)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.Location = New System.Drawing.Point(144, 212)
        Me.lblInpmanRm.Size = New System.Drawing.Size(120, 13)
        Me.lblInpmanRm.Text = ""
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(360, 209)
        Me.Label16.Size = New System.Drawing.Size(77, 19)
        Me.Label16.Text = "変更日"
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.Location = New System.Drawing.Point(437, 209)
        Me.txtChgYmdFr.Size = New System.Drawing.Size(90, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New System.Drawing.Point(530, 212)
        Me.Label18.Size = New System.Drawing.Size(16, 13)
        Me.Label18.Text = "～"
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.Location = New System.Drawing.Point(550, 209)
        Me.txtChgYmdTo.Size = New System.Drawing.Size(90, 19)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Location = New System.Drawing.Point(9, 10)
        Me.btnAddColumn.Size = New System.Drawing.Size(90, 27)
        Me.btnAddColumn.Text = "追加"
        Me.btnDelColumn.Name = "btnDelColumn"
        Me.btnDelColumn.Location = New System.Drawing.Point(104, 10)
        Me.btnDelColumn.Size = New System.Drawing.Size(90, 27)
        Me.btnDelColumn.Text = "削除"
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Location = New System.Drawing.Point(199, 10)
        Me.btnMoveLeft.Size = New System.Drawing.Size(90, 27)
        Me.btnMoveLeft.Text = "←"
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Location = New System.Drawing.Point(294, 10)
        Me.btnMoveRight.Size = New System.Drawing.Size(90, 27)
        Me.btnMoveRight.Text = "→"
        Me.btnSelectOutput.Name = "btnSelectOutput"
        Me.btnSelectOutput.Location = New System.Drawing.Point(389, 10)
        Me.btnSelectOutput.Size = New System.Drawing.Size(120, 27)
        Me.btnSelectOutput.Text = "出力項目選択"
    End Sub
End Class
