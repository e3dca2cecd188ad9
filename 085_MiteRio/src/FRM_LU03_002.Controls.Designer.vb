<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU03_002
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboJoken = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkHanbai = New MiteRio.Ctl_ColorCheck()
        Me.chkRental = New MiteRio.Ctl_ColorCheck()
        Me.chkZeiKomi = New MiteRio.Ctl_ColorCheck()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.chkGokeiOn3 = New MiteRio.Ctl_ColorCheck()
        Me.cboKey3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkGokeiOn2 = New MiteRio.Ctl_ColorCheck()
        Me.cboKey2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkGokeiOn1 = New MiteRio.Ctl_ColorCheck()
        Me.cboKey1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlKoumokuGoukei = New System.Windows.Forms.Panel()
        Me.spdOutputItem = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.spdOutputItem_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdOutputItem_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.btnMoveLeft = New System.Windows.Forms.Button()
        Me.btnAddColumn = New System.Windows.Forms.Button()
        Me.btnMoveRight = New System.Windows.Forms.Button()
        Me.btnSelectOutput = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlTab1 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtTokskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRmTo = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtGenbaNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtChgYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtChgYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.lblTokskTnoHukumu = New System.Windows.Forms.Label()
        Me.lblTokskTnoTitle = New System.Windows.Forms.Label()
        Me.txtTokskTno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblInpmanRm = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtInpman = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTekiyouHukumu = New System.Windows.Forms.Label()
        Me.txtTekiyou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKenmeiTitle = New System.Windows.Forms.Label()
        Me.lblMemoHukumu = New System.Windows.Forms.Label()
        Me.lblMemoTitle = New System.Windows.Forms.Label()
        Me.lblKenmeiHukumu = New System.Windows.Forms.Label()
        Me.lblGotantouHukumu = New System.Windows.Forms.Label()
        Me.lblGotantouTitle = New System.Windows.Forms.Label()
        Me.txtMemo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKenmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTekiyouTitle = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtMitNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMitNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtTokskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRmFr = New System.Windows.Forms.Label()
        Me.lblBukaRm = New System.Windows.Forms.Label()
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.pnlTab2 = New System.Windows.Forms.Panel()
        Me.txtHenkYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHenkYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblHenkYmd_Title = New System.Windows.Forms.Label()
        Me.cboHinSyuRm3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboHinSyuRm2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtHosyodayTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHosyodayFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboDenkuRm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtTankaTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRmFr = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtSurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRmTo = New System.Windows.Forms.Label()
        Me.cboHaitKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.pnlMark = New System.Windows.Forms.Panel()
        Me.radMarkAll = New MiteRio.Ctl_ColorRadio()
        Me.radMarkNasi = New MiteRio.Ctl_ColorRadio()
        Me.radMarkAri = New MiteRio.Ctl_ColorRadio()
        Me.txtHinmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtKikaku = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboHinSyuRm1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txtSurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label78 = New System.Windows.Forms.Label()
        Me.txtTankaFr = New MiteRio.Ctl_GcColorNum(Me.components)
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
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblSoukoTitle = New System.Windows.Forms.Label()
        Me.lblHinNm2Title = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pnlTab3 = New System.Windows.Forms.Panel()
        Me.pnlHsk = New System.Windows.Forms.Panel()
        Me.chkHsk_Mukou = New MiteRio.Ctl_ColorCheck()
        Me.chkHsk_Nyuko = New MiteRio.Ctl_ColorCheck()
        Me.chkHsk_Syukko = New MiteRio.Ctl_ColorCheck()
        Me.Label13 = New System.Windows.Forms.Label()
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
        Me.chkKaiPage = New MiteRio.Ctl_ColorCheck()
        Me.txtDesignSheetNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnShowDesignXls = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtDataStartLine = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtPageRowCount = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cboHenkKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkMitStateKari = New MiteRio.Ctl_ColorCheck()
        Me.chkMitStateMitumori = New MiteRio.Ctl_ColorCheck()
        Me.chkMitStateSittyu = New MiteRio.Ctl_ColorCheck()
        Me.txtTorihikiNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtYukokigenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.SuspendLayout()
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.cboJoken})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Size = New System.Drawing.Size(744, 43)
        Me.Label2.Location = New System.Drawing.Point(12, 10)
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.Text = "帳票種類"
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.Location = New System.Drawing.Point(89, 10)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Size = New System.Drawing.Size(269, 19)
        Me.tab1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage4, Me.TabPage5, Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage6})
        Me.tab1.Location = New System.Drawing.Point(5, 49)
        Me.tab1.Name = "tab1"
        Me.tab1.Size = New System.Drawing.Size(734, 300)
        Me.TabPage4.Controls.Add(Me.Panel3)
        Me.TabPage4.Text = "全般"
        Me.Panel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label58, Me.cboKey1, Me.cboKey2, Me.cboKey3, Me.chkGokeiOn1, Me.chkGokeiOn2, Me.chkGokeiOn3, Me.Label59, Me.chkZeiKomi, Me.Label17, Me.Panel4})
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label58.Location = New System.Drawing.Point(15, 22)
        Me.Label58.Size = New System.Drawing.Size(77, 19)
        Me.Label58.Text = "並べ替え"
        Me.cboKey1.Location = New System.Drawing.Point(93, 22)
        Me.cboKey2.Location = New System.Drawing.Point(93, 43)
        Me.cboKey3.Location = New System.Drawing.Point(93, 64)
        Me.chkGokeiOn1.Location = New System.Drawing.Point(219, 24)
        Me.chkGokeiOn2.Location = New System.Drawing.Point(219, 45)
        Me.chkGokeiOn3.Location = New System.Drawing.Point(219, 66)
        For Each cbo As Ctl_GcColorCombo In {Me.cboKey1, Me.cboKey2, Me.cboKey3}
            cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cbo.Size = New System.Drawing.Size(120, 19)
        Next
        Me.cboKey1.Name = "cboKey1" : Me.cboKey2.Name = "cboKey2" : Me.cboKey3.Name = "cboKey3"
        For Each chk As Ctl_ColorCheck In {Me.chkGokeiOn1, Me.chkGokeiOn2, Me.chkGokeiOn3}
            chk.Size = New System.Drawing.Size(82, 17)
            chk.Text = "合計表示"
        Next
        Me.Label59.Location = New System.Drawing.Point(15, 138)
        Me.Label59.Size = New System.Drawing.Size(77, 19)
        Me.Label59.Text = "税出力"
        Me.chkZeiKomi.Location = New System.Drawing.Point(98, 140)
        Me.chkZeiKomi.Name = "chkZeiKomi"
        Me.chkZeiKomi.Size = New System.Drawing.Size(68, 17)
        Me.chkZeiKomi.Text = "税込み"
        Me.Label17.Location = New System.Drawing.Point(15, 160)
        Me.Label17.Size = New System.Drawing.Size(77, 19)
        Me.Label17.Text = "取得"
        Me.Panel4.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkRental, Me.chkHanbai})
        Me.Panel4.Location = New System.Drawing.Point(93, 160)
        Me.Panel4.Size = New System.Drawing.Size(333, 19)
        Me.chkRental.Location = New System.Drawing.Point(3, 2)
        Me.chkRental.Name = "chkRental"
        Me.chkRental.Size = New System.Drawing.Size(96, 17)
        Me.chkRental.Text = "レンタル品"
        Me.chkHanbai.Location = New System.Drawing.Point(105, 2)
        Me.chkHanbai.Name = "chkHanbai"
        Me.chkHanbai.Size = New System.Drawing.Size(68, 17)
        Me.chkHanbai.Text = "販売品"
        Me.TabPage5.Controls.Add(Me.Panel2)
        Me.TabPage5.Text = "出力項目選択"
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlKoumokuGoukei, Me.spdOutputItem, Me.btnMoveLeft, Me.btnAddColumn, Me.btnMoveRight, Me.btnSelectOutput})
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKoumokuGoukei.Location = New System.Drawing.Point(267, 229)
        Me.pnlKoumokuGoukei.Size = New System.Drawing.Size(427, 100)
        Me.spdOutputItem.Location = New System.Drawing.Point(9, 50)
        Me.spdOutputItem.Name = "spdOutputItem"
        Me.spdOutputItem.Size = New System.Drawing.Size(699, 87)
        Me.spdOutputItem.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdOutputItem_Sheet1, Me.spdOutputItem_Sheet2})
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboJoken As MiteRio.Ctl_GcColorCombo
    Friend WithEvents tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkHanbai As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkRental As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkZeiKomi As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents chkGokeiOn3 As MiteRio.Ctl_ColorCheck
    Friend WithEvents cboKey3 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents chkGokeiOn2 As MiteRio.Ctl_ColorCheck
    Friend WithEvents cboKey2 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents chkGokeiOn1 As MiteRio.Ctl_ColorCheck
    Friend WithEvents cboKey1 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlKoumokuGoukei As System.Windows.Forms.Panel
    Friend WithEvents spdOutputItem As FarPoint.Win.Spread.FpSpread
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents spdOutputItem_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdOutputItem_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnMoveLeft As System.Windows.Forms.Button
    Friend WithEvents btnAddColumn As System.Windows.Forms.Button
    Friend WithEvents btnMoveRight As System.Windows.Forms.Button
    Friend WithEvents btnSelectOutput As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab1 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRmTo As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGenbaNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtChgYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtChgYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents lblTokskTnoHukumu As System.Windows.Forms.Label
    Friend WithEvents lblTokskTnoTitle As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As MiteRio.Ctl_GcColorText
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblInpmanRm As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtInpman As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTekiyouHukumu As System.Windows.Forms.Label
    Friend WithEvents txtTekiyou As MiteRio.Ctl_GcColorText
    Friend WithEvents lblKenmeiTitle As System.Windows.Forms.Label
    Friend WithEvents lblMemoHukumu As System.Windows.Forms.Label
    Friend WithEvents lblMemoTitle As System.Windows.Forms.Label
    Friend WithEvents lblKenmeiHukumu As System.Windows.Forms.Label
    Friend WithEvents lblGotantouHukumu As System.Windows.Forms.Label
    Friend WithEvents lblGotantouTitle As System.Windows.Forms.Label
    Friend WithEvents txtMemo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtKenmei As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTekiyouTitle As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtMitNoFr As MiteRio.Ctl_GcColorText
    Friend WithEvents txtGotantou As MiteRio.Ctl_GcColorText
    Friend WithEvents txtMitNoTo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtTokskCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRmFr As System.Windows.Forms.Label
    Friend WithEvents lblBukaRm As System.Windows.Forms.Label
    Friend WithEvents txtBukaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab2 As System.Windows.Forms.Panel
    Friend WithEvents txtHenkYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtHenkYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblHenkYmd_Title As System.Windows.Forms.Label
    Friend WithEvents cboHinSyuRm3 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboHinSyuRm2 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtHosyodayTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtHosyodayFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtKinTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents cboDenkuRm As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtTankaTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtHinCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinRmFr As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtSurTo As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtHinCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinRmTo As System.Windows.Forms.Label
    Friend WithEvents cboHaitKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtSirskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSirskRm As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSoukoNm As System.Windows.Forms.Label
    Friend WithEvents pnlMark As System.Windows.Forms.Panel
    Friend WithEvents radMarkAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMarkNasi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMarkAri As MiteRio.Ctl_ColorRadio
    Friend WithEvents txtHinmei As MiteRio.Ctl_GcColorText
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtKikaku As MiteRio.Ctl_GcColorText
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cboHinSyuRm1 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtSurFr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents txtTankaFr As MiteRio.Ctl_GcColorNum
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
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lblSoukoTitle As System.Windows.Forms.Label
    Friend WithEvents lblHinNm2Title As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab3 As System.Windows.Forms.Panel
    Friend WithEvents pnlHsk As System.Windows.Forms.Panel
    Friend WithEvents chkHsk_Mukou As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHsk_Nyuko As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkHsk_Syukko As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label13 As System.Windows.Forms.Label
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
    Friend WithEvents chkKaiPage As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtDesignSheetNm As MiteRio.Ctl_GcColorText
    Friend WithEvents btnShowDesignXls As System.Windows.Forms.Button
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboPrinter As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtDataStartLine As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtPageRowCount As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents cboHenkKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents chkMitStateKari As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkMitStateMitumori As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkMitStateSittyu As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtTorihikiNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtYukokigenNm As MiteRio.Ctl_GcColorText
End Class
