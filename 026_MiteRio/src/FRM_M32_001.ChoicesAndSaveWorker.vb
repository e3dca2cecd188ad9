' Handles the customer entry form's event-driven behaviour: search-mode radios, launching a URL or
' mail client, opening the scheduled-send check dialog, and marking the record as edited. It also
' filling the shared choice lists, building the closing-day combos, and saving in the background.
' Edit handlers do nothing unless lblMode shows "修正". In that mode they call
' SubChangeMode(MyMode.KobetuEditChanged), so any change flags the record as individually edited.
' MakeSentakuList must fill the lists in MDL_M32_Main before SetComboItem copies them into combos,
' and the list order becomes the dropdown order. Saving runs KousinToksk in bgWorkerKousin's
' DoWork, and RunWorkerCompleted chooses the next screen from the integer result.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class FRM_M32_001

    Inherits FRM_COM01_001

    ' ------------------------------------------------------------------------------
    ' ラジオ選択時専用処理
    ' ------------------------------------------------------------------------------
    ' __________イベント定義______________________________________________
    Private Sub radSearchCd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSearchCd.CheckedChanged

        ' CheckedChanged fires both for the radio being cleared and the one being set, so only the
        ' newly checked radio reconfigures the condition box.
        If Me.radSearchCd.Checked = True Then
            'ラジオ変更後処理
            Me.txtJoken.Text = ""                                   '条件クリア
            ' The condition box takes the IME mode and input format of the code field, so typed
            ' search text follows the same entry rules as a customer code.
            Me.txtJoken.ImeMode = Me.txtCd.ImeMode
            ' The text is cleared before the format changes, so a condition typed for a previous
            ' search mode cannot stay behind in a format that no longer fits it.
            Me.txtJoken.Format = Me.txtCd.Format
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the code search, but the condition box copies its entry rules from txtNm1 so
    ''' a name can be typed.
    ''' </summary>
    Private Sub radSearchNm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSearchNm.CheckedChanged

        If Me.radSearchNm.Checked = True Then
            'ラジオ変更後処理
            Me.txtJoken.Text = ""                                   '条件クリア
            ' Copying ImeMode from the name field lets the condition box accept whatever the name
            ' field accepts, such as Japanese input.
            Me.txtJoken.ImeMode = Me.txtNm1.ImeMode
            Me.txtJoken.Format = Me.txtNm1.Format
        End If
    End Sub

    ''' <summary>
    ''' Same pattern again, with txtKm as the field whose input rules the condition box borrows.
    ''' </summary>
    Private Sub radSearchKm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSearchKm.CheckedChanged

        If Me.radSearchKm.Checked = True Then
            'ラジオ変更後処理
            Me.txtJoken.Text = ""                                   '条件クリア
            ' The condition box takes the IME mode and format of txtKm, as the code and name modes
            ' do for their own fields.
            Me.txtJoken.ImeMode = Me.txtKm.ImeMode
            Me.txtJoken.Format = Me.txtKm.Format
        End If
    End Sub

    'URL起動ボタン　押下時処理
    Private Sub btnUrl_Click(sender As System.Object, e As System.EventArgs) Handles btnUrl.Click

        ' A blank or all-space URL is ignored. Otherwise the text is passed to Process.Start
        ' untrimmed, and the shell opens it with the handler registered for that address type.
        If Trim(Me.txtUrl.Text) <> "" Then
            ' Process.Start with a URL string hands it to the operating system shell rather than
            ' starting a named program, so a browser opens for web addresses.
            Call System.Diagnostics.Process.Start(Me.txtUrl.Text)     'ブラウザを開く
        End If
    End Sub

    'Mailボタン　押下時処理
    Private Sub btnMail_Click(sender As System.Object, e As System.EventArgs) Handles btnMail.Click

        ' The same blank check as the URL button. The address gets a mailto: prefix so the shell
        ' opens the default mail program with this recipient filled in.
        If Trim(Me.txtMail.Text) <> "" Then
            Call System.Diagnostics.Process.Start("mailto:" + Me.txtMail.Text)     'メールソフトを開く
        End If
    End Sub

    '予定送信日確認ボタン押下時処理
    Private Sub btnYoteiKakunin_Click(sender As System.Object, e As System.EventArgs) Handles btnYoteiKakunin.Click

        'チェック処理
        If Me.txtSeqskCd.Text = "" Then
            ' Without a billing-customer code there is nothing to look up, so the user gets an
            ' error box and no dialog opens.
            MessageBox.Show("請求先コードを指定してください", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Exit Sub here means FRM_FK17 is never constructed when the code is empty.
            Exit Sub
        End If

        '請求締日別一覧表出力(FK_FK17)
        Dim fk17frm As New FRM_FK17(True, Me.txtSeqskCd.Text, True)
        ' ShowDialog(Me) blocks this form until the closing-date list dialog closes, with this
        ' form as its owner.
        fk17frm.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is released
        ' explicitly here.
        fk17frm.Dispose()

    End Sub
    ' __________イベント定義______________________________________________

    Private Sub txtCd_ModifiedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                                                                        txtNm1.ModifiedChanged, txtNm2.ModifiedChanged, _
                                                                        txtPostNo.ModifiedChanged, txtAdr1.ModifiedChanged, txtAdr2.ModifiedChanged, txtTelno.ModifiedChanged, txtFaxno.ModifiedChanged, _
                                                                        txtKm.ModifiedChanged, txtRm.ModifiedChanged, _
                                                                        txtUrl.ModifiedChanged, _
                                                                        txtMail.ModifiedChanged, _
                                                                        txtEigTntCd.ModifiedChanged, _
                                                                        txtBikou.ModifiedChanged, _
                                                                        txtTokskBnrCd.ModifiedChanged, _
                                                                        cboTokskSyubetu.ModifiedChanged, _
                                                                        txtTokskKbn1.ModifiedChanged, txtTokskKbn2.ModifiedChanged, txtTokskKbn3.ModifiedChanged, txtTokskKbn4.ModifiedChanged, txtTokskKbn5.ModifiedChanged, _
                                                                        txtSeqskCd.ModifiedChanged, _
                                                                        cboTaxProcFl.ModifiedChanged, _
                                                                        cboGenkakeFl.ModifiedChanged, _
                                                                        cboTaxHsuFl.ModifiedChanged, _
                                                                        cboKngHsuFl.ModifiedChanged, _
                                                                        cboTkaSyurui.ModifiedChanged, _
                                                                        txtTkaKakeRate.ModifiedChanged, _
                                                                        txtTegataSite.ModifiedChanged, _
                                                                        txtYayoiHjo.ModifiedChanged, _
                                                                        cboNhnPrnFl.ModifiedChanged, _
                                                                        cboSekPrnFl.ModifiedChanged, _
                                                                        cboTesuuryoFl.ModifiedChanged, _
                                                                        cboSimeYmd1.ModifiedChanged, _
                                                                        cboJigyou.ModifiedChanged, _
                                                                        txtKozaCd.ModifiedChanged, _
                                                                        cboKeisyoNm.ModifiedChanged, _
                                                                        cboChuketM.ModifiedChanged, cboChuketD.ModifiedChanged, cboHonketD.ModifiedChanged, cboHonketM.ModifiedChanged, _
                                                                        txtBugyoTorisk.ModifiedChanged, _
                                                                        txtKaisyuCd1.ModifiedChanged, _
                                                                        txtSousaiSirskCd.ModifiedChanged, _
                                                                        txtChuketKaisyuCd.ModifiedChanged, _
                                                                        txtYsn_t_gak.ModifiedChanged, _
                                                                        txtYsn_r_gak.ModifiedChanged, _
                                                                        txtYsn_r_day.ModifiedChanged, _
                                                                        txtYsn_t_day.ModifiedChanged, _
                                                                        txtKaisyuCdTudo.ModifiedChanged, txtGotantou.ModifiedChanged, _
                                                                        cboNhnSeqPrnFl.ModifiedChanged, _
                                                                        txtTokskBnrCd2.ModifiedChanged, txtTokskBnrCd3.ModifiedChanged, txtTokskBnrCd4.ModifiedChanged, txtTokskBnrCd5.ModifiedChanged, _
                                                                        cboSiyoKbn.ModifiedChanged, cboNyukinGrpKbn.ModifiedChanged, _
                                                                        txtTkaKakeRateRent.ModifiedChanged, cboTkaSyuruiRent.ModifiedChanged, cboHosyoSeq.ModifiedChanged, _
                                                                        cboKensyuPrnFl.ModifiedChanged, cboHikitoriPrnFl.ModifiedChanged, txtHosyoNissu.ModifiedChanged, _
                                                                        txtDaijinHjo.ModifiedChanged, txtBikou2.ModifiedChanged, txtBikou3.ModifiedChanged, txtJidoMeigi.ModifiedChanged, txtJidoKozaNo.ModifiedChanged, txtJidoSitenNm.ModifiedChanged, txtJidoSitenCd.ModifiedChanged, txtJidoBankNm.ModifiedChanged, txtJidoBankCd.ModifiedChanged, txtIraininNm.ModifiedChanged, chkTaxGenbaBetu.CheckedChanged, txtTkaKakeRateKihon.ModifiedChanged, cboTkaSyuruiKihon.ModifiedChanged

        ' 単独修正変更有り設定
        If Me.lblMode.Text = "修正" Then
            ' Select Case True idiom: each Case expression is evaluated in order, and the first
            ' one equal to True runs, so the sender's control type picks the branch.
            Dim keyCase As Boolean = True
            ' A sender matching none of the listed types falls through without changing the mode.
            Select Case keyCase
                ' ModifiedChanged fires both when Modified becomes True and when it is reset to
                ' False, so each editor branch switches mode only when the control is now flagged
                ' as modified.
                Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                    ' For example, resetting Modified after loading a record raises the event with
                    ' Modified False, and the record is not marked as edited.
                    If CType(sender, GrapeCity.Win.Editors.GcTextBox).Modified Then
                        Call SubChangeMode(MyMode.KobetuEditChanged)
                    End If

                ' Numeric editors are checked the same way, through their own Modified property.
                Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                    If CType(sender, GrapeCity.Win.Editors.GcNumber).Modified Then
                        Call SubChangeMode(MyMode.KobetuEditChanged)
                    End If

                ' Date editors use the same Modified check, so only a user change marks the
                ' record.
                Case TypeOf sender Is GrapeCity.Win.Editors.GcDateTime
                    If CType(sender, GrapeCity.Win.Editors.GcDateTime).Modified Then
                        Call SubChangeMode(MyMode.KobetuEditChanged)
                    End If

                ' Combo boxes, such as the closing-day and flag combos, follow the same rule.
                Case TypeOf sender Is GrapeCity.Win.Editors.GcComboBox
                    If CType(sender, GrapeCity.Win.Editors.GcComboBox).Modified Then
                        Call SubChangeMode(MyMode.KobetuEditChanged)
                    End If

                ' chkTaxGenbaBetu is wired through CheckedChanged, and check boxes have no
                ' Modified flag here, so any toggle counts as an edit in 修正 mode.
                Case TypeOf sender Is CheckBox
                    Call SubChangeMode(MyMode.KobetuEditChanged)

            End Select
        End If
    End Sub

    '自動引落選択処理
    Private Sub radSiyoOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSimeTudo.CheckedChanged, radSimeTuki.CheckedChanged, chkJidoHikiYouhi.CheckedChanged, radJidoHikiKozaFl_KozaCd.CheckedChanged, radJidoHikiKozaFl_Toksk.CheckedChanged, radJidoKozaSyu_Toza.CheckedChanged, radJidoKozaSyu_Futu.CheckedChanged

        ' Only the radio that picks a per-customer debit account changes field states. The other
        ' radios and the check box in the Handles list just reach the mode check below.
        If TypeOf sender Is Ctl_ColorRadio Then
            ' radJidoHikiKozaFl_KozaCd and its partner radio both raise CheckedChanged on a
            ' switch, but only this radio's own Checked value drives the bank fields.
            If CType(sender, Ctl_ColorRadio) Is radJidoHikiKozaFl_KozaCd Then
                ' ラジオチェック状態
                Dim pCheckedFl As Boolean
                ' pCheckedFl mirrors the radio's state. True locks the bank detail fields and
                ' False unlocks them.
                If CType(sender, Ctl_ColorRadio).Checked = True Then
                    pCheckedFl = True
                Else
                    pCheckedFl = False
                End If
                ' 対象項目
                Dim targetTxt() As Ctl_GcColorText = {Me.txtJidoBankCd, _
                                                      Me.txtJidoBankNm, _
                                                      Me.txtJidoSitenCd, _
                                                      Me.txtJidoSitenNm, _
                                                      Me.txtJidoKozaNo, _
                                                      Me.txtJidoMeigi}
                ' All six bank detail fields (bank code and name, branch code and name, account
                ' number, holder) are set together, so they are either all editable or all locked.
                For i As Integer = 0 To targetTxt.Count - 1
                    targetTxt(i).ReadOnly = pCheckedFl
                    ' A locked field also leaves the tab order, so keyboard focus skips fields the
                    ' user cannot type in.
                    targetTxt(i).TabStop = Not pCheckedFl
                    ' 選択時はTextクリア
                    If pCheckedFl = True Then
                        ' Text is cleared only when locking, so details typed while the option was
                        ' off vanish once it is chosen, while switching back leaves the fields
                        ' empty and editable.
                        targetTxt(i).Text = ""
                    End If
                Next
            End If
        ElseIf CType(sender, Ctl_ColorCheck) Is chkJidoHikiYouhi Then
            Dim pCheckedFl As Boolean = chkJidoHikiYouhi.Checked
        End If

        ' Any change among these radios or the check box in 修正 mode flags the record as edited,
        ' whichever way it was switched.
        If Me.lblMode.Text = "修正" Then
            'モード変更
            Call SubChangeMode(MyMode.KobetuEditChanged)
        End If

    End Sub

    'スレッドでデータベース更新
    Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        ' strBuf stays empty unless an exception is caught, and the Finally block shows a message
        ' box only when it holds text.
        Dim strBuf As String = ""
        Try
            ' e.Result is set to -255 before the save starts, so if KousinToksk throws, the worker
            ' still finishes with -255 and RunWorkerCompleted takes the return-to-menu path.
            e.Result = -255
            ' curResult keeps the same starting value, so e.Result changes only if KousinToksk
            ' returns normally.
            Dim curResult As Integer = -255
            'データを更新する
            curResult = KousinToksk()
            ' A normal return passes KousinToksk's value through unchanged. A returned -255 is
            ' handled the same way as an exception.
            e.Result = curResult
        Catch ex As Exception
            ' A StackTrace built here has the current method at frame 0, so the message names
            ' bgWorkerKousin_DoWork and its class, not the method where the exception was thrown.
            Dim st As New StackTrace()
            Dim objStackFrame As StackFrame
            objStackFrame = st.GetFrame(0)
            ' Message layout: exception text, a blank line, the declaring type, then the method
            ' name, each on its own line.
            strBuf = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            ' Because the exception is caught here, the worker completes without an error in
            ' e.Error, and only the -255 result marks the failure.
            If strBuf <> "" Then
                MessageBox.Show(strBuf, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'スレッド処理表示
    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    'スレッド処理終了
    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strBuf As String = ""
        Try
            ' -255 is the value DoWork leaves when the save threw or KousinToksk returned -255.
            ' Any other integer is treated as a completed save.
            If CType(e.Result, Integer) = -255 Then
                'メニュー画面へ
                Dim hwnd As IntPtr = Me.Handle
                Call FK01.FK01_FncToTopGamenEx(hwnd, strBuf)
            Else
                ' m_curTaisyo records which panel the user was on, so after saving the same panel
                ' is redisplayed: the list view or the single-record view.
                If m_curTaisyo = enmTaisyo.Itiran Then
                    '一覧画面
                    Call ShowItiranPanel(False)
                Else
                    '個別画面
                    Call ShowKobetuPanel("")
                End If
            End If
        Catch ex As Exception
            ' Same stack-frame message as in DoWork: frame 0 names this completion handler.
            Dim st As New StackTrace()
            Dim objStackFrame As StackFrame
            objStackFrame = st.GetFrame(0)
            strBuf = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            ' The Finally block always re-enables the form, restores the cursor and stops the
            ' progress animation. This happens even if redisplaying the panel throws, so the
            ' screen cannot stay locked after a save.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' EndDsp runs before any error box, so the animation stops before the modal message
            ' appears.
            Call Ani_ProgressRev1.EndDsp()              'アニメーション終了
            If strBuf <> "" Then
                MessageBox.Show(strBuf, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '選択タイプファイル読み込み処理
    Private Sub MakeSentakuList()

        ' One working variable, vntWork, is filled with value and nm and then added, again and
        ' again, for every entry in every list inside this With block.
        Dim vntWork As MstDef.gtypValList : With vntWork
            'ComboのItem作成
            '得意先種別      = 0 : 通常得意先    1 : 自社
            Dim List_tokskSyubetu As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listTokskSyubetu : List_tokskSyubetu.Clear()
            ' Entries are added in display order, because SetComboItem copies a list into a combo
            ' index by index.
            .value = 0 : .nm = "通常得意先" : List_tokskSyubetu.Add(vntWork)
            .value = 1 : .nm = "自社" : List_tokskSyubetu.Add(vntWork)

            '請求時外税      = 0 : 請求
            '                    1 : 伝票
            '                    9 : 請求・伝票無し
            Dim List_taxProcFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listTaxProcFl : List_taxProcFl.Clear()
            ' Values need not be consecutive: tax-calculation-off is stored as 9, so a combo's
            ' index and its value differ for that entry (index 2, value 9).
            .value = 0 : .nm = "請求時外税" : List_taxProcFl.Add(vntWork)
            .value = 1 : .nm = "伝票毎外税" : List_taxProcFl.Add(vntWork)
            .value = 9 : .nm = "税計算なし" : List_taxProcFl.Add(vntWork)

            '現場別税計算する      = 0 : しない
            '                        1 : する
            Dim List_taxGenbaBetu As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listTaxGenbaBetu : List_taxGenbaBetu.Clear()
            ' "する" (1) is added before "しない" (0), so the first dropdown item has value 1, not 0.
            .value = 1 : .nm = "する" : List_taxGenbaBetu.Add(vntWork)
            .value = 0 : .nm = "しない" : List_taxGenbaBetu.Add(vntWork)

            '現金掛売区分      = 1 : 掛売上
            '                    2 : 現金売上
            Dim List_genkakeFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listGenkakeFl : List_genkakeFl.Clear()
            ' Cash/credit values start at 1, so index 0 maps to value 1 and index 1 to value 2.
            .value = 1 : .nm = "掛売上" : List_genkakeFl.Add(vntWork)
            .value = 2 : .nm = "現金売上" : List_genkakeFl.Add(vntWork)

            '消費税計算　　= 0 : 切り捨て
            '               1 : 切り上げ
            '               2 : 四捨五入
            Dim List_taxHsuFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listTaxHsuFl : List_taxHsuFl.Clear()
            ' Tax rounding and amount rounding use identical 0/1/2 lists built separately, so each
            ' combo has its own list.
            .value = 0 : .nm = "切り捨て" : List_taxHsuFl.Add(vntWork)
            .value = 1 : .nm = "切り上げ" : List_taxHsuFl.Add(vntWork)
            .value = 2 : .nm = "四捨五入" : List_taxHsuFl.Add(vntWork)

            '金額計算      = 0 : 切り捨て
            '                1 : 切り上げ
            '                2 : 四捨五入
            Dim List_kngHsuFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listKngHsuFl : List_kngHsuFl.Clear()
            .value = 0 : .nm = "切り捨て" : List_kngHsuFl.Add(vntWork)
            .value = 1 : .nm = "切り上げ" : List_kngHsuFl.Add(vntWork)
            .value = 2 : .nm = "四捨五入" : List_kngHsuFl.Add(vntWork)

            '単価種類  = 0 : 標準売上単価
            '            1 : 売上単価1
            '            2 : 売上単価2
            '            3 : 売上単価3
            '            4 : 売上単価4
            '            5 : 売上原単価
            Dim List_tkaSyurui As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listTkaSyurui : List_tkaSyurui.Clear()
            ' The standard price-type list has six entries, 0 to 5, and the last is the cost unit
            ' price.
            .value = 0 : .nm = "標準売上単価" : List_tkaSyurui.Add(vntWork)
            .value = 1 : .nm = "売上単価1" : List_tkaSyurui.Add(vntWork)
            .value = 2 : .nm = "売上単価2" : List_tkaSyurui.Add(vntWork)
            .value = 3 : .nm = "売上単価3" : List_tkaSyurui.Add(vntWork)
            .value = 4 : .nm = "売上単価4" : List_tkaSyurui.Add(vntWork)
            .value = 5 : .nm = "売上原単価" : List_tkaSyurui.Add(vntWork)
            ' The rental price-type list stops at value 4, so the cost unit price (5) cannot be
            ' chosen for rental.
            Dim List_tkaSyuruiRent As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listTkaSyuruiRent : List_tkaSyuruiRent.Clear()
            .value = 0 : .nm = "標準売上単価" : List_tkaSyuruiRent.Add(vntWork)
            .value = 1 : .nm = "売上単価1" : List_tkaSyuruiRent.Add(vntWork)
            .value = 2 : .nm = "売上単価2" : List_tkaSyuruiRent.Add(vntWork)
            .value = 3 : .nm = "売上単価3" : List_tkaSyuruiRent.Add(vntWork)
            .value = 4 : .nm = "売上単価4" : List_tkaSyuruiRent.Add(vntWork)
            ' The basic price-type list has the same five entries, 0 to 4, as the rental list.
            Dim List_tkaSyuruiKihon As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listTkaSyuruiKihon : List_tkaSyuruiKihon.Clear()
            .value = 0 : .nm = "標準売上単価" : List_tkaSyuruiKihon.Add(vntWork)
            .value = 1 : .nm = "売上単価1" : List_tkaSyuruiKihon.Add(vntWork)
            .value = 2 : .nm = "売上単価2" : List_tkaSyuruiKihon.Add(vntWork)
            .value = 3 : .nm = "売上単価3" : List_tkaSyuruiKihon.Add(vntWork)
            .value = 4 : .nm = "売上単価4" : List_tkaSyuruiKihon.Add(vntWork)

            '入金合計書出力      = 0 : 不要
            '                      1 : 標準
            Dim List_nhnPrnFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listNhnPrnFl : List_nhnPrnFl.Clear()
            ' The five print-option lists below all use 0 for 不要 and 1 for 標準, built as separate
            ' lists in the same order.
            .value = 0 : .nm = "不要" : List_nhnPrnFl.Add(vntWork)
            .value = 1 : .nm = "標準" : List_nhnPrnFl.Add(vntWork)

            '入金明細書出力      = 0 : 不要
            '                      1 : 標準
            Dim List_nhnSeqPrnFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listNhnSeqPrnFl : List_nhnSeqPrnFl.Clear()
            .value = 0 : .nm = "不要" : List_nhnSeqPrnFl.Add(vntWork)
            .value = 1 : .nm = "標準" : List_nhnSeqPrnFl.Add(vntWork)

            '受領書出力      = 0 : 不要
            '                  1 : 標準
            Dim List_hikitoriPrnFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listHikitoriPrnFl : List_hikitoriPrnFl.Clear()
            .value = 0 : .nm = "不要" : List_hikitoriPrnFl.Add(vntWork)
            .value = 1 : .nm = "標準" : List_hikitoriPrnFl.Add(vntWork)

            '検収書出力      = 0 : 不要
            '                  1 : 標準
            Dim List_kensyuPrnFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listKensyuPrnFl : List_kensyuPrnFl.Clear()
            .value = 0 : .nm = "不要" : List_kensyuPrnFl.Add(vntWork)
            .value = 1 : .nm = "標準" : List_kensyuPrnFl.Add(vntWork)

            '銭亡検収書出力      = 0 : 不要
            '                      1 : 標準
            Dim List_sekPrnFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listSekPrnFl : List_sekPrnFl.Clear()
            .value = 0 : .nm = "不要" : List_sekPrnFl.Add(vntWork)
            .value = 1 : .nm = "標準" : List_sekPrnFl.Add(vntWork)

            '保証書発行      = 0 : 出庫時
            '                  1 : 入庫時
            '                  2 : 無効
            Dim List_hosyoSeqFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listHosyoSeqFl : List_hosyoSeqFl.Clear()
            ' Warranty-issue timing has three values: 0 at shipping, 1 at receipt, 2 disabled.
            .value = 0 : .nm = "出庫時" : List_hosyoSeqFl.Add(vntWork)
            .value = 1 : .nm = "入庫時" : List_hosyoSeqFl.Add(vntWork)
            .value = 2 : .nm = "無効" : List_hosyoSeqFl.Add(vntWork)

            '手数料負担区分      = 0 : 当方
            '                      1 : 先方
            Dim List_tesuuryoFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listTesuuryoFl : List_tesuuryoFl.Clear()
            ' The fee-bearer list maps 0 to our side and 1 to the other party.
            .value = 0 : .nm = "当方" : List_tesuuryoFl.Add(vntWork)
            .value = 1 : .nm = "先方" : List_tesuuryoFl.Add(vntWork)

            '請求先使用区分     = 1 : 使用する
            '                   0 : 使用しない
            Dim List_seqSiyoKbn As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listSeqSiyoKbn : List_seqSiyoKbn.Clear()
            ' Billing-customer use lists 1 before 0, so "使用する" is the first dropdown item.
            .value = 1 : .nm = "使用する" : List_seqSiyoKbn.Add(vntWork)
            .value = 0 : .nm = "使用しない" : List_seqSiyoKbn.Add(vntWork)

            '請求用現場使用      = 1 : 使用する
            '                      2 : 売上停止
            '                      0 : 使用しない
            Dim List_siyoKbn As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listSiyoKbn : List_siyoKbn.Clear()
            ' Site-use order is 1, 2, 0, so "売上停止" (value 2) sits between the use and no-use
            ' entries in the dropdown.
            .value = 1 : .nm = "使用する" : List_siyoKbn.Add(vntWork)
            .value = 2 : .nm = "売上停止" : List_siyoKbn.Add(vntWork)
            .value = 0 : .nm = "使用しない" : List_siyoKbn.Add(vntWork)

            '自動引落口座区分
            Dim List_JidoHikiKozaFl As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listJidoHikiKozaFl : List_JidoHikiKozaFl.Clear()
            ' This list stores its values as the strings "0" and "1", while the other lists assign
            ' numbers.
            .value = "0" : .nm = "取引口座を使用" : List_JidoHikiKozaFl.Add(vntWork)
            .value = "1" : .nm = "得意先で設定" : List_JidoHikiKozaFl.Add(vntWork)

            '自動引き落とし口座種類
            Dim List_JidoKozaSyu As List(Of MstDef.gtypValList) = MDL_M32_Main.m_listJidoKozaSyu : List_JidoKozaSyu.Clear()
            ' Account type lists 当座 (2) before 普通 (1), so the first item has the larger value.
            .value = 2 : .nm = "当座" : List_JidoKozaSyu.Add(vntWork)
            .value = 1 : .nm = "普通" : List_JidoKozaSyu.Add(vntWork)
        End With

    End Sub

    'コンボボックスにセット
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        ' The combo is emptied first, so it ends up holding exactly the list's entries, in the
        ' list's order.
        PO_Cbo.Items.Clear()
        For intCnt As Integer = 0 To PI_List.Count - 1
            ' AddList receives the display name and the stored value separately, so the value
            ' comes from the list entry, not from the item's position.
            PO_Cbo.AddList(PI_List(intCnt).nm, PI_List(intCnt).value)
        Next
    End Sub

    '締日選択
    Private Sub radSimeTuki_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSimeTuki.CheckedChanged, radSimeTudo.CheckedChanged
        ' Both radios raise CheckedChanged on each switch, so only the handler call for the newly
        ' checked radio rebuilds the combos.
        If CType(sender, RadioButton).Checked Then
            ' Monthly closing offers days 1 to 27 plus 99, 28 items in all. Closing on 通度 offers
            ' only 0.
            If radSimeTuki.Checked Then
                '----- 1 ～ 27
                Me.cboSimeYmd1.Items.Clear()
                For intCnt As Integer = 1 To 27
                    Me.cboSimeYmd1.Items.Add(CStr(intCnt))
                Next
                ' 99 is added after the loop, so it is always the last item.
                Me.cboSimeYmd1.Items.Add("99")

                ' The combos become editable only when chkOyaFl is checked. Otherwise their
                ' ReadOnly and TabStop settings are left as they were.
                With Me.cboSimeYmd1
                    If chkOyaFl.Checked Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    ' Items.Count - 1 selects the last item. With 28 items that is index 27, so
                    ' switching to monthly closing defaults to 99.
                    .SelectedIndex = .Items.Count - 1
                End With
                ' The interim and final collection month and day combos are reset to their first
                ' item on every switch.
                With Me.cboChuketM
                    If chkOyaFl.Checked Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    ' SelectedIndex 0 assumes each of these combos already holds at least one
                    ' item, since this method does not fill them.
                    .SelectedIndex = 0
                End With
                With Me.cboChuketD
                    If chkOyaFl.Checked Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With
                With Me.cboHonketM
                    If chkOyaFl.Checked Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With
                With Me.cboHonketD
                    If chkOyaFl.Checked Then
                        .ReadOnly = False
                        .TabStop = True
                    End If
                    .SelectedIndex = 0
                End With
            Else
                '----- 0 のみ
                Me.cboSimeYmd1.Items.Clear()
                ' A single "0" item is the only closing-day choice on the other radio.
                Me.cboSimeYmd1.Items.Add("0")
                With Me.cboSimeYmd1
                    ' This branch locks every closing and collection combo and removes it from the
                    ' tab order, whether or not chkOyaFl is checked.
                    .ReadOnly = True
                    .TabStop = False
                    ' Index 0 selects the lone "0" entry.
                    .SelectedIndex = 0
                End With
                With Me.cboChuketM
                    ' The collection month and day combos are locked and reset to their first
                    ' item, so no monthly collection schedule is kept for this closing type.
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With
                With Me.cboChuketD
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With
                With Me.cboHonketM
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With
                With Me.cboHonketD
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With

            End If
        End If

    End Sub

    '請求先CD
    Private Sub txtSeqskCd_Validated(sender As Object, e As System.EventArgs) Handles txtSeqskCd.Validated

        Dim strBuf As String = ""
        Try
            ' When chkOyaFl is checked, no parent lookup is done. Exit Sub inside Try still runs
            ' the Finally block.
            If Me.chkOyaFl.Checked Then Exit Sub
            ' The form is disabled and shows a wait cursor while the code is checked and its
            ' dependent fields are read, so the user cannot edit during the lookup.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '請求先CDの紐付きチェック
            Me.txtSeqskCd.CdCheck()

            ' An empty code skips ReadOyaIzonKoumoku, so clearing the field leaves the fields it
            ' would fill unchanged.
            If Me.txtSeqskCd.Text <> "" Then
                ' The billing code and -1 are passed with strBuf. If strBuf comes back holding
                ' text, it is shown below just as a caught exception's message would be.
                ReadOyaIzonKoumoku(Me.txtSeqskCd.Text, -1, strBuf)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim objStackFrame As StackFrame
            objStackFrame = st.GetFrame(0)
            ' Frame 0 names this Validated handler, not the method that threw.
            strBuf = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            ' Enabled and Cursor are restored on every path, including the early Exit Sub and any
            ' exception.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strBuf <> "" Then
                MessageBox.Show(strBuf, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any shown message also sets DialogResult to Abort. If the form was opened with
                ' ShowDialog, that ends its modal loop and returns Abort to the caller.
                DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

End Class
