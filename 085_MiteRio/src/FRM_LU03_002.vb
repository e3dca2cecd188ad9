''' <summary>
''' Edits the report condition held in m_Joken. The constructor copies the condition's fields into
''' the dialog's combos, check boxes, text boxes and date boxes, and btnOk_Click copies them back
''' and closes with OK. Only the OK path writes m_Joken, so Cancel leaves the condition as it was.
''' Text fields are trimmed on the way back. Dates travel as yyyyMMdd strings, with an empty string
''' meaning no date, and Ymd and Format convert between the two forms.
''' </summary>
Public Class FRM_LU03_002

    Public Sub New()
        InitializeComponent()
        SetSortCombo(cboKey1, cboKey2, cboKey3)
        With m_Joken
            ' The condition combo shows only the current name, so index 0 selects it.
            cboJoken.AddList(.JokenNm, "") : cboJoken.SelectedIndex = 0
            ' Key and GokeiOn are read at indexes 1 to 3, one per sort-level combo and check box.
            cboKey1.Text = .Key(1) : cboKey2.Text = .Key(2) : cboKey3.Text = .Key(3)
            chkGokeiOn1.Checked = .GokeiOn(1) : chkGokeiOn2.Checked = .GokeiOn(2) : chkGokeiOn3.Checked = .GokeiOn(3)
            chkZeiKomi.Checked = .ZeiKomi : chkRental.Checked = .Rental : chkHanbai.Checked = .Hanbai
            chkMitStateKari.Checked = .MitStateKari : chkMitStateMitumori.Checked = .MitStateMitumori : chkMitStateSittyu.Checked = .MitStateSittyu
            txtMitNoFr.Text = .MitNoFr : txtMitNoTo.Text = .MitNoTo : txtBukaCd.Text = .BukaCd : txtTanCd.Text = .TanCd
            txtTokskCdFr.Text = .TokskCdFr : txtTokskCdTo.Text = .TokskCdTo : txtGenbaNm.Text = .GenbaNm_Like
            txtGotantou.Text = .Gotantou_Like : txtTokskTno.Text = .TokskTno_Like : txtKenmei.Text = .Kenmei_Like
            txtTekiyou.Text = .Tekiyou_Like : txtMemo.Text = .Memo_Like : txtTorihikiNm.Text = .TorihikiNm_Like
            txtYukokigenNm.Text = .YukokigenNm_Like : txtInpman.Text = .InpmanCd
            txtSoukoCd.Text = .SoukoCd : txtHinCdFr.Text = .HinCdFr : txtHinCdTo.Text = .HinCdTo
            txtHinmei.Text = .Hinmei_Like : txtKikaku.Text = .HinNm2_Like : txtSirskCd.Text = .SirskCd : txtBikou.Text = .Bikou_Like
            txtTokskKbn1.Text = .TokskKbn1 : txtTokskKbn2.Text = .TokskKbn2 : txtTokskKbn3.Text = .TokskKbn3
            txtTokskKbn4.Text = .TokskKbn4 : txtTokskKbn5.Text = .TokskKbn5 : txtTokBnrCd.Text = .TokskBnrCd
            txtTokSime.Text = .TokskSime : txtTokBukaCd.Text = .TokBukaCd : txtTokTanCd.Text = .TokTanCd
            chkHsk_Nyuko.Checked = .NyukojiChk : chkHsk_Syukko.Checked = .SyukkojiChk : chkHsk_Mukou.Checked = .MukouCk
            txtHinKbn1.Text = .HinKbn1 : txtHinKbn2.Text = .HinKbn2 : txtHinKbn3.Text = .HinKbn3 : txtHinKbn4.Text = .HinKbn4 : txtHinKbn5.Text = .HinKbn5
            txtHinBnrCd1.Text = .HinBnrCd1 : txtHinBnrCd2.Text = .HinBnrCd2 : txtHinBnrCd3.Text = .HinBnrCd3
            chkKaiPage.Checked = .KaiPage : txtDesignSheetNm.Text = .DesignSheetNm
            ' Ymd turns an empty stored date into an empty date box. Any other value must match
            ' yyyyMMdd exactly, or ParseExact throws and the constructor fails.
            txtChgYmdFr.Value = Ymd(.ChgYmdFr) : txtChgYmdTo.Value = Ymd(.ChgYmdTo) : txtHenkYmdFr.Value = Ymd(.HenkYmdFr) : txtHenkYmdTo.Value = Ymd(.HenkYmdTo)
        End With
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        With m_Joken
            ' Combo texts are stored as shown, while the text boxes below are trimmed before they
            ' are stored.
            .Key(1) = cboKey1.Text : .Key(2) = cboKey2.Text : .Key(3) = cboKey3.Text
            .GokeiOn(1) = chkGokeiOn1.Checked : .GokeiOn(2) = chkGokeiOn2.Checked : .GokeiOn(3) = chkGokeiOn3.Checked
            .ZeiKomi = chkZeiKomi.Checked : .Rental = chkRental.Checked : .Hanbai = chkHanbai.Checked
            .MitStateKari = chkMitStateKari.Checked : .MitStateMitumori = chkMitStateMitumori.Checked : .MitStateSittyu = chkMitStateSittyu.Checked
            ' Trim keeps leading or trailing spaces typed in a box out of the stored codes and
            ' _Like fields.
            .MitNoFr = txtMitNoFr.Text.Trim : .MitNoTo = txtMitNoTo.Text.Trim : .BukaCd = txtBukaCd.Text.Trim : .TanCd = txtTanCd.Text.Trim
            .TokskCdFr = txtTokskCdFr.Text.Trim : .TokskCdTo = txtTokskCdTo.Text.Trim : .GenbaNm_Like = txtGenbaNm.Text.Trim
            .Gotantou_Like = txtGotantou.Text.Trim : .TokskTno_Like = txtTokskTno.Text.Trim : .Kenmei_Like = txtKenmei.Text.Trim
            .Tekiyou_Like = txtTekiyou.Text.Trim : .Memo_Like = txtMemo.Text.Trim : .TorihikiNm_Like = txtTorihikiNm.Text.Trim
            .YukokigenNm_Like = txtYukokigenNm.Text.Trim : .InpmanCd = txtInpman.Text.Trim
            .SoukoCd = txtSoukoCd.Text.Trim : .HinCdFr = txtHinCdFr.Text.Trim : .HinCdTo = txtHinCdTo.Text.Trim
            .Hinmei_Like = txtHinmei.Text.Trim : .HinNm2_Like = txtKikaku.Text.Trim : .SirskCd = txtSirskCd.Text.Trim : .Bikou_Like = txtBikou.Text.Trim
            .TokskKbn1 = txtTokskKbn1.Text.Trim : .TokskKbn2 = txtTokskKbn2.Text.Trim : .TokskKbn3 = txtTokskKbn3.Text.Trim
            .TokskKbn4 = txtTokskKbn4.Text.Trim : .TokskKbn5 = txtTokskKbn5.Text.Trim : .TokskBnrCd = txtTokBnrCd.Text.Trim
            .TokskSime = txtTokSime.Text.Trim : .TokBukaCd = txtTokBukaCd.Text.Trim : .TokTanCd = txtTokTanCd.Text.Trim
            .NyukojiChk = chkHsk_Nyuko.Checked : .SyukkojiChk = chkHsk_Syukko.Checked : .MukouCk = chkHsk_Mukou.Checked
            .HinKbn1 = txtHinKbn1.Text.Trim : .HinKbn2 = txtHinKbn2.Text.Trim : .HinKbn3 = txtHinKbn3.Text.Trim : .HinKbn4 = txtHinKbn4.Text.Trim : .HinKbn5 = txtHinKbn5.Text.Trim
            .HinBnrCd1 = txtHinBnrCd1.Text.Trim : .HinBnrCd2 = txtHinBnrCd2.Text.Trim : .HinBnrCd3 = txtHinBnrCd3.Text.Trim
            .KaiPage = chkKaiPage.Checked : .DesignSheetNm = txtDesignSheetNm.Text.Trim
            ' Format turns an empty date box (Nothing) into an empty string and a set date into
            ' eight digits, so the round trip with Ymd keeps empty dates empty.
            .ChgYmdFr = Format(txtChgYmdFr.Value, "yyyyMMdd") : .ChgYmdTo = Format(txtChgYmdTo.Value, "yyyyMMdd")
            .HenkYmdFr = Format(txtHenkYmdFr.Value, "yyyyMMdd") : .HenkYmdTo = Format(txtHenkYmdTo.Value, "yyyyMMdd")
        End With
        ' Setting DialogResult on the modal dialog closes it and makes ShowDialog return OK, after
        ' m_Joken has been updated above.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' The string must be empty or in yyyyMMdd form; an empty string gives a Nothing date rather
    ''' than an error.
    ''' </summary>
    Private Shared Function Ymd(ByVal PI_Ymd As String) As Date?
        If PI_Ymd = "" Then Return Nothing
        Return Date.ParseExact(PI_Ymd, "yyyyMMdd", Nothing)
    End Function

    ''' <summary>
    ''' Closing without touching m_Joken discards every edit made in the dialog, and a modal
    ''' ShowDialog then reports Cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
