''' <summary>
''' Edits one set of search and layout conditions kept in m_Joken. The constructor fills the combo
''' boxes first, then copies each field of m_Joken into its control. SetJoken copies the controls
''' back in the same order, so a new field needs a line in both places. Dates are stored as yyyyMMdd
''' strings and numbers as plain strings; Ymd, Num and NumStr convert them. Combo values are stored
''' as each item's Tag. OK writes the controls into m_Joken, and both save buttons do the same
''' before storing it under a name through SaveUserJoken.
''' </summary>
Public Class FRM_LU01_002

    Public Sub New(ByVal PI_JokenNm As String)
        Dim msg As String = ""
        InitializeComponent()
        ' The combos are filled here, before the With block, so their items already exist when the
        ' block selects the stored codes.
        SetSortCombo(cboKey1, cboKey2, cboKey3)
        FK04_SetCombo_Jigyou(True, msg, cboJigyou, cboTokJigyou)
        FK04_SetCombo_Denku(True, "", msg, cboDenkuRm)
        FK04_SetCombo_HinSyu(True, msg, cboHinSyuRm1, cboHinSyuRm2, cboHinSyuRm3)
        FK04_SetCombo_Haihen(True, genmHaihenFl.Haihai, msg, cboHaitKbn)
        FK04_SetCombo_NyukinGrp(True, msg, cboNyukinGrpKbn)
        ' Each item's tag holds the tax method's integer value as text. Loading looks it up with
        ' CStr(CInt(...)) and SetJoken reads it back with CInt, so both sides must keep the
        ' integer form.
        cboZeiSyutuHou.AddList("伝票", CStr(genmZeiSansyutu.Denpyo)) : cboZeiSyutuHou.AddList("行", CStr(genmZeiSansyutu.Gyou))
        ' cboJoken holds only the current condition name. SetJoken takes its Text as JokenNm.
        cboJoken.AddList(PI_JokenNm, "") : cboJoken.SelectedIndex = 0
        With m_Joken
            FK04_GetComboSelectIndex(cboKey1, .Key(1)) : FK04_GetComboSelectIndex(cboKey2, .Key(2)) : FK04_GetComboSelectIndex(cboKey3, .Key(3))
            chkSouGokeiOn.Checked = .GokeiOn(0) : chkGokeiOn1.Checked = .GokeiOn(1) : chkGokeiOn2.Checked = .GokeiOn(2) : chkGokeiOn3.Checked = .GokeiOn(3)
            chkZeiKomi.Checked = .ZeiKomi : chkRental.Checked = .Rental : chkHanbai.Checked = .Hanbai
            chkKesiAll.Checked = .KesiAll : chkKesiZan.Checked = .KesiZan : chkKessanJogai.Checked = .KessanJogai
            FK04_GetComboSelectIndex(cboZeiSyutuHou, CStr(CInt(.ZeiSyutuHou)))
            ' The radio whose enum value matches KeizokuDen is checked. On the way back, SetJoken
            ' treats anything other than Only or Other as All.
            radKeizokuDenAll.Checked = .KeizokuDen = enmKeizokuDenState.All : radKeizokuDenOnly.Checked = .KeizokuDen = enmKeizokuDenState.Only : radKeizokuDenOther.Checked = .KeizokuDen = enmKeizokuDenState.Other
            txtDenNoFr.Text = .DenNoFr : txtDenNoTo.Text = .DenNoTo : chkKeijoOn.Checked = .KeijoOn : chkKeijoOff.Checked = .KeijoOff
            FK04_GetComboSelectIndex(cboJigyou, .JigyouCd) : txtBukaCd.Text = .BukaCd : txtTanCd.Text = .TanCd
            txtTokskCdFr.Text = .TokskCdFr : txtTokskCdTo.Text = .TokskCdTo : txtGenbaNm.Text = .GenbaNm_Like
            txtGotantou.Text = .Gotantou_Like : txtTokskTno.Text = .TokskTno_Like : txtKenmei.Text = .Kenmei_Like
            txtTekiyou.Text = .Tekiyou_Like : txtMemo.Text = .Memo_Like
            radTorihikiAll.Checked = .Torihiki = enmJokenTorihiki.All : radTorihikiKake.Checked = .Torihiki = enmJokenTorihiki.Kake : radTorihikiCash.Checked = .Torihiki = enmJokenTorihiki.Cash
            txtJyuNoFr.Text = .JyuNoFr : txtJyuNoTo.Text = .JyuNoTo : txtKensyuNoFr.Text = .KensyuNoFr : txtKensyuNoTo.Text = .KensyuNoTo
            txtSeibiUriNoFr.Text = .SeibiUriNoFr : txtSeibiUriNoTo.Text = .SeibiUriNoTo
            chkSimeType_Tuki.Checked = .SimeType_Tuki : chkSimeType_Tudo.Checked = .SimeType_Tudo
            ' Ymd turns a stored string such as "20210131" into 31 January 2021. An empty stored
            ' date leaves the picker empty.
            txtInpman.Text = .InpmanCd : txtChgYmdFr.Value = Ymd(.ChgYmdFr) : txtChgYmdTo.Value = Ymd(.ChgYmdTo)
            txtKikanFromFr.Value = Ymd(.KikanFromFr) : txtKikanFromTo.Value = Ymd(.KikanFromTo) : txtKikanToFr.Value = Ymd(.KikanToFr) : txtKikanToTo.Value = Ymd(.KikanToTo)
            FK04_GetComboSelectIndex(cboDenkuRm, .DenkuCd) : FK04_GetComboSelectIndex(cboHaitKbn, .HaitKbn)
            FK04_GetComboSelectIndex(cboHinSyuRm1, .HinSyuCd1) : FK04_GetComboSelectIndex(cboHinSyuRm2, .HinSyuCd2) : FK04_GetComboSelectIndex(cboHinSyuRm3, .HinSyuCd3)
            txtSoukoCd.Text = .SoukoCd : txtHinCdFr.Text = .HinCdFr : txtHinCdTo.Text = .HinCdTo
            txtHinmei.Text = .Hinmei_Like : txtKikaku.Text = .HinNm2_Like : txtSirskCd.Text = .SirskCd : txtBikou.Text = .Bikou_Like
            ' Num turns "" into an empty box and "12.5" into 12.5.
            txtSurFr.Value = Num(.SurFr) : txtSurTo.Value = Num(.SurTo) : txtTankaFr.Value = Num(.TankaFr) : txtTankaTo.Value = Num(.TankaTo)
            txtKinFr.Value = Num(.KinFr) : txtKinTo.Value = Num(.KinTo) : txtGenkaFr.Value = Num(.GenkaFr) : txtGenkaTo.Value = Num(.GenkaTo)
            txtKadouNissuFr.Value = Num(.KadouNissuFr) : txtKadouNissuTo.Value = Num(.KadouNissuTo) : txtHosyoNissuFr.Value = Num(.HosyoNissuFr)
            txtHosyoNissuTo.Value = Num(.HosyoNissuTo) : txtIdleNissuFr.Value = Num(.IdleNissuFr) : txtIdleNissuTo.Value = Num(.IdleNissuTo)
            ' An empty Mark selects "all", "0" selects "none" and "1" selects "present". SetJoken
            ' maps these back the same way.
            radMarkAll.Checked = .Mark = "" : radMarkNasi.Checked = .Mark = "0" : radMarkAri.Checked = .Mark = "1"
            txtTokskKbn1.Text = .TokskKbn1 : txtTokskKbn2.Text = .TokskKbn2 : txtTokskKbn3.Text = .TokskKbn3
            txtTokskKbn4.Text = .TokskKbn4 : txtTokskKbn5.Text = .TokskKbn5 : txtTokBnrCd.Text = .TokskBnrCd
            txtTokSime.Text = .TokskSime : FK04_GetComboSelectIndex(cboNyukinGrpKbn, .NyukinGrpKbn) : FK04_GetComboSelectIndex(cboTokJigyou, .TokJigyouCd)
            txtTokBukaCd.Text = .TokBukaCd : txtTokTanCd.Text = .TokTanCd
            chkHsk_Nyuko.Checked = .NyukojiChk : chkHsk_Syukko.Checked = .SyukkojiChk : chkHsk_Mukou.Checked = .MukouCk
            txtHinKbn1.Text = .HinKbn1 : txtHinKbn2.Text = .HinKbn2 : txtHinKbn3.Text = .HinKbn3 : txtHinKbn4.Text = .HinKbn4 : txtHinKbn5.Text = .HinKbn5
            txtHinBnrCd1.Text = .HinBnrCd1 : txtHinBnrCd2.Text = .HinBnrCd2 : txtHinBnrCd3.Text = .HinBnrCd3
            chkKaiPage.Checked = .KaiPage : txtDesignSheetNm.Text = .DesignSheetNm
            txtPageRowCount.Value = .PageRowCount : txtDataStartLine.Value = .DataStartLine
        End With
    End Sub

    ''' <summary>画面の値を条件(m_Joken)に入れる</summary>
    Private Sub SetJoken()
        ' Every text field is trimmed, so leading or trailing spaces never become part of a stored
        ' code or pattern.
        With m_Joken
            .JokenNm = cboJoken.Text
            .Key(1) = cboKey1.Text : .Key(2) = cboKey2.Text : .Key(3) = cboKey3.Text
            .GokeiOn(0) = chkSouGokeiOn.Checked : .GokeiOn(1) = chkGokeiOn1.Checked : .GokeiOn(2) = chkGokeiOn2.Checked : .GokeiOn(3) = chkGokeiOn3.Checked
            .ZeiKomi = chkZeiKomi.Checked : .Rental = chkRental.Checked : .Hanbai = chkHanbai.Checked
            .KesiAll = chkKesiAll.Checked : .KesiZan = chkKesiZan.Checked : .KessanJogai = chkKessanJogai.Checked
            ' When no tax method is selected, ZeiSyutuHou keeps its previous value instead of
            ' being cleared.
            If cboZeiSyutuHou.SelectedItem IsNot Nothing Then .ZeiSyutuHou = CType(CInt(cboZeiSyutuHou.SelectedItem.Tag), genmZeiSansyutu)
            .KeizokuDen = If(radKeizokuDenOnly.Checked, enmKeizokuDenState.Only, If(radKeizokuDenOther.Checked, enmKeizokuDenState.Other, enmKeizokuDenState.All))
            .DenNoFr = txtDenNoFr.Text.Trim : .DenNoTo = txtDenNoTo.Text.Trim : .KeijoOn = chkKeijoOn.Checked : .KeijoOff = chkKeijoOff.Checked
            .JigyouCd = CboTag(cboJigyou) : .BukaCd = txtBukaCd.Text.Trim : .TanCd = txtTanCd.Text.Trim
            .TokskCdFr = txtTokskCdFr.Text.Trim : .TokskCdTo = txtTokskCdTo.Text.Trim : .GenbaNm_Like = txtGenbaNm.Text.Trim
            .Gotantou_Like = txtGotantou.Text.Trim : .TokskTno_Like = txtTokskTno.Text.Trim : .Kenmei_Like = txtKenmei.Text.Trim
            .Tekiyou_Like = txtTekiyou.Text.Trim : .Memo_Like = txtMemo.Text.Trim
            ' Kake is checked first, then Cash, and anything else is stored as All. This matches
            ' the radio mapping used when loading.
            .Torihiki = If(radTorihikiKake.Checked, enmJokenTorihiki.Kake, If(radTorihikiCash.Checked, enmJokenTorihiki.Cash, enmJokenTorihiki.All))
            .JyuNoFr = txtJyuNoFr.Text.Trim : .JyuNoTo = txtJyuNoTo.Text.Trim : .KensyuNoFr = txtKensyuNoFr.Text.Trim : .KensyuNoTo = txtKensyuNoTo.Text.Trim
            .SeibiUriNoFr = txtSeibiUriNoFr.Text.Trim : .SeibiUriNoTo = txtSeibiUriNoTo.Text.Trim
            .SimeType_Tuki = chkSimeType_Tuki.Checked : .SimeType_Tudo = chkSimeType_Tudo.Checked
            ' Dates are written back as yyyyMMdd strings, the form Ymd parses. For example, 31
            ' January 2021 becomes "20210131".
            .InpmanCd = txtInpman.Text.Trim : .ChgYmdFr = Format(txtChgYmdFr.Value, "yyyyMMdd") : .ChgYmdTo = Format(txtChgYmdTo.Value, "yyyyMMdd")
            .KikanFromFr = Format(txtKikanFromFr.Value, "yyyyMMdd") : .KikanFromTo = Format(txtKikanFromTo.Value, "yyyyMMdd")
            .KikanToFr = Format(txtKikanToFr.Value, "yyyyMMdd") : .KikanToTo = Format(txtKikanToTo.Value, "yyyyMMdd")
            ' CboTag gives "" when a combo has no selection, so leaving one blank clears that code
            ' in m_Joken.
            .DenkuCd = CboTag(cboDenkuRm) : .HaitKbn = CboTag(cboHaitKbn) : .HinSyuCd1 = CboTag(cboHinSyuRm1) : .HinSyuCd2 = CboTag(cboHinSyuRm2) : .HinSyuCd3 = CboTag(cboHinSyuRm3)
            .SoukoCd = txtSoukoCd.Text.Trim : .HinCdFr = txtHinCdFr.Text.Trim : .HinCdTo = txtHinCdTo.Text.Trim
            .Hinmei_Like = txtHinmei.Text.Trim : .HinNm2_Like = txtKikaku.Text.Trim : .SirskCd = txtSirskCd.Text.Trim : .Bikou_Like = txtBikou.Text.Trim
            ' NumStr writes an empty box as "" and 12.5 as "12.5", the same form Num reads on the
            ' next load.
            .SurFr = NumStr(txtSurFr.Value) : .SurTo = NumStr(txtSurTo.Value) : .TankaFr = NumStr(txtTankaFr.Value) : .TankaTo = NumStr(txtTankaTo.Value)
            .KinFr = NumStr(txtKinFr.Value) : .KinTo = NumStr(txtKinTo.Value) : .GenkaFr = NumStr(txtGenkaFr.Value) : .GenkaTo = NumStr(txtGenkaTo.Value)
            .KadouNissuFr = NumStr(txtKadouNissuFr.Value) : .KadouNissuTo = NumStr(txtKadouNissuTo.Value) : .HosyoNissuFr = NumStr(txtHosyoNissuFr.Value)
            .HosyoNissuTo = NumStr(txtHosyoNissuTo.Value) : .IdleNissuFr = NumStr(txtIdleNissuFr.Value) : .IdleNissuTo = NumStr(txtIdleNissuTo.Value)
            .Mark = If(radMarkNasi.Checked, "0", If(radMarkAri.Checked, "1", ""))
            .TokskKbn1 = txtTokskKbn1.Text.Trim : .TokskKbn2 = txtTokskKbn2.Text.Trim : .TokskKbn3 = txtTokskKbn3.Text.Trim
            .TokskKbn4 = txtTokskKbn4.Text.Trim : .TokskKbn5 = txtTokskKbn5.Text.Trim : .TokskBnrCd = txtTokBnrCd.Text.Trim
            .TokskSime = txtTokSime.Text.Trim : .NyukinGrpKbn = CboTag(cboNyukinGrpKbn) : .TokJigyouCd = CboTag(cboTokJigyou)
            .TokBukaCd = txtTokBukaCd.Text.Trim : .TokTanCd = txtTokTanCd.Text.Trim
            .NyukojiChk = chkHsk_Nyuko.Checked : .SyukkojiChk = chkHsk_Syukko.Checked : .MukouCk = chkHsk_Mukou.Checked
            .HinKbn1 = txtHinKbn1.Text.Trim : .HinKbn2 = txtHinKbn2.Text.Trim : .HinKbn3 = txtHinKbn3.Text.Trim : .HinKbn4 = txtHinKbn4.Text.Trim : .HinKbn5 = txtHinKbn5.Text.Trim
            .HinBnrCd1 = txtHinBnrCd1.Text.Trim : .HinBnrCd2 = txtHinBnrCd2.Text.Trim : .HinBnrCd3 = txtHinBnrCd3.Text.Trim
            .KaiPage = chkKaiPage.Checked : .DesignSheetNm = txtDesignSheetNm.Text.Trim
            ' An empty row count or start line is stored as 0, because If(...) supplies 0 when
            ' Value is Nothing.
            .PageRowCount = CInt(If(txtPageRowCount.Value, 0)) : .DataStartLine = CInt(If(txtDataStartLine.Value, 0))
        End With
    End Sub

    ''' <summary>
    ''' An empty string gives no date. Any other value must be exactly yyyyMMdd, or ParseExact
    ''' throws a FormatException; Nothing as the provider means the current culture is used.
    ''' </summary>
    Private Shared Function Ymd(ByVal PI_Ymd As String) As Date?
        If PI_Ymd = "" Then Return Nothing
        Return Date.ParseExact(PI_Ymd, "yyyyMMdd", Nothing)
    End Function

    ''' <summary>
    ''' An empty string gives no value. Any other text goes through CDec, which throws if the text
    ''' is not a number.
    ''' </summary>
    Private Shared Function Num(ByVal PI_Val As String) As Decimal?
        If PI_Val = "" Then Return Nothing
        Return CDec(PI_Val)
    End Function

    ''' <summary>
    ''' This is the inverse of Num: no value gives "", and a value gives its CStr text.
    ''' </summary>
    Private Shared Function NumStr(ByVal PI_Val As Decimal?) As String
        Return If(PI_Val.HasValue, CStr(PI_Val.Value), "")
    End Function

    ''' <summary>
    ''' Returns the Tag of the selected item, or "" when no item is selected.
    ''' </summary>
    Private Shared Function CboTag(ByVal PI_Cbo As Ctl_GcColorCombo) As String
        Return If(PI_Cbo.SelectedItem Is Nothing, "", CStr(PI_Cbo.SelectedItem.Tag))
    End Function

    ''' <summary>条件を名前 PI_Nm で保存する</summary>
    Private Sub Save(ByVal PI_Nm As String)
        Dim msg As String = ""
        ' An empty name ends the save with nothing written. InputBox returns "" when the user
        ' cancels, so a cancelled prompt lands here too.
        If PI_Nm = "" Then Exit Sub
        ' The combo is reset to the single new name before SetJoken runs, so the saved m_Joken
        ' carries that name in JokenNm.
        cboJoken.Items.Clear() : cboJoken.AddList(PI_Nm, "") : cboJoken.SelectedIndex = 0
        SetJoken()
        ' Only a negative result counts as a failure, and then msg is shown. Zero or a positive
        ' result passes silently.
        If SaveUserJoken(PI_Nm, m_Joken, msg) < 0 Then MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub btnHozonUwagaki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHozonUwagaki.Click
        Save(cboJoken.Text)
    End Sub

    Private Sub btnHozonNamae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHozonNamae.Click
        ' The prompt is pre-filled with the current name. The entered name is trimmed before Save
        ' checks whether it is empty.
        Save(InputBox("条件名", C_MSGBOX_TITLE, cboJoken.Text).Trim)
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK copies the controls into m_Joken but does not save them under a name.
        SetJoken()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling SetJoken, so any edit made after the last save does not reach
        ' m_Joken.
        Me.Close()
    End Sub
End Class
