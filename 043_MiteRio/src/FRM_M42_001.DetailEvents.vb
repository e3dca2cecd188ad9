' Handles the detail screen of a master-registration form: Enter-key navigation, loading or
' creating a record when a code is entered, tracking edits, search-condition input, helper
' buttons, the background update and the option lists for the combos. Validating txtCd looks the
' code up through m_clsSirsk and then either switches to add mode or copies every field of
' m_clsSirsk.myData into the controls and switches to edit mode. lblMode.Text of "修正" then serves
' as the edit-mode flag that the change handlers test before calling
' SubChangeMode(MyMode.KobetuEditChanged). The update runs in bgWorkerKousin. DoWork passes its
' result through e.Result and any error text through m_kousinErrMsg to RunWorkerCompleted, which
' restores the form. MakeSentakuList builds value/name lists, and SetComboItem copies such a list
' into a combo box.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "イベント"

    ''' <summary>
    ''' Serves both lookup boxes. Enter on an empty txtKaisyuCdTudo always opens the lookup. Enter
    ''' on an empty txtKaisyuCd1 opens it only while cboSimeYmd1 is editable. In every other Enter
    ''' case focus simply moves on, and other keys are not handled here.
    ''' </summary>
    Private Sub txtKaisyuCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKaisyuCd1.KeyDown, txtKaisyuCdTudo.KeyDown
        Dim bln_Sansyo As Boolean = False
        If e.KeyCode = Keys.Enter Then
            ' Select Case True takes the first case whose expression is True, and bln_Sansyo stays
            ' False when neither matches.
            Select Case True
                Case (CType(sender, Control).Text = "" And CType(sender, Control) Is txtKaisyuCdTudo)
                    bln_Sansyo = True
                Case (CType(sender, Control) Is txtKaisyuCd1 AndAlso (CType(sender, Control).Text = "" And cboSimeYmd1.ReadOnly = False))
                    bln_Sansyo = True
            End Select
            If bln_Sansyo Then
                ' The cast requires the sender to be a Ctl_GcCdBox, which both handled boxes must
                ' be. The synthetic F4 event opens the lookup the same way pressing F4 would.
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                ' The arguments move forward through tab-stop controls, including nested ones,
                ' wrapping at the end of the form.
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' e.Handled keeps Enter from being processed further by the box. A filled code only moves
    ''' focus, which fires txtCd_Validated. An empty code opens the lookup instead.
    ''' </summary>
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If txtCd.Text <> "" Then
                '参照ウィンドウを表示せずにEnterキーに対する動作
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decides add versus edit for the entered code. It first rejects a code that differs from an
    ''' existing one only in letter case, then fetches the record. A not-found result (15) opens an
    ''' empty detail in add mode. A found record fills every detail control and opens edit mode.
    ''' Permission flags can stop either path.
    ''' </summary>
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated
        Dim msg As String = ""
        Try
            ' An empty code leaves the form untouched, so tabbing through an empty box does
            ' nothing.
            If txtCd.Text = "" Then Exit Sub

            ' A read-only code means a record is already open, so focus just moves to the name and
            ' no second lookup runs.
            If txtCd.ReadOnly Then
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            ' The form is locked while the database calls run. The Finally block unlocks it on
            ' every exit path, including each Exit Sub inside the Try.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If txtCd.ReadOnly Then Exit Sub

            ' A negative result is an error. -100 means a case-only duplicate: the message is
            ' shown, the code is cleared and focus is returned. Other negatives exit without their
            ' own message, and any text left in msg is shown by Finally. Zero or above falls
            ' through to the record fetch.
            Dim intRet As Integer = m_clsSirsk.CheckCd_Lower(txtCd.Text, msg)
            Select Case intRet
                Case < 0
                    '大文字・小文字違いの重複の場合
                    If intRet = -100 Then
                        MessageBox.Show( _
                        "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", _
                        "仕入先登録", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation)
                        txtCd.Text = ""
                        Me.ActiveControl = txtCd
                    End If
                    Exit Sub
            End Select

            ' Loads the record into m_clsSirsk.myData regardless of its usage category. 15 is
            ' treated as the new-record case, a negative result exits, and any other value is
            ' treated as a found record.
            intRet = m_clsSirsk.GetOneSirsk(txtCd.Text, msg, MstDef.defFindSiyoKbn.All)
            Select Case intRet
                Case < 0
                    Exit Sub
                Case 15
                    ' Without add permission the code stays editable so another one can be
                    ' entered.
                    If Not m_kengenAdd Then
                        MessageBox.Show( _
                        "追加権限がないので新しい仕入先は登録できません", _
                        "仕入先登録", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    '新規追加
                    lblMode.Visible = True
                    ' Locking the code makes later validations take the read-only branch above
                    ' instead of fetching again.
                    txtCd.ReadOnly = True
                    pnlKobetuBody.Enabled = True

                    ' The form is unlocked here, before the focus change below, rather than being
                    ' left to Finally.
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default

                    pnlKobetuBody.Visible = True
                    Me.ActiveControl = txtNm1
                    ' The payment-destination code starts out equal to the new record's own code.
                    txtSihskCd.Text = txtCd.Text
                    SubChangeMode(MyMode.KobetuAdd)
                Case Else
                    '修正
                    Call FK01_WriteOpeLog("個別表示", "仕入先コード: " & txtCd.Text)
                    ' Without view permission nothing is loaded; the code is cleared for another
                    ' entry.
                    If Not m_kengenHyj Then
                        MessageBox.Show( _
                        "権限が無いので表示できません", _
                        "仕入先登録", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
                        txtCd.Text = ""
                        Me.ActiveControl = txtCd
                        Exit Sub
                    End If
                    ' Without edit permission this only warns; the record is still displayed.
                    If Not m_kengenEdt Then
                        MessageBox.Show( _
                        "修正権限がないので修正後の登録はできません", _
                        "仕入先登録", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
                    End If
                    pnlKobetuBody.Visible = True
                    ' This exact text is what txtCd_ModifiedChanged and radSiyoOn_CheckedChanged
                    ' compare against to recognise edit mode.
                    lblMode.Text = "修正"
                    lblMode.BackColor = gcolorModeEdt
                    lblMode.Visible = True
                    ' Most string fields are trimmed of padding. The collection-site codes and
                    ' names and YAYOI_HJO are assigned as they come.
                    With m_clsSirsk.myData
                        txtCd.ReadOnly = True
                        txtNm1.Text = Trim(.NM1)                                    '名称１
                        txtNm2.Text = Trim(.NM2)                                    '名称２
                        txtKeisyoNm.Text = Trim(.KEISYO_NM)                         '敬称
                        ' The title is written to both the text box and the combo so they show the
                        ' same value.
                        cboKeisyoNm.Text = Trim(.KEISYO_NM)                         '敬称
                        txtRm.Text = Trim(.RM)                                      '略称
                        txtPostNo.Text = Trim(.POST_NO)                             '郵便番号
                        txtAdr1.Text = Trim(.ADR1)                                  '仕入先住所１
                        txtAdr2.Text = Trim(.ADR2)                                  '仕入先住所２
                        txtTelno.Text = Trim(.TELNO)                                '仕入先TEL
                        txtFaxno.Text = Trim(.FAXNO)                                '仕入先FAX
                        txtMail.Text = Trim(.MAIL)                                  '仕入先メール
                        txtUrl.Text = Trim(.URL)                                    '仕入先URL
                        txtBikou.Text = Trim(.BIKOU)                                '備考欄①
                        txtBikou2.Text = Trim(.BIKOU2)                              '備考欄②
                        txtBikou3.Text = Trim(.BIKOU3)                              '備考欄③
                        txtKm.Text = Trim(.KM)                                      '検索キー
                        txtGotantou.Text = Trim(.GOTANTOU)                          '御担当者
                        '使用区分
                        FK04.FK04_GetComboSelectIndex(cboSiyoKbn, CStr(.SIYO_KBN), True, 0, 0)
                        '事業部
                        FK04.FK04_GetComboSelectIndex(cboJigyou, .JIGYOU_CD, True, 0, 0)
                        txtEigTntCd.Text = Trim(.EIG_TNT_CD)                        '営業担当者
                        lblTanRm.Text = Trim(.EIG_TNT_RM)                           '営業担当者略称
                        '仕入先種別
                        cboSirskSyubetu.SelectedIndex = .SIRSK_SYUBETU
                        ' Any value other than Oya leaves the box unchecked.
                        If .OYA_FL = FKDef.genmOyaFl.Oya Then                       '親仕入先フラグ
                            chkOyaFl.Checked = True
                        Else
                            chkOyaFl.Checked = False
                        End If
                        txtSihskCd.Text = Trim(.SIHSK_CD)                           '支払先コード
                        lblSihskRm.Text = Trim(.SIHSK_RM)                           '支払先名
                        '締め情報
                        If .SIME_TYPE = FKDef.genmSimeType.TUKI Then                 '締め区分
                            radSimeTuki.Checked = True
                        Else
                            radSimeTudo.Checked = True
                        End If
                        txtKaisyuCdTudo.Text = .KAISYU_CD_TUDO                      '回収サイト(約束手形・月度)コード
                        txtKaisyuCdTudo.m_Rm = .KAISYU_NM_TUDO                      '回収サイト(約束手形・月度)名称
                        ' The closing day is set as combo text from its numeric form; for example,
                        ' 20 becomes "20".
                        cboSimeYmd1.Text = CStr(.SIME_YMD1)                         '締め日①
                        txtKaisyuCd1.Text = .KAISYU_CD1                             '回収サイト(割引手形)コード
                        txtKaisyuCd1.m_Rm = .KAISYU_NM1                             '回収サイト(割引手形)名称
                        lblShaSim.Text = CreateSeiqSimString(.SHA_SIM_YMD)          '社内締め

                        '支払条件
                        FK04.FK04_GetComboSelectIndex(cboGenkakeFl, CStr(.GENKAKE_FL), True, 0, 0)                              '現金仕入フラグ
                        FK04.FK04_GetComboSelectIndex(cboKngHsuFl, CStr(.KNG_HSU_FL), True, 0, 0)                               '金額端数処理フラグ
                        FK04.FK04_GetComboSelectIndex(cboTaxProcFl, CStr(.TAX_PROC_FL), True, 0, 0)                             '消費税処理フラグ
                        FK04.FK04_GetComboSelectIndex(cboTaxHsuFl, CStr(.TAX_HSU_FL), True, 0, 0)                               '消費税端数処理
                        FK04.FK04_GetComboSelectIndex(cboTkaSyurui, CStr(.TKA_SYURUI), True, 0, 0)                              '単価種類
                        ' CDec throws on a non-numeric value, which lands in the Catch below and
                        ' is reported with this method's name.
                        txtTkaKakeRate.Value = CDec(.TKA_KAKE_RATE)                                                             '単価掛率
                        FK04.FK04_GetComboSelectIndex(cboChuPrnFl, CStr(.CHU_PRN_FL), True, 0, 0)                               '注確認書印字
                        FK04.FK04_GetComboSelectIndex(cboTesuuryoFl, CStr(.TESUURYO_FL), True, 0, 0)                            '手数料対象フラグ
                        txtTegataSite.Value = CDec(.TEGATA_SITE)                                                                '手形サイト
                        '支払情報
                        txtKozaCd.Text = Trim(.KOZA_CD)                             '仕入先支払口座
                        lblKozaNm.Text = Trim(.KOZA_NM)                             '口座名
                        txtYayoiHjo.Text = .YAYOI_HJO                               '弥生補助科目
                        txtBugyoTorisk.Text = Trim(.BUGYO_TORISK)                   '奉行取引先
                        txtDaijinHjo.Text = Trim(.DAIJIN_HJO)                       '大臣補助科目
                        '相殺先
                        txtSousaiTokskCd.Text = Trim(.SOUSAI_TOKSK_CD)              '相殺先得意先コード
                        lblSousaiTokskRm.Text = Trim(.SOUSAI_TOKSK_RM)              '相殺先得意先名
                        txtSirskBnrCd.Text = Trim(.SIRSK_BNR_CD)                    '仕入先分類コード
                        lblSirskBnrNm.Text = Trim(.SIRSK_BNR_NM)                    '仕入先分類名称
                        txtSirskKbn1.Text = Trim(.SIRSK_KBN1)                       '仕入先区分
                        txtSirskKbn2.Text = Trim(.SIRSK_KBN2)                       '仕入先区分
                        txtSirskKbn3.Text = Trim(.SIRSK_KBN3)                       '仕入先区分
                        txtSirskKbn4.Text = Trim(.SIRSK_KBN4)                       '仕入先区分
                        txtSirskKbn5.Text = Trim(.SIRSK_KBN5)                       '仕入先区分
                        '振込依頼
                        If .FB_FL = FKDef.genmFbFl.Suru Then                        'FBフラグ
                            chkFbFl.Checked = True
                        Else
                            chkFbFl.Checked = False
                        End If

                        txtFbBankCd.Text = Trim(.FB_BANK_CD)                        'FB銀行コード
                        txtFbBankNm.Text = Trim(.FB_BANK_NM)                        'FB銀行名
                        txtFbBankkn.Text = Trim(.FB_BANK_KN)                        'FB銀行カナ
                        txtFbSitenCd.Text = Trim(.FB_SITEN_CD)                      'FB支店コード
                        txtFbSitenNm.Text = Trim(.FB_SITEN_NM)                      'FB支店名
                        txtFbSitenKn.Text = Trim(.FB_SITEN_KN)                      'FB支店カナ
                        txtFbKozaNo.Text = Trim(.FB_KOZA_NO)                        'FB口座番号
                        FK04.FK04_GetComboSelectIndex(cboFbKozaSyu, CStr(.FB_KOZA_SYU), True, 0, 0)                             'FB口座種別
                        txtFbKozaKn.Text = Trim(.FB_KOZA_KN)                        'FB口座名カナ
                        FK04.FK04_GetComboSelectIndex(cboFbTakoFl, CStr(.FB_TAKO_FL), True, 0, 0)                               'FB他行フラグ
                        FK04.FK04_GetComboSelectIndex(cboFbTesuryoFl, CStr(.FB_TESURYO_FL), True, 0, 0)                         'FB手数料フラグ
                        txtFbTesuryo.Value = .FB_TESURYO                                                                        'FB手数料
                        FK04.FK04_GetComboSelectIndex(cboFbFuriHouFl, CStr(.FB_FURI_HOU_FL), True, 0, 0)                        'FB振込方法
                        lblMntYmd.Text = .MNT_YMD                                                                               '最終更新日
                        lblInpman.Text = .INPMAN                                                                                '最終更新者
                        ' The update count gets a "回" suffix; for example, 3 is shown as "3回".
                        lblCnter.Text = CStr(.CNTER) & "回"                                                                     '更新回数

                    End With

                    ' Runs only after every control has been filled from the record and before the
                    ' switch to edit mode.
                    Call InitKobetuModified()

                    Me.Enabled = True
                    Me.Cursor = Cursors.Default

                    pnlKobetuBody.Visible = True
                    Me.ActiveControl = txtNm1
                    SubChangeMode(MyMode.KobetuEdit)
            End Select

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names txtCd_Validated
            ' and its class. Finally then shows it.
            Dim frame As StackFrame = (New StackTrace()).GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString() & vbCrLf & frame.GetMethod().Name
        Finally
            ' msg is shown here whether it came from the Catch or from the m_clsSirsk calls on an
            ' Exit Sub path.
            If msg <> "" Then
                MessageBox.Show( _
                msg, _
                "仕入先登録", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' An empty abbreviation is filled from the name. In add mode the Yayoi sub-account is
    ''' overwritten each time the name is validated; for example, name "ABC" replaces whatever was
    ''' typed there with "ABC".
    ''' </summary>
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm1.Text
        End If
        If m_mode = MyMode.KobetuAdd Then
            txtYayoiHjo.Text = txtNm1.Text
        End If
    End Sub

    ''' <summary>
    ''' After a lookup pick, moving focus fires txtCd_Validated, which loads the chosen record.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>
    ''' Runs for both checking and unchecking, hence the Checked test. The condition box is cleared
    ''' and copies the IME mode and Format of the code box, so the search text obeys the same input
    ''' limits as the field being searched.
    ''' </summary>
    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchCd.CheckedChanged

        If radSearchCd.Checked Then
            txtJoken.Text = ""

            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If

    End Sub

    ''' <summary>
    ''' Same switch as above, with the condition box now following the name box's input settings.
    ''' </summary>
    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchNm.CheckedChanged

        If radSearchNm.Checked Then
            txtJoken.Text = ""

            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If

    End Sub

    ''' <summary>
    ''' Same switch as above, with the condition box now following the search-key box's input
    ''' settings.
    ''' </summary>
    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchKm.CheckedChanged

        If radSearchKm.Checked Then
            txtJoken.Text = ""

            txtJoken.ImeMode = txtKm.ImeMode
            txtJoken.Format = txtKm.Format
        End If

    End Sub

    Private Sub btnUrl_Click(sender As Object, e As EventArgs) Handles btnUrl.Click
        Try
            If Trim(txtUrl.Text) <> "" Then
                ' Hands the text to the shell, which opens it with its default handler. Any
                ' exception, such as a malformed address, is swallowed, so failure is silent.
                System.Diagnostics.Process.Start(txtUrl.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMail_Click(sender As Object, e As EventArgs) Handles btnMail.Click
        Try
            If Trim(txtMail.Text) <> "" Then
                ' The "mailto:" prefix makes the shell open the default mail client addressed to
                ' the entered mail address; failures are swallowed as above.
                System.Diagnostics.Process.Start("mailto:" & txtMail.Text)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnYoteiKakunin_Click(sender As Object, e As EventArgs) Handles btnYoteiKakunin.Click
        ' The schedule check needs a payment-destination code, so an empty code stops here with an
        ' error message.
        If txtSihskCd.Text = "" Then
            MessageBox.Show("支払先コードを指定してください", "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The dialog receives the current payment-destination code.
        Dim frmChild As New FRM_FK17(False, txtSihskCd.Text, True)
        frmChild.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed on close, so it is disposed explicitly.
        frmChild.Dispose()
    End Sub

    ''' <summary>
    ''' One handler serves every tracked detail control. Only in edit mode, and only when the
    ''' sender's Modified flag is actually set, does the form enter KobetuEditChanged. Because
    ''' ModifiedChanged also fires when the flag is cleared, the Modified test keeps a reset from
    ''' marking the record as changed.
    ''' </summary>
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) Handles _
        txtNm1.ModifiedChanged, txtNm2.ModifiedChanged, cboKeisyoNm.ModifiedChanged, txtRm.ModifiedChanged, _
        txtPostNo.ModifiedChanged, txtAdr1.ModifiedChanged, txtAdr2.ModifiedChanged, txtTelno.ModifiedChanged, _
        txtFaxno.ModifiedChanged, txtMail.ModifiedChanged, txtUrl.ModifiedChanged, txtBikou.ModifiedChanged, _
        txtKm.ModifiedChanged, txtGotantou.ModifiedChanged, cboSiyoKbn.ModifiedChanged, txtEigTntCd.ModifiedChanged, _
        txtSihskCd.ModifiedChanged, txtKaisyuCd1.ModifiedChanged, cboSimeYmd1.ModifiedChanged, txtKaisyuCdTudo.ModifiedChanged, _
        cboGenkakeFl.ModifiedChanged, cboKngHsuFl.ModifiedChanged, cboTaxProcFl.ModifiedChanged, cboTkaSyurui.ModifiedChanged, _
        txtTkaKakeRate.ModifiedChanged, cboTaxHsuFl.ModifiedChanged, cboChuPrnFl.ModifiedChanged, cboTesuuryoFl.ModifiedChanged, _
        txtTegataSite.ModifiedChanged, txtKozaCd.ModifiedChanged, txtYayoiHjo.ModifiedChanged, txtBugyoTorisk.ModifiedChanged, _
        txtDaijinHjo.ModifiedChanged, txtSousaiTokskCd.ModifiedChanged, txtSirskBnrCd.ModifiedChanged, txtSirskKbn1.ModifiedChanged, _
        txtSirskKbn2.ModifiedChanged, txtSirskKbn3.ModifiedChanged, txtSirskKbn4.ModifiedChanged, txtSirskKbn5.ModifiedChanged, _
        txtFbBankCd.ModifiedChanged, txtFbBankNm.ModifiedChanged, txtFbBankkn.ModifiedChanged, txtFbSitenCd.ModifiedChanged, _
        txtFbSitenNm.ModifiedChanged, txtFbSitenKn.ModifiedChanged, txtFbKozaNo.ModifiedChanged, cboFbKozaSyu.ModifiedChanged, _
        txtFbKozaKn.ModifiedChanged, cboFbTakoFl.ModifiedChanged, cboFbTesuryoFl.ModifiedChanged, txtFbTesuryo.ModifiedChanged, _
        cboFbFuriHouFl.ModifiedChanged, cboJigyou.ModifiedChanged, txtBikou2.ModifiedChanged, txtBikou3.ModifiedChanged

        If lblMode.Text = "修正" Then
            Select Case True
                ' Select Case True with TypeOf picks the branch for the sender's control type; a
                ' sender matching no case changes nothing.
                Case TypeOf (sender) Is GcTextBox
                    If DirectCast(sender, GcTextBox).Modified Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf (sender) Is GcNumber
                    If DirectCast(sender, GcNumber).Modified Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf (sender) Is GcDateTime
                    If DirectCast(sender, GcDateTime).Modified Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf (sender) Is GcComboBox
                    If DirectCast(sender, GcComboBox).Modified Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf (sender) Is CheckBox
                    SubChangeMode(MyMode.KobetuEditChanged)


            End Select
        End If

    End Sub

    ''' <summary>
    ''' In edit mode any check change marks the record as changed, without a Modified test.
    ''' </summary>
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs)
        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If
    End Sub
