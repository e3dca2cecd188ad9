Partial Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        pnlItiran = New Panel : pnlItiranHead = New Panel : pnlKobetu = New Panel : pnlKobetuBody = New Panel : pnlSetumei = New Panel : pnlSime = New Panel : pnlFB = New Panel
        spdMaster = New FarPoint.Win.Spread.FpSpread : spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView
        txtNm1 = New Ctl_GcColorText : txtNm2 = New Ctl_GcColorText : txtRm = New Ctl_GcColorText : txtKm = New Ctl_GcColorText : txtKeisyoNm = New Ctl_GcColorText : txtPostNo = New Ctl_GcColorText
        txtAdr1 = New Ctl_GcColorText : txtAdr2 = New Ctl_GcColorText : txtTelno = New Ctl_GcColorText : txtFaxno = New Ctl_GcColorText : txtMail = New Ctl_GcColorText : txtUrl = New Ctl_GcColorText
        txtGotantou = New Ctl_GcColorText : txtBikou = New Ctl_GcColorText : txtBikou2 = New Ctl_GcColorText : txtBikou3 = New Ctl_GcColorText : txtYayoiHjo = New Ctl_GcColorText : txtBugyoTorisk = New Ctl_GcColorText
        txtDaijinHjo = New Ctl_GcColorText : txtSirskKbn1 = New Ctl_GcColorText : txtSirskKbn2 = New Ctl_GcColorText : txtSirskKbn3 = New Ctl_GcColorText : txtSirskKbn4 = New Ctl_GcColorText : txtSirskKbn5 = New Ctl_GcColorText
        txtFbBankCd = New Ctl_GcColorText : txtFbBankNm = New Ctl_GcColorText : txtFbBankkn = New Ctl_GcColorText : txtFbSitenCd = New Ctl_GcColorText : txtFbSitenNm = New Ctl_GcColorText : txtFbSitenKn = New Ctl_GcColorText
        txtFbKozaNo = New Ctl_GcColorText : txtFbKozaKn = New Ctl_GcColorText : txtJoken = New Ctl_GcColorText : txtItiranStr = New Ctl_GcColorText : txtItiranCd = New Ctl_GcColorText : txtItiranKm = New Ctl_GcColorText
        txtItiranYayoiHjo = New Ctl_GcColorText : txtItiranBugyoTorisk = New Ctl_GcColorText : txtItiranDaijinHjo = New Ctl_GcColorText
        txtCd = New Ctl_GcCdBox : txtEigTntCd = New Ctl_GcCdBox : txtSirskBnrCd = New Ctl_GcCdBox : txtSihskCd = New Ctl_GcCdBox : txtKaisyuCd1 = New Ctl_GcCdBox : txtKaisyuCdTudo = New Ctl_GcCdBox
        txtKozaCd = New Ctl_GcCdBox : txtSousaiTokskCd = New Ctl_GcCdBox : txtItiranMstCd = New Ctl_GcCdBox
        txtTkaKakeRate = New Ctl_GcColorNum : txtFbTesuryo = New Ctl_GcColorNum : txtItiranNum = New Ctl_GcColorNum : txtTegataSite = New Ctl_GcColorNum : txtItiranDate = New Ctl_GcColorDate
        cboKeisyoNm = New Ctl_GcColorCombo : cboJigyou = New Ctl_GcColorCombo : cboSiyoKbn = New Ctl_GcColorCombo : cboSimeYmd1 = New Ctl_GcColorCombo : cboGenkakeFl = New Ctl_GcColorCombo : cboTesuuryoFl = New Ctl_GcColorCombo
        cboSirskSyubetu = New Ctl_GcColorCombo : cboKngHsuFl = New Ctl_GcColorCombo : cboTaxProcFl = New Ctl_GcColorCombo : cboTaxHsuFl = New Ctl_GcColorCombo : cboTkaSyurui = New Ctl_GcColorCombo : cboChuPrnFl = New Ctl_GcColorCombo
        cboFbKozaSyu = New Ctl_GcColorCombo : cboFbTakoFl = New Ctl_GcColorCombo : cboFbTesuryoFl = New Ctl_GcColorCombo : cboFbFuriHouFl = New Ctl_GcColorCombo : cboItiranJigyou = New Ctl_GcColorCombo
        cboItiranKeisyoNm = New Ctl_GcColorCombo : cboItiranCombo = New Ctl_GcColorCombo
        radSearchCd = New Ctl_ColorRadio : radSearchNm = New Ctl_ColorRadio : radSearchKm = New Ctl_ColorRadio : radSimeTuki = New Ctl_ColorRadio : radSimeTudo = New Ctl_ColorRadio
        chkOyaFl = New Ctl_ColorCheck : chkFbFl = New Ctl_ColorCheck
        lblMode = New Label : lblMntYmd = New Label : lblInpman = New Label : lblCnter = New Label : lblTanRm = New Label : lblSirskBnrNm = New Label : lblSihskRm = New Label : lblShaSim = New Label
        lblKozaNm = New Label : lblSousaiTokskRm = New Label : lblYayoiHjo = New Label : lblBugyoTorisk = New Label : lblDaijinHjo = New Label : lblSetumei = New Label : lblCurrentName = New Label
        lblSirskKbn1 = New Label : lblSirskKbn2 = New Label : lblSirskKbn3 = New Label : lblSirskKbn4 = New Label : lblSirskKbn5 = New Label
        btnHyoji = New Button : btnMail = New Button : btnUrl = New Button : btnYoteiKakunin = New Button
        ImeComp = New GrapeCity.Win.Editors.GcIme : GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(components) : Ani_ProgressRev1 = New Ani_ProgressRev
        bgWorkerHyoji = New System.ComponentModel.BackgroundWorker : bgWorkerKousin = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '一覧
        spdMaster.Name = "spdMaster" : spdMaster.Sheets.Add(spdMaster_Sheet1)
        For Each c As Control In New Control() {txtItiranMstCd, txtItiranNum, txtItiranCd, txtItiranStr, txtItiranDate, txtItiranKm, txtItiranYayoiHjo, txtItiranBugyoTorisk, txtItiranDaijinHjo, cboItiranCombo, cboItiranKeisyoNm}
            c.Visible = False : pnlItiran.Controls.Add(c)
        Next
        pnlItiran.Controls.Add(spdMaster)
        pnlItiranHead.Dock = DockStyle.Top : pnlItiranHead.Height = 34
        Row(pnlItiranHead, "事業所", 6, 6, W(cboItiranJigyou, 140), W(txtJoken, 200), W(radSearchCd, 60, "コード"), W(radSearchNm, 60, "名称"), W(radSearchKm, 60, "カナ"), W(btnHyoji, 60, "表示"), W(lblCurrentName, 400), W(Ani_ProgressRev1, 80))
        pnl1.Controls.Add(pnlItiran) : pnl1.Controls.Add(pnlItiranHead)
        '個別
        pnlKobetu.Visible = False : pnlKobetu.Padding = New Padding(0, 34, 0, 0) : pnlKobetuBody.AutoScroll = True
        Row(pnlKobetu, "仕入先コード", 10, 6, W(txtCd, 120), W(lblMode, 50), W(lblMntYmd, 150), W(lblInpman, 120), W(lblCnter, 60))
        txtCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk : txtCd.orgNeedValidCheck = False : txtItiranMstCd.orgNeedValidCheck = False
        Dim b As Panel = pnlKobetuBody, y As Integer = 6
        pnlFB.SetBounds(900, 6, 400, 400) : pnlSime.SetBounds(460, 32, 440, 80) : b.Controls.Add(pnlFB) : b.Controls.Add(pnlSime)
        Row(b, "仕入先名1", 10, y, W(txtNm1, 300)) : y += 26 : Row(b, "仕入先名2", 10, y, W(txtNm2, 300)) : y += 26
        Row(b, "敬称", 10, y, W(cboKeisyoNm, 80), W(txtKeisyoNm, 40)) : txtKeisyoNm.Visible = False : y += 26
        Row(b, "略称", 10, y, W(txtRm, 200)) : y += 26 : Row(b, "カナ", 10, y, W(txtKm, 300)) : y += 26 : Row(b, "郵便番号", 10, y, W(txtPostNo, 80)) : y += 26
        Row(b, "住所1", 10, y, W(txtAdr1, 300)) : y += 26 : Row(b, "住所2", 10, y, W(txtAdr2, 300)) : y += 26
        Row(b, "TEL", 10, y, W(txtTelno, 120)) : y += 26 : Row(b, "FAX", 10, y, W(txtFaxno, 120)) : y += 26
        Row(b, "メール", 10, y, W(txtMail, 260), W(btnMail, 40, "送信")) : y += 26 : Row(b, "URL", 10, y, W(txtUrl, 260), W(btnUrl, 40, "開く")) : y += 26
        Row(b, "ご担当者", 10, y, W(txtGotantou, 160)) : y += 26 : Row(b, "備考", 10, y, W(txtBikou, 300)) : y += 26
        Row(b, "", 110, y, W(txtBikou2, 300)) : y += 26 : Row(b, "", 110, y, W(txtBikou3, 300)) : y += 26
        Row(b, "事業所", 10, y, W(cboJigyou, 140)) : y += 26 : Row(b, "営業担当者", 10, y, W(txtEigTntCd, 80), W(lblTanRm, 160)) : y += 26
        Row(b, "仕入先分類", 10, y, W(txtSirskBnrCd, 80), W(lblSirskBnrNm, 160)) : y += 26
        Dim kl() As Control = {lblSirskKbn1, lblSirskKbn2, lblSirskKbn3, lblSirskKbn4, lblSirskKbn5}, kt() As Control = {txtSirskKbn1, txtSirskKbn2, txtSirskKbn3, txtSirskKbn4, txtSirskKbn5}
        For i As Integer = 0 To 4
            Row(b, "", 10, y, W(kl(i), 96), W(kt(i), 200)) : y += 26
        Next
        Row(b, "使用区分", 10, y, W(cboSiyoKbn, 120))
        y = 6
        Row(b, "支払先", 460, y, W(chkOyaFl, 60, "支払先"), W(txtSihskCd, 100), W(lblSihskRm, 160), W(btnYoteiKakunin, 70, "予定確認")) : y += 26
        y += 84
        Row(pnlSime, "締め", 0, 2, W(radSimeTuki, 60, "月締"), W(radSimeTudo, 60, "都度"), W(cboSimeYmd1, 60), W(lblShaSim, 160))
        Row(pnlSime, "支払方法", 0, 28, W(txtKaisyuCd1, 80)) : Row(pnlSime, "都度支払方法", 0, 54, W(txtKaisyuCdTudo, 80))
        Row(b, "掛・現金", 460, y, W(cboGenkakeFl, 120)) : y += 26 : Row(b, "手数料", 460, y, W(cboTesuuryoFl, 120)) : y += 26
        Row(b, "手形サイト", 460, y, W(txtTegataSite, 60)) : y += 26 : Row(b, "仕入先種別", 460, y, W(cboSirskSyubetu, 120)) : y += 26
        Row(b, "金額端数", 460, y, W(cboKngHsuFl, 120)) : y += 26 : Row(b, "消費税処理", 460, y, W(cboTaxProcFl, 120)) : y += 26
        Row(b, "消費税端数", 460, y, W(cboTaxHsuFl, 120)) : y += 26 : Row(b, "口座", 460, y, W(txtKozaCd, 80), W(lblKozaNm, 160)) : y += 26
        Row(b, "", 460, y, W(lblYayoiHjo, 96, "弥生補助"), W(txtYayoiHjo, 200)) : y += 26 : Row(b, "", 460, y, W(lblBugyoTorisk, 96, "奉行取引先"), W(txtBugyoTorisk, 120)) : y += 26
        Row(b, "", 460, y, W(lblDaijinHjo, 96, "大臣補助"), W(txtDaijinHjo, 60)) : y += 26
        Row(b, "相殺得意先", 460, y, W(txtSousaiTokskCd, 100), W(lblSousaiTokskRm, 160)) : y += 26
        Row(b, "単価種類", 460, y, W(cboTkaSyurui, 120), W(txtTkaKakeRate, 60)) : y += 26 : Row(b, "注文書印刷", 460, y, W(cboChuPrnFl, 120)) : y += 26
        y = 0
        Row(pnlFB, "FB", 0, y, W(chkFbFl, 80, "作成する")) : y += 26 : Row(pnlFB, "銀行", 0, y, W(txtFbBankCd, 50), W(txtFbBankNm, 120), W(txtFbBankkn, 100)) : y += 26
        Row(pnlFB, "支店", 0, y, W(txtFbSitenCd, 50), W(txtFbSitenNm, 120), W(txtFbSitenKn, 100)) : y += 26
        Row(pnlFB, "口座", 0, y, W(cboFbKozaSyu, 70), W(txtFbKozaNo, 80)) : y += 26 : Row(pnlFB, "口座名義", 0, y, W(txtFbKozaKn, 200)) : y += 26
        Row(pnlFB, "他行手数料", 0, y, W(cboFbTakoFl, 100)) : y += 26 : Row(pnlFB, "振込手数料", 0, y, W(cboFbTesuryoFl, 100), W(txtFbTesuryo, 70)) : y += 26
        Row(pnlFB, "振込方法", 0, y, W(cboFbFuriHouFl, 100))
        pnlKobetu.Controls.Add(pnlKobetuBody)
        txtEigTntCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto : txtEigTntCd.orgLabelRm = lblTanRm
        txtSirskBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr : txtSirskBnrCd.orgLabelRm = lblSirskBnrNm
        txtSihskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk : txtSihskCd.orgLabelRm = lblSihskRm
        txtKaisyuCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu : txtKaisyuCdTudo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        txtKozaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza : txtKozaCd.orgLabelRm = lblKozaNm
        txtSousaiTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk : txtSousaiTokskCd.orgLabelRm = lblSousaiTokskRm
        pnlSetumei.Dock = DockStyle.Bottom : pnlSetumei.Height = 24 : lblSetumei.Dock = DockStyle.Fill : pnlSetumei.Controls.Add(lblSetumei)
        Me.Controls.Add(pnlKobetu) : Me.Controls.Add(pnlSetumei)
        lblFrmTitle.Text = "仕入先登録" : btnF5.Text = "登録" : btnF6.Text = "取消" : btnF8.Text = "個別表示" : btnF9.Text = "削除" : btnF10.Text = "一覧出力" : btnF11.Text = "複写"
        For Each pi As Reflection.PropertyInfo In GetType(FRM_M42_001).GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
            If TypeOf pi.GetValue(Me) Is Control Then CType(pi.GetValue(Me), Control).Name = pi.Name
        Next
        Me.ClientSize = New Size(1320, 760) : Me.Name = "FRM_M42_001"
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

    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInpman As System.Windows.Forms.Label
    Friend WithEvents txtNm1 As Ctl_GcColorText
    Friend WithEvents txtFaxno As Ctl_GcColorText
    Friend WithEvents txtTelno As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents txtKm As Ctl_GcColorText
    Friend WithEvents txtRm As Ctl_GcColorText
    Friend WithEvents txtNm2 As Ctl_GcColorText
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtUrl As Ctl_GcColorText
    Friend WithEvents txtMail As Ctl_GcColorText
    Friend WithEvents txtEigTntCd As Ctl_GcCdBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents txtKeisyoNm As Ctl_GcColorText
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    Friend WithEvents txtCd As Ctl_GcCdBox
    Friend WithEvents pnlKobetuBody As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtJoken As Ctl_GcColorText
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    Friend WithEvents lblCurrentName As System.Windows.Forms.Label
    Friend WithEvents btnUrl As System.Windows.Forms.Button
End Class
