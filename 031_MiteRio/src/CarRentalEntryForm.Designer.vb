Partial Class CarRentalEntryForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListHeader2 As GrapeCity.Win.Editors.ListHeader = New GrapeCity.Win.Editors.ListHeader()
        Dim ItemTemplate6 As GrapeCity.Win.Editors.ItemTemplate = New GrapeCity.Win.Editors.ItemTemplate()
        Dim ItemTemplate7 As GrapeCity.Win.Editors.ItemTemplate = New GrapeCity.Win.Editors.ItemTemplate()
        Dim DateEraYearDisplayField59 As GrapeCity.Win.Editors.Fields.DateEraYearDisplayField = New GrapeCity.Win.Editors.Fields.DateEraYearDisplayField()
        Dim DateLiteralDisplayField89 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField59 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField90 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDayDisplayField59 As GrapeCity.Win.Editors.Fields.DateDayDisplayField = New GrapeCity.Win.Editors.Fields.DateDayDisplayField()
        Dim DateLiteralDisplayField91 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateEraYearField59 As GrapeCity.Win.Editors.Fields.DateEraYearField = New GrapeCity.Win.Editors.Fields.DateEraYearField()
        Dim DateMonthField59 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim DateDayField59 As GrapeCity.Win.Editors.Fields.DateDayField = New GrapeCity.Win.Editors.Fields.DateDayField()
        Dim DateEraYearDisplayField60 As GrapeCity.Win.Editors.Fields.DateEraYearDisplayField = New GrapeCity.Win.Editors.Fields.DateEraYearDisplayField()
        Dim DateLiteralDisplayField92 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField60 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField93 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateDayDisplayField60 As GrapeCity.Win.Editors.Fields.DateDayDisplayField = New GrapeCity.Win.Editors.Fields.DateDayDisplayField()
        Dim DateLiteralDisplayField94 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateEraYearField60 As GrapeCity.Win.Editors.Fields.DateEraYearField = New GrapeCity.Win.Editors.Fields.DateEraYearField()
        Dim DateMonthField60 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim DateDayField60 As GrapeCity.Win.Editors.Fields.DateDayField = New GrapeCity.Win.Editors.Fields.DateDayField()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboKanriNo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKariNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKariTel = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKariAdr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtUntenAdr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtUntenTel = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtUntenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboUntenNengo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboUntenLicenceLimitNengo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtUntenLicenseNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtUntenBirthDay = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtUntenLicenseLimitYmd = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboUntenLicenseSyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKasiMiseNmOut = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKasiMiseNmIn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKasiMemo1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKasiMemo2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKasiMemo3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboKasiMokuteki = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKasiNinzu = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtSiyoOutTime = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.txtSiyoOutKyori = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtSiyoInKyori = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtSiyoInTime = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.txtSiyoDiffHour = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtSiyoDiffMinute = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtSiyoDiffKyori = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinGasKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinGasLiter = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOverKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinKihonKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinKihonHour = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOverHour = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinKihonTanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOverTanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOverKmKm = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOverKmTanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOverKmKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinGasTanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboKinOtherTitle1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKinOtherNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKinOtherKin1 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOtherKin2 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOtherNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboKinOtherTitle2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKinOtherKin3 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinOtherNm3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboKinOtherTitle3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKinHokenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKinGokei = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinHokenKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinZeinuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinZeiRitu = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinZeiKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinZeikomi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinMaeKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinSasiKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKasiKikanFrYmd = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtKasiKikanFrTime = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.txtKasiKikanToYmd = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtKasiKikanToTime = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.txtRyosyuYmd = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtSiyoOutYmd = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtSiyoInYmd = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblKasiNinTanNmIn = New System.Windows.Forms.Label()
        Me.bgwKick_NoWait = New System.ComponentModel.BackgroundWorker()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.txtDataNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.btnPutToksk = New System.Windows.Forms.Button()
        Me.btnPutOutYmd = New System.Windows.Forms.Button()
        Me.btnPutKasiwatasi = New System.Windows.Forms.Button()
        Me.btnCopyKariuke = New System.Windows.Forms.Button()
        Me.grpInsatu = New System.Windows.Forms.GroupBox()
        Me.chkInziRyosyuYmd = New MiteRio.Ctl_ColorCheck()
        Me.chkKasiwatasibo = New MiteRio.Ctl_ColorCheck()
        Me.chkRyosyu = New MiteRio.Ctl_ColorCheck()
        Me.chkKasiwatasisyou = New MiteRio.Ctl_ColorCheck()
        Me.grpRyokin = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNoUsed34 = New System.Windows.Forms.Label()
        Me.lblNoUsed33 = New System.Windows.Forms.Label()
        Me.lblKinSasi_Title = New System.Windows.Forms.Label()
        Me.lblKinMae_Title = New System.Windows.Forms.Label()
        Me.lblNoUsed32 = New System.Windows.Forms.Label()
        Me.lblNoUsed31 = New System.Windows.Forms.Label()
        Me.lblNoUsed30 = New System.Windows.Forms.Label()
        Me.lblKinZeikomi_Title = New System.Windows.Forms.Label()
        Me.lblKinZeiritu_Title = New System.Windows.Forms.Label()
        Me.lblNoUsed29 = New System.Windows.Forms.Label()
        Me.lblNoUsed28 = New System.Windows.Forms.Label()
        Me.lblNoUsed27 = New System.Windows.Forms.Label()
        Me.lblKinZeinuki_Title = New System.Windows.Forms.Label()
        Me.lblKinHoken_Title = New System.Windows.Forms.Label()
        Me.lblKinGokei_Title = New System.Windows.Forms.Label()
        Me.lblNoUsed26 = New System.Windows.Forms.Label()
        Me.lblNoUsed25 = New System.Windows.Forms.Label()
        Me.lblNoUsed24 = New System.Windows.Forms.Label()
        Me.lblNoUsed22 = New System.Windows.Forms.Label()
        Me.lblNoUsed20 = New System.Windows.Forms.Label()
        Me.lblNoUsed19 = New System.Windows.Forms.Label()
        Me.lblNoUsed18 = New System.Windows.Forms.Label()
        Me.lblNoUsed16 = New System.Windows.Forms.Label()
        Me.lblNoUsed13 = New System.Windows.Forms.Label()
        Me.lblNoUsed15 = New System.Windows.Forms.Label()
        Me.lblNoUsed12 = New System.Windows.Forms.Label()
        Me.lblNoUsed23 = New System.Windows.Forms.Label()
        Me.lblNoUsed21 = New System.Windows.Forms.Label()
        Me.lblNoUsed17 = New System.Windows.Forms.Label()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblKinGas_Title = New System.Windows.Forms.Label()
        Me.lblKinOver_Title = New System.Windows.Forms.Label()
        Me.lblKinKihon_Title = New System.Windows.Forms.Label()
        Me.grpSiyoNaiyou = New System.Windows.Forms.GroupBox()
        Me.lblNoUsed11 = New System.Windows.Forms.Label()
        Me.lblNoUsed10 = New System.Windows.Forms.Label()
        Me.lblNoUsed09 = New System.Windows.Forms.Label()
        Me.lblNoUsed08 = New System.Windows.Forms.Label()
        Me.lblNoUsed07 = New System.Windows.Forms.Label()
        Me.lblSiyoDiff_Title = New System.Windows.Forms.Label()
        Me.lblSiyoIn_Title = New System.Windows.Forms.Label()
        Me.lblSiyoOut_Title = New System.Windows.Forms.Label()
        Me.grpKasiTan = New System.Windows.Forms.GroupBox()
        Me.txtKasiNinTanCdIn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtKasiNinTanCdOut = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblKasiNinTanNmOut = New System.Windows.Forms.Label()
        Me.lblKasiNinTanCdIn_Title = New System.Windows.Forms.Label()
        Me.lblKasiNinTanCdOut_Title = New System.Windows.Forms.Label()
        Me.grpKasiNaiyou = New System.Windows.Forms.GroupBox()
        Me.lblCarColor = New System.Windows.Forms.Label()
        Me.lblCarNm = New System.Windows.Forms.Label()
        Me.lblCarSyuFlNm = New System.Windows.Forms.Label()
        Me.lblCarLicenseNo = New System.Windows.Forms.Label()
        Me.txtKasiHinCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblNoUsed06 = New System.Windows.Forms.Label()
        Me.lblKasiNinzu_Title = New System.Windows.Forms.Label()
        Me.lblKasiMemo_Title = New System.Windows.Forms.Label()
        Me.lblKasiMokuteki_Title = New System.Windows.Forms.Label()
        Me.lblKasiMiseNmIn_Title = New System.Windows.Forms.Label()
        Me.lblKasiMiseNmOut_Title = New System.Windows.Forms.Label()
        Me.lblKasiCarColor_Title = New System.Windows.Forms.Label()
        Me.lblKasiCarKbnFl_Title = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblKasiCarLicenseNo_Title = New System.Windows.Forms.Label()
        Me.lblNoUsed05 = New System.Windows.Forms.Label()
        Me.lblKasiHinCd_Title = New System.Windows.Forms.Label()
        Me.lblKasiKikan_Title = New System.Windows.Forms.Label()
        Me.grpUnten = New System.Windows.Forms.GroupBox()
        Me.lblNoUsed04 = New System.Windows.Forms.Label()
        Me.lblNoUsed03 = New System.Windows.Forms.Label()
        Me.lblNoUsed02 = New System.Windows.Forms.Label()
        Me.lblNoUsed01 = New System.Windows.Forms.Label()
        Me.lblUntenLicense_ = New System.Windows.Forms.Label()
        Me.lblUntenBirthDay_Title = New System.Windows.Forms.Label()
        Me.GenderPanel = New System.Windows.Forms.Panel()
        Me.radSex_Woman = New MiteRio.Ctl_ColorRadio()
        Me.radSex_Man = New MiteRio.Ctl_ColorRadio()
        Me.lblSex_Title = New System.Windows.Forms.Label()
        Me.lblUntenAdr_Title = New System.Windows.Forms.Label()
        Me.lblUntenTel_Title = New System.Windows.Forms.Label()
        Me.lblUntenNm_Title = New System.Windows.Forms.Label()
        Me.lblLineNo = New System.Windows.Forms.Label()
        Me.OrderNoText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblLineNo_Title = New System.Windows.Forms.Label()
        Me.lblKnskJyuNo_Title = New System.Windows.Forms.Label()
        Me.grpKariuke = New System.Windows.Forms.GroupBox()
        Me.lblKariAdr_Title = New System.Windows.Forms.Label()
        Me.lblKariTel_Title = New System.Windows.Forms.Label()
        Me.lblKariNm_Title = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport8.CellReport(Me.components)
        Me.lblDenpyoInfo = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        CType(Me.cboKanriNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariTel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUntenAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUntenTel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUntenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUntenNengo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUntenLicenceLimitNengo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUntenLicenseNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUntenBirthDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUntenLicenseLimitYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUntenLicenseSyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKasiMiseNmOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKasiMiseNmIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiMemo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiMemo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiMemo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKasiMokuteki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiNinzu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoOutTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoOutKyori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoInKyori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoInTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoDiffHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoDiffMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoDiffKyori, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinGasKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinGasLiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOverKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinKihonKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinKihonHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOverHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinKihonTanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOverTanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOverKmKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOverKmTanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOverKmKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinGasTanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKinOtherTitle1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOtherNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOtherKin1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOtherKin2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOtherNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKinOtherTitle2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOtherKin3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinOtherNm3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKinOtherTitle3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinHokenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinGokei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinHokenKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinZeinuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinZeiRitu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinZeiKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinZeikomi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinMaeKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinSasiKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiKikanFrYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiKikanFrTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiKikanToYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiKikanToTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRyosyuYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoOutYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiyoInYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKey.SuspendLayout()
        Me.grpKey.SuspendLayout()
        CType(Me.txtDataNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.grpInsatu.SuspendLayout()
        Me.grpRyokin.SuspendLayout()
        Me.grpSiyoNaiyou.SuspendLayout()
        Me.grpKasiTan.SuspendLayout()
        CType(Me.txtKasiNinTanCdIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiNinTanCdOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKasiNaiyou.SuspendLayout()
        CType(Me.txtKasiHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUnten.SuspendLayout()
        Me.GenderPanel.SuspendLayout()
        CType(Me.OrderNoText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKariuke.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 731)
        Me.pnlFoot.Size = New System.Drawing.Size(1162, 42)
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
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = "修正"
        '
        'btnF10
        '
        Me.btnF10.Text = "ﾌﾟﾚﾋﾞｭｰ"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1162, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblF11
        '
        Me.lblF11.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlMain)
        Me.pnl1.Controls.Add(Me.pnlKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1162, 660)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(456, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(80, 10)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 694)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1162, 37)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1162, 37)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(456, 15)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 19)
        Me.lblMode.TabIndex = 3
        Me.lblMode.Text = "新規伝票"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKanriNo
        '
        Me.cboKanriNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKanriNo.AutoSelect = True
        Me.cboKanriNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKanriNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKanriNo.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKanriNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKanriNo.HighlightText = True
        Me.cboKanriNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKanriNo.ListDefaultColumn.AutoWidth = True
        ListHeader2.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(115, Byte), Integer))
        ListHeader2.Text = "Column"
        Me.cboKanriNo.ListDefaultColumn.Header = ListHeader2
        Me.cboKanriNo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKanriNo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKanriNo.ListGridLines.HorizontalLines = New GrapeCity.Win.Editors.Line(CType(6, GrapeCity.Win.Editors.LineStyle), System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(102, Byte), Integer)))
        Me.cboKanriNo.ListGridLines.VerticalLines = New GrapeCity.Win.Editors.Line(CType(6, GrapeCity.Win.Editors.LineStyle), System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(102, Byte), Integer)))
        Me.cboKanriNo.ListHeaderPane.BackColor = System.Drawing.Color.Gainsboro
        ItemTemplate6.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(201, Byte), Integer))
        ItemTemplate7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboKanriNo.ListItemTemplates.Add(ItemTemplate6)
        Me.cboKanriNo.ListItemTemplates.Add(ItemTemplate7)
        Me.cboKanriNo.ListSelectedItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(159, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.cboKanriNo.Location = New System.Drawing.Point(218, 45)
        Me.cboKanriNo.Name = "cboKanriNo"
        Me.cboKanriNo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboKanriNo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {CType(System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys), CType(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys)}, New Object() {Me.cboKanriNo, Me.cboKanriNo}, New String() {"ShortcutClear", "ApplyRecommendedValue"}))
        Me.cboKanriNo.Size = New System.Drawing.Size(172, 19)
        Me.cboKanriNo.Spin.AllowSpin = False
        Me.cboKanriNo.Spin.SpinOnKeys = False
        Me.cboKanriNo.Spin.SpinOnWheel = False
        Me.cboKanriNo.Spin.Wrap = False
        Me.cboKanriNo.TabIndex = 5
        Me.cboKanriNo.Text = "kanriNoXXQXXXXXXXXXQ"
        '
        'txtKariNm
        '
        Me.txtKariNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKariNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtKariNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtKariNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKariNm.HighlightText = True
        Me.txtKariNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKariNm.Location = New System.Drawing.Point(91, 22)
        Me.txtKariNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKariNm.MaxLength = 40
        Me.txtKariNm.Name = "txtKariNm"
        Me.txtKariNm.Size = New System.Drawing.Size(290, 19)
        Me.txtKariNm.TabIndex = 0
        Me.txtKariNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtKariTel
        '
        Me.txtKariTel.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKariTel.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtKariTel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariTel.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariTel.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariTel.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtKariTel.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKariTel.HighlightText = True
        Me.txtKariTel.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKariTel.Location = New System.Drawing.Point(461, 22)
        Me.txtKariTel.MaxLength = 15
        Me.txtKariTel.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKariTel.Name = "txtKariTel"
        Me.txtKariTel.Size = New System.Drawing.Size(115, 19)
        Me.txtKariTel.TabIndex = 1
        Me.txtKariTel.Text = "XXXXXXXXXQXXXXX"
        '
        'txtKariAdr
        '
        Me.txtKariAdr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKariAdr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtKariAdr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariAdr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariAdr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariAdr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtKariAdr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKariAdr.HighlightText = True
        Me.txtKariAdr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKariAdr.Location = New System.Drawing.Point(91, 44)
        Me.txtKariAdr.MaxLength = 80
        Me.txtKariAdr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKariAdr.Name = "txtKariAdr"
        Me.txtKariAdr.Size = New System.Drawing.Size(569, 19)
        Me.txtKariAdr.TabIndex = 2
        Me.txtKariAdr.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtUntenAdr
        '
        Me.txtUntenAdr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUntenAdr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtUntenAdr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUntenAdr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUntenAdr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtUntenAdr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtUntenAdr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUntenAdr.HighlightText = True
        Me.txtUntenAdr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtUntenAdr.Location = New System.Drawing.Point(91, 44)
        Me.txtUntenAdr.MaxLength = 80
        Me.txtUntenAdr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtUntenAdr.Name = "txtUntenAdr"
        Me.txtUntenAdr.Size = New System.Drawing.Size(569, 19)
        Me.txtUntenAdr.TabIndex = 2
        Me.txtUntenAdr.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtUntenTel
        '
        Me.txtUntenTel.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUntenTel.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtUntenTel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUntenTel.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUntenTel.DisabledForeColor = System.Drawing.Color.Black
        Me.txtUntenTel.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtUntenTel.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUntenTel.HighlightText = True
        Me.txtUntenTel.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUntenTel.Location = New System.Drawing.Point(461, 22)
        Me.txtUntenTel.MaxLength = 15
        Me.txtUntenTel.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtUntenTel.Name = "txtUntenTel"
        Me.txtUntenTel.Size = New System.Drawing.Size(115, 19)
        Me.txtUntenTel.TabIndex = 1
        Me.txtUntenTel.Text = "XXXXXXXXXQXXXXX"
        '
        'txtUntenNm
        '
        Me.txtUntenNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUntenNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtUntenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUntenNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUntenNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtUntenNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtUntenNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUntenNm.HighlightText = True
        Me.txtUntenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtUntenNm.Location = New System.Drawing.Point(91, 22)
        Me.txtUntenNm.MaxLength = 40
        Me.txtUntenNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtUntenNm.Name = "txtUntenNm"
        Me.txtUntenNm.Size = New System.Drawing.Size(290, 19)
        Me.txtUntenNm.TabIndex = 0
        Me.txtUntenNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'cboUntenNengo
        '
        Me.cboUntenNengo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboUntenNengo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboUntenNengo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboUntenNengo.DisabledForeColor = System.Drawing.Color.Black
        Me.cboUntenNengo.DropDown.AllowResize = False
        Me.cboUntenNengo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboUntenNengo.HighlightText = True
        Me.cboUntenNengo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboUntenNengo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboUntenNengo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboUntenNengo.ListHeaderPane.Visible = False
        Me.cboUntenNengo.Location = New System.Drawing.Point(355, 66)
        Me.cboUntenNengo.MaxLength = 4
        Me.cboUntenNengo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.cboUntenNengo.Name = "cboUntenNengo"
        Me.cboUntenNengo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboUntenNengo.Size = New System.Drawing.Size(70, 19)
        Me.cboUntenNengo.TabIndex = 4
        Me.cboUntenNengo.Text = "平成"
        '
        'cboUntenLicenceLimitNengo
        '
        Me.cboUntenLicenceLimitNengo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboUntenLicenceLimitNengo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboUntenLicenceLimitNengo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboUntenLicenceLimitNengo.DisabledForeColor = System.Drawing.Color.Black
        Me.cboUntenLicenceLimitNengo.DropDown.AllowResize = False
        Me.cboUntenLicenceLimitNengo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboUntenLicenceLimitNengo.HighlightText = True
        Me.cboUntenLicenceLimitNengo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUntenLicenceLimitNengo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboUntenLicenceLimitNengo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboUntenLicenceLimitNengo.ListHeaderPane.Visible = False
        Me.cboUntenLicenceLimitNengo.Location = New System.Drawing.Point(355, 88)
        Me.cboUntenLicenceLimitNengo.MaxLength = 4
        Me.cboUntenLicenceLimitNengo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.cboUntenLicenceLimitNengo.Name = "cboUntenLicenceLimitNengo"
        Me.cboUntenLicenceLimitNengo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboUntenLicenceLimitNengo.Size = New System.Drawing.Size(70, 19)
        Me.cboUntenLicenceLimitNengo.TabIndex = 7
        Me.cboUntenLicenceLimitNengo.Text = "平成"
        '
        'txtUntenLicenseNo
        '
        Me.txtUntenLicenseNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUntenLicenseNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtUntenLicenseNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUntenLicenseNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUntenLicenseNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtUntenLicenseNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtUntenLicenseNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUntenLicenseNo.HighlightText = True
        Me.txtUntenLicenseNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUntenLicenseNo.Location = New System.Drawing.Point(117, 88)
        Me.txtUntenLicenseNo.MaxLength = 12
        Me.txtUntenLicenseNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtUntenLicenseNo.Name = "txtUntenLicenseNo"
        Me.txtUntenLicenseNo.Size = New System.Drawing.Size(95, 19)
        Me.txtUntenLicenseNo.TabIndex = 6
        Me.txtUntenLicenseNo.Text = "XXXXXXXXXQXX"
        '
        'txtUntenBirthDay
        '
        Me.txtUntenBirthDay.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUntenBirthDay.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUntenBirthDay.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUntenBirthDay.DisabledForeColor = System.Drawing.Color.Black
        DateEraYearDisplayField59.ShowLeadingZero = True
        DateLiteralDisplayField89.Text = "年"
        DateMonthDisplayField59.ShowLeadingZero = True
        DateLiteralDisplayField90.Text = "月"
        DateDayDisplayField59.ShowLeadingZero = True
        DateLiteralDisplayField91.Text = "日"
        Me.txtUntenBirthDay.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateEraYearDisplayField59, DateLiteralDisplayField89, DateMonthDisplayField59, DateLiteralDisplayField90, DateDayDisplayField59, DateLiteralDisplayField91})
        Me.txtUntenBirthDay.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateEraYearField59, DateMonthField59, DateDayField59})
        Me.txtUntenBirthDay.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUntenBirthDay.HighlightText = GrapeCity.Win.Editors.HighlightText.Field
        Me.txtUntenBirthDay.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUntenBirthDay.Location = New System.Drawing.Point(422, 66)
        Me.txtUntenBirthDay.Name = "txtUntenBirthDay"
        Me.txtUntenBirthDay.orgDisableArrowKeys = False
        Me.txtUntenBirthDay.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.BackColor
        Me.txtUntenBirthDay.orgMaxValue = "9999/12/31"
        Me.txtUntenBirthDay.orgMinValue = "0001/01/01"
        Me.txtUntenBirthDay.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtUntenBirthDay.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtUntenBirthDay.Size = New System.Drawing.Size(105, 19)
        Me.txtUntenBirthDay.TabIndex = 5
        Me.txtUntenBirthDay.Value = New Date(2013, 11, 29, 15, 41, 27, 0)
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'txtUntenLicenseLimitYmd
        '
        Me.txtUntenLicenseLimitYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUntenLicenseLimitYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUntenLicenseLimitYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUntenLicenseLimitYmd.DisabledForeColor = System.Drawing.Color.Black
        DateEraYearDisplayField60.ShowLeadingZero = True
        DateLiteralDisplayField92.Text = "年"
        DateMonthDisplayField60.ShowLeadingZero = True
        DateLiteralDisplayField93.Text = "月"
        DateDayDisplayField60.ShowLeadingZero = True
        DateLiteralDisplayField94.Text = "日"
        Me.txtUntenLicenseLimitYmd.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateEraYearDisplayField60, DateLiteralDisplayField92, DateMonthDisplayField60, DateLiteralDisplayField93, DateDayDisplayField60, DateLiteralDisplayField94})
        Me.txtUntenLicenseLimitYmd.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateEraYearField60, DateMonthField60, DateDayField60})
        Me.txtUntenLicenseLimitYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUntenLicenseLimitYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUntenLicenseLimitYmd.Location = New System.Drawing.Point(422, 88)
        Me.txtUntenLicenseLimitYmd.Name = "txtUntenLicenseLimitYmd"
        Me.txtUntenLicenseLimitYmd.orgDisableArrowKeys = False
        Me.txtUntenLicenseLimitYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.BackColor
        Me.txtUntenLicenseLimitYmd.orgMaxValue = "9999/12/31"
        Me.txtUntenLicenseLimitYmd.orgMinValue = "0001/01/01"
        Me.txtUntenLicenseLimitYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtUntenLicenseLimitYmd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtUntenLicenseLimitYmd.Size = New System.Drawing.Size(105, 19)
        Me.txtUntenLicenseLimitYmd.TabIndex = 8
        Me.txtUntenLicenseLimitYmd.Value = New Date(2013, 11, 29, 15, 41, 27, 0)
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'cboUntenLicenseSyu
        '
        Me.cboUntenLicenseSyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboUntenLicenseSyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboUntenLicenseSyu.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboUntenLicenseSyu.DisabledForeColor = System.Drawing.Color.Black
        Me.cboUntenLicenseSyu.DropDown.AllowResize = False
        Me.cboUntenLicenseSyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboUntenLicenseSyu.HighlightText = True
        Me.cboUntenLicenseSyu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUntenLicenseSyu.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboUntenLicenseSyu.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboUntenLicenseSyu.ListHeaderPane.Visible = False
        Me.cboUntenLicenseSyu.Location = New System.Drawing.Point(132, 111)
        Me.cboUntenLicenseSyu.MaxLength = 10
        Me.cboUntenLicenseSyu.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.cboUntenLicenseSyu.Name = "cboUntenLicenseSyu"
        Me.cboUntenLicenseSyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboUntenLicenseSyu.Size = New System.Drawing.Size(108, 19)
        Me.cboUntenLicenseSyu.TabIndex = 9
        Me.cboUntenLicenseSyu.Text = "大型一種"
        '
        'cboKasiMiseNmOut
        '
        Me.cboKasiMiseNmOut.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKasiMiseNmOut.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKasiMiseNmOut.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKasiMiseNmOut.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKasiMiseNmOut.DropDown.AllowResize = False
        Me.cboKasiMiseNmOut.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKasiMiseNmOut.HighlightText = True
        Me.cboKasiMiseNmOut.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboKasiMiseNmOut.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKasiMiseNmOut.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKasiMiseNmOut.ListHeaderPane.Visible = False
        Me.cboKasiMiseNmOut.Location = New System.Drawing.Point(91, 110)
        Me.cboKasiMiseNmOut.MaxLength = 40
        Me.cboKasiMiseNmOut.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.cboKasiMiseNmOut.Name = "cboKasiMiseNmOut"
        Me.cboKasiMiseNmOut.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKasiMiseNmOut.Size = New System.Drawing.Size(310, 19)
        Me.cboKasiMiseNmOut.TabIndex = 9
        Me.cboKasiMiseNmOut.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'cboKasiMiseNmIn
        '
        Me.cboKasiMiseNmIn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKasiMiseNmIn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKasiMiseNmIn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKasiMiseNmIn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKasiMiseNmIn.DropDown.AllowResize = False
        Me.cboKasiMiseNmIn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKasiMiseNmIn.HighlightText = True
        Me.cboKasiMiseNmIn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboKasiMiseNmIn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKasiMiseNmIn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKasiMiseNmIn.ListHeaderPane.Visible = False
        Me.cboKasiMiseNmIn.Location = New System.Drawing.Point(91, 132)
        Me.cboKasiMiseNmIn.MaxLength = 40
        Me.cboKasiMiseNmIn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.cboKasiMiseNmIn.Name = "cboKasiMiseNmIn"
        Me.cboKasiMiseNmIn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKasiMiseNmIn.Size = New System.Drawing.Size(310, 19)
        Me.cboKasiMiseNmIn.TabIndex = 10
        Me.cboKasiMiseNmIn.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtKasiMemo1
        '
        Me.txtKasiMemo1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKasiMemo1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtKasiMemo1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiMemo1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiMemo1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiMemo1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtKasiMemo1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKasiMemo1.HighlightText = True
        Me.txtKasiMemo1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKasiMemo1.Location = New System.Drawing.Point(91, 176)
        Me.txtKasiMemo1.MaxLength = 40
        Me.txtKasiMemo1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKasiMemo1.Name = "txtKasiMemo1"
        Me.txtKasiMemo1.Size = New System.Drawing.Size(290, 19)
        Me.txtKasiMemo1.TabIndex = 13
        Me.txtKasiMemo1.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtKasiMemo2
        '
        Me.txtKasiMemo2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKasiMemo2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtKasiMemo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiMemo2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiMemo2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiMemo2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtKasiMemo2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKasiMemo2.HighlightText = True
        Me.txtKasiMemo2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKasiMemo2.Location = New System.Drawing.Point(91, 198)
        Me.txtKasiMemo2.MaxLength = 40
        Me.txtKasiMemo2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKasiMemo2.Name = "txtKasiMemo2"
        Me.txtKasiMemo2.Size = New System.Drawing.Size(290, 19)
        Me.txtKasiMemo2.TabIndex = 14
        Me.txtKasiMemo2.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        'txtKasiMemo3
        '
        Me.txtKasiMemo3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKasiMemo3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtKasiMemo3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiMemo3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiMemo3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiMemo3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Data
        Me.txtKasiMemo3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKasiMemo3.HighlightText = True
        Me.txtKasiMemo3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKasiMemo3.Location = New System.Drawing.Point(91, 220)
        Me.txtKasiMemo3.MaxLength = 40
        Me.txtKasiMemo3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKasiMemo3.Name = "txtKasiMemo3"
        Me.txtKasiMemo3.Size = New System.Drawing.Size(290, 19)
        Me.txtKasiMemo3.TabIndex = 15
        Me.txtKasiMemo3.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