#End Region

#Region "更新"

    ''' <summary>
    ''' Written by DoWork on the worker thread and read by RunWorkerCompleted on the UI thread. It
    ''' is reset at the start of each run so stale text is never shown.
    ''' </summary>
    Private m_kousinErrMsg As String = ""

    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        m_kousinErrMsg = ""
        Try
            ' The result is preset to -255, so an exception in KousinSirsk still leaves -255, the
            ' failure value RunWorkerCompleted tests. A KousinSirsk return of -255 is treated the
            ' same way.
            e.Result = -255

            Dim resultInt As Integer = -255

            ' KousinSirsk runs on the worker thread.
            resultInt = KousinSirsk()

            e.Result = resultInt

        Catch ex As Exception
            ' The exception is caught here, so e.Error stays empty and reading e.Result in
            ' RunWorkerCompleted does not throw.
            m_kousinErrMsg = ex.Message
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' On failure it calls FK01_FncToTopGamenEx and puts the worker's error first; for example,
    ''' worker "X" and call message "Y" give "X", a line break, then "Y". On success it reshows the
    ''' list or detail panel according to m_curTaisyo.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim msg As String = ""
        Try
            If CType(e.Result, Integer) = -255 Then
                Call FK01_FncToTopGamenEx(Me.Handle, msg)
                If m_kousinErrMsg <> "" Then msg = m_kousinErrMsg & If(msg <> "", vbCrLf & msg, "")
            Else
                If m_curTaisyo = enmTaisyo.Itiran Then
                    Call ShowItiranPanel()
                Else
                    Call ShowKobetuPanel("")
                End If
            End If
        Catch ex As Exception
            ' Frame 0 names this method, so the message identifies the completion handler.
            Dim frame As StackFrame = (New StackTrace()).GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString() & vbCrLf & frame.GetMethod().Name
        Finally
            ' Undoes the busy state on every outcome: the form is unlocked, the cursor restored
            ' and the progress animation ended, before any message appears.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If msg <> "" Then
                MessageBox.Show( _
                msg, _
                "仕入先登録", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

#Region "その他の処理"
    ''' <summary>
    ''' Builds the value/name pairs for the option combos, with every value stored as a string. This
    ''' matches txtCd_Validated, which selects items with CStr of the record field. The first eight
    ''' lists are appended to without Clear, so a second call would repeat their entries; the
    ''' remaining lists are cleared first.
    ''' </summary>
    Private Sub MakeSentakuList()
        Dim valList As MstDef.gtypValList
        '仕入先種別
        With m_listSirskSyubetu
            valList.value = CStr(0) : valList.nm = "通常仕入先" : .Add(valList)
            valList.value = CStr(1) : valList.nm = "自社" : .Add(valList)
        End With
        '消費税処理
        With m_listTaxProcFl
            valList.value = CStr(0) : valList.nm = "支払時外税" : .Add(valList)
            valList.value = CStr(FKDef.genmTaxProcFl.DenSoto) : valList.nm = "伝票毎外税" : .Add(valList)
            valList.value = CStr(FKDef.genmTaxProcFl.DenUti) : valList.nm = "伝票毎内税" : .Add(valList)
            valList.value = CStr(FKDef.genmTaxProcFl.Keisan_Sinai) : valList.nm = "税計算なし" : .Add(valList)
        End With
        '掛・現金
        With m_listGenkakeFl
            ' These values start at 1, not 0.
            valList.value = CStr(1) : valList.nm = "掛仕入" : .Add(valList)
            valList.value = CStr(2) : valList.nm = "現金仕入" : .Add(valList)
        End With
        '消費税端数処理
        With m_listTaxHsuFl
            valList.value = CStr(FKDef.genmTaxHsuFl.Kirisute) : valList.nm = "切り捨て" : .Add(valList)
            valList.value = CStr(FKDef.genmTaxHsuFl.Kiriage) : valList.nm = "切り上げ" : .Add(valList)
            valList.value = CStr(FKDef.genmTaxHsuFl.Sisyagonyu) : valList.nm = "四捨五入" : .Add(valList)
        End With
        '金額端数処理
        With m_listKngHsuFL
            valList.value = CStr(FKDef.genmKngHsuFl.Kirisute) : valList.nm = "切り捨て" : .Add(valList)
            valList.value = CStr(FKDef.genmKngHsuFl.Kiriage) : valList.nm = "切り上げ" : .Add(valList)
            valList.value = CStr(FKDef.genmKngHsuFl.Sisyagonyu) : valList.nm = "四捨五入" : .Add(valList)
        End With
        '単価種類
        With m_listTkaSyurui
            valList.value = CStr(0) : valList.nm = "標準売上単価" : .Add(valList)
            valList.value = CStr(1) : valList.nm = "標準仕入単価" : .Add(valList)
            valList.value = CStr(2) : valList.nm = "標準原価単価" : .Add(valList)
        End With
        '注確認書印字
        With m_listChuPrnFl
            valList.value = CStr(0) : valList.nm = "不要" : .Add(valList)
            valList.value = CStr(1) : valList.nm = "標準" : .Add(valList)
        End With
        '手数料
        With m_listTesuuryoFl
            valList.value = CStr(FKDef.genmTesuuryoFl.Sakihou) : valList.nm = "先方" : .Add(valList)
            valList.value = CStr(FKDef.genmTesuuryoFl.Touhou) : valList.nm = "当方" : .Add(valList)
        End With
        '使用区分
        With m_listSiyoKbn
            .Clear()
            ' The ordering puts the literal value 2 between the two usage-category constants.
            valList.value = CStr(FKDef.genmSiyoKbn.SiyoOn) : valList.nm = "使用する" : .Add(valList)
            valList.value = CStr(2) : valList.nm = "仕入停止" : .Add(valList)
            valList.value = CStr(FKDef.genmSiyoKbn.SiyoOff) : valList.nm = "使用しない" : .Add(valList)
        End With
        '支払使用区分
        With m_listSihSiyoKbn
            .Clear()
            valList.value = CStr(FKDef.genmSiyoKbn.SiyoOn) : valList.nm = "使用する" : .Add(valList)
            valList.value = CStr(FKDef.genmSiyoKbn.SiyoOff) : valList.nm = "使用しない" : .Add(valList)
        End With
        'FBフラグ
        With m_listFbFl
            .Clear()
            valList.value = CStr(FKDef.genmFbFl.Sinai) : valList.nm = "作成しない" : .Add(valList)
            valList.value = CStr(FKDef.genmFbFl.Suru) : valList.nm = "作成する" : .Add(valList)
        End With
        'FB口座種別
        With m_listFbKozaSyu
            .Clear()
            valList.value = CStr(FKDef.genmKozaSyu.Futu) : valList.nm = "普通" : .Add(valList)
            valList.value = CStr(FKDef.genmKozaSyu.Toza) : valList.nm = "当座" : .Add(valList)
        End With
        'FB他行フラグ
        With m_listFbTakoFl
            .Clear()
            valList.value = CStr(0) : valList.nm = "同行同店" : .Add(valList)
            valList.value = CStr(1) : valList.nm = "同行他店" : .Add(valList)
            valList.value = CStr(2) : valList.nm = "他行" : .Add(valList)
        End With
        'FB手数料フラグ
        With m_listFbTesuryoFl
            .Clear()
            valList.value = CStr(0) : valList.nm = "自動" : .Add(valList)
            valList.value = CStr(1) : valList.nm = "固定" : .Add(valList)
        End With
        'FB振込方法フラグ
        With m_listFbFuriHouFl
            .Clear()
            valList.value = CStr(0) : valList.nm = "電信" : .Add(valList)
            valList.value = CStr(1) : valList.nm = "文書" : .Add(valList)
        End With
    End Sub

    ''' <summary>
    ''' Replaces the combo's items with the list's entries in list order, using nm as the display
    ''' text and value as the item value. Item position therefore equals list position.
    ''' </summary>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)

        PO_Cbo.Items.Clear()

        For i As Integer = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
        Next i
    End Sub
#End Region

End Class
