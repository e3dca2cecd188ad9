' Handles events for one slip-entry form: a balance calculation, two code boxes, the memo button,
' the tax-total box and the grid's in-cell editors. GetSaikenInfo fills an FK20.typFK20Saiken from
' m_Toksk and m_Target and calls FK20.CalcTokskSaiken. When the slip is Kake and chkKeijoFl is
' checked, it adds this slip's per-rate tax from g_TotalByZeirit. It can show FRM_FK20_URI, and it
' returns a clone. The lookups read their results from shared FK02 globals, and the memo dialog
' exchanges its text through g_sMemo. Most handlers that change data call
' ChangeKosinBtnStateToCanUse.
Imports FarPoint.Win.Spread

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 on success and -255 on failure. It shows every error itself in a message box, so
    ''' callers only check the return code. On success PO_usrSaiken receives TargetSaiken.Clone().
    ''' </summary>
    Private Function GetSaikenInfo(ByVal PI_ShowUtiwake As Boolean, _
        Optional ByRef PO_usrSaiken As FK20.typFK20Saiken = Nothing) As Integer

        ' -255 stays the result for the early return and for any exception. Only a full run
        ' through the Try block sets 0.
        Dim ret As Integer = -255
        Dim sErrMsg As String = ""

        Dim fHinKensaku As FRM_FK20_URI = Nothing

        Dim TargetSaiken As FK20.typFK20Saiken
        TargetSaiken = New FK20.typFK20Saiken

        Try

            ' Initialize_Joken resets the condition fields before they are filled from m_Toksk and
            ' m_Target below.
            TargetSaiken.Initialize_Joken()

            TargetSaiken.SeqskCd = m_Toksk.SEQSK_CD
            TargetSaiken.SeqskRm = m_Toksk.SEQSK_RM
            TargetSaiken.SousaiSirskCd = m_Toksk.SOUSAI_SIRSK_CD
            TargetSaiken.JogaiUriDataNo = m_Target.DATA_NO
            TargetSaiken.JogaiNykDataNo = 0

            TargetSaiken.YSN_T_DAY = m_Toksk.YSN_T_DAY
            TargetSaiken.YSN_T_GAK = m_Toksk.YSN_T_GAK
            TargetSaiken.YSN_R_DAY = m_Toksk.YSN_R_DAY
            TargetSaiken.YSN_R_GAK = m_Toksk.YSN_R_GAK
            TargetSaiken.TAX_HSU_FL = m_Toksk.TAX_HSU_FL

            ' The balance is calculated as of the date text in txtDenYmd. On a nonzero result the
            ' message is prefixed and returned without a MessageBox here, because the Finally
            ' block displays sErrMsg even after a Return.
            If FK20.CalcTokskSaiken(txtDenYmd.Text, TargetSaiken, sErrMsg) <> 0 Then
                sErrMsg = "得意先債権情報の失敗しました。" & vbCrLf & vbCrLf & sErrMsg
                Return ret
            End If

            ' UrikkZan is restarted from UrikkZan_Other, and this slip's tax is added only in the
            ' Kake branch below. Example: UrikkZan_Other 10000 with two rates of ZEI 800 and 100
            ' and ZEIOFF 0 under SeiqSoto gives 10900.
            TargetSaiken.UrikkZan = TargetSaiken.UrikkZan_Other

            If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake Then
                If chkKeijoFl.Checked = True Then

                    For iCnt As Integer = 0 To g_TotalByZeirit.Count - 1

                        ' TAX_PROC_FL picks the tax source: SeiqSoto adds ZEI, and every other
                        ' value adds IKKATUZEI. ZEIOFF is added in both cases. The test is
                        ' repeated each pass, but its outcome cannot change inside the loop.
                        If m_Target.TAX_PROC_FL = genmTaxProcFl.SeiqSoto Then

                            TargetSaiken.UrikkZan = TargetSaiken.UrikkZan + (g_TotalByZeirit(iCnt).ZEI + g_TotalByZeirit(iCnt).ZEIOFF)

                        Else

                            TargetSaiken.UrikkZan = TargetSaiken.UrikkZan + (g_TotalByZeirit(iCnt).IKKATUZEI + g_TotalByZeirit(iCnt).ZEIOFF)

                        End If

                    Next

                End If

            End If
            ' The derived totals are built in order: UrikkSaiken = UrikkZan + MiotiUkete, then
            ' JunUrikkSaiken = UrikkSaiken - KaikkSaimu. Example: 10900 + 2000 = 12900, and 12900
            ' - 3000 = 9900.
            TargetSaiken.UrikkSaiken = TargetSaiken.UrikkZan + TargetSaiken.MiotiUkete
            TargetSaiken.JunUrikkSaiken = TargetSaiken.UrikkSaiken - TargetSaiken.KaikkSaimu

            ' The breakdown dialog is modal and only displays TargetSaiken. The values returned
            ' below are computed before it opens.
            If PI_ShowUtiwake = True Then

                fHinKensaku = New FRM_FK20_URI(TargetSaiken)
                fHinKensaku.ShowDialog(Me)
                fHinKensaku.Dispose()
                fHinKensaku = Nothing

            End If

            ' PO_usrSaiken is Optional ByRef. When the caller omits it, the clone goes to a
            ' temporary and is lost.
            PO_usrSaiken = TargetSaiken.Clone()

            ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method rather than the code that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            ' The dialog reference is still set here only if an exception hit between its creation
            ' and the normal Dispose. Errors from this second Dispose are swallowed so the message
            ' below still appears.
            If fHinKensaku IsNot Nothing Then

                Try
                    fHinKensaku.Dispose()
                    fHinKensaku = Nothing
                Catch ex As Exception

                End Try

            End If

            ' This is the single place messages are shown, for both a calculation failure and an
            ' exception.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Space/F4 opens the staff lookup and Enter moves focus. When the box is read-only the key is
    ''' left unhandled and passes on.
    ''' </summary>
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown

        Select Case e.KeyCode

            Case Keys.Space, Keys.F4

                If txtTanCd.ReadOnly = True Then Exit Sub 'DROPDOWN

                e.Handled = True

                ' Unlike the Validating handler, this call passes True and m_sKnskInitJigyouCd.
                ' The result is read afterwards from the shared FK02.gusrFK02_Tanto. A nonzero
                ' return leaves the box and m_Tanto unchanged.
                If FK02.FK02_Search_Tanto(txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) <> 0 Then

                    Exit Sub

                End If

                ' The text is compared before it is overwritten, so only picking a different code
                ' marks the form as changed.
                If txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If

                '担当者Rec
                m_Tanto = FK02.gusrFK02_Tanto

                ' Modified is cleared while the record is copied in, so the Validating call below
                ' finds nothing modified and does no second lookup.
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    txtTanCd.Modified = False
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                End With

                ' Called directly with e as Nothing, which that handler never reads.
                txtTanCd_Validating(txtTanCd, Nothing)

            ' Shift+Enter moves focus backwards and plain Enter moves forwards.
            Case Keys.Enter

                e.Handled = True

                Com09.SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

        End Select

    End Sub

    ''' <summary>
    ''' Works only when the user edited the text. A found code copies the record into m_Tanto and
    ''' the labels. A blank or unknown code clears m_Tanto, the box and both labels. Modified is
    ''' cleared afterwards so the next validation does not repeat the lookup.
    ''' </summary>
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating

        If txtTanCd.Modified = True Then

            If txtTanCd.Text <> "" Then

                ' Passes False and empty strings, unlike the F4 path, and on success reads the
                ' same shared FK02.gusrFK02_Tanto.
                If FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then

                    '担当者Rec
                    m_Tanto = FK02.gusrFK02_Tanto

                    With m_Tanto
                        txtTanCd.Text = .TAN_CD
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With

                Else

                    ' Not found is handled exactly like a blank entry. Neither case calls
                    ' ChangeKosinBtnStateToCanUse.
                    m_Tanto.Initialize()

                    txtTanCd.Text = ""
                    lblTanRm.Text = ""
                    lblJigyouRm.Text = ""

                End If

            Else

                m_Tanto.Initialize()

                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""

            End If

            txtTanCd.Modified = False

        End If

    End Sub

    ''' <summary>
    ''' Same Space/F4/Enter pattern as txtTanCd, but no member record is kept. The code and name
    ''' come straight from FK02.gusrFK02_Tekiyou.
    ''' </summary>
    Private Sub txtTekiCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTekiCd.KeyDown

        Select Case e.KeyCode

            Case Keys.Space, Keys.F4

                If txtTekiCd.ReadOnly = True Then Exit Sub 'DROPDOWN

                e.Handled = True

                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then

                    Exit Sub

                End If

                ' Only a different code from the lookup marks the form as changed.
                If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If

                '摘要マスタRec
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm.Text = .TEKI_NM
                End With

            Case Keys.Enter

                e.Handled = True

                Com09.SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

        End Select

    End Sub

    ''' <summary>
    ''' A found code refreshes the code and txtTekiNm, and an unknown code clears both. A blank code
    ''' leaves txtTekiNm as it is, because there is no branch for empty text.
    ''' </summary>
    Private Sub txtTekiCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating

        If txtTekiCd.Modified = True Then

            If txtTekiCd.Text <> "" Then

                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then

                    '摘要マスタRec
                    With FK02.gusrFK02_Tekiyou
                        txtTekiCd.Text = .TEKI_CD
                        txtTekiNm.Text = .TEKI_NM
                    End With

                Else

                    txtTekiCd.Text = ""
                    txtTekiNm.Text = ""

                End If

            End If

            txtTekiCd.Modified = False

        End If

    End Sub

    ''' <summary>
    ''' The memo passes through the shared g_sMemo. It is seeded from m_Target.MEMO before the
    ''' dialog opens and read back after OK.
    ''' </summary>
    Private Sub btnMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemo.Click

        Dim sErrMsg As String = ""
        Dim fMemo As FRM_D11_002 = Nothing

        Try

            'メモ
            g_sMemo = m_Target.MEMO

            fMemo = New FRM_D11_002()
            fMemo.ShowDialog(Me)

            ' Only OK with a changed text updates m_Target, the button, the label and the changed
            ' state. Cancel or an unchanged text touches nothing.
            If fMemo.DialogResult = System.Windows.Forms.DialogResult.OK Then
                If g_sMemo <> m_Target.MEMO Then
                    m_Target.MEMO = g_sMemo

                    ' A memo of only spaces counts as none for the button, though it is still
                    ' stored in m_Target.MEMO.
                    If m_Target.MEMO.Trim = "" Then
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If

                    ' The label shows the trimmed memo on one line, with CR and LF each turned
                    ' into a space. Example: "a" CR LF "b" becomes "a  b" with two spaces.
                    lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

                    ChangeKosinBtnStateToCanUse()

                End If
            End If

            ' Setting fMemo to Nothing after Dispose keeps the Finally block from disposing it
            ' twice.
            fMemo.Dispose()
            fMemo = Nothing

            ' Focus moves forward from the memo button whatever the dialog result was.
            Com09.SetFocusToNextControl(Me, btnMemo, True, btnMemo.TabStop, True)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            If fMemo IsNot Nothing Then
                Try
                    fMemo.Dispose()
                    fMemo = Nothing
                Catch ex As Exception
                End Try
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Space/F4 opens FRM_D11_007 for this slip's TAX_PROC_FL. On OK the box is rebuilt from the
    ''' IKKATUZEI values in g_TotalByZeirit. Example: rates with 800 and 160 give 960.
    ''' </summary>
    Private Sub txtZeiSum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZeiSum.KeyDown

        Dim sErrMsg As String = ""

        Try

            Select Case e.KeyCode

                Case Keys.Space, Keys.F4


                    ' A hidden side button means the dropdown is unavailable. The key is left
                    ' unhandled.
                    If txtZeiSum.SideButtons(0).Visible = ButtonVisibility.NotShown Then Exit Sub 'DROPDOWN

                    e.Handled = True

                    Using fCalc As New FRM_D11_007(m_Target.TAX_PROC_FL)

                        ' Exit Sub inside Using still disposes the dialog, so Cancel leaves
                        ' txtZeiSum unchanged.
                        If fCalc.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                            Exit Sub
                        End If

                    End Using

                    ' The box is reset to 0 before summing, so the old total is not added in.
                    txtZeiSum.Value = 0

                    For iCnt As Integer = 0 To g_TotalByZeirit.Count - 1

                        txtZeiSum.Value += g_TotalByZeirit(iCnt).IKKATUZEI

                    Next

                    ' Modified is forced on and Validating is called directly so the grand-total
                    ' label follows the new sum. e is Nothing here, which is why the overflow
                    ' branch checks it before setting Cancel.
                    txtZeiSum.Modified = True
                    txtZeiSum_Validating(Nothing, Nothing)

                    ChangeKosinBtnStateToCanUse()

                Case Keys.Enter

                    e.Handled = True

                    Com09.SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Only for DenSoto does the value feed lblGokeiKin, as m_BdTotal.KIN plus txtZeiSum. Example:
    ''' KIN 10000 and tax 1000 show 11000. For other TAX_PROC_FL values only Modified is cleared.
    ''' </summary>
    Private Sub txtZeiSum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtZeiSum.Validating

        Dim sErrMsg As String = ""

        Try

            If txtZeiSum.Modified = True Then

                Select Case m_Target.TAX_PROC_FL

                    Case FKDef.genmTaxProcFl.DenSoto
                        ' ''        txtZeiSum_Validating()の外税が入力された時にも金額を変えて欲しいと要望
                        SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + CType(txtZeiSum.Value, Decimal))

                End Select

                ' Clearing is skipped when the Decimal conversion overflows, since control jumps
                ' to the catch.
                txtZeiSum.Modified = False

            End If

        Catch ex As OverflowException

            ' On overflow the box is set to 0 and the label falls back to KIN alone. If called as
            ' a real event, the focus change is cancelled.
            sErrMsg = "入力した外税計が大きすぎます。"

            txtZeiSum.Value = 0

            ' ''        追加
            SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + CType(txtZeiSum.Value, Decimal))

            If e IsNot Nothing Then e.Cancel = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The editor's own dropdown is cancelled and replayed as an F4 KeyDown on the matching
    ''' handler. Mouse dropdown and F4 therefore run one lookup path, chosen by the sender's Name.
    ''' </summary>
    Private Sub txtEditor_DropDownOpen(ByVal sender As Object, ByVal e As DropDownOpeningEventArgs) Handles txtEditorStr_Cd.DropDownOpening, _
                                                                                                            txtEditorNum.DropDownOpening, _
                                                                                                            txtEditorStr_Nm.DropDownOpening

        e.Cancel = True

        Dim ke As New KeyEventArgs(Keys.F4)

        Select Case CType(sender, Control).Name
            Case txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, ke)
            Case txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, ke)
            Case txtEditorNum.Name
                txtEditorNum_KeyDown(sender, ke)
        End Select

    End Sub

    ''' <summary>
    ''' Each grid editor clears the explanation text for the current cell on focus. For the date
    ''' control with a value, it selects the two characters starting at index 4.
    ''' </summary>
    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditorStr_Cd.GotFocus, _
                                                                                                cboEditor_Tani.GotFocus, _
                                                                                                cboEditor_Hinsyu.GotFocus, _
                                                                                                cboEditor_Denku.GotFocus, _
                                                                                                txtEditorYmd.GotFocus, _
                                                                                                txtEditorNum.GotFocus, _
                                                                                                txtEditorStr_Nm.GotFocus, _
                                                                                                cboEditor_Syukka.GotFocus, _
                                                                                                cboEditor_HenkKbn.GotFocus, _
                                                                                                cboEditor_HaitKbn.GotFocus, _
                                                                                                txtEditorTime.GotFocus, _
                                                                                                cboEditor_Kazei.GotFocus, _
                                                                                                btnEditor.GotFocus, _
                                                                                                cboEditor_KanriNo.GotFocus

        ShowSetumei("", m_curRow, m_curCol)

        If TypeOf sender Is Ctl_GcColorDate Then
            Dim txtDate As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(txtDate.Value) Then
                txtDate.SelectionStart = 4
                txtDate.SelectionLength = 2
            End If
            txtDate = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Shared key routing for editors without their own handler. A key reaches FncItiranKeyDown
    ''' only when the control's dropdown is closed and nothing else handled it. txtEditorStr_Cd and
    ''' txtEditorNum are not listed, and txtEditorStr_Cd forwards on its own at the end.
    ''' </summary>
    Private Sub txtEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEditor_Tani.KeyDown, _
                                                                                                cboEditor_Hinsyu.KeyDown, _
                                                                                                cboEditor_Denku.KeyDown, _
                                                                                                txtEditorYmd.KeyDown, _
                                                                                                cboEditor_Syukka.KeyDown, _
                                                                                                cboEditor_HenkKbn.KeyDown, _
                                                                                                cboEditor_HaitKbn.KeyDown, _
                                                                                                txtEditorTime.KeyDown, _
                                                                                                cboEditor_Kazei.KeyDown, _
                                                                                                btnEditor.KeyDown, _
                                                                                                cboEditor_KanriNo.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(sender) = False AndAlso e.Handled = False Then FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' With Tag 3 and FK01 permission for m_nKyokaKbn_HinMst, double-click launches the master
    ''' program without waiting, passing the trimmed code.
    ''' </summary>
    Private Sub txtEditorStr_Cd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditorStr_Cd.DoubleClick

        Select Case CInt(txtEditorStr_Cd.Tag)

            Case 3 '商品マスタ検索

                '商品マスターを起動します
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) = True Then
                    Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' txtEditorStr_Cd's Tag selects the lookup: 3 for the multi-select search, 24 for the single
    ''' search. F3, Space/F4, Enter and Ctrl+F behave differently per Tag. Any key not handled here
    ''' is forwarded to FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Cd.KeyDown

        Dim sErrMsg As String = ""
        Dim iRow As Integer
        ' The typed text is captured before any lookup changes the box. The search prefix is
        ' therefore what the user entered, even if Enter clears the box first.
        Dim wHinCdTop As String = txtEditorStr_Cd.Text
        Dim INDEX_ As Integer

        Try

            ' iRow is the first grid row of the record under the cursor, since each record spans
            ' DanSuu rows. Example: DanSuu 2 and m_curRow 7 give iRow 6.
            iRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            '非表示フィールドから取出す
            With m_SpdInfo.Fld(fldId.SpdHideFldLstIdx)
                INDEX_ = SpdComm.GetCellValue_Integer(spd1_Main, (iRow + .Dan), .Retu)
            End With

            Select Case e.KeyCode

                ' If permission is denied, e.Handled stays False and F3 falls through to
                ' FncItiranKeyDown.
                Case Keys.F3 '商品登録

                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 3 '商品マスタ検索

                            '商品マスターを起動します
                            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) = True Then
                                e.Handled = True

                                Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                            End If

                    End Select

                Case Keys.Space, Keys.F4

                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 3 '商品マスタ検索

                            If txtEditorStr_Cd.ReadOnly = True Then Exit Select 'DROPDOWN

                            e.Handled = True

                            ' The shared search conditions are reset every time. Depending on
                            ' FK01.gunyKNSK_INIT_URI_HIN they are then narrowed to m_Tanto's
                            ' JIGYOU_CD or to txtTokskCd's text.
                            With FK02.gusrFK02_SearchCondHin

                                .Initialize()
                                If FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                                    .JigyouCd = m_Tanto.JIGYOU_CD
                                ElseIf FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then
                                    .TokskCd = txtTokskCd.Text
                                End If
                                .SyokeihiCheckOn = 1
                                .SyokeihiLockOn = 3
                                .Hyoji_SiteiSirsk = True

                                FK02.gusrFK02_HinCdTop = wHinCdTop '商品コードの頭から検索する F4 頭が同一なら 過去の商品を選択
                                Dim intRet As Integer = FK02.FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn)
                                If intRet = 0 Then
                                    spd1.SuspendLayout()
                                    ' Results are walked from last to first. Each one is pushed
                                    ' through the editor with Modified on and applied by
                                    ' CellUpdateFromEditor. Every index except 0 is followed by
                                    ' SpdAddNewRow(iRow). Example: three picks run indexes 2, 1, 0
                                    ' with two added rows, and the editor ends holding index 0.
                                    For indx As Integer = FK02.gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                        m_MeisaiInput_Hin = FK02.gusrFK02Multi_Hin(indx)
                                        With txtEditorStr_Cd
                                            .Text = m_MeisaiInput_Hin.HIN_CD
                                            .Modified = True
                                        End With
                                        CellUpdateFromEditor(Nothing)

                                        ' A non-empty KANRI_NO is written into the KIKAKU field of
                                        ' the record starting at iRow.
                                        If m_MeisaiInput_Hin.KANRI_NO <> "" Then

                                            '商品ロットのフィールド
                                            With m_SpdInfo.Fld(fldId.KIKAKU)
                                                SpdComm.SetCellValue_String(spd1_Main, (iRow + .Dan), .Retu, m_MeisaiInput_Hin.KANRI_NO, True)
                                            End With

                                        End If
                                        If ((indx <> 0)) Then
                                            '第二回目以降なら、追加処理とする
                                            SpdAddNewRow(iRow)
                                        End If

                                    Next
                                    ' Layout resumes once after all rows, then the grid is
                                    ' renumbered. The Finally block calls ResumeLayout again so an
                                    ' exception mid-loop does not leave layout suspended.
                                    spd1.ResumeLayout()
                                    SpdReNumber()
                                    txtEditorStr_Cd.Modified = False
                                End If
                            End With

                        Case 24 '請求先マスタ検索

                            If txtEditorStr_Cd.ReadOnly = True Then Exit Select 'DROPDOWN

                            e.Handled = True

                            ' Tag 24 takes a single result from the shared FK02.gusrFK02_Sirsk.
                            ' Modified is set so CellUpdateFromEditor applies it, then cleared.
                            If FK02.FK02_Search_Sirsk(txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 Then

                                m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk

                                With txtEditorStr_Cd
                                    .Text = m_MeisaiInput_Sirsk.SIRSK_CD
                                    .Modified = True
                                End With

                                CellUpdateFromEditor(Nothing)

                                txtEditorStr_Cd.Modified = False

                            End If

                    End Select


                ' Enter on a read-only box does nothing here. With Tag 24 Enter does no lookup and
                ' falls through to FncItiranKeyDown.
                Case Keys.Enter 'LostFocus

                    If txtEditorStr_Cd.ReadOnly = True Then Exit Select 'DROPDOWN

                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 3 '商品マスタ検索

                            ' An edited, non-empty code gets an exact lookup. A miss empties the
                            ' box and resets m_MeisaiInput_Hin, which makes the empty-text branch
                            ' below open the multi-select search.
                            If txtEditorStr_Cd.Modified = True AndAlso txtEditorStr_Cd.Text <> "" Then

                                Dim sHinCd As String = txtEditorStr_Cd.Text
                                Dim childUsrKensSeq As Boolean = False
                                Dim udtKensakuJoken As New FK02.gtypSearchCondHin
                                Dim intRet As Integer = FK02.FK02_Search_Hin(sHinCd, childUsrKensSeq, udtKensakuJoken, FK02.FK02Siyokbn.SiyoOn)
                                If intRet = 0 Then
                                    m_MeisaiInput_Hin = FK02.gusrFK02_Hin

                                    With txtEditorStr_Cd
                                        .Text = FK02.gusrFK02_Hin.HIN_CD
                                        .Modified = True
                                    End With

                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False

                                Else

                                    txtEditorStr_Cd.Text = ""
                                    m_MeisaiInput_Hin.Initialize()

                                End If

                            End If

                            ' Because wHinCdTop was captured first, an unknown typed code becomes
                            ' the search prefix even though the box is now empty. A successful
                            ' lookup leaves e unhandled, so Enter still reaches FncItiranKeyDown.
                            If txtEditorStr_Cd.Text = "" Then
                                e.Handled = True

                                With FK02.gusrFK02_SearchCondHin

                                    .Initialize()
                                    If FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                                        .JigyouCd = m_Tanto.JIGYOU_CD
                                    ElseIf FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then
                                        .TokskCd = txtTokskCd.Text
                                    End If
                                    .SyokeihiCheckOn = 1
                                    .SyokeihiLockOn = 3
                                    .Hyoji_SiteiSirsk = True

                                    FK02.gusrFK02_HinCdTop = wHinCdTop '商品コードの頭から検索する enter 頭が同一なら 過去の商品を選択

                                    Dim intRet As Integer = FK02.FK02_SearchMulti_Hin(FK02.FK02Siyokbn.SiyoOn)
                                    If intRet = 0 Then
                                        spd1.SuspendLayout()
                                        For indx As Integer = FK02.gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                            m_MeisaiInput_Hin = FK02.gusrFK02Multi_Hin(indx)
                                            With txtEditorStr_Cd
                                                .Text = m_MeisaiInput_Hin.HIN_CD
                                                .Modified = True
                                            End With
                                            CellUpdateFromEditor(Nothing)

                                            If m_MeisaiInput_Hin.KANRI_NO <> "" Then

                                                '商品ロットのフィールド
                                                With m_SpdInfo.Fld(fldId.KIKAKU)
                                                    SpdComm.SetCellValue_String(spd1_Main, (iRow + .Dan), .Retu, m_MeisaiInput_Hin.KANRI_NO, True)
                                                End With

                                            End If
                                            If ((indx <> 0)) Then
                                                '第二回目以降なら、追加処理とする
                                                SpdAddNewRow(iRow)
                                            End If
                                        Next
                                        spd1.ResumeLayout()
                                        SpdReNumber()
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End With
                            End If

                    End Select

                ' Ctrl+F without Alt or Shift copies the previous record's SIRSK_CD and SIRSK_RM.
                ' It needs iRow >= DanSuu so that a previous record exists. Example: DanSuu 2 and
                ' iRow 6 read the record starting at row 4. The code comes through the hidden
                ' index into m_SpdHideFldLst.
                Case Keys.F '直前参照

                    If e.Control = True AndAlso e.Alt = False AndAlso e.Shift = False AndAlso iRow >= m_SpdInfo.DanSuu Then
                        Select Case CInt(txtEditorStr_Cd.Tag)
                            Case 24 '請求先マスタ検索
                                e.Handled = True
                                m_MeisaiInput_Sirsk.Initialize()
                                With m_SpdInfo.Fld(fldId.SpdHideFldLstIdx)
                                    m_MeisaiInput_Sirsk.SIRSK_CD = m_SpdHideFldLst(SpdComm.GetCellValue_Integer(spd1_Main, (iRow - m_SpdInfo.DanSuu + .Dan), .Retu)).SIRSK_CD
                                End With
                                With m_SpdInfo.Fld(fldId.SIRSK_RM)
                                    m_MeisaiInput_Sirsk.SIRSK_RM = SpdComm.GetCellValue_String(spd1_Main, (iRow - m_SpdInfo.DanSuu + .Dan), .Retu)
                                End With

                                With txtEditorStr_Cd
                                    .Text = m_MeisaiInput_Sirsk.SIRSK_CD
                                    .Modified = True
                                End With

                                CellUpdateFromEditor(Nothing)

                                txtEditorStr_Cd.Modified = False

                        End Select
                    End If

            End Select

            ' Runs for every key that none of the branches above marked handled.
            If e.Handled = False Then FncItiranKeyDown(sender, e)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Runs on every exit, whether or not layout was suspended. Its own errors are ignored
            ' so the message below still shows.
            Try
                spd1.ResumeLayout()
            Catch ex As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A full-width space is suppressed and replayed as a Space KeyDown, so it opens the same
    ''' lookup as the normal space key.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress

        If CStr(e.KeyChar) = "　" Then  '全角SPace

            e.Handled = True
            Dim ke As New KeyEventArgs(Keys.Space)
            txtEditorStr_Cd_KeyDown(sender, ke)

        End If

    End Sub

End Class
