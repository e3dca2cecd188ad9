' Validates and confirms the insert, update, lump-tax update and delete requests for a sales slip
' on this form, then hands the actual write to the bgwKousin background worker. The four entry
' methods share one path: clear the immediate-transfer flag, disable the form, write an operation
' log, read and check input into m_UriNew, and block the action when the billing confirmation date
' reaches the close date. They then collect billing-close and transfer warnings for a Yes/No
' prompt, fill m_BgKousin with a task type and timestamp, and start the worker. Any method that
' stops before starting the worker instead records an error result in m_BgKousin in its Finally
' block and calls SubAfterKousinBtn. The shared state is held in form fields such as m_UriNew,
' m_UriOld, m_Seqsk, m_bGenkaOnlyEdit and m_bLetSokudenNouhin.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "更新処理"

    '追加処理
    Private Sub SubDataInsert()
        ' Starts inserting a new slip. Each check below either exits, which leads to the error
        ' report in Finally, or falls through to starting bgwKousin. The collection step for Tudo
        ' slips aborts only on a negative result from SetHd_KaisyuKin, while the other helpers
        ' abort on any non-zero result.
        Dim strErrMsg As String = ""            'エラーメッセージ
        Dim strWarningMsg As String = ""
        Dim objErrCtrl As Control = Nothing
        ' A focus row and column of -1, together with a Nothing control, mean no focus hint. They
        ' are passed to ErrCheck_2 and read only in the Finally block.
        Dim intFocusRow As Integer = -1
        Dim intFocusCol As Integer = -1
        ' Stays False on every exit except a successful start of the worker, and that includes the
        ' user answering No. Finally uses it to decide whether to report an error result.
        Dim blnShoriEnd As Boolean = False

        Try
            ' Cleared first so that any early exit leaves the immediate-transfer flag off. It is
            ' set from chkSokudenNhn only after the user has confirmed.
            m_bLetSokudenNouhin = False

            CellUpdateFromEditor(btnF5)

            ' Nothing in this method sets Enabled back. Every exit therefore goes either to the
            ' worker or to SubAfterKousinBtn in Finally.
            Me.Enabled = False

            ' Logged before validation, so a request that later fails or is cancelled still
            ' appears in the operation log.
            FK01_WriteOpeLog("追加", "得意先コード: " & txtTokskCd.Text & ", " _
                & "伝票日付: " & txtDenYmd.Text.Trim)

            'ｸﾞﾘｯﾄﾞ入力項目をリスト(m_List)に読込み(再描画されていなければ)
            If ReadSpdToList(strErrMsg) <> 0 Then
                ' A non-zero result leaves the reason in strErrMsg. This exit lands in Finally,
                ' which passes that reason on through m_BgKousin.ErrMsg.
                Exit Sub
            End If

            'エラーチェック(但し、黒伝エラーチェック)
            If ErrCheck_2(objErrCtrl, intFocusRow, intFocusCol, strErrMsg) <> 0 Then
                ' ErrCheck_2 is the only step here that receives the focus control, row and
                ' column. Its exit is therefore the only one where those hints can differ from
                ' their initial values.
                Exit Sub
            End If

            'ヘッダ及び明細情報をUriNew構造体に読み込み
            If ReadHdControlsToStruct(strErrMsg) <> 0 Then Exit Sub


            '伝票の合計と消費税を計算する
            If m_clsUri.SetBdList_DenpyoZei(m_UriNew.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, m_UriNew.GENKAKE_FL, _
                                            True, g_TotalByZeirit, m_UriNew, m_UriOld, strErrMsg) <> 0 Then Exit Sub

            '売上銀行設定
            If m_UriNew.SIME_TYPE = genmSimeType.Tudo AndAlso m_clsUri.SetHd_KaisyuKin(m_SimeYmdChkArgs.KAISYU_CD(0), m_UriNew, strErrMsg) < 0 Then Exit Sub

            '請求済み（売上個別データのSEIQ_SIM_YMD転送済み時でも請求データが存在しない場合がある）の場合は更新できないようにする
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" AndAlso m_UriNew.SIME_TYPE = genmSimeType.NotSettle Then

                ' Runs only for NotSettle slips whose billing record has a confirmation date. That
                ' date goes through Com06_99toDD and is compared as a string with the raw
                ' close-date text. The ordering holds only when both are digit strings of the same
                ' width and field order.
                Dim strKakutei_YMD As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim strSIME_YMD As String = txtSimeYmd.Text  '締日の新値
                ' The slash-formatted date is used only in the message text. The comparison uses
                ' the unformatted editor text.
                Dim strSimeYMD_Seiq_Disp As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                ' A confirmation date equal to or later than the new close date blocks the insert
                ' outright, with no prompt.
                If strKakutei_YMD >= strSIME_YMD Then
                    ' Appended to strErrMsg instead of being shown here. The Finally block hands
                    ' it to SubAfterKousinBtn.
                    strErrMsg &= strSimeYMD_Seiq_Disp & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If

            End If

            ' Close-date warnings apply only to NotSettle slips with a recorded billing close
            ' date. These are warnings only: if the user answers Yes, the insert still proceeds.
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" AndAlso m_UriNew.SIME_TYPE = genmSimeType.NotSettle Then

                Dim strSIME_YMD_Old_Seiq = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)   '締日の旧値
                Dim strSIME_YMD_New As String = txtSimeYmd.Text  '締日の新値
                ' DisplayText of the GrapeCity fields editor is the formatted text the user sees.
                ' It appears only inside the messages.
                Dim strSimeYMD_New_Seiq_Disp As String = DirectCast(txtSimeYmd, GrapeCity.Win.Editors.FieldsEditorControl).DisplayText

                ' Compares the recorded billing close with the new close date as strings, with
                ' three outcomes: earlier adds nothing, equal and later each add a warning whose
                ' wording depends on the flags.
                Select Case strSIME_YMD_Old_Seiq

                    ' An empty branch. A recorded close earlier than the new close date needs no
                    ' warning, and this case stops Case Else from matching.
                    Case Is < strSIME_YMD_New

                    Case strSIME_YMD_New
                        ' For an equal date, SEIQ_FL and SEK_PRN_FL choose among four texts. Only
                        ' Sumi combined with a SEK_PRN_FL other than None also asks for the
                        ' invoice to be issued again.
                        If m_Seqsk.SEIQ_FL = enmSeiqFl.Sumi Then
                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            Else
                                strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済み、請求書発行済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine & vbNewLine
                            End If
                        Else
                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            Else
                                strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済み、請求書未発行です。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            End If
                        End If

                    ' A recorded close later than the new close date. When SEK_PRN_FL is not None
                    ' the text also asks for invoice reissue, whatever SEIQ_FL holds.
                    Case Else
                        If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                            strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                        "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                        Else
                            strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                        "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine & vbNewLine
                        End If
                End Select


            End If

            '警告メッセージが設定されていれば確認
            If strWarningMsg <> "" AndAlso Windows.Forms.MessageBox.Show(strWarningMsg & "この内容で登録しますか？", C_GAMEN_NAME,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                ' The prompt appears only when warnings were collected. Its default button is No,
                ' so pressing Enter cancels. A cancel exits like a failed check, so Finally
                ' reports an error result with an empty message.
                Exit Sub
            End If

            '即転送対象の直納データかどうかを求める（但し、更新処理で内容確認済み）
            m_bLetSokudenNouhin = Me.chkSokudenNhn.Checked

            ' m_BgKousin is reset and filled before RunWorkerAsync. The DoWork handler starts on a
            ' thread-pool thread as soon as that call is made, so the values must already be in
            ' place.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataInsert
                ' The timestamp is taken once per request on the UI thread, before the worker
                ' starts.
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            ' Reset together with m_BgKousin, so no values from an earlier request remain when the
            ' worker starts.
            m_BgKick_WithWait.Initialize()
            ' RunWorkerAsync returns at once. If the worker is still busy it throws
            ' InvalidOperationException, blnShoriEnd stays False, and the Catch and Finally blocks
            ' report the failure.
            Me.bgwKousin.RunWorkerAsync()

            '処理済に設定
            blnShoriEnd = True

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running this Catch. The message therefore
            ' names this form class and SubDataInsert, not the method that threw, and it replaces
            ' any text strErrMsg already held.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString _
            & vbNewLine & sf.GetMethod.Name
        Finally
            ' Runs on early exits only: a failed check, a No answer or an exception. Initialize
            ' clears any worker values already set. The task type written here matches the one
            ' used for a successful start, so both outcomes carry the same type.
            If blnShoriEnd = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intFocusRow
                    .FocusCol = intFocusCol
                    .FocusCtl = objErrCtrl
                End With
                ' Called directly on the UI thread, because no worker was started to continue the
                ' request.
                SubAfterKousinBtn()
            End If
        End Try
    End Sub


    '更新処理
    Private Sub SubDataUpdate()
        ' Starts updating an existing slip, in the same shape as SubDataInsert. The billing checks
        ' are skipped only when both the new and the old close type are Tudo, and never run when
        ' m_bGenkaOnlyEdit is set. Warnings judge the slip's stored close date as well as the new
        ' one, and a transferred slip adds a further warning.
        Dim strErrMsg As String = ""            'エラーメッセージ
        Dim strWarningMsg As String = ""
        Dim objErrCtrl As Control = Nothing
        Dim intFocusRow As Integer = -1
        Dim intFocusCol As Integer = -1
        Dim blnShoriEnd As Boolean = False

        Try
            ' Cleared first so a rejected update never leaves the immediate-transfer flag set from
            ' an earlier request.
            m_bLetSokudenNouhin = False

            CellUpdateFromEditor(btnF5)

            Me.Enabled = False

            ' Unlike the insert log, this one includes the slip number, because the slip already
            ' exists.
            FK01_WriteOpeLog("修正", "売上No: " & txtDenNo.Text & ", " _
                & "得意先コード: " & txtTokskCd.Text & ", " _
                & "伝票日付: " & txtDenYmd.Text.Trim)

            'ｸﾞﾘｯﾄﾞ入力項目をリスト(m_List)に読込み(再描画されていなければ)
            If ReadSpdToList(strErrMsg) <> 0 Then
                ' A non-zero result exits through Finally, which reports strErrMsg as an error
                ' result.
                Exit Sub
            End If


            'エラーチェック(但し、黒伝エラーチェック)
            If ErrCheck_2(objErrCtrl, intFocusRow, intFocusCol, strErrMsg) <> 0 Then
                ' The focus hints set by ErrCheck_2 travel to SubAfterKousinBtn through FocusCtl,
                ' FocusRow and FocusCol.
                Exit Sub
            End If

            'ヘッダ及び明細情報をUriNew構造体に読み込み
            If ReadHdControlsToStruct(strErrMsg) <> 0 Then Exit Sub

            '伝票の合計と消費税を計算する
            If m_clsUri.SetBdList_DenpyoZei(m_UriNew.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, m_UriNew.GENKAKE_FL, _
                                            True, g_TotalByZeirit, m_UriNew, m_UriOld, strErrMsg) <> 0 Then Exit Sub

            '売上銀行設定
            If m_UriNew.SIME_TYPE = genmSimeType.Tudo AndAlso m_clsUri.SetHd_KaisyuKin(m_SimeYmdChkArgs.KAISYU_CD(0), m_UriNew, strErrMsg) < 0 Then Exit Sub

            '請求済み（売上個別データのSEIQ_SIM_YMD転送済み時でも請求データが存在しない場合がある）の場合は更新できないようにする
            If m_UriNew.SIME_TYPE <> genmSimeType.Tudo OrElse m_UriOld.SIME_TYPE <> genmSimeType.Tudo Then
                ' This blocking check compares the confirmation date with the new close-date text
                ' from the editor, not the stored one. An equal or later confirmation date stops
                ' the update with no prompt.
                If Not m_bGenkaOnlyEdit AndAlso Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then

                    Dim strKakutei_YMD As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                    Dim strSIME_YMD As String = txtSimeYmd.Text  '締日の新値
                    Dim strSimeYMD_Seiq_Disp As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                    If strKakutei_YMD >= strSIME_YMD Then
                        strErrMsg &= strSimeYMD_Seiq_Disp & "の請求確定済みのため、修正できません。"

                        Exit Sub
                    End If

                End If
            End If

            ' Runs when either close type is not Tudo. For example, a slip switching from Tudo to
            ' another type is still checked, because its new type is not Tudo.
            If m_UriNew.SIME_TYPE <> genmSimeType.Tudo OrElse m_UriOld.SIME_TYPE <> genmSimeType.Tudo Then

                If Not m_bGenkaOnlyEdit Then

                    ' Skipped when the new data holds a KESSAN_SETL_YMD value. In that case only
                    ' the transfer warning below can apply.
                    If m_UriNew.KESSAN_SETL_YMD.Trim() = ""    '(決算終了処理後の修正ではない）場合のみ

                        If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then

                            ' Three dates are involved: the recorded billing close, the slip's
                            ' stored close date (converted the same way), and the raw new close
                            ' text.
                            Dim strSIME_YMD_Old_Seiq = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)   '締日の旧値
                            Dim strSIME_YMD As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                            Dim strSimeYMD_Seiq_Disp As String = Com06.ToYMDFormat(strSIME_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            Dim strSIME_YMD_New As String = txtSimeYmd.Text  '締日の新値
                            Dim strSimeYMD_New_Seiq_Disp As String = DirectCast(txtSimeYmd, GrapeCity.Win.Editors.FieldsEditorControl).DisplayText

                            ' The first pass judges the stored close date, with the same outcomes
                            ' as in SubDataInsert. Messages in this method end with one newline
                            ' instead of two.
                            Select Case strSIME_YMD_Old_Seiq

                                Case Is < strSIME_YMD

                                Case strSIME_YMD
                                    If m_Seqsk.SEIQ_FL = enmSeiqFl.Sumi Then
                                        If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                            strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                                        "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                                        Else
                                            strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済み、請求書発行済みです。" & vbNewLine &
                                                        "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                                        End If
                                    Else
                                        If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                            strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                                        "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                                        Else
                                            strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済み、請求書未発行です。" & vbNewLine &
                                                        "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                                        End If
                                    End If

                                Case Else
                                    If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                        strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                                    "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                                    Else
                                        strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                                    "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                                    End If
                            End Select

                            ' Compared as strings. Equal texts mean the close date is unchanged,
                            ' and the second pass is skipped.
                            If strSIME_YMD <> strSIME_YMD_New Then

                                ' The second pass judges the new close date. For example, a
                                ' recorded close equal to the stored date but earlier than the new
                                ' one warns in the first pass and adds nothing here.
                                Select Case strSIME_YMD_Old_Seiq

                                    Case Is < strSIME_YMD_New

                                    Case strSIME_YMD_New
                                        If m_Seqsk.SEIQ_FL = enmSeiqFl.Sumi Then
                                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                                strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                                            "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                                            Else
                                                strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済み、請求書発行済みです。" & vbNewLine &
                                                            "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                                            End If
                                        Else
                                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                                strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                                            "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                                            Else
                                                strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済み、請求書未発行です。" & vbNewLine &
                                                            "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                                            End If
                                        End If

                                    Case Else
                                        If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                            strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                                        "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                                        Else
                                            strWarningMsg &= strSimeYMD_New_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                                        "（[はい]を押下した場合は、再度" & strSimeYMD_New_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                                        End If
                                End Select

                                ' The header naming the old and new close date is placed before
                                ' all warnings gathered so far, including those from the first
                                ' pass. It is added only when at least one warning exists.
                                If strWarningMsg <> "" Then
                                    strWarningMsg = "請求締日を" & strSimeYMD_Seiq_Disp & "から" & strSimeYMD_New_Seiq_Disp & "へ変更しようとしています。" & vbNewLine & strWarningMsg
                                End If
                            End If

                        End If

                    End If

                    ' A blank line separates the close-date warnings from the transfer warning
                    ' that may follow.
                    If strWarningMsg <> "" Then
                        strWarningMsg &= vbNewLine
                    End If

                End If

            End If

            ' Independent of close type. When TENSO_FL is Sumi this warning is always added, so
            ' the prompt appears even without any close-date warning.
            If m_UriOld.TENSO_FL = genmTensoFl.Sumi Then
                strWarningMsg &= "転記済みのデータを更新しようとしています。" & vbNewLine
                ' The global FK01.gunyAKAKUROTENKI_KBN selects the follow-up text. Ari says red
                ' (before) and black (after) slips will be issued; any other value asks the user
                ' to correct the accounting data.
                If FK01.gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    strWarningMsg &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbNewLine
                Else
                    strWarningMsg &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbNewLine
                End If
                strWarningMsg &= vbNewLine
            End If

            ' The prompt appears only when warnings exist, and No is the default. Cancelling leads
            ' to an error result with an empty message.
            If strWarningMsg <> "" AndAlso Windows.Forms.MessageBox.Show(strWarningMsg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Sub
            End If


            '即転送対象の直納データかどうかを求める（但し、更新処理で内容確認済み）
            m_bLetSokudenNouhin = Me.chkSokudenNhn.Checked

            ' Filled before RunWorkerAsync for the same reason as in SubDataInsert, with the task
            ' type DataUpdate.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            ' If the worker is busy and the call throws, blnShoriEnd stays False and Finally
            ' reports the failure.
            Me.bgwKousin.RunWorkerAsync()

            '処理済に設定
            blnShoriEnd = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString _
            & vbNewLine & sf.GetMethod.Name
        Finally
            ' Runs on early exits only, recording DataUpdate with an Err result and handing
            ' control to SubAfterKousinBtn.
            If blnShoriEnd = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intFocusRow
                    .FocusCol = intFocusCol
                    .FocusCtl = objErrCtrl
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A variant of SubDataUpdate. It reads the grid with ReadSpdToList_IkkatuZei and fills
    ''' m_UriNew with UpdateUriNewStruct_IkkatuZei, and it skips ErrCheck_2 and the tax and total
    ''' recalculation. m_bLetSokudenNouhin is cleared and never set again, so this path never
    ''' requests immediate transfer. Its billing checks ignore close type.
    ''' </summary>
    Private Sub SubDataUpdate_IkkatuZei()
        Dim strErrMsg As String = ""            'エラーメッセージ
        Dim strWarningMsg As String = ""
        Dim objErrCtrl As Control = Nothing
        Dim intFocusRow As Integer = -1
        Dim intFocusCol As Integer = -1
        ' It is set only after RunWorkerAsync, so every earlier exit leads to the Err report in
        ' Finally.
        Dim blnShoriEnd As Boolean = False

        Try
            m_bLetSokudenNouhin = False

            CellUpdateFromEditor(btnF5)

            Me.Enabled = False

            ' Uses the same log label as SubDataUpdate, so the log alone does not tell the two
            ' paths apart.
            FK01_WriteOpeLog("修正", "売上No: " & txtDenNo.Text & ", " _
                & "得意先コード: " & txtTokskCd.Text & ", " _
                & "伝票日付: " & txtDenYmd.Text.Trim)

            'ｸﾞﾘｯﾄﾞ入力項目をリスト(m_List)に読込み(再描画されていなければ)
            If ReadSpdToList_IkkatuZei(strErrMsg) <> 0 Then
                ' ErrCheck_2 is never called on this path, so objErrCtrl and the focus row and
                ' column always reach Finally as Nothing and -1.
                Exit Sub
            End If

            'ヘッダ及び明細情報をUriNew構造体に読み込み
            If UpdateUriNewStruct_IkkatuZei(strErrMsg) <> 0 Then Exit Sub

            With m_UriNew
                ' Before the worker starts, this turns the AutoMake setting to None, zeroes the
                ' amount it would use and re-initializes KaisyuMstRec.
                .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.None
                .GokeiKin_for_KaisyuYoteiData = 0
                .KaisyuMstRec.Initialize()
            End With

            '請求済み（売上個別データのSEIQ_SIM_YMD転送済み時でも請求データが存在しない場合がある）の場合は更新できないようにする
            If Not m_bGenkaOnlyEdit AndAlso Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then

                ' Skipped only when m_bGenkaOnlyEdit is set. An equal or later confirmation date
                ' blocks the update with no prompt.
                Dim strKakutei_YMD As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim strSIME_YMD As String = txtSimeYmd.Text  '締日の新値
                Dim strSimeYMD_Seiq_Disp As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                If strKakutei_YMD >= strSIME_YMD Then
                    strErrMsg &= strSimeYMD_Seiq_Disp & "の請求確定済みのため、修正できません。"
                    Exit Sub
                End If

            End If

            ' Only the stored close date is judged here. The editor's close date is never compared
            ' on this path.
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then

                Dim strSIME_YMD_Old_Seiq = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)   '締日の旧値
                Dim strSIME_YMD As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                Dim strSimeYMD_Seiq_Disp As String = Com06.ToYMDFormat(strSIME_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                ' The same three outcomes as the other methods: a recorded close earlier than the
                ' stored date adds nothing, and equal or later adds a warning.
                Select Case strSIME_YMD_Old_Seiq

                    Case Is < strSIME_YMD

                    Case strSIME_YMD
                        If m_Seqsk.SEIQ_FL = enmSeiqFl.Sumi Then
                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                            Else
                                strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済み、請求書発行済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                            End If
                        Else
                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                            Else
                                strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済み、請求書未発行です。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                            End If
                        End If

                    Case Else
                        If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                            strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                        "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine
                        Else
                            strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                        "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                        End If
                End Select

            End If

            ' A blank line separates the close-date warnings from the transfer warning.
            If strWarningMsg <> "" Then
                strWarningMsg &= vbNewLine
            End If

            ' The same transfer warning as in SubDataUpdate, driven by TENSO_FL and
            ' FK01.gunyAKAKUROTENKI_KBN.
            If m_UriOld.TENSO_FL = genmTensoFl.Sumi Then
                strWarningMsg &= "転記済みのデータを更新しようとしています。" & vbNewLine
                If FK01.gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    strWarningMsg &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbNewLine
                Else
                    strWarningMsg &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbNewLine
                End If
                strWarningMsg &= vbNewLine
            End If

            ' The prompt appears only when warnings exist, with No as the default.
            If strWarningMsg <> "" AndAlso Windows.Forms.MessageBox.Show(strWarningMsg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Sub
            End If

            ' The task type recorded here is DataUpdate_IkkatuZei, and Finally writes the same
            ' type on failure.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate_IkkatuZei
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            Me.bgwKousin.RunWorkerAsync()

            '処理済に設定
            blnShoriEnd = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString _
            & vbNewLine & sf.GetMethod.Name
        Finally
            ' Runs on early exits only, reporting an Err result for DataUpdate_IkkatuZei through
            ' SubAfterKousinBtn.
            If blnShoriEnd = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate_IkkatuZei
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intFocusRow
                    .FocusCol = intFocusCol
                    .FocusCtl = objErrCtrl
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    '削除処理
    Private Sub SubDataDelete()
        ' Starts deleting the stored slip. It reads no grid input and works from m_UriOld, plus
        ' the editor's close date for the confirmation check. The Yes/No prompt is always shown,
        ' with any warnings placed above the question.
        Dim strErrMsg As String = ""            'エラーメッセージ
        Dim objErrCtrl As Control = Nothing
        Dim intFocusRow As Integer = -1
        Dim intFocusCol As Integer = -1
        Dim strWarningMsg As String = ""
        Dim blnShoriEnd As Boolean = False

        Try
            ' Never set again in this method, so a delete never requests immediate transfer.
            m_bLetSokudenNouhin = False

            Me.Enabled = False

            ' The next step marks m_UriOld.KousinSiji as Del before any check. That mark is not
            ' cleared here if the delete is rejected or cancelled.
            FK01_WriteOpeLog("削除", "売上No: " & txtDenNo.Text & ", " _
                & "得意先コード: " & txtTokskCd.Text & ", " _
                & "伝票日付: " & txtDenYmd.Text.Trim)

            '削除に伝票の更新をセット
            m_UriOld.KousinSiji = CLS_D11_Uri.enmKouSiji.Del

            '決算明細の場合のwarning
            If m_UriOld.KESSAN_SETL_YMD.Trim() <> "" Then
                ' The settlement-slip warning takes precedence. The KEIZOKU_FL and DEN_FL check
                ' below is reached only when KESSAN_SETL_YMD is blank.
                strWarningMsg &= "決算伝票なので通常は削除すべきではありません。再度会社決算処理を行うと不要な伝票は削除されます" & vbNewLine & vbNewLine
            ElseIf m_UriOld.KEIZOKU_FL = 0 AndAlso m_UriOld.DEN_FL = enmDenFl.Sumi Then
                ' Added only when KEIZOKU_FL is 0 and DEN_FL is Sumi.
                strWarningMsg &= "貸渡書発行済みですので、通常は削除すべきではありません。" & vbNewLine & vbNewLine
            End If

            '請求済みの場合は削除できない
            If m_UriOld.SIME_TYPE <> genmSimeType.Tudo AndAlso Not m_bGenkaOnlyEdit AndAlso Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then

                ' Skipped for Tudo slips and when m_bGenkaOnlyEdit is set. This check uses the
                ' editor's close date, while the warning block below uses m_UriOld's.
                Dim strKakutei_YMD As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)  '確定日
                Dim strSIME_YMD As String = txtSimeYmd.Text  '締日の新値
                Dim strSimeYMD_Seiq_Disp As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                ' An equal or later confirmation date blocks the delete before any prompt.
                If strKakutei_YMD >= strSIME_YMD Then
                    strErrMsg &= strSimeYMD_Seiq_Disp & "の請求確定済みのため、削除できません。"
                    Exit Sub
                End If

            End If

            ' Skipped for Tudo slips. Otherwise the recorded billing close is compared with the
            ' stored close date, with the same three outcomes as the other methods.
            If m_UriOld.SIME_TYPE <> genmSimeType.Tudo AndAlso Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then

                Dim strSIME_YMD_Old_Seiq = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)   '締日の旧値
                Dim strSIME_YMD As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                Dim strSimeYMD_Seiq_Disp As String = Com06.ToYMDFormat(strSIME_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                Select Case strSIME_YMD_Old_Seiq

                    Case Is < strSIME_YMD

                    Case strSIME_YMD
                        If m_Seqsk.SEIQ_FL = enmSeiqFl.Sumi Then
                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            Else
                                strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済み、請求書発行済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine & vbNewLine
                            End If
                        Else
                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            Else
                                strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済み、請求書未発行です。" & vbNewLine &
                                            "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            End If
                        End If

                    Case Else
                        If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                            strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                        "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                        Else
                            strWarningMsg &= strSimeYMD_Seiq_Disp & "の請求締切済みです。" & vbNewLine &
                                        "（[はい]を押下した場合は、再度" & strSimeYMD_Seiq_Disp & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine & vbNewLine
                        End If
                End Select

            End If

            ' For a transferred slip, Ari says a red slip will be issued for the deletion; any
            ' other value asks the user to delete the accounting data too.
            If m_UriOld.TENSO_FL = genmTensoFl.Sumi Then
                strWarningMsg &= "転記済みのデータを削除しようとしています。" & vbNewLine
                If FK01.gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    strWarningMsg &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbNewLine
                Else
                    strWarningMsg &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbNewLine
                End If
                strWarningMsg &= vbNewLine
            End If

            ' Unlike insert and update, this prompt appears even with no warnings. Answering No
            ' exits, and Finally reports Err with an empty message.
            If Windows.Forms.MessageBox.Show(strWarningMsg & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Sub
            End If

            ' Filled before the worker starts, with the task type DataDelete.
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            ' If the worker is still busy this throws, and the delete is reported through Finally.
            Me.bgwKousin.RunWorkerAsync()

            '処理済に設定
            blnShoriEnd = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString _
            & vbNewLine & sf.GetMethod.Name
        Finally
            ' Runs on early exits only, reporting an Err result for DataDelete through
            ' SubAfterKousinBtn.
            If blnShoriEnd = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intFocusRow
                    .FocusCol = intFocusCol
                    .FocusCtl = objErrCtrl
                End With
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

#End Region

End Class
