Partial Class FRM_LU01_002
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' デザイナーを使用しないでください。
    ''' コード エディターを使用して変更してください。
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListItem11 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem11 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem12 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem12 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.menuKoumoku = New System.Windows.Forms.Panel()
        Me.cboJoken = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnHozonSakujo = New System.Windows.Forms.Button()
        Me.btnHozonUwagaki = New System.Windows.Forms.Button()
        Me.btnHozonNamae = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlTab1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkKessanJogai = New MiteRio.Ctl_ColorCheck()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkKesiAll = New MiteRio.Ctl_ColorCheck()
        Me.chkKesiZan = New MiteRio.Ctl_ColorCheck()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkHanbai = New MiteRio.Ctl_ColorCheck()
        Me.chkRental = New MiteRio.Ctl_ColorCheck()
        Me.lblSyukeiType = New System.Windows.Forms.Label()
        Me.chkSouGokeiOn = New MiteRio.Ctl_ColorCheck()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lblLineCount = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cboZeiSyutuHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radKeizokuDenAll = New MiteRio.Ctl_ColorRadio()
        Me.radKeizokuDenOnly = New MiteRio.Ctl_ColorRadio()
        Me.radKeizokuDenOther = New MiteRio.Ctl_ColorRadio()
        Me.cboKey1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkGokeiOn3 = New MiteRio.Ctl_ColorCheck()
        Me.chkZeiKomi = New MiteRio.Ctl_ColorCheck()
        Me.chkGokeiOn2 = New MiteRio.Ctl_ColorCheck()
        Me.chkGokeiOn1 = New MiteRio.Ctl_ColorCheck()
        Me.cboKey2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.pnlTab2 = New System.Windows.Forms.Panel()
        Me.pnlKoumokuGoukei = New System.Windows.Forms.Panel()
        Me.lblKoumokuGoukei = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.spdOutputItem = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.spdOutputItem_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdOutputItem_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.btnMoveLeft = New System.Windows.Forms.Button()
        Me.btnDelColumn = New System.Windows.Forms.Button()
        Me.btnAddColumn = New System.Windows.Forms.Button()
        Me.btnMoveRight = New System.Windows.Forms.Button()
        Me.btnSelectOutput = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pnlTab3 = New System.Windows.Forms.Panel()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.chkSimeType_Tudo = New MiteRio.Ctl_ColorCheck()
        Me.chkSimeType_Tuki = New MiteRio.Ctl_ColorCheck()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtTokskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRmTo = New System.Windows.Forms.Label()
        Me.lblTokskTnoHukumu = New System.Windows.Forms.Label()
        Me.lblTokskTnoTitle = New System.Windows.Forms.Label()
        Me.txtTokskTno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtChgYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtSeibiUriNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblKensyuNo_Title = New System.Windows.Forms.Label()
        Me.txtKensyuNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtSeibiUriNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblJyuNoTitle = New System.Windows.Forms.Label()
        Me.txtKensyuNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.txtJyuNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton14 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtChgYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtJyuNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton13 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblJyuNoKara = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnlTorihiki = New System.Windows.Forms.Panel()
        Me.radTorihikiAll = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiKake = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiCash = New MiteRio.Ctl_ColorRadio()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkKeijoOff = New MiteRio.Ctl_ColorCheck()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkKeijoOn = New MiteRio.Ctl_ColorCheck()
        Me.txtDenNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtDenNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblInpmanRm = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtInpman = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTekiyouHukumu = New System.Windows.Forms.Label()
        Me.txtTekiyou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblKenmeiTitle = New System.Windows.Forms.Label()
        Me.lblMemoHukumu = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblMemoTitle = New System.Windows.Forms.Label()
        Me.lblKenmeiHukumu = New System.Windows.Forms.Label()
        Me.lblGotantouHukumu = New System.Windows.Forms.Label()
        Me.lblGotantouTitle = New System.Windows.Forms.Label()
        Me.txtMemo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtGenbaNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKenmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTekiyouTitle = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtTokskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRmFr = New System.Windows.Forms.Label()
        Me.lblBukaRm = New System.Windows.Forms.Label()
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.pnlTab4 = New System.Windows.Forms.Panel()
        Me.txtIdleNissuTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtIdleNissuFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtHosyoNissuTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHosyoNissuFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cboHinSyuRm3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboHinSyuRm2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKadouNissuTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKadouNissuFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtKikanToTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanToFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtKikanFromTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFromFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboHaitKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtGenkaTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboDenkuRm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label70 = New System.Windows.Forms.Label()
        Me.txtTankaTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRmFr = New System.Windows.Forms.Label()
        Me.txtSurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRmTo = New System.Windows.Forms.Label()
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.pnlMark = New System.Windows.Forms.Panel()
        Me.radMarkAll = New MiteRio.Ctl_ColorRadio()
        Me.radMarkNasi = New MiteRio.Ctl_ColorRadio()
        Me.radMarkAri = New MiteRio.Ctl_ColorRadio()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtKikaku = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboHinSyuRm1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txtSurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label78 = New System.Windows.Forms.Label()
        Me.txtTankaFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtGenkaFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblSirskTitle = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblSoukoTitle = New System.Windows.Forms.Label()
        Me.lblHinNm2Title = New System.Windows.Forms.Label()
        Me.txtHinmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.pnlTab5 = New System.Windows.Forms.Panel()
        Me.pnlHsk = New System.Windows.Forms.Panel()
        Me.chkHsk_Mukou = New MiteRio.Ctl_ColorCheck()
        Me.chkHsk_Nyuko = New MiteRio.Ctl_ColorCheck()
        Me.chkHsk_Syukko = New MiteRio.Ctl_ColorCheck()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.cboNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.lblTokTanRm = New System.Windows.Forms.Label()
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokBukaRm = New System.Windows.Forms.Label()
        Me.txtTokSime = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokBnrNm = New System.Windows.Forms.Label()
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.cboTokJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.txtTokBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.txtTokTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.pnl6 = New System.Windows.Forms.Panel()
        Me.txtDesignSheetNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnShowDesignXls = New System.Windows.Forms.Button()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.chkKaiPage = New MiteRio.Ctl_ColorCheck()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txtDataStartLine = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtPageRowCount = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.menuKoumoku.SuspendLayout()
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlTab1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.pnlTab2.SuspendLayout()
        Me.pnlKoumokuGoukei.SuspendLayout()
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdOutputItem_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.pnlTab3.SuspendLayout()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeibiUriNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeibiUriNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTorihiki.SuspendLayout()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.pnlTab4.SuspendLayout()
        CType(Me.txtIdleNissuTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIdleNissuFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHosyoNissuTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHosyoNissuFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHinSyuRm3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHinSyuRm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKadouNissuTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKadouNissuFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanToTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanToFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFromTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFromFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHaitKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenkaTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDenkuRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTankaTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMark.SuspendLayout()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHinSyuRm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTankaFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenkaFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.pnlTab5.SuspendLayout()
        Me.pnlHsk.SuspendLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokSime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.pnl6.SuspendLayout()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDataStartLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPageRowCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(15, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "並べ替え"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "帳票種類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'menuKoumoku
        '
        Me.menuKoumoku.Controls.Add(Me.cboJoken)
        Me.menuKoumoku.Controls.Add(Me.btnHozonSakujo)
        Me.menuKoumoku.Controls.Add(Me.btnHozonUwagaki)
        Me.menuKoumoku.Controls.Add(Me.btnHozonNamae)
        Me.menuKoumoku.Controls.Add(Me.Label2)
        Me.menuKoumoku.Dock = System.Windows.Forms.DockStyle.Top
        Me.menuKoumoku.Location = New System.Drawing.Point(0, 0)
        Me.menuKoumoku.Name = "menuKoumoku"
        Me.menuKoumoku.Size = New System.Drawing.Size(744, 43)
        Me.menuKoumoku.TabIndex = 0
        '
        'cboJoken
        '
        Me.cboJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJoken.DropDown.AllowResize = False
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJoken.ForeColor = System.Drawing.Color.Black
        Me.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJoken.ListHeaderPane.Visible = False
        Me.cboJoken.Location = New System.Drawing.Point(89, 10)
        Me.cboJoken.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboJoken, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboJoken}, New String() {"SwitchDropDown"}))
        Me.cboJoken.Size = New System.Drawing.Size(269, 19)
        Me.cboJoken.TabIndex = 0
        '
        'btnHozonSakujo
        '
        Me.btnHozonSakujo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonSakujo.ForeColor = System.Drawing.Color.White
        Me.btnHozonSakujo.Location = New System.Drawing.Point(647, 7)
        Me.btnHozonSakujo.Name = "btnHozonSakujo"
        Me.btnHozonSakujo.Size = New System.Drawing.Size(85, 25)
        Me.btnHozonSakujo.TabIndex = 3
        Me.btnHozonSakujo.Text = "削除(&D)"
        Me.btnHozonSakujo.UseVisualStyleBackColor = False
        '
        'btnHozonUwagaki
        '
        Me.btnHozonUwagaki.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonUwagaki.ForeColor = System.Drawing.Color.White
        Me.btnHozonUwagaki.Location = New System.Drawing.Point(364, 7)
        Me.btnHozonUwagaki.Name = "btnHozonUwagaki"
        Me.btnHozonUwagaki.Size = New System.Drawing.Size(107, 25)
        Me.btnHozonUwagaki.TabIndex = 1
        Me.btnHozonUwagaki.Text = "上書保存(&S)"
        Me.btnHozonUwagaki.UseVisualStyleBackColor = False
        '
        'btnHozonNamae
        '
        Me.btnHozonNamae.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonNamae.ForeColor = System.Drawing.Color.White
        Me.btnHozonNamae.Location = New System.Drawing.Point(475, 7)
        Me.btnHozonNamae.Name = "btnHozonNamae"
        Me.btnHozonNamae.Size = New System.Drawing.Size(168, 25)
        Me.btnHozonNamae.TabIndex = 2
        Me.btnHozonNamae.Text = "名前を付けて保存(&A)"
        Me.btnHozonNamae.UseVisualStyleBackColor = False
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label54.Location = New System.Drawing.Point(15, 138)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(77, 19)
        Me.Label54.TabIndex = 0
        Me.Label54.Text = "税出力"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tab1
        '
        Me.tab1.Controls.Add(Me.TabPage1)
        Me.tab1.Controls.Add(Me.TabPage2)
        Me.tab1.Controls.Add(Me.TabPage3)
        Me.tab1.Controls.Add(Me.TabPage4)
        Me.tab1.Controls.Add(Me.TabPage5)
        Me.tab1.Controls.Add(Me.TabPage6)
        Me.tab1.Location = New System.Drawing.Point(5, 49)
        Me.tab1.Name = "tab1"
        Me.tab1.SelectedIndex = 0
        Me.tab1.Size = New System.Drawing.Size(730, 300)
        Me.tab1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.pnlTab1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(722, 273)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "全般"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlTab1
        '
        Me.pnlTab1.Controls.Add(Me.Panel3)
        Me.pnlTab1.Controls.Add(Me.Label66)
        Me.pnlTab1.Controls.Add(Me.Panel2)
        Me.pnlTab1.Controls.Add(Me.Label64)
        Me.pnlTab1.Controls.Add(Me.Label27)
        Me.pnlTab1.Controls.Add(Me.Panel4)
        Me.pnlTab1.Controls.Add(Me.lblSyukeiType)
        Me.pnlTab1.Controls.Add(Me.chkSouGokeiOn)
        Me.pnlTab1.Controls.Add(Me.Label52)
        Me.pnlTab1.Controls.Add(Me.lblLineCount)
        Me.pnlTab1.Controls.Add(Me.Label50)
        Me.pnlTab1.Controls.Add(Me.cboZeiSyutuHou)
        Me.pnlTab1.Controls.Add(Me.Label3)
        Me.pnlTab1.Controls.Add(Me.Label17)
        Me.pnlTab1.Controls.Add(Me.Label13)
        Me.pnlTab1.Controls.Add(Me.Label5)
        Me.pnlTab1.Controls.Add(Me.Panel1)
        Me.pnlTab1.Controls.Add(Me.Label4)
        Me.pnlTab1.Controls.Add(Me.cboKey1)
        Me.pnlTab1.Controls.Add(Me.chkGokeiOn3)
        Me.pnlTab1.Controls.Add(Me.chkZeiKomi)
        Me.pnlTab1.Controls.Add(Me.chkGokeiOn2)
        Me.pnlTab1.Controls.Add(Me.chkGokeiOn1)
        Me.pnlTab1.Controls.Add(Me.cboKey2)
        Me.pnlTab1.Controls.Add(Me.cboKey3)
        Me.pnlTab1.Controls.Add(Me.Label54)
        Me.pnlTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab1.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab1.Name = "pnlTab1"
        Me.pnlTab1.Size = New System.Drawing.Size(716, 267)
        Me.pnlTab1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkKessanJogai)
        Me.Panel3.Location = New System.Drawing.Point(93, 225)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(243, 19)
        Me.Panel3.TabIndex = 12
        '
        'chkKessanJogai
        '
        Me.chkKessanJogai.AutoSize = True
        Me.chkKessanJogai.Location = New System.Drawing.Point(5, 1)
        Me.chkKessanJogai.Name = "chkKessanJogai"
        Me.chkKessanJogai.Size = New System.Drawing.Size(82, 17)
        Me.chkKessanJogai.TabIndex = 1
        Me.chkKessanJogai.Text = "除外する"
        Me.chkKessanJogai.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label66.Location = New System.Drawing.Point(15, 225)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(77, 19)
        Me.Label66.TabIndex = 49
        Me.Label66.Text = "決算伝票"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkKesiAll)
        Me.Panel2.Controls.Add(Me.chkKesiZan)
        Me.Panel2.Location = New System.Drawing.Point(92, 160)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(244, 19)
        Me.Panel2.TabIndex = 9
        '
        'chkKesiAll
        '
        Me.chkKesiAll.AutoSize = True
        Me.chkKesiAll.Location = New System.Drawing.Point(6, 2)
        Me.chkKesiAll.Name = "chkKesiAll"
        Me.chkKesiAll.Size = New System.Drawing.Size(96, 17)
        Me.chkKesiAll.TabIndex = 44
        Me.chkKesiAll.Text = "全額消込済"
        Me.chkKesiAll.UseVisualStyleBackColor = True
        '
        'chkKesiZan
        '
        Me.chkKesiZan.AutoSize = True
        Me.chkKesiZan.Location = New System.Drawing.Point(111, 2)
        Me.chkKesiZan.Name = "chkKesiZan"
        Me.chkKesiZan.Size = New System.Drawing.Size(68, 17)
        Me.chkKesiZan.TabIndex = 45
        Me.chkKesiZan.Text = "未消込"
        Me.chkKesiZan.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label64.Location = New System.Drawing.Point(15, 160)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(77, 19)
        Me.Label64.TabIndex = 46
        Me.Label64.Text = "消込"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(15, 181)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 19)
        Me.Label27.TabIndex = 43
        Me.Label27.Text = "取得"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkHanbai)
        Me.Panel4.Controls.Add(Me.chkRental)
        Me.Panel4.Location = New System.Drawing.Point(92, 181)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(244, 19)
        Me.Panel4.TabIndex = 10
        '
        'chkHanbai
        '
        Me.chkHanbai.AutoSize = True
        Me.chkHanbai.Location = New System.Drawing.Point(108, 1)
        Me.chkHanbai.Name = "chkHanbai"
        Me.chkHanbai.Size = New System.Drawing.Size(68, 17)
        Me.chkHanbai.TabIndex = 2
        Me.chkHanbai.Text = "販売品"
        Me.chkHanbai.UseVisualStyleBackColor = True
        '
        'chkRental
        '
        Me.chkRental.AutoSize = True
        Me.chkRental.Location = New System.Drawing.Point(6, 1)
        Me.chkRental.Name = "chkRental"
        Me.chkRental.Size = New System.Drawing.Size(96, 17)
        Me.chkRental.TabIndex = 1
        Me.chkRental.Text = "レンタル品"
        Me.chkRental.UseVisualStyleBackColor = True
        '
        'lblSyukeiType
        '
        Me.lblSyukeiType.AutoSize = True
        Me.lblSyukeiType.Location = New System.Drawing.Point(101, 97)
        Me.lblSyukeiType.Name = "lblSyukeiType"
        Me.lblSyukeiType.Size = New System.Drawing.Size(49, 13)
        Me.lblSyukeiType.TabIndex = 42
        Me.lblSyukeiType.Text = "明細表"
        '
        'chkSouGokeiOn
        '
        Me.chkSouGokeiOn.AutoSize = True
        Me.chkSouGokeiOn.Location = New System.Drawing.Point(432, 24)
        Me.chkSouGokeiOn.Name = "chkSouGokeiOn"
        Me.chkSouGokeiOn.Size = New System.Drawing.Size(82, 17)
        Me.chkSouGokeiOn.TabIndex = 6
        Me.chkSouGokeiOn.Text = "表示する"
        Me.chkSouGokeiOn.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label52.Location = New System.Drawing.Point(349, 22)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(77, 19)
        Me.Label52.TabIndex = 41
        Me.Label52.Text = "総合計"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLineCount
        '
        Me.lblLineCount.AutoSize = True
        Me.lblLineCount.Location = New System.Drawing.Point(98, 119)
        Me.lblLineCount.Name = "lblLineCount"
        Me.lblLineCount.Size = New System.Drawing.Size(63, 13)
        Me.lblLineCount.TabIndex = 33
        Me.lblLineCount.Text = "１行形式"
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label50.Location = New System.Drawing.Point(15, 116)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(77, 19)
        Me.Label50.TabIndex = 32
        Me.Label50.Text = "出力形式"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboZeiSyutuHou
        '
        Me.cboZeiSyutuHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZeiSyutuHou.DropDown.AllowResize = False
        Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeiSyutuHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem11.Value = "一括税出力"
        ListItem11.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem11})
        SubItem12.Value = "調整税出力"
        ListItem12.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem12})
        Me.cboZeiSyutuHou.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem11, ListItem12})
        Me.cboZeiSyutuHou.ListHeaderPane.Visible = False
        Me.cboZeiSyutuHou.Location = New System.Drawing.Point(181, 139)
        Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
        Me.cboZeiSyutuHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboZeiSyutuHou.Size = New System.Drawing.Size(120, 19)
        Me.cboZeiSyutuHou.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(15, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "集計タイプ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(15, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 19)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "並べ替え"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(15, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 19)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "並べ替え"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(15, 203)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "継続伝票"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radKeizokuDenAll)
        Me.Panel1.Controls.Add(Me.radKeizokuDenOnly)
        Me.Panel1.Controls.Add(Me.radKeizokuDenOther)
        Me.Panel1.Location = New System.Drawing.Point(93, 203)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(390, 19)
        Me.Panel1.TabIndex = 11
        '
        'radKeizokuDenAll
        '
        Me.radKeizokuDenAll.AutoSize = True
        Me.radKeizokuDenAll.Location = New System.Drawing.Point(11, 1)
        Me.radKeizokuDenAll.Name = "radKeizokuDenAll"
        Me.radKeizokuDenAll.Size = New System.Drawing.Size(81, 17)
        Me.radKeizokuDenAll.TabIndex = 0
        Me.radKeizokuDenAll.TabStop = True
        Me.radKeizokuDenAll.Text = "関係なし"
        Me.radKeizokuDenAll.UseVisualStyleBackColor = True
        '
        'radKeizokuDenOnly
        '
        Me.radKeizokuDenOnly.AutoSize = True
        Me.radKeizokuDenOnly.Location = New System.Drawing.Point(102, 1)
        Me.radKeizokuDenOnly.Name = "radKeizokuDenOnly"
        Me.radKeizokuDenOnly.Size = New System.Drawing.Size(109, 17)
        Me.radKeizokuDenOnly.TabIndex = 1
        Me.radKeizokuDenOnly.TabStop = True
        Me.radKeizokuDenOnly.Text = "継続伝票のみ"
        Me.radKeizokuDenOnly.UseVisualStyleBackColor = True
        '
        'radKeizokuDenOther
        '
        Me.radKeizokuDenOther.AutoSize = True
        Me.radKeizokuDenOther.ForeColor = System.Drawing.Color.Black
        Me.radKeizokuDenOther.Location = New System.Drawing.Point(217, 1)
        Me.radKeizokuDenOther.Name = "radKeizokuDenOther"
        Me.radKeizokuDenOther.Size = New System.Drawing.Size(109, 17)
        Me.radKeizokuDenOther.TabIndex = 2
        Me.radKeizokuDenOther.TabStop = True
        Me.radKeizokuDenOther.Text = "継続伝票以外"
        Me.radKeizokuDenOther.UseVisualStyleBackColor = False
        '
        'cboKey1
        '
        Me.cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey1.DropDown.AllowResize = False
        Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKey1.ListHeaderPane.Visible = False
        Me.cboKey1.Location = New System.Drawing.Point(93, 22)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey1.Size = New System.Drawing.Size(120, 19)
        Me.cboKey1.TabIndex = 0
        '
        'chkGokeiOn3
        '
        Me.chkGokeiOn3.AutoSize = True
        Me.chkGokeiOn3.Location = New System.Drawing.Point(219, 66)
        Me.chkGokeiOn3.Name = "chkGokeiOn3"
        Me.chkGokeiOn3.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn3.TabIndex = 5
        Me.chkGokeiOn3.Text = "合計表示"
        Me.chkGokeiOn3.UseVisualStyleBackColor = True
        '
        'chkZeiKomi
        '
        Me.chkZeiKomi.AutoSize = True
        Me.chkZeiKomi.Checked = True
        Me.chkZeiKomi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkZeiKomi.Location = New System.Drawing.Point(98, 140)
        Me.chkZeiKomi.Name = "chkZeiKomi"
        Me.chkZeiKomi.Size = New System.Drawing.Size(68, 17)
        Me.chkZeiKomi.TabIndex = 7
        Me.chkZeiKomi.Text = "税込み"
        Me.chkZeiKomi.UseVisualStyleBackColor = True
        '
        'chkGokeiOn2
        '
        Me.chkGokeiOn2.AutoSize = True
        Me.chkGokeiOn2.Location = New System.Drawing.Point(219, 45)
        Me.chkGokeiOn2.Name = "chkGokeiOn2"
        Me.chkGokeiOn2.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn2.TabIndex = 3
        Me.chkGokeiOn2.Text = "合計表示"
        Me.chkGokeiOn2.UseVisualStyleBackColor = True
        '
        'chkGokeiOn1
        '
        Me.chkGokeiOn1.AutoSize = True
        Me.chkGokeiOn1.Location = New System.Drawing.Point(219, 24)
        Me.chkGokeiOn1.Name = "chkGokeiOn1"
        Me.chkGokeiOn1.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn1.TabIndex = 1
        Me.chkGokeiOn1.Text = "合計表示"
        Me.chkGokeiOn1.UseVisualStyleBackColor = True
        '
        'cboKey2
        '
        Me.cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey2.DropDown.AllowResize = False
        Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKey2.ListHeaderPane.Visible = False
        Me.cboKey2.Location = New System.Drawing.Point(93, 43)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey2.Size = New System.Drawing.Size(120, 19)
        Me.cboKey2.TabIndex = 2
        '
        'cboKey3
        '
        Me.cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey3.DropDown.AllowResize = False
        Me.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKey3.ListHeaderPane.Visible = False
        Me.cboKey3.Location = New System.Drawing.Point(93, 64)
        Me.cboKey3.Name = "cboKey3"
        Me.cboKey3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey3.Size = New System.Drawing.Size(120, 19)
        Me.cboKey3.TabIndex = 4
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.pnlTab2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(722, 273)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "出力項目選択"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'pnlTab2
        '
        Me.pnlTab2.Controls.Add(Me.pnlKoumokuGoukei)
        Me.pnlTab2.Controls.Add(Me.Label49)
        Me.pnlTab2.Controls.Add(Me.spdOutputItem)
        Me.pnlTab2.Controls.Add(Me.btnMoveLeft)
        Me.pnlTab2.Controls.Add(Me.btnDelColumn)
        Me.pnlTab2.Controls.Add(Me.btnAddColumn)
        Me.pnlTab2.Controls.Add(Me.btnMoveRight)
        Me.pnlTab2.Controls.Add(Me.btnSelectOutput)
        Me.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab2.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.Size = New System.Drawing.Size(716, 267)
        Me.pnlTab2.TabIndex = 0
        '
        'pnlKoumokuGoukei
        '
        Me.pnlKoumokuGoukei.BackColor = System.Drawing.Color.Gray
        Me.pnlKoumokuGoukei.Controls.Add(Me.lblKoumokuGoukei)
        Me.pnlKoumokuGoukei.Location = New System.Drawing.Point(267, 229)
        Me.pnlKoumokuGoukei.Name = "pnlKoumokuGoukei"
        Me.pnlKoumokuGoukei.Size = New System.Drawing.Size(427, 100)
        Me.pnlKoumokuGoukei.TabIndex = 2
        Me.pnlKoumokuGoukei.Visible = False
        '
        'lblKoumokuGoukei
        '
        Me.lblKoumokuGoukei.ForeColor = System.Drawing.Color.White
        Me.lblKoumokuGoukei.Location = New System.Drawing.Point(3, 24)
        Me.lblKoumokuGoukei.Name = "lblKoumokuGoukei"
        Me.lblKoumokuGoukei.Size = New System.Drawing.Size(245, 13)
        Me.lblKoumokuGoukei.TabIndex = 0
        Me.lblKoumokuGoukei.Text = "合計表は出力項目の選択はできません"
        Me.lblKoumokuGoukei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(15, 10)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(651, 13)
        Me.Label49.TabIndex = 3
        Me.Label49.Text = "出力項目を変更する場合は変更したい場所を選択して「出力項目変更」ボタンをクリックしてください"
        '
        'spdOutputItem
        '
        Me.spdOutputItem.AccessibleDescription = "spdOutputItem, Shteet2, Row 0, Column 0, "
        Me.spdOutputItem.ContextMenuStrip = Me.ContextMenuStrip1
        Me.spdOutputItem.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdOutputItem.Location = New System.Drawing.Point(9, 50)
        Me.spdOutputItem.Name = "spdOutputItem"
        Me.spdOutputItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdOutputItem.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdOutputItem_Sheet1, Me.spdOutputItem_Sheet2})
        Me.spdOutputItem.Size = New System.Drawing.Size(699, 96)
        Me.spdOutputItem.TabIndex = 0
        Me.spdOutputItem.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spdOutputItem.ActiveSheetIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemToLeft, Me.menuItemToRight, Me.menuItemChange})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(147, 70)
        '
        'menuItemToLeft
        '
        Me.menuItemToLeft.Name = "menuItemToLeft"
        Me.menuItemToLeft.Size = New System.Drawing.Size(146, 22)
        Me.menuItemToLeft.Text = "列を左に移動"
        '
        'menuItemToRight
        '
        Me.menuItemToRight.Name = "menuItemToRight"
        Me.menuItemToRight.Size = New System.Drawing.Size(146, 22)
        Me.menuItemToRight.Text = "列を右移動"
        '
        'menuItemChange
        '
        Me.menuItemChange.Name = "menuItemChange"
        Me.menuItemChange.Size = New System.Drawing.Size(146, 22)
        Me.menuItemChange.Text = "出力項目変更"
        '
        'spdOutputItem_Sheet1
        '
        Me.spdOutputItem_Sheet1.Reset()
        Me.spdOutputItem_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdOutputItem_Sheet1.ColumnCount = 1
        Me.spdOutputItem_Sheet1.RowCount = 1
        Me.spdOutputItem_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdOutputItem_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.spdOutputItem_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
