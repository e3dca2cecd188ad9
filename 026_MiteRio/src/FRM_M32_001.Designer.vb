Partial Class FRM_M32_001
    Inherits FRM_COM01_001

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim namedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim checkBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim namedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim textCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Me.pnlFurikae = New System.Windows.Forms.Panel
        Me.Label82 = New System.Windows.Forms.Label
        Me.chkJidoHikiYouhi = New Ctl_ColorCheck
        Me.Label92 = New System.Windows.Forms.Label
        Me.pnlJidoHikiKozaFl = New System.Windows.Forms.Panel
        Me.radJidoHikiKozaFl_KozaCd = New Ctl_ColorRadio
        Me.radJidoHikiKozaFl_Toksk = New Ctl_ColorRadio
        Me.pnlJidoKozaSyu = New System.Windows.Forms.Panel
        Me.radJidoKozaSyu_Toza = New Ctl_ColorRadio
        Me.radJidoKozaSyu_Futu = New Ctl_ColorRadio
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.txtJidoMeigi = New Ctl_GcColorText(Me.components)
        Me.txtJidoKozaNo = New Ctl_GcColorText(Me.components)
        Me.txtJidoSitenNm = New Ctl_GcColorText(Me.components)
        Me.txtJidoSitenCd = New Ctl_GcColorText(Me.components)
        Me.txtJidoBankNm = New Ctl_GcColorText(Me.components)
        Me.txtJidoBankCd = New Ctl_GcColorText(Me.components)
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.pnlItiran = New System.Windows.Forms.Panel
        Me.txtItiranDaijinHjo = New Ctl_GcColorText(Me.components)
        Me.txtItiranYmd = New Ctl_GcColorDate(Me.components)
        Me.txtItiranBugyoTorisk = New Ctl_GcColorText(Me.components)
        Me.txtItiranYayoiHjo = New Ctl_GcColorText(Me.components)
        Me.cboItiranNyukinGrpKbn = New Ctl_GcColorCombo(Me.components)
        Me.cboItiranKeisyoNm = New Ctl_GcColorCombo(Me.components)
        Me.cboItiranCombo = New Ctl_GcColorCombo(Me.components)
        Me.txtItiranDate = New Ctl_GcColorDate(Me.components)
        Me.txtItiranNum = New Ctl_GcColorNum(Me.components)
        Me.txtItiranKm = New Ctl_GcColorText(Me.components)
        Me.txtItiranMstCd = New Ctl_GcCdBox(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label
        Me.txtItiranStr = New Ctl_GcColorText(Me.components)
        Me.txtItiranCd = New Ctl_GcColorText(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.pnlKobetu = New System.Windows.Forms.Panel
        Me.pnlKobetuBody = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.lblSeiqSim = New System.Windows.Forms.Label
        Me.lblSeiqKakutei = New System.Windows.Forms.Label
        Me.lblCnter = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblInpman = New System.Windows.Forms.Label
        Me.lblMntYmd = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label93 = New System.Windows.Forms.Label
        Me.txtTkaKakeRateKihon = New Ctl_GcColorNum(Me.components)
        Me.Label94 = New System.Windows.Forms.Label
        Me.Label95 = New System.Windows.Forms.Label
        Me.cboTkaSyuruiKihon = New Ctl_GcColorCombo(Me.components)
        Me.txtHosyoNissu = New Ctl_GcColorNum(Me.components)
        Me.lblHosyoNissu = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.cboKensyuPrnFl = New Ctl_GcColorCombo(Me.components)
        Me.Label63 = New System.Windows.Forms.Label
        Me.cboHikitoriPrnFl = New Ctl_GcColorCombo(Me.components)
        Me.cboHosyoSeq = New Ctl_GcColorCombo(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.lblTokskBnrNm = New System.Windows.Forms.Label
        Me.txtTokskBnrCd = New Ctl_GcCdBox(Me.components)
        Me.txtTokskKbn5 = New Ctl_GcColorText(Me.components)
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblTokskKbn1 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.lblTokskKbn2 = New System.Windows.Forms.Label
        Me.cboNhnPrnFl = New Ctl_GcColorCombo(Me.components)
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.lblTokskKbn3 = New System.Windows.Forms.Label
        Me.lblTokskKbn4 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.txtTkaKakeRateRent = New Ctl_GcColorNum(Me.components)
        Me.txtTkaKakeRate = New Ctl_GcColorNum(Me.components)
        Me.lblTokskKbn5 = New System.Windows.Forms.Label
        Me.txtTokskKbn1 = New Ctl_GcColorText(Me.components)
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtTokskKbn2 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn4 = New Ctl_GcColorText(Me.components)
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.cboTkaSyuruiRent = New Ctl_GcColorCombo(Me.components)
        Me.cboNhnSeqPrnFl = New Ctl_GcColorCombo(Me.components)
        Me.cboTkaSyurui = New Ctl_GcColorCombo(Me.components)
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.chkTaxGenbaBetu = New System.Windows.Forms.CheckBox
        Me.txtIraininNm = New Ctl_GcColorText(Me.components)
        Me.lblTitle_IraininNm = New System.Windows.Forms.Label
        Me.lblDaijinHjo = New System.Windows.Forms.Label
        Me.txtDaijinHjo = New Ctl_GcColorText(Me.components)
        Me.lblYayoiHjo = New System.Windows.Forms.Label
        Me.txtYayoiHjo = New Ctl_GcColorText(Me.components)
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblBugyoTorisk = New System.Windows.Forms.Label
        Me.cboTesuuryoFl = New Ctl_GcColorCombo(Me.components)
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.cboTokskSyubetu = New Ctl_GcColorCombo(Me.components)
        Me.Label80 = New System.Windows.Forms.Label
        Me.cboSekPrnFl = New Ctl_GcColorCombo(Me.components)
        Me.txtSousaiSirskCd = New Ctl_GcCdBox(Me.components)
        Me.lblSousaiSirskRm = New System.Windows.Forms.Label
        Me.txtBugyoTorisk = New Ctl_GcColorText(Me.components)
        Me.Label79 = New System.Windows.Forms.Label
        Me.txtTegataSite = New Ctl_GcColorNum(Me.components)
        Me.txtKozaCd = New Ctl_GcCdBox(Me.components)
        Me.lblKozaNm = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.cboTaxProcFl = New Ctl_GcColorCombo(Me.components)
        Me.cboKngHsuFl = New Ctl_GcColorCombo(Me.components)
        Me.Label38 = New System.Windows.Forms.Label
        Me.cboTaxHsuFl = New Ctl_GcColorCombo(Me.components)
        Me.Label64 = New System.Windows.Forms.Label
        Me.cboGenkakeFl = New Ctl_GcColorCombo(Me.components)
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.txtChuketKaisyuCd = New Ctl_GcCdBox(Me.components)
        Me.cboNyukinGrpKbn = New Ctl_GcColorCombo(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.lblSeqskRm = New System.Windows.Forms.Label
        Me.txtSeqskCd = New Ctl_GcCdBox(Me.components)
        Me.Label52 = New System.Windows.Forms.Label
        Me.lblKaisyuTudo = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.txtKaisyuCdTudo = New Ctl_GcCdBox(Me.components)
        Me.chkOyaFl = New Ctl_ColorCheck
        Me.Label58 = New System.Windows.Forms.Label
        Me.pnlSime = New System.Windows.Forms.Panel
        Me.radSimeTuki = New Ctl_ColorRadio
        Me.radSimeTudo = New Ctl_ColorRadio
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.cboSimeYmd1 = New Ctl_GcColorCombo(Me.components)
        Me.Label55 = New System.Windows.Forms.Label
        Me.txtYsn_r_day = New Ctl_GcColorDate(Me.components)
        Me.txtYsn_t_day = New Ctl_GcColorDate(Me.components)
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtYsn_t_gak = New Ctl_GcColorNum(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton
        Me.cboChuketM = New Ctl_GcColorCombo(Me.components)
        Me.txtYsn_r_gak = New Ctl_GcColorNum(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton
        Me.Label37 = New System.Windows.Forms.Label
        Me.btnYoteiKakunin = New System.Windows.Forms.Button
        Me.Label35 = New System.Windows.Forms.Label
        Me.cboChuketD = New Ctl_GcColorCombo(Me.components)
        Me.cboHonketM = New Ctl_GcColorCombo(Me.components)
        Me.txtHonketKaisyuCd = New Ctl_GcCdBox(Me.components)
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.cboHonketD = New Ctl_GcColorCombo(Me.components)
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtKaisyuCd1 = New Ctl_GcCdBox(Me.components)
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.txtBikou3 = New Ctl_GcColorText(Me.components)
        Me.txtBikou2 = New Ctl_GcColorText(Me.components)
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboSiyoKbn = New Ctl_GcColorCombo(Me.components)
        Me.cboKeisyoNm = New Ctl_GcColorCombo(Me.components)
        Me.txtTelno = New Ctl_GcColorText(Me.components)
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtEigTntCd = New Ctl_GcCdBox(Me.components)
        Me.Label60 = New System.Windows.Forms.Label
        Me.txtFaxno = New Ctl_GcColorText(Me.components)
        Me.txtGotantou = New Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New Ctl_GcColorText(Me.components)
        Me.txtAdr1 = New Ctl_GcColorText(Me.components)
        Me.txtKm = New Ctl_GcColorText(Me.components)
        Me.txtMail = New Ctl_GcColorText(Me.components)
        Me.txtUrl = New Ctl_GcColorText(Me.components)
        Me.txtRm = New Ctl_GcColorText(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.txtNm1 = New Ctl_GcColorText(Me.components)
        Me.txtNm2 = New Ctl_GcColorText(Me.components)
        Me.txtPostNo = New Ctl_GcColorText(Me.components)
        Me.btnMail = New System.Windows.Forms.Button
        Me.btnUrl = New System.Windows.Forms.Button
        Me.txtBikou = New Ctl_GcColorText(Me.components)
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtKeisyoNm = New Ctl_GcColorText(Me.components)
        Me.Label15 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblMode = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtCd = New Ctl_GcCdBox(Me.components)
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.pnlItiranHead = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblCurrentName = New System.Windows.Forms.Label
        Me.pnlItiranJoken = New System.Windows.Forms.Panel
        Me.btnJokenSyosai = New System.Windows.Forms.Button
        Me.grpJokenSyosai = New System.Windows.Forms.GroupBox
        Me.txtFindAdr = New Ctl_GcColorText(Me.components)
        Me.txtFindSimebi = New Ctl_GcColorText(Me.components)
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.chkFindTaxProcNasi = New Ctl_ColorCheck
        Me.chkFindTaxProcIkkatu = New Ctl_ColorCheck
        Me.chkFindTaxProcDenSoto = New Ctl_ColorCheck
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.chkFindSimeTudo = New Ctl_ColorCheck
        Me.chkFindSimeTuki = New Ctl_ColorCheck
        Me.Label72 = New System.Windows.Forms.Label
        Me.txtFindSeqskCd = New Ctl_GcCdBox(Me.components)
        Me.txtFindEigTntCd = New Ctl_GcCdBox(Me.components)
        Me.txtFindTokskBnrCd = New Ctl_GcCdBox(Me.components)
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.lblItiranHinBnr1 = New System.Windows.Forms.Label
        Me.radSearchCd = New Ctl_ColorRadio
        Me.radSearchKm = New Ctl_ColorRadio
        Me.cboItiranJigyou = New Ctl_GcColorCombo(Me.components)
        Me.radSearchNm = New Ctl_ColorRadio
        Me.Label17 = New System.Windows.Forms.Label
        Me.btnHyoji = New System.Windows.Forms.Button
        Me.txtJoken = New Ctl_GcColorText(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker
        Me.pnlSetumei = New System.Windows.Forms.Panel
        Me.Ani_ProgressRev1 = New Ani_ProgressRev
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlFurikae.SuspendLayout()
        Me.pnlJidoHikiKozaFl.SuspendLayout()
        Me.pnlJidoKozaSyu.SuspendLayout()
        CType(Me.txtJidoMeigi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoKozaNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoSitenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoSitenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoBankNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoBankCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoTorisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu.SuspendLayout()
        Me.pnlKobetuBody.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.txtTkaKakeRateKihon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTkaSyuruiKihon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHosyoNissu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKensyuPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHikitoriPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHosyoSeq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNhnPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTkaKakeRateRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTkaSyuruiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNhnSeqPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTkaSyurui, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.txtIraininNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTesuuryoFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTokskSyubetu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSekPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSousaiSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBugyoTorisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTegataSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGenkakeFl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.txtChuketKaisyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSime.SuspendLayout()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYsn_r_day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYsn_t_day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYsn_t_gak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYsn_r_gak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHonketKaisyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSiyoKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEigTntCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaxno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItiranHead.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlItiranJoken.SuspendLayout()
        Me.grpJokenSyosai.SuspendLayout()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSimebi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.txtFindSeqskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindEigTntCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindTokskBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 489)
        Me.pnlFoot.Size = New System.Drawing.Size(908, 42)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "複写"
        '
        'btnF8
        '
        Me.btnF8.Text = "表示変更"
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷､出力"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(908, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "得意先登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(3, 114)
        Me.pnl1.Size = New System.Drawing.Size(896, 350)
        Me.pnl1.TabIndex = 0
        '
        'pnlFurikae
        '
        Me.pnlFurikae.Controls.Add(Me.Label82)
        Me.pnlFurikae.Controls.Add(Me.chkJidoHikiYouhi)
        Me.pnlFurikae.Controls.Add(Me.Label92)
        Me.pnlFurikae.Controls.Add(Me.pnlJidoHikiKozaFl)
        Me.pnlFurikae.Controls.Add(Me.pnlJidoKozaSyu)
        Me.pnlFurikae.Controls.Add(Me.Label85)
        Me.pnlFurikae.Controls.Add(Me.Label86)
        Me.pnlFurikae.Controls.Add(Me.Label87)
        Me.pnlFurikae.Controls.Add(Me.Label88)
        Me.pnlFurikae.Controls.Add(Me.Label83)
        Me.pnlFurikae.Controls.Add(Me.Label89)
        Me.pnlFurikae.Controls.Add(Me.Label90)
        Me.pnlFurikae.Controls.Add(Me.Label91)
        Me.pnlFurikae.Controls.Add(Me.txtJidoMeigi)
        Me.pnlFurikae.Controls.Add(Me.txtJidoKozaNo)
        Me.pnlFurikae.Controls.Add(Me.txtJidoSitenNm)
        Me.pnlFurikae.Controls.Add(Me.txtJidoSitenCd)
        Me.pnlFurikae.Controls.Add(Me.txtJidoBankNm)
        Me.pnlFurikae.Controls.Add(Me.txtJidoBankCd)
        Me.pnlFurikae.Controls.Add(Me.Label84)
        Me.pnlFurikae.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFurikae.Location = New System.Drawing.Point(0, 612)
        Me.pnlFurikae.Name = "pnlFurikae"
        Me.pnlFurikae.Size = New System.Drawing.Size(788, 182)
        Me.pnlFurikae.TabIndex = 3
        '
        'Label82
        '
        Me.Label82.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label82.Location = New System.Drawing.Point(-1, 176)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(745, 2)
        Me.Label82.TabIndex = 229
        '
        'chkJidoHikiYouhi
        '
        Me.chkJidoHikiYouhi.AutoSize = True
        Me.chkJidoHikiYouhi.Location = New System.Drawing.Point(106, 7)
        Me.chkJidoHikiYouhi.Name = "chkJidoHikiYouhi"
        Me.chkJidoHikiYouhi.Size = New System.Drawing.Size(54, 17)
        Me.chkJidoHikiYouhi.TabIndex = 210
        Me.chkJidoHikiYouhi.Text = "必要"
        Me.chkJidoHikiYouhi.UseVisualStyleBackColor = True
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label92.Location = New System.Drawing.Point(8, 36)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(63, 13)
        Me.Label92.TabIndex = 228
        Me.Label92.Text = "引落口座"
        '
        'pnlJidoHikiKozaFl
        '
        Me.pnlJidoHikiKozaFl.Controls.Add(Me.radJidoHikiKozaFl_KozaCd)
        Me.pnlJidoHikiKozaFl.Controls.Add(Me.radJidoHikiKozaFl_Toksk)
        Me.pnlJidoHikiKozaFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlJidoHikiKozaFl.Location = New System.Drawing.Point(104, 55)
        Me.pnlJidoHikiKozaFl.Name = "pnlJidoHikiKozaFl"
        Me.pnlJidoHikiKozaFl.Size = New System.Drawing.Size(287, 19)
        Me.pnlJidoHikiKozaFl.TabIndex = 211
        '
        'radJidoHikiKozaFl_KozaCd
        '
        Me.radJidoHikiKozaFl_KozaCd.AutoSize = True
        Me.radJidoHikiKozaFl_KozaCd.BackColor = System.Drawing.Color.Transparent
        Me.radJidoHikiKozaFl_KozaCd.Location = New System.Drawing.Point(9, 1)
        Me.radJidoHikiKozaFl_KozaCd.Name = "radJidoHikiKozaFl_KozaCd"
        Me.radJidoHikiKozaFl_KozaCd.Size = New System.Drawing.Size(123, 17)
        Me.radJidoHikiKozaFl_KozaCd.TabIndex = 0
        Me.radJidoHikiKozaFl_KozaCd.TabStop = True
        Me.radJidoHikiKozaFl_KozaCd.Text = "取引口座を使用"
        Me.radJidoHikiKozaFl_KozaCd.UseVisualStyleBackColor = False
        '
        'radJidoHikiKozaFl_Toksk
        '
        Me.radJidoHikiKozaFl_Toksk.AutoSize = True
        Me.radJidoHikiKozaFl_Toksk.BackColor = System.Drawing.Color.Transparent
        Me.radJidoHikiKozaFl_Toksk.Location = New System.Drawing.Point(144, 1)
        Me.radJidoHikiKozaFl_Toksk.Name = "radJidoHikiKozaFl_Toksk"
        Me.radJidoHikiKozaFl_Toksk.Size = New System.Drawing.Size(109, 17)
        Me.radJidoHikiKozaFl_Toksk.TabIndex = 1
        Me.radJidoHikiKozaFl_Toksk.TabStop = True
        Me.radJidoHikiKozaFl_Toksk.Text = "得意先で設定"
        Me.radJidoHikiKozaFl_Toksk.UseVisualStyleBackColor = False
        '
        'pnlJidoKozaSyu
        '
        Me.pnlJidoKozaSyu.Controls.Add(Me.radJidoKozaSyu_Toza)
        Me.pnlJidoKozaSyu.Controls.Add(Me.radJidoKozaSyu_Futu)
        Me.pnlJidoKozaSyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlJidoKozaSyu.Location = New System.Drawing.Point(103, 124)
        Me.pnlJidoKozaSyu.Name = "pnlJidoKozaSyu"
        Me.pnlJidoKozaSyu.Size = New System.Drawing.Size(141, 19)
        Me.pnlJidoKozaSyu.TabIndex = 216
        '
        'radJidoKozaSyu_Toza
        '
        Me.radJidoKozaSyu_Toza.AutoSize = True
        Me.radJidoKozaSyu_Toza.BackColor = System.Drawing.Color.Transparent
        Me.radJidoKozaSyu_Toza.Location = New System.Drawing.Point(9, 1)
        Me.radJidoKozaSyu_Toza.Name = "radJidoKozaSyu_Toza"
        Me.radJidoKozaSyu_Toza.Size = New System.Drawing.Size(53, 17)
        Me.radJidoKozaSyu_Toza.TabIndex = 0
        Me.radJidoKozaSyu_Toza.TabStop = True
        Me.radJidoKozaSyu_Toza.Text = "当座"
        Me.radJidoKozaSyu_Toza.UseVisualStyleBackColor = False
        '
        'radJidoKozaSyu_Futu
        '
        Me.radJidoKozaSyu_Futu.AutoSize = True
        Me.radJidoKozaSyu_Futu.BackColor = System.Drawing.Color.Transparent
        Me.radJidoKozaSyu_Futu.Location = New System.Drawing.Point(68, 1)
        Me.radJidoKozaSyu_Futu.Name = "radJidoKozaSyu_Futu"
        Me.radJidoKozaSyu_Futu.Size = New System.Drawing.Size(53, 17)
        Me.radJidoKozaSyu_Futu.TabIndex = 1
        Me.radJidoKozaSyu_Futu.TabStop = True
        Me.radJidoKozaSyu_Futu.Text = "普通"
        Me.radJidoKozaSyu_Futu.UseVisualStyleBackColor = False
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(8, 78)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(95, 19)
        Me.Label85.TabIndex = 220
        Me.Label85.Text = "銀行ｺｰﾄﾞ"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(416, 78)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(95, 19)
        Me.Label86.TabIndex = 221
        Me.Label86.Text = "銀行名"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(8, 101)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(95, 19)
        Me.Label87.TabIndex = 222
        Me.Label87.Text = "支店ｺｰﾄﾞ"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label88
        '
        Me.Label88.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label88.ForeColor = System.Drawing.Color.Blue
        Me.Label88.Location = New System.Drawing.Point(416, 101)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(95, 19)
        Me.Label88.TabIndex = 223
        Me.Label88.Text = "支店名"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(9, 55)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(95, 19)
        Me.Label83.TabIndex = 224
        Me.Label83.Text = "引落口座"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label89
        '
        Me.Label89.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label89.ForeColor = System.Drawing.Color.Blue
        Me.Label89.Location = New System.Drawing.Point(8, 124)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(95, 19)
        Me.Label89.TabIndex = 225
        Me.Label89.Text = "口座種別"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label90
        '
        Me.Label90.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label90.ForeColor = System.Drawing.Color.Blue
        Me.Label90.Location = New System.Drawing.Point(8, 148)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(95, 19)
        Me.Label90.TabIndex = 226
        Me.Label90.Text = "口座名義"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label91
        '
        Me.Label91.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label91.ForeColor = System.Drawing.Color.Blue
        Me.Label91.Location = New System.Drawing.Point(416, 124)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(95, 19)
        Me.Label91.TabIndex = 227
        Me.Label91.Text = "口座番号"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJidoMeigi
        '
        Me.txtJidoMeigi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtJidoMeigi.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtJidoMeigi.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJidoMeigi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJidoMeigi.DropDown.AllowDrop = False
        Me.txtJidoMeigi.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJidoMeigi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJidoMeigi.Format = "A9@N"
        Me.txtJidoMeigi.HighlightText = True
        Me.txtJidoMeigi.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtJidoMeigi.Location = New System.Drawing.Point(103, 148)
        Me.txtJidoMeigi.MaxLength = 30
        Me.txtJidoMeigi.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJidoMeigi.Name = "txtJidoMeigi"
        Me.txtJidoMeigi.Size = New System.Drawing.Size(235, 19)
        Me.txtJidoMeigi.TabIndex = 218
        Me.txtJidoMeigi.Text = "ｱｲｳｴｵｶｷｸｹｺｻｼｽｾｿﾀﾁﾂﾃﾄﾅﾆﾇﾈﾉﾊﾋﾌﾍﾎ"
        '
        'txtJidoKozaNo
        '
        Me.txtJidoKozaNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtJidoKozaNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtJidoKozaNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtJidoKozaNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJidoKozaNo.DropDown.AllowDrop = False
        Me.txtJidoKozaNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJidoKozaNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJidoKozaNo.Format = "9#"
        Me.txtJidoKozaNo.HighlightText = True
        Me.txtJidoKozaNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJidoKozaNo.Location = New System.Drawing.Point(512, 124)
        Me.txtJidoKozaNo.MaxLength = 7
        Me.txtJidoKozaNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJidoKozaNo.Name = "txtJidoKozaNo"
        Me.txtJidoKozaNo.Size = New System.Drawing.Size(67, 19)
        Me.txtJidoKozaNo.TabIndex = 217
        Me.txtJidoKozaNo.Text = "1234567"
        '
        'txtJidoSitenNm
        '
        Me.txtJidoSitenNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtJidoSitenNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtJidoSitenNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJidoSitenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJidoSitenNm.DropDown.AllowDrop = False
        Me.txtJidoSitenNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJidoSitenNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJidoSitenNm.Format = "A9@N"
        Me.txtJidoSitenNm.HighlightText = True
        Me.txtJidoSitenNm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtJidoSitenNm.Location = New System.Drawing.Point(512, 101)
        Me.txtJidoSitenNm.MaxLength = 15
        Me.txtJidoSitenNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJidoSitenNm.Name = "txtJidoSitenNm"
        Me.txtJidoSitenNm.Size = New System.Drawing.Size(116, 19)
        Me.txtJidoSitenNm.TabIndex = 215
        Me.txtJidoSitenNm.Text = "ｱｲｳｴｵｶｷｸｹｺｻｼｽｾｿ"
        '
        'txtJidoSitenCd
        '
        Me.txtJidoSitenCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtJidoSitenCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtJidoSitenCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtJidoSitenCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJidoSitenCd.DropDown.AllowDrop = False
        Me.txtJidoSitenCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJidoSitenCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJidoSitenCd.Format = "9#"
        Me.txtJidoSitenCd.HighlightText = True
        Me.txtJidoSitenCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJidoSitenCd.Location = New System.Drawing.Point(103, 101)
        Me.txtJidoSitenCd.MaxLength = 3
        Me.txtJidoSitenCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJidoSitenCd.Name = "txtJidoSitenCd"
        Me.txtJidoSitenCd.Size = New System.Drawing.Size(55, 19)
        Me.txtJidoSitenCd.TabIndex = 214
        Me.txtJidoSitenCd.Text = "123"
        '
        'txtJidoBankNm
        '
        Me.txtJidoBankNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtJidoBankNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtJidoBankNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJidoBankNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJidoBankNm.DropDown.AllowDrop = False
        Me.txtJidoBankNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJidoBankNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJidoBankNm.Format = "A9@N"
        Me.txtJidoBankNm.HighlightText = True
        Me.txtJidoBankNm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtJidoBankNm.Location = New System.Drawing.Point(512, 78)
        Me.txtJidoBankNm.MaxLength = 15
        Me.txtJidoBankNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJidoBankNm.Name = "txtJidoBankNm"
        Me.txtJidoBankNm.Size = New System.Drawing.Size(116, 19)
        Me.txtJidoBankNm.TabIndex = 213
        Me.txtJidoBankNm.Text = "ｱｲｳｴｵｶｷｸｹｺｱｲｳｴｵ"
        '
        'txtJidoBankCd
        '
        Me.txtJidoBankCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtJidoBankCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtJidoBankCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtJidoBankCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJidoBankCd.DropDown.AllowDrop = False
        Me.txtJidoBankCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJidoBankCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJidoBankCd.Format = "9#"
        Me.txtJidoBankCd.HighlightText = True
        Me.txtJidoBankCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJidoBankCd.Location = New System.Drawing.Point(103, 78)
        Me.txtJidoBankCd.MaxLength = 4
        Me.txtJidoBankCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJidoBankCd.Name = "txtJidoBankCd"
        Me.txtJidoBankCd.Size = New System.Drawing.Size(55, 19)
        Me.txtJidoBankCd.TabIndex = 212
        Me.txtJidoBankCd.Text = "1234"
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label84.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(8, 6)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(95, 19)
        Me.Label84.TabIndex = 219
        Me.Label84.Text = "FB振替依頼"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label81.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Black
        Me.Label81.Location = New System.Drawing.Point(9, 224)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(95, 19)
        Me.Label81.TabIndex = 239
        Me.Label81.Text = "備考3"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranYmd)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoTorisk)
        Me.pnlItiran.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnlItiran.Controls.Add(Me.cboItiranNyukinGrpKbn)
        Me.pnlItiran.Controls.Add(Me.cboItiranKeisyoNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Location = New System.Drawing.Point(28, 198)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(867, 187)
        Me.pnlItiran.TabIndex = 1
        '
        'txtItiranDaijinHjo
        '
        Me.txtItiranDaijinHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranDaijinHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtItiranDaijinHjo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranDaijinHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDaijinHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranDaijinHjo.DropDown.AllowDrop = False
        Me.txtItiranDaijinHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranDaijinHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranDaijinHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranDaijinHjo.HighlightText = True
        Me.txtItiranDaijinHjo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDaijinHjo.Location = New System.Drawing.Point(606, 37)
        Me.txtItiranDaijinHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranDaijinHjo.Name = "txtItiranDaijinHjo"
        Me.txtItiranDaijinHjo.Size = New System.Drawing.Size(57, 19)
        Me.txtItiranDaijinHjo.TabIndex = 13
        Me.txtItiranDaijinHjo.Text = "1234"
        '
        'txtItiranYmd
        '
        Me.txtItiranYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtItiranYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtItiranYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranYmd.Location = New System.Drawing.Point(623, 7)
        Me.txtItiranYmd.Name = "txtItiranYmd"
        Me.txtItiranYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.AutoClear
        Me.txtItiranYmd.orgMaxValue = "9999/12/31"
        Me.txtItiranYmd.orgMinValue = "0001/01/01"
        Me.txtItiranYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranYmd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F3}, New Object() {Me.txtItiranYmd, Me.txtItiranYmd}, New String() {"SwitchDropDown", "SetNow"}))
        Me.txtItiranYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtItiranYmd.Spin.SpinOnKeys = False
        Me.txtItiranYmd.Spin.Wrap = False
        Me.txtItiranYmd.TabIndex = 12
        Me.txtItiranYmd.Value = New Date(2010, 6, 30, 1, 46, 35, 0)
        Me.txtItiranYmd.Visible = False
        '
        'txtItiranBugyoTorisk
        '
        Me.txtItiranBugyoTorisk.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranBugyoTorisk.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtItiranBugyoTorisk.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranBugyoTorisk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBugyoTorisk.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranBugyoTorisk.DropDown.AllowDrop = False
        Me.txtItiranBugyoTorisk.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBugyoTorisk.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranBugyoTorisk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranBugyoTorisk.HighlightText = True
        Me.txtItiranBugyoTorisk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranBugyoTorisk.Location = New System.Drawing.Point(478, 7)
        Me.txtItiranBugyoTorisk.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBugyoTorisk.Name = "txtItiranBugyoTorisk"
        Me.GcShortcut1.SetShortcuts(Me.txtItiranBugyoTorisk, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranBugyoTorisk}, New String() {"SwitchDropDown"}))
        Me.txtItiranBugyoTorisk.Size = New System.Drawing.Size(128, 19)
        Me.txtItiranBugyoTorisk.TabIndex = 10
        Me.txtItiranBugyoTorisk.Text = "1234567890123"
        '
        'txtItiranYayoiHjo
        '
        Me.txtItiranYayoiHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranYayoiHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtItiranYayoiHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranYayoiHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranYayoiHjo.DropDown.AllowDrop = False
        Me.txtItiranYayoiHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranYayoiHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranYayoiHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranYayoiHjo.HighlightText = True
        Me.txtItiranYayoiHjo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranYayoiHjo.Location = New System.Drawing.Point(412, 28)
        Me.txtItiranYayoiHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranYayoiHjo.Name = "txtItiranYayoiHjo"
        Me.GcShortcut1.SetShortcuts(Me.txtItiranYayoiHjo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranYayoiHjo}, New String() {"SwitchDropDown"}))
        Me.txtItiranYayoiHjo.Size = New System.Drawing.Size(199, 19)
        Me.txtItiranYayoiHjo.TabIndex = 9
        Me.txtItiranYayoiHjo.Text = "弥生補助ＱＫＫＫＫＱＫＫ"
        '
        'cboItiranNyukinGrpKbn
        '
        Me.cboItiranNyukinGrpKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboItiranNyukinGrpKbn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranNyukinGrpKbn.DropDown.AllowResize = False
        Me.cboItiranNyukinGrpKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboItiranNyukinGrpKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboItiranNyukinGrpKbn.HighlightText = True
        Me.cboItiranNyukinGrpKbn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboItiranNyukinGrpKbn.ListHeaderPane.Visible = False
        Me.cboItiranNyukinGrpKbn.Location = New System.Drawing.Point(331, 44)
        Me.cboItiranNyukinGrpKbn.Name = "cboItiranNyukinGrpKbn"
        Me.cboItiranNyukinGrpKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboItiranNyukinGrpKbn.Size = New System.Drawing.Size(61, 19)
        Me.cboItiranNyukinGrpKbn.Spin.AllowSpin = False
        Me.cboItiranNyukinGrpKbn.Spin.SpinOnKeys = False
        Me.cboItiranNyukinGrpKbn.TabIndex = 7
        Me.cboItiranNyukinGrpKbn.Text = "ＫＫ"
        '
        'cboItiranKeisyoNm
        '
        Me.cboItiranKeisyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboItiranKeisyoNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranKeisyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranKeisyoNm.DropDown.AllowResize = False
        Me.cboItiranKeisyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboItiranKeisyoNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboItiranKeisyoNm.HighlightText = True
        Me.cboItiranKeisyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboItiranKeisyoNm.ListHeaderPane.Visible = False
        Me.cboItiranKeisyoNm.Location = New System.Drawing.Point(332, 5)
        Me.cboItiranKeisyoNm.Name = "cboItiranKeisyoNm"
        Me.cboItiranKeisyoNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranKeisyoNm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranKeisyoNm}, New String() {"SwitchDropDown"}))
        Me.cboItiranKeisyoNm.Size = New System.Drawing.Size(61, 19)
        Me.cboItiranKeisyoNm.Spin.AllowSpin = False
        Me.cboItiranKeisyoNm.Spin.SpinOnKeys = False
        Me.cboItiranKeisyoNm.TabIndex = 7
        Me.cboItiranKeisyoNm.Text = "ＫＫ"
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(12, 3)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(62, 19)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 0
        Me.cboItiranCombo.Visible = False
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranDate.Location = New System.Drawing.Point(100, 28)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.AutoClear
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDate, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F3}, New Object() {Me.txtItiranDate, Me.txtItiranDate}, New String() {"SwitchDropDown", "SetNow"}))
        Me.txtItiranDate.Size = New System.Drawing.Size(70, 21)
        Me.txtItiranDate.Spin.AllowSpin = False
        Me.txtItiranDate.Spin.SpinOnKeys = False
        Me.txtItiranDate.TabIndex = 3
        Me.txtItiranDate.Value = New Date(2010, 6, 30, 1, 46, 37, 0)
        Me.txtItiranDate.Visible = False
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(85, 6)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.AutoClear
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 2
        Me.txtItiranNum.Visible = False
        '
        'txtItiranKm
        '
        Me.txtItiranKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtItiranKm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranKm.DropDown.AllowDrop = False
        Me.txtItiranKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranKm.Format = "aA9K"
        Me.txtItiranKm.HighlightText = True
        Me.txtItiranKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtItiranKm.Location = New System.Drawing.Point(182, 28)
        Me.txtItiranKm.MaxLength = 30
        Me.txtItiranKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtItiranKm.Size = New System.Drawing.Size(221, 20)
        Me.txtItiranKm.TabIndex = 0
        Me.txtItiranKm.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        Me.txtItiranKm.Visible = False
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranMstCd.Format = "Aa9#"
        Me.txtItiranMstCd.HighlightText = True
        Me.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranMstCd.Location = New System.Drawing.Point(12, 28)
        Me.txtItiranMstCd.MaxLength = 14
        Me.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.orgGenbaCdText = Nothing
        Me.txtItiranMstCd.orgGetSoukoZaikoNotNeed = True
        Me.txtItiranMstCd.orgHinBnrCd1Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd2Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd3Text = Nothing
        Me.txtItiranMstCd.orgInvalidCdClear = True
        Me.txtItiranMstCd.orgLabelNm1 = Nothing
        Me.txtItiranMstCd.orgLabelNm2 = Nothing
        Me.txtItiranMstCd.orgLabelRm = Me.lblTanRm
        Me.txtItiranMstCd.orgNeedHinSyokeihiFl = CType(-1, Short)
        Me.txtItiranMstCd.orgNeedKeyDownSansyo = True
        Me.txtItiranMstCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtItiranMstCd.orgNeedValidCheck = False
        Me.txtItiranMstCd.orgNeedZaikoYou = False
        Me.txtItiranMstCd.orgNotNeedZaikoYou = False
        Me.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtItiranMstCd.orgTokskCdText = Nothing
        Me.txtItiranMstCd.Size = New System.Drawing.Size(80, 20)
        Me.txtItiranMstCd.TabIndex = 1
        Me.txtItiranMstCd.Text = "1234567"
        Me.txtItiranMstCd.Visible = False
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanRm.Location = New System.Drawing.Point(170, 55)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(91, 13)
        Me.lblTanRm.TabIndex = 39
        Me.lblTanRm.Text = "営業担当略名"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.DropDown.AllowDrop = False
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranStr.Location = New System.Drawing.Point(242, 7)
        Me.txtItiranStr.MaxLength = 20
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranStr.TabIndex = 6
        Me.txtItiranStr.Text = "分類名"
        Me.txtItiranStr.Visible = False
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.DropDown.AllowDrop = False
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(151, 7)
        Me.txtItiranCd.MaxLength = 4
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranCd.TabIndex = 4
        Me.txtItiranCd.Text = "9999"
        Me.txtItiranCd.Visible = False
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(12, 68)
        Me.spdMaster.Name = "spdMaster"
        namedStyle1.BackColor = System.Drawing.Color.Empty
        namedStyle1.CellType = checkBoxCellType1
        namedStyle1.ForeColor = System.Drawing.Color.Empty
        namedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        namedStyle1.Locked = False
        namedStyle1.Renderer = checkBoxCellType1
        namedStyle2.BackColor = System.Drawing.Color.Empty
        namedStyle2.CellType = textCellType1
        namedStyle2.ForeColor = System.Drawing.Color.Empty
        namedStyle2.Locked = True
        namedStyle2.Renderer = textCellType1
        namedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {namedStyle1, namedStyle2})
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
    End Sub

End Class
