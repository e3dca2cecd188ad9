' Supplies the focus-time help text and the in-grid editor support for the customer master form.
' Two Enter handlers put a one-line explanation in lblSetumei: detail fields mostly ask
' ShowSetumei for the text of their matching grid column, while function keys and search-panel
' controls get fixed text. SetItiranCboList fills the shared grid combo editor, cboItiranCombo,
' for one cell and records that cell in m_curRow and m_curCol. The in-grid editors send their key
' presses to FncItiranKeyDown, and ProcessDialogKey sends Tab from those editors back to the
' control after spdMaster.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001


    ''' <summary>
    ''' Shows the help line for the detail field that just got focus. Most fields use ShowSetumei(0,
    ''' col) with the field's own enmCol column.
    ''' </summary>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles _
        txtCd.Enter, _
        txtNm1.Enter, _
        txtNm2.Enter, _
        cboKeisyoNm.Enter, _
        txtRm.Enter, _
        txtPostNo.Enter, _
        txtAdr1.Enter, _
        txtAdr2.Enter, _
        txtTelno.Enter, _
        txtFaxno.Enter, _
        txtMail.Enter, _
        txtUrl.Enter, _
        txtKm.Enter, _
        txtBikou.Enter, _
        txtBikou2.Enter, _
        txtBikou3.Enter, _
        txtGotantou.Enter, _
        cboSiyoKbn.Enter, _
        txtEigTntCd.Enter, _
        cboJigyou.Enter, _
        chkOyaFl.Enter, _
        txtSeqskCd.Enter, _
        cboNyukinGrpKbn.Enter, _
        radSimeTuki.Enter, radSimeTudo.Enter, _
        cboSimeYmd1.Enter, _
        txtKaisyuCd1.Enter, txtKaisyuCdTudo.Enter, txtChuketKaisyuCd.Enter, txtHonketKaisyuCd.Enter, _
        cboChuketM.Enter, cboChuketD.Enter, _
        cboHonketM.Enter, cboHonketD.Enter, _
        cboSekPrnFl.Enter, _
        cboKngHsuFl.Enter, _
        cboTaxProcFl.Enter, _
        chkTaxGenbaBetu.Enter, _
        cboTaxHsuFl.Enter, _
        cboGenkakeFl.Enter, _
        cboTokskSyubetu.Enter, _
        cboTesuuryoFl.Enter, _
        txtTegataSite.Enter, _
        txtKozaCd.Enter, _
        txtSousaiSirskCd.Enter, _
        txtYayoiHjo.Enter, _
        txtBugyoTorisk.Enter, _
        txtDaijinHjo.Enter, _
        txtIraininNm.Enter, _
        chkJidoHikiYouhi.Enter, radJidoHikiKozaFl_KozaCd.Enter, radJidoHikiKozaFl_Toksk.Enter, _
        txtJidoBankCd.Enter, _
        txtJidoBankNm.Enter, _
        txtJidoSitenCd.Enter, _
        txtJidoSitenNm.Enter, _
        radJidoKozaSyu_Toza.Enter, radJidoKozaSyu_Futu.Enter, _
        txtJidoKozaNo.Enter, _
        txtJidoMeigi.Enter, _
        txtYsn_t_day.Enter, _
        txtYsn_t_gak.Enter, _
        txtYsn_r_day.Enter, _
        txtYsn_r_gak.Enter, _
        cboHosyoSeq.Enter, _
        txtHosyoNissu.Enter, _
        cboTkaSyurui.Enter, _
        txtTkaKakeRate.Enter, _
        cboTkaSyuruiRent.Enter, _
        txtTkaKakeRateRent.Enter, _
        cboTkaSyuruiKihon.Enter, _
        txtTkaKakeRateKihon.Enter, _
        cboNhnPrnFl.Enter, _
        cboNhnSeqPrnFl.Enter, _
        cboHikitoriPrnFl.Enter, _
        cboKensyuPrnFl.Enter, _
        txtTokskBnrCd.Enter, txtTokskBnrCd2.Enter, txtTokskBnrCd3.Enter, txtTokskBnrCd4.Enter, txtTokskBnrCd5.Enter, _
        txtTokskKbn1.Enter, txtTokskKbn2.Enter, txtTokskKbn3.Enter, txtTokskKbn4.Enter, txtTokskKbn5.Enter

        ' Select Case True with "sender Is" tests matches the control by reference, so the first
        ' case whose control is the sender wins. Handled controls that have no case of their own,
        ' such as txtTokskBnrCd2 to txtTokskBnrCd5, fall to Case Else and clear the label.
        Select Case True
            Case sender Is txtCd : ShowSetumei(0, enmCol.Cd)
            ' Besides the help text, this tells the GrapeCity IME component to write the reading
            ' of what is typed here into txtKm as hiragana. The kana field then fills itself from
            ' name 1; txtNm2 gets the same routing.
            Case sender Is txtNm1 : ShowSetumei(0, enmCol.Nm1) : ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Hiragana))
            Case sender Is txtNm2 : ShowSetumei(0, enmCol.Nm2) : ImeComp.SetReadingStringOutput(txtNm2, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Hiragana))
            Case sender Is cboKeisyoNm : ShowSetumei(0, enmCol.KeisyoNm)
            Case sender Is txtRm : ShowSetumei(0, enmCol.Rm)
            Case sender Is txtPostNo : ShowSetumei(0, enmCol.PostNo)
            Case sender Is txtAdr1 : ShowSetumei(0, enmCol.Adr1)
            Case sender Is txtAdr2 : ShowSetumei(0, enmCol.Adr2)
            Case sender Is txtTelno : ShowSetumei(0, enmCol.Telno)
            Case sender Is txtFaxno : ShowSetumei(0, enmCol.Faxno)
            Case sender Is txtMail : ShowSetumei(0, enmCol.Mail)
            Case sender Is txtUrl : ShowSetumei(0, enmCol.Url)
            Case sender Is txtKm : ShowSetumei(0, enmCol.Km)
            Case sender Is txtBikou : ShowSetumei(0, enmCol.Bikou)
            Case sender Is txtBikou2 : ShowSetumei(0, enmCol.Bikou2)
            Case sender Is txtBikou3 : ShowSetumei(0, enmCol.Bikou3)
            Case sender Is txtGotantou : ShowSetumei(0, enmCol.Gotantou)
            Case sender Is cboSiyoKbn : ShowSetumei(0, enmCol.SiyoKbn)
            Case sender Is txtEigTntCd : ShowSetumei(0, enmCol.EigTntCd)
            Case sender Is cboJigyou : ShowSetumei(0, enmCol.JigyouRm)
            ' The checkbox has no grid column to borrow text from, so its help text is written out
            ' here. It says the customer can be its own billing destination, or another customer's
            ' code can be given in the field to the right.
            Case sender Is chkOyaFl : lblSetumei.Text = "【請求先として使用】この得意先を請求先としても使用する場合はチェックをONにしてください。別の得意先を請求先にする場合はその得意先コードを右に指定して下さい。"
            Case sender Is txtSeqskCd : ShowSetumei(0, enmCol.SeqskCd)
            Case sender Is cboNyukinGrpKbn : ShowSetumei(0, enmCol.NyukinGrpKbn)
            ' Both closing-type radio buttons share one fixed message rather than a column's help
            ' text.
            Case sender Is radSimeTuki, sender Is radSimeTudo : lblSetumei.Text = "【締切形式】締切形式を選択してください"
            Case sender Is cboSimeYmd1 : ShowSetumei(0, enmCol.SimeYmd1)
            ' All four collection-code fields, the regular one, the per-occasion one and the two
            ' settlement ones, reuse the help text of the KaisyuCd1 column.
            Case sender Is txtKaisyuCd1, sender Is txtKaisyuCdTudo, sender Is txtChuketKaisyuCd, sender Is txtHonketKaisyuCd : ShowSetumei(0, enmCol.KaisyuCd1)
            ' The interim and final settlement month and day combos have no column help of their
            ' own. Their messages say day 99 stands for the last day of the month.
            Case sender Is cboChuketM, sender Is cboChuketD : lblSetumei.Text = "【中間決算日】通常の締日と別に締切を行う場合は中間決算日を指定してください。末日は99です"
            Case sender Is cboHonketM, sender Is cboHonketD : lblSetumei.Text = "【本決算日】通常の締日と別に締切を行う場合は本決算日を指定してください。末日は99です"
            Case sender Is cboSekPrnFl : ShowSetumei(0, enmCol.SekPrnFlNm)
            Case sender Is cboKngHsuFl : ShowSetumei(0, enmCol.KngHsuFlNm)
            Case sender Is cboTaxProcFl : ShowSetumei(0, enmCol.TaxProcFlNm)
            Case sender Is chkTaxGenbaBetu : ShowSetumei(0, enmCol.TaxGenbaBetuNm)
            Case sender Is cboTaxHsuFl : ShowSetumei(0, enmCol.TaxHsuFlNm)
            Case sender Is cboGenkakeFl : ShowSetumei(0, enmCol.GenkakeFlNm)
            Case sender Is cboTokskSyubetu : ShowSetumei(0, enmCol.TokskSyubetuNm)
            Case sender Is cboTesuuryoFl : ShowSetumei(0, enmCol.TesuuryoFlNm)
            Case sender Is txtTegataSite : ShowSetumei(0, enmCol.TegataSite)
            Case sender Is txtKozaCd : ShowSetumei(0, enmCol.KozaCd)
            Case sender Is txtSousaiSirskCd : ShowSetumei(0, enmCol.SousaiSirskCd)
            Case sender Is txtIraininNm : ShowSetumei(0, enmCol.IraininNm)
            Case sender Is chkJidoHikiYouhi : ShowSetumei(0, enmCol.JidoHikiYouhi)
            Case sender Is radJidoHikiKozaFl_KozaCd, sender Is radJidoHikiKozaFl_Toksk : ShowSetumei(0, enmCol.JidoHikiKozaFl)
            Case sender Is txtJidoBankCd : ShowSetumei(0, enmCol.JidoBankCd)
            Case sender Is txtJidoBankNm : ShowSetumei(0, enmCol.JidoBankNm)
            Case sender Is txtJidoSitenCd : ShowSetumei(0, enmCol.JidoSitenCd)
            Case sender Is txtJidoSitenNm : ShowSetumei(0, enmCol.JidoSitenNm)
            Case sender Is radJidoKozaSyu_Toza, sender Is radJidoKozaSyu_Futu : ShowSetumei(0, enmCol.JidoKozaSyuNm)
            Case sender Is txtJidoKozaNo : ShowSetumei(0, enmCol.JidoKozaNo)
            Case sender Is txtJidoMeigi : ShowSetumei(0, enmCol.JidoMeigi)
            Case sender Is txtYayoiHjo : ShowSetumei(0, enmCol.YayoiHjo)
            Case sender Is txtBugyoTorisk : ShowSetumei(0, enmCol.BugyoTorisk)
            Case sender Is txtDaijinHjo : ShowSetumei(0, enmCol.DaijinHjo)
            Case sender Is txtYsn_t_day : ShowSetumei(0, enmCol.Ysn_t_day)
            Case sender Is txtYsn_t_gak : ShowSetumei(0, enmCol.Ysn_t_gak)
            Case sender Is txtYsn_r_day : ShowSetumei(0, enmCol.Ysn_r_day)
            Case sender Is txtYsn_r_gak : ShowSetumei(0, enmCol.Ysn_r_gak)
            Case sender Is cboHosyoSeq : ShowSetumei(0, enmCol.HosyoSeqKbnNm)
            Case sender Is txtHosyoNissu : ShowSetumei(0, enmCol.HosyoNissu)
            Case sender Is cboTkaSyurui : ShowSetumei(0, enmCol.TkaSyuruiNm)
            Case sender Is txtTkaKakeRate : ShowSetumei(0, enmCol.TkaKakeRate)
            Case sender Is cboTkaSyuruiRent : ShowSetumei(0, enmCol.TkaSyuruiRentNm)
            Case sender Is txtTkaKakeRateRent : ShowSetumei(0, enmCol.TkaKakeRateRent)
            Case sender Is cboTkaSyuruiKihon : ShowSetumei(0, enmCol.TkaSyuruiKihonNm)
            Case sender Is txtTkaKakeRateKihon : ShowSetumei(0, enmCol.TkaKakeRateKihon)
            Case sender Is cboNhnPrnFl : ShowSetumei(0, enmCol.NhnPrnFlNm)
            Case sender Is cboNhnSeqPrnFl : ShowSetumei(0, enmCol.NhnSeqPrnFlNm)
            Case sender Is cboHikitoriPrnFl : ShowSetumei(0, enmCol.HikitoriPrnFlNm)
            Case sender Is cboKensyuPrnFl : ShowSetumei(0, enmCol.KensyuPrnFlNm)
            Case sender Is txtTokskBnrCd : ShowSetumei(0, enmCol.TokskBnrCd)
            ' All five customer category fields share the help text of the first category column.
            Case sender Is txtTokskKbn1, sender Is txtTokskKbn2, sender Is txtTokskKbn3, sender Is txtTokskKbn4, sender Is txtTokskKbn5 : ShowSetumei(0, enmCol.TokskKbn1)
            Case Else : lblSetumei.Text = ""
        End Select

    End Sub


    ''' <summary>
    ''' Sets fixed help text for the function-key buttons and for the list search and filter
    ''' controls. Unlike the detail handler, nothing here comes from ShowSetumei.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter _
        , btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter _
        , txtJoken.Enter, btnHyoji.Enter, btnJokenSyosai.Enter _
        , radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter _
        , cboItiranJigyou.Enter _
        , txtFindTokskBnrCd.Enter, txtFindSimebi.Enter, txtFindSeqskCd.Enter, txtFindAdr.Enter, txtFindEigTntCd.Enter _
        , chkFindSimeTuki.Enter, chkFindSimeTudo.Enter _
        , chkFindTaxProcDenSoto.Enter, chkFindTaxProcIkkatu.Enter, chkFindTaxProcNasi.Enter

        Select Case True
            Case sender Is btnF5 : lblSetumei.Text = "【登録】入力内容を保存します"
            Case sender Is btnF6 : lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            ' F7 has no description, so focusing it just empties the label.
            Case sender Is btnF7 : lblSetumei.Text = ""
            ' The text is rebuilt from btnF8's current caption on every focus, so the help follows
            ' whatever display mode the button caption shows at that moment.
            Case sender Is btnF8 : lblSetumei.Text = "【" & Me.btnF8.Text & "】表示方法を" & Me.btnF8.Text & "に変更します"
            Case sender Is btnF9 : lblSetumei.Text = "【削除】表示中の得意先を削除します"
            Case sender Is btnF10 : lblSetumei.Text = "【印刷、出力】得意先の印刷、エクセル出力、テキスト出力します"
            Case sender Is btnF11 : lblSetumei.Text = "【複写】現在選択中の得意先を新規得意先に複写します"
            Case sender Is btnF12 : lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case sender Is cboItiranJigyou : lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case sender Is radSearchCd : lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case sender Is radSearchNm : lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case sender Is radSearchKm : lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case sender Is txtJoken : lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case sender Is btnHyoji : lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case sender Is btnJokenSyosai : lblSetumei.Text = "【詳細条件】クリックすると検索条件欄を表示/非表示します"
            Case sender Is chkFindSimeTuki, sender Is chkFindSimeTudo : lblSetumei.Text = "【締切形式】チェックONの締切形式の得意先のみ検索します"
            Case sender Is txtFindSimebi : lblSetumei.Text = "【締日】指定した締日の得意先のみ検索します"
            Case sender Is chkFindTaxProcIkkatu, sender Is chkFindTaxProcDenSoto, sender Is chkFindTaxProcNasi : lblSetumei.Text = "【税処理区分】チェックONの税処理区分の得意先のみ檢索します"
            Case sender Is txtFindSeqskCd : lblSetumei.Text = "【請求先】指定した請求先の得意先のみ檢索します"
            Case sender Is txtFindAdr : lblSetumei.Text = "【住所】指定した住所の得意先のみ檢索します。住所１、２をあいまい検索します"
            Case sender Is txtFindTokskBnrCd : lblSetumei.Text = "【得意先分類】指定した得意先分類の得意先のみ檢索します"
            Case sender Is txtFindEigTntCd : lblSetumei.Text = "【営業担当】指定した営業担当者の得意先のみ檢索します"

            Case Else : lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds cboItiranCombo's item list for the grid cell at PI_Row and PI_Col. It then selects
    ''' the entry that matches the text one column to the left. For columns not listed below the
    ''' combo ends up empty.
    ''' </summary>
    Private Sub SetItiranCboList(PI_Row As Integer, PI_Col As Integer)
        Dim WW_MSG As String = ""
        Dim I As Integer
        Dim lValList As List(Of MstDef.gtypValList) = Nothing
        Try
            '行列番号を保存
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' Clearing first keeps items from the previously edited cell out of the list, since
            ' the combo is reused for every list-type column.
            cboItiranCombo.Items.Clear()

            '事業所
            Select Case m_curCol
                ' The office column copies the detail form's cboJigyou entries, each item's Text
                ' and Tag, rather than reading a stored value list.
                Case enmCol.JigyouRm
                    For I = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(cboJigyou.Items(I).Text, cboJigyou.Items(I).Tag)
                    Next
                Case enmCol.OyaFlNm
                    lValList = m_listSeqSiyoKbn
                Case enmCol.SimeTypeNm
                    ' The closing-type column gets only two entries. The first is the active
                    ' cell's current text with value "0", so the combo can keep the existing
                    ' value; the second is a "change or confirm" entry with value "1".
                    cboItiranCombo.AddList(Me.spdMaster.ActiveSheet.ActiveCell.Text, "0")
                    cboItiranCombo.AddList("変更、確認", "1")
                Case enmCol.SekPrnFlNm
                    lValList = m_listSekPrnFl
                Case enmCol.KngHsuFlNm
                    lValList = m_listKngHsuFl
                Case enmCol.TaxProcFlNm
                    lValList = m_listTaxProcFl
                Case enmCol.TaxGenbaBetuNm
                    lValList = m_listTaxGenbaBetu
                Case enmCol.TaxHsuFlNm
                    lValList = m_listTaxHsuFl
                Case enmCol.GenkakeFlNm
                    lValList = m_listGenkakeFl
                Case enmCol.TokskSyubetuNm
                    lValList = m_listTokskSyubetu
                Case enmCol.TkaSyuruiNm
                    lValList = m_listTkaSyurui
                Case enmCol.TkaSyuruiRentNm
                    lValList = m_listTkaSyuruiRent
                Case enmCol.TkaSyuruiKihonNm
                    lValList = m_listTkaSyuruiKihon
                Case enmCol.TesuuryoFlNm
                    lValList = m_listTesuuryoFl
                Case enmCol.HosyoSeqKbnNm
                    lValList = m_listHosyoSeqFl
                Case enmCol.NhnPrnFlNm
                    lValList = m_listNhnPrnFl
                Case enmCol.NhnSeqPrnFlNm
                    lValList = m_listNhnSeqPrnFl
                Case enmCol.HikitoriPrnFlNm
                    lValList = m_listHikitoriPrnFl
                Case enmCol.KensyuPrnFlNm
                    lValList = m_listKensyuPrnFl
                Case enmCol.JidoHikiKozaFlNm
                    lValList = m_listJidoHikiKozaFl
                Case enmCol.JidoKozaSyuNm
                    lValList = m_listJidoKozaSyu
                Case enmCol.SiyoKbnNm
                    lValList = m_listSiyoKbn
            End Select

            ' lValList is set only by the branches that map a column to a stored list. For the
            ' office and closing-type columns, and for any column not listed, it stays Nothing and
            ' this loop is skipped. Each entry adds its nm as the display text and its value as
            ' the item value.
            If Not (lValList Is Nothing) Then
                For I = 0 To lValList.Count - 1
                    cboItiranCombo.AddList(lValList(I).nm, lValList(I).value)
                Next
            End If

            ' The current selection is found from the text of the cell at PI_Col - 1, the column
            ' just left of the name column. For example, a call for column 10 looks up the text in
            ' column 9 of the same row.
            FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method itself, so the message names
            ' SetItiranCboList and its declaring type, not the frame where the exception was
            ' thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_MSG = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' WW_MSG is only set in the Catch block, so the warning box appears only after an
            ' exception. The normal path shows nothing.
            If WW_MSG <> "" Then
                MessageBox.Show(WW_MSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Every in-grid editor, text boxes and combos alike, sends its key handling to
    ''' FncItiranKeyDown. txtItiranNum is wired through both its KeyDown and its KeyDownArrow
    ''' events.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranCd.KeyDown, txtItiranDate.KeyDown, txtItiranMstCd.KeyDown, txtItiranNum.KeyDown, txtItiranStr.KeyDown, txtItiranYmd.KeyDown, txtItiranYayoiHjo.KeyDown, txtItiranDaijinHjo.KeyDown, txtItiranBugyoTorisk.KeyDown, cboItiranKeisyoNm.KeyDown, cboItiranCombo.KeyDown, txtItiranNum.KeyDownArrow, cboItiranNyukinGrpKbn.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Overrides Tab handling while one of the in-grid editors has focus. The check relies on those
    ''' editors' names beginning with "txtItiran" or "cboItiran".
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Mid with start 1 and length 9 takes the first nine characters of the active control's
        ' name. So only controls named with one of the two editor prefixes take the special path.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                ' Instead of moving among the editor overlays, focus goes to the next tab stop
                ' after spdMaster: forward, tab stops only, nested controls included, wrapping at
                ' the end. Returning True marks Tab as handled so the base class does not move
                ' focus again.
                Me.SelectNextControl(Me.spdMaster, True, True, True, True)
                Return True
            Else
                ' Any other key from an in-grid editor keeps the normal dialog-key processing.
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function


End Class
