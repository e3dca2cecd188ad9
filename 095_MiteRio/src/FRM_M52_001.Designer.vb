Partial Class FRM_M52_001
    Inherits FRM_COM01_001

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        btnGazoPathClear = New Button : btnGazoSansyo = New Button : btnHyoji = New Button : btnJokenSyosai = New Button
        chkFindIdleInValid = New Ctl_ColorCheck : chkFindIdleValid = New Ctl_ColorCheck : chkFindJisyaTasya_Jisya = New Ctl_ColorCheck : chkFindJisyaTasya_Tasya = New Ctl_ColorCheck : chkFindKizaiFl_Car = New Ctl_ColorCheck
        chkFindKizaiFl_Sonota = New Ctl_ColorCheck : chkFindSiyoOff = New Ctl_ColorCheck : chkFindSiyoOn = New Ctl_ColorCheck : chkFindTanpinFl_Off = New Ctl_ColorCheck : chkFindTanpinFl_On = New Ctl_ColorCheck
        chkFindZaikoHi = New Ctl_ColorCheck : chkFindZaikoYou = New Ctl_ColorCheck : chkKariHjoFl = New Ctl_ColorCheck : chkSyokeihiFl = New Ctl_ColorCheck : chkWrentalFl = New Ctl_ColorCheck
        radSearchCd = New Ctl_ColorRadio : radSearchKm = New Ctl_ColorRadio : radSearchNm = New Ctl_ColorRadio : radSiyoOff = New Ctl_ColorRadio : radSiyoOn = New Ctl_ColorRadio
        txtCd = New Ctl_GcCdBox : txtFindHinBnrCd1 = New Ctl_GcCdBox : txtFindHinBnrCd2 = New Ctl_GcCdBox : txtFindHinBnrCd3 = New Ctl_GcCdBox : txtFindSeibiBnrCd = New Ctl_GcCdBox
        txtFindSirskCd = New Ctl_GcCdBox : txtHinBnrCd1 = New Ctl_GcCdBox : txtHinBnrCd2 = New Ctl_GcCdBox : txtHinBnrCd3 = New Ctl_GcCdBox : txtHinCd_Accessory_1 = New Ctl_GcCdBox
        txtHinCd_Accessory_10 = New Ctl_GcCdBox : txtHinCd_Accessory_2 = New Ctl_GcCdBox : txtHinCd_Accessory_3 = New Ctl_GcCdBox : txtHinCd_Accessory_4 = New Ctl_GcCdBox : txtHinCd_Accessory_5 = New Ctl_GcCdBox
        txtHinCd_Accessory_6 = New Ctl_GcCdBox : txtHinCd_Accessory_7 = New Ctl_GcCdBox : txtHinCd_Accessory_8 = New Ctl_GcCdBox : txtHinCd_Accessory_9 = New Ctl_GcCdBox : txtItiranHinBnr1 = New Ctl_GcCdBox
        txtItiranHinBnr2 = New Ctl_GcCdBox : txtItiranHinBnr3 = New Ctl_GcCdBox : txtItiranMstCd = New Ctl_GcCdBox : txtSeibiBnrCd = New Ctl_GcCdBox : txtSirskCd = New Ctl_GcCdBox
        txtTokskCd = New Ctl_GcCdBox
        cboFindHinSyuCd = New Ctl_GcColorCombo : cboGenkaHou = New Ctl_GcColorCombo : cboHinSyuCd = New Ctl_GcColorCombo : cboIdleValidKbn = New Ctl_GcColorCombo : cboItiranCombo = New Ctl_GcColorCombo
        cboItiranJigyou = New Ctl_GcColorCombo : cboItiranTaniNm = New Ctl_GcColorCombo : cboJigyou = New Ctl_GcColorCombo : cboKakerituYouhi = New Ctl_GcColorCombo : cboKazeiSircd = New Ctl_GcColorCombo
        cboKazeiUricd = New Ctl_GcColorCombo : cboKizaiFl = New Ctl_GcColorCombo : cboKngHsuFl = New Ctl_GcColorCombo : cboNouhinPrinFl = New Ctl_GcColorCombo : cboTanaHou = New Ctl_GcColorCombo
        cboTaniNm = New Ctl_GcColorCombo : cboTanpinFl = New Ctl_GcColorCombo : cboZaikoYouhi = New Ctl_GcColorCombo
        txtItiranDate = New Ctl_GcColorDate
        txtHGenTnkNukiKihon = New Ctl_GcColorNum : txtHgenTnkNuki = New Ctl_GcColorNum : txtHgenTnkNukiHi = New Ctl_GcColorNum : txtHgenTnkNukiRent = New Ctl_GcColorNum : txtHgenTnkNukiTuki = New Ctl_GcColorNum
        txtHosyoNissu = New Ctl_GcColorNum : txtHsirTnkNuki = New Ctl_GcColorNum : txtHuriTnkNuki = New Ctl_GcColorNum : txtHuriTnkNukiHi = New Ctl_GcColorNum : txtHuriTnkNukiKihon = New Ctl_GcColorNum
        txtHuriTnkNukiRent = New Ctl_GcColorNum : txtHuriTnkNukiTuki = New Ctl_GcColorNum : txtItiranNum = New Ctl_GcColorNum : txtMessonGenTnkNuki = New Ctl_GcColorNum : txtMessonTnkNuki = New Ctl_GcColorNum
        txtSeibiNissu = New Ctl_GcColorNum : txtSur_Accessory_1 = New Ctl_GcColorNum : txtSur_Accessory_10 = New Ctl_GcColorNum : txtSur_Accessory_2 = New Ctl_GcColorNum : txtSur_Accessory_3 = New Ctl_GcColorNum
        txtSur_Accessory_4 = New Ctl_GcColorNum : txtSur_Accessory_5 = New Ctl_GcColorNum : txtSur_Accessory_6 = New Ctl_GcColorNum : txtSur_Accessory_7 = New Ctl_GcColorNum : txtSur_Accessory_8 = New Ctl_GcColorNum
        txtSur_Accessory_9 = New Ctl_GcColorNum : txtTaniJur = New Ctl_GcColorNum : txtUriTnk1_Nuki = New Ctl_GcColorNum : txtUriTnk1_NukiHi = New Ctl_GcColorNum : txtUriTnk1_NukiKihon = New Ctl_GcColorNum
        txtUriTnk1_NukiRent = New Ctl_GcColorNum : txtUriTnk1_NukiTuki = New Ctl_GcColorNum : txtUriTnk2_Nuki = New Ctl_GcColorNum : txtUriTnk2_NukiHi = New Ctl_GcColorNum : txtUriTnk2_NukiKihon = New Ctl_GcColorNum
        txtUriTnk2_NukiRent = New Ctl_GcColorNum : txtUriTnk2_NukiTuki = New Ctl_GcColorNum : txtUriTnk3_Nuki = New Ctl_GcColorNum : txtUriTnk3_NukiHi = New Ctl_GcColorNum : txtUriTnk3_NukiKihon = New Ctl_GcColorNum
        txtUriTnk3_NukiRent = New Ctl_GcColorNum : txtUriTnk3_NukiTuki = New Ctl_GcColorNum : txtUriTnk4_Nuki = New Ctl_GcColorNum : txtUriTnk4_NukiHi = New Ctl_GcColorNum : txtUriTnk4_NukiKihon = New Ctl_GcColorNum
        txtUriTnk4_NukiRent = New Ctl_GcColorNum : txtUriTnk4_NukiTuki = New Ctl_GcColorNum : txtZaikoTnkNuki = New Ctl_GcColorNum
        txtBikou = New Ctl_GcColorText : txtBikou2 = New Ctl_GcColorText : txtBikou3 = New Ctl_GcColorText : txtBugyoKariHjo = New Ctl_GcColorText : txtBugyoKariKmk = New Ctl_GcColorText
        txtComment = New Ctl_GcColorText : txtDaijinKariHjo = New Ctl_GcColorText : txtDaijinKariKmk = New Ctl_GcColorText : txtGazoPath = New Ctl_GcColorText : txtHinKbn1 = New Ctl_GcColorText
        txtHinKbn2 = New Ctl_GcColorText : txtHinKbn3 = New Ctl_GcColorText : txtHinKbn4 = New Ctl_GcColorText : txtHinKbn5 = New Ctl_GcColorText : txtItiranBugyoHjo = New Ctl_GcColorText
        txtItiranBugyoKmk = New Ctl_GcColorText : txtItiranCd = New Ctl_GcColorText : txtItiranDaijinHjo = New Ctl_GcColorText : txtItiranDaijinKmk = New Ctl_GcColorText : txtItiranKm = New Ctl_GcColorText
        txtItiranMultiLine = New Ctl_GcColorText : txtItiranStr = New Ctl_GcColorText : txtItiranYayoiHjo = New Ctl_GcColorText : txtJoken = New Ctl_GcColorText : txtKm = New Ctl_GcColorText
        txtNm1 = New Ctl_GcColorText : txtRm = New Ctl_GcColorText : txtTaniNm = New Ctl_GcColorText : txtYayoiKariHjo = New Ctl_GcColorText : txtYayoiKariKmk = New Ctl_GcColorText
        grpJokenSyosai = New GroupBox
        lblCnter = New Label : lblCurrentName = New Label : lblHinBnr1Title = New Label : lblHinBnr2Title = New Label : lblHinBnr3Title = New Label
        lblHinBnrNm1 = New Label : lblHinBnrNm2 = New Label : lblHinBnrNm3 = New Label : lblHinKbn1 = New Label : lblHinKbn2 = New Label
        lblHinKbn3 = New Label : lblHinKbn4 = New Label : lblHinKbn5 = New Label : lblHinRm_Accessory_1 = New Label : lblHinRm_Accessory_10 = New Label
        lblHinRm_Accessory_2 = New Label : lblHinRm_Accessory_3 = New Label : lblHinRm_Accessory_4 = New Label : lblHinRm_Accessory_5 = New Label : lblHinRm_Accessory_6 = New Label
        lblHinRm_Accessory_7 = New Label : lblHinRm_Accessory_8 = New Label : lblHinRm_Accessory_9 = New Label : lblInpman = New Label : lblItiranHinBnr1 = New Label
        lblItiranHinBnr2 = New Label : lblItiranHinBnr3 = New Label : lblMntYmd = New Label : lblMode = New Label : lblSeibiBnrNm = New Label
        lblSetumei = New Label : lblSirskRm = New Label : lblSyokeihiTitle = New Label : lblTokskRm = New Label
        pnlItiran = New Panel : pnlItiranHead = New Panel : pnlItiranJoken = New Panel : pnlKobetu = New Panel : pnlKobetu4_Kamoku = New Panel
        pnlKobetuBody = New Panel : pnlKobetu_Shokeihi = New Panel : pnlSetumei = New Panel : pnlTab1 = New Panel : pnlTab2 = New Panel
        pnlTab3 = New Panel
        picHinGazo = New PictureBox
        TabControl1 = New TabControl
        TabPage1 = New TabPage : TabPage2 = New TabPage : TabPage3 = New TabPage
        spdMaster = New FarPoint.Win.Spread.FpSpread : spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView
        ImeComp = New GrapeCity.Win.Editors.GcIme : GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(components) : Ani_ProgressRev1 = New Ani_ProgressRev
        bgWorkerHyoji = New System.ComponentModel.BackgroundWorker : bgWorkerKousin = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '一覧
        spdMaster.Sheets.Add(spdMaster_Sheet1) : spdMaster_Sheet1.ColumnCount = 130
        For c As Integer = 0 To 129
            spdMaster_Sheet1.Columns(c).Label = ""
        Next
        For Each c As Control In New Control() {txtItiranMstCd, txtItiranNum, txtItiranCd, txtItiranStr, txtItiranDate, txtItiranKm, txtItiranMultiLine, txtItiranHinBnr1, txtItiranHinBnr2, txtItiranHinBnr3,
                                                txtItiranBugyoKmk, txtItiranBugyoHjo, txtItiranDaijinKmk, txtItiranDaijinHjo, txtItiranYayoiHjo, cboItiranCombo, cboItiranTaniNm}
            c.Visible = False : pnlItiran.Controls.Add(c)
        Next
        pnlItiran.Controls.Add(spdMaster)
        pnlItiranHead.Dock = DockStyle.Top : pnlItiranHead.Height = 34 + 130
        Row(pnlItiranHead, "事業所", 6, 6, W(cboItiranJigyou, 140), W(txtJoken, 200), W(radSearchCd, 60, "コード"), W(radSearchNm, 60, "名称"), W(radSearchKm, 60, "カナ"), W(btnHyoji, 60, "表示"),
            W(btnJokenSyosai, 80, "詳細条件"), W(lblCurrentName, 400), W(Ani_ProgressRev1, 80))
        pnlItiranJoken.SetBounds(0, 34, 1300, 130) : grpJokenSyosai.SetBounds(6, 0, 1280, 126) : grpJokenSyosai.Text = "詳細条件"
        Dim g As GroupBox = grpJokenSyosai
        Row(g, "", 8, 20, W(lblItiranHinBnr1, 96), W(txtFindHinBnrCd1, 80), W(lblItiranHinBnr2, 96), W(txtFindHinBnrCd2, 80), W(lblItiranHinBnr3, 96), W(txtFindHinBnrCd3, 80))
        Row(g, "商品種", 8, 46, W(cboFindHinSyuCd, 140)) : Row(g, "仕入先", 300, 46, W(txtFindSirskCd, 100)) : Row(g, "整備分類", 560, 46, W(txtFindSeibiBnrCd, 80))
        Row(g, "単品", 8, 72, W(chkFindTanpinFl_On, 60, "する"), W(chkFindTanpinFl_Off, 70, "しない")) : Row(g, "機材", 300, 72, W(chkFindKizaiFl_Sonota, 70, "その他"), W(chkFindKizaiFl_Car, 60, "車両"))
        Row(g, "在庫", 560, 72, W(chkFindZaikoYou, 60, "要"), W(chkFindZaikoHi, 60, "否")) : Row(g, "使用区分", 820, 72, W(chkFindSiyoOn, 80, "使用する"), W(chkFindSiyoOff, 90, "使用しない"))
        Row(g, "自社他社", 8, 98, W(chkFindJisyaTasya_Jisya, 60, "自社"), W(chkFindJisyaTasya_Tasya, 60, "他社")) : Row(g, "遊休", 300, 98, W(chkFindIdleValid, 60, "有効"), W(chkFindIdleInValid, 60, "無効"))
        pnlItiranJoken.Controls.Add(g) : pnlItiranHead.Controls.Add(pnlItiranJoken)
        pnl1.Controls.Add(pnlItiran) : pnl1.Controls.Add(pnlItiranHead)
        '個別
        pnlKobetu.Padding = New Padding(0, 34, 0, 0) : pnlKobetuBody.AutoScroll = True
        Row(pnlKobetu, "商品コード", 10, 6, W(txtCd, 120), W(lblMode, 50), W(lblMntYmd, 150), W(lblInpman, 120), W(lblCnter, 60))
        txtCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin : txtCd.orgNeedValidCheck = False : txtItiranMstCd.orgNeedValidCheck = False
        Dim b As Panel = pnlKobetuBody, y As Integer = 6
        Row(b, "商品名", 10, y, W(txtNm1, 300)) : y += 26 : Row(b, "略名", 10, y, W(txtRm, 200)) : y += 26 : Row(b, "カナ", 10, y, W(txtKm, 300)) : y += 26
        Row(b, "単位", 10, y, W(cboTaniNm, 80), W(txtTaniNm, 40)) : txtTaniNm.Visible = False : y += 26 : Row(b, "重量", 10, y, W(txtTaniJur, 80)) : y += 26
        Row(b, "事業所", 10, y, W(cboJigyou, 140)) : y += 26
        Dim bt() As Control = {lblHinBnr1Title, lblHinBnr2Title, lblHinBnr3Title}, bc() As Control = {txtHinBnrCd1, txtHinBnrCd2, txtHinBnrCd3}, bn() As Control = {lblHinBnrNm1, lblHinBnrNm2, lblHinBnrNm3}
        For i As Integer = 0 To 2
            Row(b, "", 10, y, W(bt(i), 96), W(bc(i), 80), W(bn(i), 200)) : y += 26
        Next
        Dim kl() As Control = {lblHinKbn1, lblHinKbn2, lblHinKbn3, lblHinKbn4, lblHinKbn5}, kt() As Control = {txtHinKbn1, txtHinKbn2, txtHinKbn3, txtHinKbn4, txtHinKbn5}
        For i As Integer = 0 To 4
            Row(b, "", 10, y, W(kl(i), 96), W(kt(i), 200)) : y += 26
        Next
        Row(b, "商品種", 10, y, W(cboHinSyuCd, 140)) : y += 26 : Row(b, "単品管理", 10, y, W(cboTanpinFl, 100)) : y += 26 : Row(b, "機材区分", 10, y, W(cboKizaiFl, 100)) : y += 26
        Row(b, "在庫管理", 10, y, W(cboZaikoYouhi, 100)) : y += 26 : Row(b, "使用区分", 10, y, W(radSiyoOn, 80, "使用する"), W(radSiyoOff, 90, "使用しない"))
        y = 6
        Row(b, "課税売上", 460, y, W(cboKazeiUricd, 140)) : y += 26 : Row(b, "課税仕入", 460, y, W(cboKazeiSircd, 140)) : y += 26 : Row(b, "金額端数", 460, y, W(cboKngHsuFl, 100)) : y += 26
        Row(b, "掛率", 460, y, W(cboKakerituYouhi, 100)) : y += 26 : Row(b, "棚卸評価", 460, y, W(cboTanaHou, 100)) : y += 26 : Row(b, "原価計算", 460, y, W(cboGenkaHou, 100)) : y += 26
        Row(b, "遊休", 460, y, W(cboIdleValidKbn, 100)) : y += 26 : Row(b, "納品書", 460, y, W(cboNouhinPrinFl, 100)) : y += 26
        Row(b, "仕入先", 460, y, W(txtSirskCd, 100), W(lblSirskRm, 160)) : y += 26 : Row(b, "得意先", 460, y, W(txtTokskCd, 100), W(lblTokskRm, 160)) : y += 26
        Row(b, "整備分類", 460, y, W(txtSeibiBnrCd, 80), W(lblSeibiBnrNm, 160)) : y += 26 : Row(b, "整備日数", 460, y, W(txtSeibiNissu, 60), W(chkWrentalFl, 100, "Wレンタル")) : y += 26
        Row(b, "保証日数", 460, y, W(txtHosyoNissu, 60)) : y += 26 : Row(b, "備考", 460, y, W(txtBikou, 300)) : y += 26
        Row(b, "", 560, y, W(txtBikou2, 300)) : y += 26 : Row(b, "", 560, y, W(txtBikou3, 300)) : y += 26 : Row(b, "コメント", 460, y, W(txtComment, 300)) : y += 26
        Row(b, "画像", 460, y, W(txtGazoPath, 200), W(btnGazoSansyo, 40, "参照"), W(btnGazoPathClear, 40, "クリア")) : y += 26
        picHinGazo.SetBounds(560, y, 160, 120) : picHinGazo.SizeMode = PictureBoxSizeMode.Zoom : b.Controls.Add(picHinGazo)
        pnlKobetu_Shokeihi.SetBounds(900, 6, 420, 26) : Row(pnlKobetu_Shokeihi, "", 0, 2, W(lblSyokeihiTitle, 96, "償却費計上"), W(chkSyokeihiFl, 100, "諸経費扱い"))
        pnlKobetu4_Kamoku.SetBounds(900, 36, 420, 56) : Row(pnlKobetu4_Kamoku, "借方科目・補助", 0, 2, W(txtYayoiKariKmk, 90), W(txtYayoiKariHjo, 90), W(chkKariHjoFl, 80, "補助"))
        Row(pnlKobetu4_Kamoku, "", 100, 28, W(txtBugyoKariKmk, 44), W(txtBugyoKariHjo, 44), W(txtDaijinKariKmk, 44), W(txtDaijinKariHjo, 44))
        TabControl1.SetBounds(900, 100, 420, 330) : TabPage1.Text = "基本単価" : TabPage2.Text = "レンタル単価" : TabPage3.Text = "付属品"
        Dim tp() As TabPage = {TabPage1, TabPage2, TabPage3}, pt() As Panel = {pnlTab1, pnlTab2, pnlTab3}
        For i As Integer = 0 To 2
            pt(i).Dock = DockStyle.Fill : tp(i).Controls.Add(pt(i)) : TabControl1.TabPages.Add(tp(i))
        Next
        Dim p As Panel = pnlTab1
        Row(p, "標準売上", 4, 4, W(txtHuriTnkNuki, 90), W(txtHuriTnkNukiKihon, 90)) : Row(p, "標準仕入", 4, 30, W(txtHsirTnkNuki, 90)) : Row(p, "標準原価", 4, 56, W(txtHgenTnkNuki, 90), W(txtHGenTnkNukiKihon, 90))
        Row(p, "売価1", 4, 82, W(txtUriTnk1_Nuki, 90), W(txtUriTnk1_NukiKihon, 90)) : Row(p, "売価2", 4, 108, W(txtUriTnk2_Nuki, 90), W(txtUriTnk2_NukiKihon, 90))
        Row(p, "売価3", 4, 134, W(txtUriTnk3_Nuki, 90), W(txtUriTnk3_NukiKihon, 90)) : Row(p, "売価4", 4, 160, W(txtUriTnk4_Nuki, 90), W(txtUriTnk4_NukiKihon, 90))
        Row(p, "在庫単価", 4, 186, W(txtZaikoTnkNuki, 90)) : Row(p, "滅損単価", 4, 212, W(txtMessonTnkNuki, 90), W(txtMessonGenTnkNuki, 90))
        p = pnlTab2
        Row(p, "標準売上", 4, 4, W(txtHuriTnkNukiRent, 90), W(txtHuriTnkNukiTuki, 90), W(txtHuriTnkNukiHi, 90)) : Row(p, "標準原価", 4, 30, W(txtHgenTnkNukiRent, 90), W(txtHgenTnkNukiTuki, 90), W(txtHgenTnkNukiHi, 90))
        Row(p, "売価1", 4, 56, W(txtUriTnk1_NukiRent, 90), W(txtUriTnk1_NukiTuki, 90), W(txtUriTnk1_NukiHi, 90)) : Row(p, "売価2", 4, 82, W(txtUriTnk2_NukiRent, 90), W(txtUriTnk2_NukiTuki, 90), W(txtUriTnk2_NukiHi, 90))
        Row(p, "売価3", 4, 108, W(txtUriTnk3_NukiRent, 90), W(txtUriTnk3_NukiTuki, 90), W(txtUriTnk3_NukiHi, 90)) : Row(p, "売価4", 4, 134, W(txtUriTnk4_NukiRent, 90), W(txtUriTnk4_NukiTuki, 90), W(txtUriTnk4_NukiHi, 90))
        Dim ac() As Ctl_GcCdBox = {txtHinCd_Accessory_1, txtHinCd_Accessory_2, txtHinCd_Accessory_3, txtHinCd_Accessory_4, txtHinCd_Accessory_5, txtHinCd_Accessory_6, txtHinCd_Accessory_7, txtHinCd_Accessory_8, txtHinCd_Accessory_9, txtHinCd_Accessory_10}
        Dim asr() As Control = {txtSur_Accessory_1, txtSur_Accessory_2, txtSur_Accessory_3, txtSur_Accessory_4, txtSur_Accessory_5, txtSur_Accessory_6, txtSur_Accessory_7, txtSur_Accessory_8, txtSur_Accessory_9, txtSur_Accessory_10}
        Dim arm() As Label = {lblHinRm_Accessory_1, lblHinRm_Accessory_2, lblHinRm_Accessory_3, lblHinRm_Accessory_4, lblHinRm_Accessory_5, lblHinRm_Accessory_6, lblHinRm_Accessory_7, lblHinRm_Accessory_8, lblHinRm_Accessory_9, lblHinRm_Accessory_10}
        For i As Integer = 0 To 9
            Row(pnlTab3, "付属品" & (i + 1), 4, 4 + i * 26, W(ac(i), 100), W(asr(i), 60), W(arm(i), 140))
            ac(i).orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin : ac(i).orgLabelRm = arm(i)
        Next
        b.Controls.AddRange(New Control() {pnlKobetu_Shokeihi, pnlKobetu4_Kamoku, TabControl1})
        pnlKobetu.Controls.Add(pnlKobetuBody)
        For Each s As Ctl_GcCdBox() In New Ctl_GcCdBox()() {New Ctl_GcCdBox() {txtHinBnrCd1, txtHinBnrCd2, txtHinBnrCd3}, New Ctl_GcCdBox() {txtFindHinBnrCd1, txtFindHinBnrCd2, txtFindHinBnrCd3}, New Ctl_GcCdBox() {txtItiranHinBnr1, txtItiranHinBnr2, txtItiranHinBnr3}}
            s(0).orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1 : s(1).orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2 : s(2).orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
            s(0).orgHinBnrCd2Text = s(1) : s(1).orgHinBnrCd1Text = s(0) : s(1).orgHinBnrCd3Text = s(2) : s(2).orgHinBnrCd1Text = s(0) : s(2).orgHinBnrCd2Text = s(1)
        Next
        txtHinBnrCd1.orgLabelRm = lblHinBnrNm1 : txtHinBnrCd2.orgLabelRm = lblHinBnrNm2 : txtHinBnrCd3.orgLabelRm = lblHinBnrNm3
        txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk : txtSirskCd.orgLabelRm = lblSirskRm : txtFindSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk : txtTokskCd.orgLabelRm = lblTokskRm
        txtSeibiBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SeibiBnr : txtSeibiBnrCd.orgLabelRm = lblSeibiBnrNm : txtFindSeibiBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SeibiBnr
        pnlSetumei.Dock = DockStyle.Bottom : pnlSetumei.Height = 24 : lblSetumei.Dock = DockStyle.Fill : pnlSetumei.Controls.Add(lblSetumei)
        Me.Controls.Add(pnlKobetu) : Me.Controls.Add(pnlSetumei)
        lblFrmTitle.Text = "商品登録" : btnF5.Text = "登録" : btnF6.Text = "取消" : btnF8.Text = "個別表示" : btnF9.Text = "削除" : btnF10.Text = "一覧出力" : btnF11.Text = "複写"
        For Each pi As Reflection.PropertyInfo In GetType(FRM_M52_001).GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
            If TypeOf pi.GetValue(Me) Is Control Then CType(pi.GetValue(Me), Control).Name = pi.Name
        Next
        Me.ClientSize = New Size(1340, 800) : Me.Name = "FRM_M52_001"
        Me.ResumeLayout(False)
    End Sub

    Private Shared Function W(ByVal c As Control, ByVal wd As Integer, Optional ByVal txt As String = Nothing) As Control
        c.Width = wd : If txt IsNot Nothing Then c.Text = txt
        Return c
    End Function

    Private Shared Sub Row(ByVal p As Control, ByVal cap As String, ByVal x As Integer, ByVal y As Integer, ByVal ParamArray cs() As Control)
        If cap <> "" Then p.Controls.Add(New Label With {.Text = cap, .Location = New Point(x, y + 3), .Size = New Size(96, 18)})
        x += If(cap = "", 0, 100)
        For Each c As Control In cs
            c.Location = New Point(x, y) : p.Controls.Add(c) : x += c.Width + 4
        Next
    End Sub

    Friend WithEvents pnlItiran As Panel
    Friend WithEvents pnlKobetu As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblInpman As Label
    Friend WithEvents txtNm1 As Ctl_GcColorText
    Friend WithEvents txtKm As Ctl_GcColorText
    Friend WithEvents txtRm As Ctl_GcColorText
    Friend WithEvents lblMode As Label
    Friend WithEvents txtTaniNm As Ctl_GcColorText
    Friend WithEvents Label24 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents lblMntYmd As Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents txtCd As Ctl_GcCdBox
    Friend WithEvents pnlKobetuBody As Panel
    Friend WithEvents Label25 As Label
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As Label
    Friend WithEvents pnlItiranHead As Panel
    Friend WithEvents Label17 As Label
    Friend WithEvents txtJoken As Ctl_GcColorText
    Friend WithEvents Label19 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnHyoji As Button
    Friend WithEvents lblCurrentName As Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As Ctl_GcColorText
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm1 As Label
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label22 As Label
End Class
