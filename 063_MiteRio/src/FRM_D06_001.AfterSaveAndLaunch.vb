' Handles what follows background update work and background program launches on this form. After
' the update worker finishes, FRM_D06_001_AfterBgwKousin reports warnings and failures and decides
' whether the follow-up shipping and print calls run. It then hands off to SubAfterKousinBtn,
' which restores the mode and focus and shows the collected messages. The launch paths start other
' executables and poll the active-program table through ReadPgHandle until the target appears. The
' members share state through m_BgKousin, m_BgKick_WithWait and m_BgKick_NoWait, whose ErrMsg
' fields gather messages across threads and handlers until the UI-thread code shows them.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports System
Imports System.Math
Imports System.IO.Stream
Imports System.Type
Imports System.Threading
Imports System.Runtime.InteropServices


Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------
    '　定数宣言
    '----------------------------------------------------------------------
    'プログラム制御
    'DLL関数
    '----------------------------------------------------------------------
    '　変数宣言
    '----------------------------------------------------------------------
    '内部プログラム間情報引継ぎ用

    Private Sub FRM_D06_001_AfterBgwKousin(ByRef sender As System.Object) Handles Me.AfterBgwKousin   'Inherits event

        ' Holds only text from an unexpected exception. Finally appends it to
        ' m_BgKick_WithWait.ErrMsg, not m_BgKousin.ErrMsg, so it appears in SubAfterKousinBtn's
        ' second dialog.
        Dim strErrMsg As String = ""
        ' Nothing in this method sets this to True, so SubAfterKousinBtn runs in Finally on every
        ' path, including each Exit Sub below.
        Dim bNoEditField As Boolean = False

        Dim strSaiWrnMsg As String
        Try

            ' A warning part is shown only when its own step succeeded: SaiWrnMsg goes with Result
            ' and SaiWrnMsgUri with ResultSyukka. If both succeed with text, one dialog shows
            ' both, separated by a blank line.
            If (m_BgKousin.Result = bgKousinResult.Success AndAlso m_BgKousin.SaiWrnMsg <> "") _
                    OrElse (m_BgKousin.ResultSyukka = bgKousinResult.Success AndAlso m_BgKousin.SaiWrnMsgUri <> "") Then
                strSaiWrnMsg = ""
                If m_BgKousin.Result = bgKousinResult.Success AndAlso m_BgKousin.SaiWrnMsg <> "" Then
                    strSaiWrnMsg = m_BgKousin.SaiWrnMsg
                End If
                If m_BgKousin.ResultSyukka = bgKousinResult.Success AndAlso m_BgKousin.SaiWrnMsgUri <> "" Then
                    If strSaiWrnMsg <> "" Then
                        ' The separator is added only when the first part is present, so a single
                        ' warning never starts with blank lines.
                        strSaiWrnMsg &= ControlChars.CrLf & ControlChars.CrLf
                    End If
                    strSaiWrnMsg &= m_BgKousin.SaiWrnMsgUri
                End If
                MessageBox.Show(strSaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strSaiWrnMsg = ""
            End If

            '■更新の成否に応じて後続の処理を変える
            '  （とりあえず、全く成功していない場合、次の処理（出荷）を行わない）
            Select Case m_BgKousin.TaskType

                ' Each failure branch clears both m_bLetSokuden flags so the follow-up calls at
                ' the end are skipped. It fills a generic message if the worker left none. Exit
                ' Sub still runs Finally, so the message is shown there.
                Case bgKousinType.DataInsert, bgKousinType.DataDelete
                    If m_BgKousin.Result <> bgKousinResult.Success Then
                        'Result=NoProgressは含まれない(最後にセットしている訳でもないし)ので、二択
                        m_bLetSokudenSyukka = False
                        m_bLetSokudenNhnSeq = False

                        If m_BgKousin.ErrMsg = "" Then
                            m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                        End If
                        Exit Sub
                    End If

                ' For an update, the order result is checked first. The shipping result matters
                ' only when m_JyuNew.IsSyukkaAllExist is true.
                Case bgKousinType.DataUpdate
                    If m_BgKousin.Result <> bgKousinResult.Success Then
                        'Result=NoProgressは含まれない(最後にセットしている訳でもないし)ので、二択
                        m_bLetSokudenSyukka = False
                        m_bLetSokudenNhnSeq = False

                        If m_BgKousin.ErrMsg = "" Then
                            m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                        End If
                        Exit Sub
                    End If


                    If m_JyuNew.IsSyukkaAllExist Then
                        ' The message says the order slip was saved but the sales slip update
                        ' failed. Any worker message is kept and placed after this prefix rather
                        ' than replaced.
                        If m_BgKousin.ResultSyukka <> bgKousinResult.Success Then
                            'Result=NoProgressは含まれない(最後にセットしている訳でもないし)ので、二択
                            m_bLetSokudenSyukka = False
                            m_bLetSokudenNhnSeq = False

                            If m_BgKousin.ErrMsg = "" Then
                                m_BgKousin.ErrMsg = "受注伝票の登録/更新処理は完了しましたが、売上伝票更新でエラーが発生しました。" & ControlChars.CrLf _
                                                  & ControlChars.CrLf _
                                                  & "バックグラウンド処理でエラーが発生しました。"
                            Else
                                m_BgKousin.ErrMsg = "受注伝票の登録/更新処理は完了しましたが、売上伝票更新でエラーが発生しました。" & ControlChars.CrLf _
                                                  & ControlChars.CrLf _
                                                  & m_BgKousin.ErrMsg
                            End If
                            Exit Sub
                        End If
                    End If

                ' Result is checked before ResultSyukka. A failure of the main save is therefore
                ' reported without the shipping-step prefix.
                Case bgKousinType.DataInsert_with_Syukka, bgKousinType.DataUpdate_with_Syukka
                    If m_BgKousin.Result <> bgKousinResult.Success Then
                        'Result=NoProgressは含まれない(最後にセットしている訳でもないし)ので、二択
                        m_bLetSokudenSyukka = False
                        m_bLetSokudenNhnSeq = False

                        If m_BgKousin.ErrMsg = "" Then
                            m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                        End If
                        Exit Sub
                    End If

                    ' Here the main save succeeded and only the shipping step failed. The prefix
                    ' says so, and any existing worker text follows after a blank line.
                    If m_BgKousin.ResultSyukka <> bgKousinResult.Success Then
                        'Result=NoProgressは含まれない(最後にセットしている訳でもないし)ので、二択
                        m_bLetSokudenSyukka = False
                        m_bLetSokudenNhnSeq = False

                        If m_BgKousin.ErrMsg = "" Then
                            m_BgKousin.ErrMsg = "受注伝票の登録/更新処理は完了しましたが、出荷処理でエラーが発生しました。" & ControlChars.CrLf _
                                    & ControlChars.CrLf _
                                    & "バックグラウンド処理でエラーが発生しました。"
                        Else
                            m_BgKousin.ErrMsg = "受注伝票の登録/更新処理は完了しましたが、出荷処理でエラーが発生しました。" & ControlChars.CrLf _
                                    & ControlChars.CrLf _
                                    & m_BgKousin.ErrMsg
                        End If
                        Exit Sub
                    End If

                ' A shipping cancellation is judged only by ResultSyukka. This branch leaves the
                ' m_bLetSokuden flags untouched, but Exit Sub skips the follow-up calls anyway.
                Case bgKousinType.SyukkaTorikesi
                    If m_BgKousin.ResultSyukka <> bgKousinResult.Success Then
                        'Result=NoProgressは含まれない(最後にセットしている訳でもないし)ので、二択
                        If m_BgKousin.ErrMsg = "" Then
                            m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                        End If
                        Exit Sub
                    End If

            End Select

            ' The slip-number notice is shown only once no failure branch above has exited.
            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            '速報（暫定処理）
            If m_bLetSokudenSyukka = True Then
                ' The follow-up calls run only if the flags are still True. Their values come from
                ' outside this method; this method only clears them.
                Sokuden_Syukka_NoWait()
            End If
            If m_bLetSokudenNhnSeq = True Then
                Sokuden_NhnSeq_NoWait()
            End If

        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            ' GetFrame(0) of a StackTrace built inside the Catch is the current method, so the
            ' message names this handler rather than wherever the exception arose.
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                              objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                              objFrame.GetMethod.Name
        Finally
            ' An open transaction left by the worker is rolled back before the UI is refreshed.
            ' The flag is then cleared so a later pass does not roll back twice.
            If m_BgKousin.bBeginTrans = True Then
                gcnnMain.RollBack()
                m_BgKousin.bBeginTrans = False
            End If

            ' Messages accumulate: a blank line is inserted only when earlier text exists, so the
            ' first message has no leading blank lines.
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf
                End If
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If

            If bNoEditField = False Then
                ' Mode, focus and all queued messages are handled there, after the rollback above.
                SubAfterKousinBtn()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Returns 0 when the target program is not shown, or when the user closes it and clicks OK.
    ''' Returns -255 on Cancel, on any other check code, or on an exception. PO_ErrMsg carries
    ''' detail from the helper calls.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, _
                                   ByVal PI_TargetPgNm As String, _
                                   ByVal PI_SyoriNm As String, _
                                   ByRef PO_ErrMsg As String) As Integer

        Dim nHandle As IntPtr
        Dim nRet As Integer

        Dim nF05_10_RtnCode As Integer

        Dim bErr As Boolean

        ' The default is failure, so every exit that does not reach the result block returns -255.
        CheckHyojiPG = -255
        Try
            '-----------------------------------------------------------------------------
            '   【初期処理】
            '-----------------------------------------------------------------------------
            bErr = False
            PO_ErrMsg = ""

            ' The loop repeats only through the code-15 path with OK. Each pass calls the check
            ' again, so the user can be prompted any number of times until the target is closed.
            Do

                ' nHandle is filled ByRef here and used by FK01_FncToTopGamen on code 15.
                nF05_10_RtnCode = FK01_FncCheckHyojiPG(PI_TargetPgId, _
                                                       nHandle, _
                                                       PO_ErrMsg)
                If nF05_10_RtnCode = 0 Then
                    Exit Do

                ElseIf nF05_10_RtnCode = 15 Then
                    '表示されている
                    nRet = FK01_FncToTopGamen(nHandle, PO_ErrMsg)
                    If nRet < 0 Then
                        bErr = True
                        Exit Do
                    End If

                    '表示されている
                    If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                        bErr = True
                        Exit Do
                    End If

                Else
                    'エラー
                    bErr = True
                    Exit Do

                End If
            Loop

            '-----------------------------------------------------------------------------
            '   【結果】
            '-----------------------------------------------------------------------------
            If bErr = False Then
                ' 0 is set only when the loop ended through code 0 with no error flag.
                CheckHyojiPG = 0
            End If

        Catch ex As Exception
            bErr = True
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                              objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                              objFrame.GetMethod.Name
        End Try

        'Finally不要
    End Function

    ''' <summary>
    ''' Maps the query outcome to a code: 0 when the select succeeds, 15 when ExecuteAdapter returns
    ''' Inv, and -255 with PO_ErrMsg otherwise. The polling loops treat 15 as not started yet and
    ''' keep waiting.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                                       ByRef PO_ErrMsg As String) As Integer

        Dim dsWk As DataSet
        Dim strSQL As String
        Dim iRet As Com01Def.Com01Err

        ' The default -255 stays for a blank id, a read failure or an exception.
        ReadPgHandle = -255
        dsWk = Nothing
        Try
            '-----------------------------------------------------------------------------
            '   【初期処理】
            '-----------------------------------------------------------------------------
            PO_ErrMsg = ""
            ' The id is trimmed first, so an id of only spaces counts as blank and no query is
            ' run.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo exit_proc
            End If

            '-----------------------------------------------------------------------------
            '   【SQL文作成】
            '-----------------------------------------------------------------------------
            '起動PGテーブル読み込み
            strSQL = ""
            strSQL &= "SELECT HWND "
            strSQL &= "FROM C14_ACTIVE_PG "
            strSQL &= "WHERE "
            strSQL &= " HWND <> 0 AND "
            ' Single quotes are doubled to fit the SQL string literal. The query is also scoped to
            ' this terminal and company through the globals below.
            strSQL &= " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL &= " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL &= " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dsWk = New DataSet()
            ' Only two non-success results are told apart: Inv becomes 15 with no message, and any
            ' other code leaves -255 with a read-failure message.
            iRet = gcnnMain.ExecuteAdapter(strSQL, dsWk, "")
            If iRet <> Com01Def.Com01Err.Suc Then
                If iRet = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                GoTo exit_proc
            End If

            '-----------------------------------------------------------------------------
            '   【取消結果】
            '-----------------------------------------------------------------------------
            '削除PGが起動している
            ReadPgHandle = 0

        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                              objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                              objFrame.GetMethod.Name
            ' The jump goes to the label after the Try block, and Finally still runs first to
            ' dispose the DataSet.
            GoTo exit_proc

        Finally
            ' Disposal errors are swallowed so they cannot replace the return value or the message
            ' already set.
            Try
                If Not dsWk Is Nothing Then
                    dsWk.Dispose()
                    dsWk = Nothing
                End If
            Catch ex As Exception
                '処理は行わない
            End Try
        End Try
' Every path ends here with the return value as last assigned.
exit_proc:
    End Function

    ''' <summary>
    ''' Wait付の起動(編集画面)。結果を待つ。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgwKick_WithWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        ' Runs on the worker thread. Any message collected here is appended to
        ' m_BgKick_WithWait.ErrMsg in Finally and shown later on the UI thread.
        Dim strErrMsg As String = ""
        Dim strCmdLine As String = ""

        Dim objProcess As System.Diagnostics.Process
        Dim nHyojiCnt As Integer

        Try
            '-----------------------------------------------------------------------------
            '   【初期化】
            '-----------------------------------------------------------------------------

            Select Case m_BgKick_WithWait.TaskType

                ' Master launches poll every 100 ms. After 501 results of 15 (about 50 seconds)
                ' the loop gives up, and e.Result is still set to Success. Only a result other
                ' than 0 or 15 leaves it at -255.
                Case bgKickType.Mst_Wait, bgKickType.Mst_NoWait
                    '-----------------------------------------------------------------------------
                    '    起動完了を待つ
                    '-----------------------------------------------------------------------------

                    e.Result = -255  '念のためヤバイ奴に初期化

                    '前段のＡ画面と一緒に起動されないよう、待つ
                    '　（マスター画面なら、即座に起動するだろうが余りに近いタイミングのｗｉｎｄｏｗｓイベントが
                    '　　重なる形で起動しないよう、少し待って起動完了を確認する）

                    nHyojiCnt = 0
                    Do While True
                        ' The pause comes before each poll, including the first, so the launched
                        ' program gets at least 100 ms to register.
                        Sleep(100)  'ミリ秒待つ
                        ' strErrMsg is passed ByRef. On an error code, ReadPgHandle's message
                        ' reaches Finally through it.
                        Select Case ReadPgHandle(m_BgKick_WithWait.TargetPgId, strErrMsg)
                            Case 0
                                '起動完了
                                Exit Do
                            Case 15
                                '未検出(まだ起動前)
                                nHyojiCnt += 1
                                If nHyojiCnt > 500 Then
                                    Exit Do
                                End If
                                Continue Do
                            ' Exit Sub skips the Success assignment, so RunWorkerCompleted sees
                            ' -255 and reports the failure.
                            Case Else
                                'エラー
                                Exit Sub
                        End Select
                    Loop

                    'ヤバイ奴以外なら単なる正常終了に書き換える

                    'Ｄ０６では全て真にすべき
                    e.Result = CInt(bgKickResult.Success)

                ' Other task types start the exe and block this worker until the process exits.
                ' IsKickOk is True only while the process runs.
                Case Else

                    '-----------------------------------------------------------------------------
                    '    起動完了を待たない
                    '-----------------------------------------------------------------------------
                    strCmdLine = m_BgKick_WithWait.ExeCmdLine
                    objProcess = System.Diagnostics.Process.Start(m_BgKick_WithWait.ExeFullPath, strCmdLine)
                    ' IsKickOk is set before waiting, so while the process is open it reads True.
                    m_BgKick_WithWait.IsKickOk = True       'この時点で起動完了(他の何処かで起動済みの場合でもTrue)
                    objProcess.WaitForExit()                '閉じるまで終了しない筈
                    objProcess.Dispose()
                    m_BgKick_WithWait.IsKickOk = False      'ちゃんと終了する
                    ' After the process exits both flags are False, so the clear-PGID branch in
                    ' FRM_D06_001_AfterBgwKick does not run after this path.
                    m_BgKick_WithWait.IsEntryOk = False     'PGIDだのを消す

            End Select


        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                  objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                  objFrame.GetMethod.Name
        Finally
            ' Appended, not assigned, so messages left by earlier steps in the same run are kept.
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf
                End If
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If
        End Try

    End Sub

    ''' <summary>
    ''' No progress is reported by either worker, so this handler does nothing.
    ''' </summary>
    Private Sub bgwKick_WithWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork, so showing dialogs and changing Me.Enabled are done here
    ''' rather than in the worker.
    ''' </summary>
    Private Sub bgwKick_WithWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted

        Dim strErrMsg As String = ""
        Select Case m_BgKick_WithWait.TaskType

            Case bgKickType.Mst_Wait, bgKickType.Mst_NoWait

                ' DoWork catches its own exceptions and sets e.Result to an Integer, so the cast
                ' sees -255 or Success. Any value other than Success uses the stored ErrMsg, or a
                ' generic text when that is empty.
                If CType(e.Result, Integer) <> bgKickResult.Success Then  'キャスト時typeMismatchにならないか不安
                    If m_BgKick_WithWait.ErrMsg <> "" Then
                        strErrMsg = m_BgKick_WithWait.ErrMsg
                    Else
                        strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                    End If
                End If

                ' Master launches only re-enable the form and show the error here; they do not go
                ' on to SubAfterKousinBtn.
                Me.Enabled = True
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            ' Other task types raise AfterBgwKick, which reaches FRM_D06_001_AfterBgwKick and then
            ' SubAfterKousinBtn.
            Case Else
                '暫定処理の為、開きっぱから検出、親の発火へ戻した

                RaiseEvent_AfterBgwKick()  'Ｄ０６（自画面）では必要

        End Select

    End Sub


    Private Sub FRM_D06_001_AfterBgwKick(ByRef sender As System.Object) Handles Me.AfterBgwKick   'Inherits event

        ' A local exception message is appended to the shared ErrMsg in Finally, alongside any
        ' clear-PGID error.
        Dim strErrMsg As String = ""
        ' Never set to True here, so SubAfterKousinBtn always runs in Finally.
        Dim bNoEditField As Boolean = False

        Try
            '-----------------------------------------------------------------------------
            '    Bgkick_WithWaitの処理結果に応じて後続の処理を変える
            '-----------------------------------------------------------------------------
            If m_BgKick_WithWait.IsEntryOk = True AndAlso m_BgKick_WithWait.IsKickOk = False Then
                '正常終了プラス全結果がPG起動だった場合に通る処理

                m_BgKick_WithWait.IsKickOk = False

                ' Both flags are cleared before the PGID entry is removed, so this branch runs at
                ' most once per entry.
                m_BgKick_WithWait.IsEntryOk = False
                FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, strErrMsg)
                If strErrMsg <> "" Then
                    'エラーメッセージ
                    If m_BgKick_WithWait.ErrMsg <> "" Then
                        m_BgKick_WithWait.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf
                    End If
                    m_BgKick_WithWait.ErrMsg &= strErrMsg
                    ' The local copy is cleared once moved into ErrMsg, so Finally does not append
                    ' the same text a second time.
                    strErrMsg = ""
                End If
            End If

        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                  objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                  objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= ControlChars.CrLf & ControlChars.CrLf
                End If
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If

            If bNoEditField = False Then
                ' This is where the ErrMsg collected above is finally shown to the user.
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into its next mode after an update and queues focus, using m_BgKousin. Finally
    ''' always brings the form to the front and re-enables it, then restores focus. It then shows
    ''' m_BgKousin.ErrMsg, then the combined kick and local errors, and last may trigger the auto
    ''' slip lookup.
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        Dim strErrMsg As String = ""


        Try


            ' After a shipping cancellation, Success or NoProgress reopens the second edit screen.
            ' A failure leaves the current mode as it is.
            If m_BgKousin.TaskType = bgKousinType.SyukkaTorikesi Then
                Select Case m_BgKousin.ResultSyukka
                    Case bgKousinResult.Success, bgKousinResult.NoProgress

                        SubModeEdit_2(MyMode.Edit_2, False)

                End Select

            Else
                Select Case m_BgKousin.Result
                    Case bgKousinResult.Success, bgKousinResult.NoProgress

                        ' The copy-source delete prompt appears only when an insert fully
                        ' succeeded (NoProgress does not count) in copy-add mode.
                        If (m_BgKousin.TaskType = bgKousinType.DataInsert OrElse m_BgKousin.TaskType = bgKousinType.DataInsert_with_Syukka) AndAlso m_bCopyAddExMode = True AndAlso m_BgKousin.Result = bgKousinResult.Success Then
                            If MessageBox.Show("複写元の伝票を削除しますか？" & ControlChars.CrLf _
                                               & ControlChars.CrLf _
                                               & "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & ControlChars.CrLf _
                                               & "　しますので、そこで[更新]ボタンを押せば削除されます。）", _
                                               C_GAMEN_NAME, _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Information) = DialogResult.Yes Then
                                ' The mode switches to delete first, then the old slip number is
                                ' set, then the delete detail screen opens. Exit Sub still runs
                                ' Finally for focus and messages.
                                SubChangeMode(MyMode.Delete_1) '新規→削除モードへ切り替え
                                m_Target.JDATA_NO = g_CopySetting.Old_JDATA_NO '入力した明細画面を呼び出す
                                SubModeEdit_2(MyMode.Delete_2, True) '削除モードの2画面目を呼び出す
                                Exit Sub
                            End If

                        End If


                        Select Case m_BgKousin.TaskType
                            Case bgKousinType.DataInsert, bgKousinType.DataInsert_with_Syukka
                                SubChangeMode(MyMode.Add_1)

                                ' Only a full success carries the saved slip date forward as the
                                ' new default and resets the target slip number. NoProgress keeps
                                ' both.
                                If m_BgKousin.Result = bgKousinResult.Success Then
                                    m_KjnDate.DefaultDenYmd = m_JyuNew.DEN_YMD
                                    m_Target.JDATA_NO = 0
                                End If

                                ' When numbering is not manual entry, the next number is filled in
                                ' after a successful insert; for example, JYU_NO "120" shows
                                ' "121". Focus then goes to txtMitNo. With manual entry, focus
                                ' returns to txtJyuNo.
                                If m_Saiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                                    If m_BgKousin.Result = bgKousinResult.Success Then
                                        '連番を即座にテキストボックスへ反映
                                        txtJyuNo.Text = CStr(CInt(m_JyuNew.JYU_NO) + 1)
                                        ' Clearing Modified stops the filled-in number from being
                                        ' treated as a user edit.
                                        CType(txtJyuNo, EditBase).Modified = False
                                    End If
                                    m_BgKousin.FocusCtl = txtMitNo
                                Else
                                    m_BgKousin.FocusCtl = txtJyuNo
                                End If

                            ' Update and delete return to the first screen of their mode with
                            ' focus on the slip number.
                            Case bgKousinType.DataUpdate, bgKousinType.DataUpdate_with_Syukka
                                SubChangeMode(MyMode.Edit_1)
                                m_BgKousin.FocusCtl = txtJyuNo
                            Case bgKousinType.DataDelete
                                SubChangeMode(MyMode.Delete_1)
                                m_BgKousin.FocusCtl = txtJyuNo
                        End Select

                End Select
            End If

        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                      objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                      objFrame.GetMethod.Name
        Finally
            '自画面を表の位置にする
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            ' Runs on every path, including the copy-delete Exit Sub, so the form is always shown
            ' and enabled again.
            MyBase.Show()
            Me.Enabled = True

            Try
                ' A FocusRow other than -1 means a grid cell is restored. The editor is closed
                ' first so the cell reopens in a fresh editor; otherwise the saved control gets
                ' focus if it is enabled.
                If m_BgKousin.FocusRow <> -1 Then
                    '出荷確認ボタンクリック時、登録された消費税がエディット状態で表示される問題への対処
                    HideEditor(False)
                    spd1.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                ElseIf m_BgKousin.FocusCtl IsNot Nothing Then
                    If m_BgKousin.FocusCtl.Enabled Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                ' FocusCtl is reset so a later call does not reuse it. Focus errors are swallowed
                ' so the messages below still appear.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' Update errors get their own dialog, shown before launch and local errors.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Kick errors come first, then the local exception. For example, kick text "A" and
            ' local text "B" give "A", a blank line, then "B".
            If strErrMsg = "" Then
                strErrMsg = m_BgKick_WithWait.ErrMsg
            ElseIf m_BgKick_WithWait.ErrMsg <> "" Then
                strErrMsg = m_BgKick_WithWait.ErrMsg & ControlChars.CrLf & ControlChars.CrLf & strErrMsg
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' The simulated F4 runs only after a successful update and only in Edit_1 or Delete_1,
            ' so an insert, which switches to Add_1, does not trigger it.
            If Me.m_bAutoDenpyoBox AndAlso m_BgKousin.Result = bgKousinResult.Success Then
                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                    txtJyuNo_KeyDown(txtJyuNo, New KeyEventArgs(Keys.F4))
                End If
            End If
        End Try
    End Sub

    '---------------------------------------------------------
    'メニュー起動Wait付無し汎用プロシージャ(起動完了を待たない)
    '---------------------------------------------------------
    Private Function KickMstExe_NoWait(ByVal PI_MstPgName As String, _
                                  ByVal PI_MstPgId As String, _
                                  ByVal PI_MstExeName As String, _
                                  ByVal PI_Cd As String) As Boolean

        ' Returns True only when the exe started and the watcher worker was launched. Every
        ' failure re-enables the form and shows strErrMsg in Finally.
        Dim strErrMsg As String = ""
        Dim strMyPgId As String = ""

        Dim nRet As Integer
        Dim strExeFullPath As String = ""
        Dim strMstCmdLine As String = ""

        Dim strHyojiPgid As String = ""

        ' bSTART marks that the PGID entry was made and bEXEfin that the process started. Finally
        ' uses the pair to remove the entry when registration succeeded but the launch did not.
        Dim bExeOk As Boolean = False
        Dim bSTART As Boolean = False
        Dim bEXEfin As Boolean = False

        Try
            '-----------------------------------------------------------------------------
            '   【初期処理】
            '-----------------------------------------------------------------------------
            With m_BgKick_NoWait
                ' The shared launch state is reset before use, and TaskType Mst_NoWait tells the
                ' completion handler to re-enable the form.
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            ' The form stays disabled until Finally handles a failure or
            ' bgwKick_NoWait_RunWorkerCompleted runs.
            Me.Enabled = False  '操作を受け付けない

            '起動するマスターExeのフルパスを作る
            Com05_PathBuild(gstrExeDirNm, PI_MstExeName, strExeFullPath)

            'パラメーター作成
            strMstCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & 0 & " " & PI_Cd.Trim

            '重複起動チェック
            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErrMsg) <> 0 Then
                ' Returns False through Finally. Any message from the check is shown there.
                Exit Function
            End If


            '画面を表の位置にする
            If FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg) < 0 Then
                Exit Function
            End If

            '自ＰＧＩＤ書換え
            nRet = FK01_FncEntry_PGID(PI_MstPgId, _
                                      strMyPgId, _
                                      strHyojiPgid, _
                                      strErrMsg, _
                                      False)
            ' A positive result means another terminal is running strHyojiPgid, so the message is
            ' replaced. A negative result keeps the helper's own message.
            If nRet <> 0 Then
                If nRet > 0 Then
                    strErrMsg = "他の端末で 『" & strHyojiPgid & "』 が起動されているため、" & ControlChars.CrLf _
                              & "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                End If
                Exit Function
            End If
            ' From here on a failure must undo the PGID entry.
            bSTART = True

            'EXE起動
            If Process.Start(strExeFullPath, strMstCmdLine) Is Nothing Then
                ' Process.Start returned Nothing here, so the PGID entry is still in place and
                ' Finally removes it.
                strErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Function
            End If
            ' The process is up, so Finally leaves the PGID entry in place.
            bEXEfin = True

            ' RunWorkerAsync returns at once; the form stays disabled until the worker's
            ' completion handler runs.
            bgwKick_NoWait.RunWorkerAsync()  '起動完了を待つワーカースレッドを起動
            bExeOk = True

        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                  objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                  objFrame.GetMethod.Name

        Finally
            ' Only failure paths enter here; on success the completion handler re-enables the
            ' form.
            If bExeOk = False Then  '起動失敗した時に、操作を許可する
                '画面を表の位置にする
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                Me.Enabled = True   'ボタンも押せるように(失敗でもすぐ行く)

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                If bSTART = True AndAlso bEXEfin = False Then
                    ' strErrMsg is reused for the clear result, and the earlier message has
                    ' already been shown.
                    nRet = FK01.FK01_FncClear_PGID(PI_MstPgId, strErrMsg)
                    If nRet <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If
        End Try

        Return bExeOk
    End Function

    '------------------------------------------------
    '　Exeの起動完了を待つ(待った後後続の処理を行わない)
    '------------------------------------------------
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork
        ' Polls the same way as the Mst branch of bgwKick_WithWait_DoWork: 100 ms pause, up to 501
        ' results of 15, and Success on timeout.
        Dim nHyojiCnt As Integer

        Try
            '-----------------------------------------------------------------------------
            '   【初期化】
            '-----------------------------------------------------------------------------
            e.Result = -255  '念のためヤバイ奴に初期化
            ' Cleared first because ReadPgHandle writes its message straight into this field
            ' through ByRef.
            m_BgKick_NoWait.ErrMsg = ""

            '前段のＡ画面と一緒に起動されないよう、待つ
            '　（マスター画面なら、即座に起動するだろうが余りに近いタイミングのｗｉｎｄｏｗｓイベントが
            '　　重なる形で起動しないよう、少し待って起動完了を確認する）

            nHyojiCnt = 0
            Do While True
                Sleep(100)  'ミリ秒待つ
                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                    Case 0
                        '起動完了
                        Exit Do
                    Case 15
                        '未検出(まだ起動前)
                        nHyojiCnt += 1
                        If nHyojiCnt > 500 Then
                            Exit Do
                        End If
                        Continue Do
                    ' Exit Sub leaves e.Result at -255, and the message from ReadPgHandle stays in
                    ' m_BgKick_NoWait.ErrMsg.
                    Case Else
                        'エラー
                        Exit Sub
                End Select
            Loop

            'ヤバイ奴以外なら単なる正常終了に書き換える
            e.Result = CInt(bgKickResult.Success)

        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            m_BgKick_NoWait.ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                  objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                  objFrame.GetMethod.Name
        End Try

    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

    End Sub

    '----------------------------------------------------
    '　Exe起動完了を待つワーカースレッドのRunWorkerComplete
    '----------------------------------------------------
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted

        ' Only this handler's own failures are shown; the PGID entry is not cleared on this path.
        Dim strErrMsg As String = ""

        Try
            'Ｅｘｅ起動完了したかどうかの判断
            If CType(e.Result, Integer) <> bgKickResult.Success Then
                ' The stored worker message is preferred, and a generic text is used only when it
                ' is empty.
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_NoWait.ErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                  objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                  objFrame.GetMethod.Name
        Finally
            ' The form is re-enabled only for the task type set by KickMstExe_NoWait, matching
            ' where it was disabled.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Logs the operation, then reads SokudenPreviewOn from the FRM_DL10_001 section of the ini
    ''' file. "0" runs SyukkaHakko on a new thread; any other value, including an empty or missing
    ''' entry, prints with PrintJikko_DL10 on this thread.
    ''' </summary>
    Private Sub Sokuden_Syukka_NoWait()

        Dim strErrMsg As String = ""
        Dim strReg As String = ""
        Try

            ' The log is written before printing, so it records the attempt even if printing later
            ' fails.
            FK01_WriteOpeLog("発行", "出荷案内書・納品書, 受注No: " & txtJyuNo.Text)

            strReg = ""
            Com05.Com05_IniGet(gstrMyPgIniFullPath, "FRM_DL10_001", "SokudenPreviewOn", strReg)

            If strReg = "0" Then
                '------------------------------------------
                '    プレビュー表示マルチスレッドで起動
                '------------------------------------------
                If m_BgPrint_Syukka IsNot Nothing Then
                    ' Dropping the old reference does not stop a thread already running; a fresh
                    ' Thread is created each time.
                    m_BgPrint_Syukka = Nothing
                End If

                m_BgPrint_Syukka = New System.Threading.Thread(AddressOf Me.SyukkaHakko)   'methodと同じ名前のdelegate
                ' Start returns at once, so errors inside SyukkaHakko do not reach this method's
                ' Catch.
                m_BgPrint_Syukka.Start()            '出荷案内書

            Else
                '-----------------------------------
                '    プレビュー表示 WAITで起動
                '-----------------------------------
                DeliveryDocumentPrinter.PrintJikko_DL10(Me, m_JyuNew.JDATA_NO, False, strErrMsg)
            End If

        Catch ex As Exception
            '予期せぬエラー
            Dim objTrace As New StackTrace
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                                          objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                                          objFrame.GetMethod.Name
        Finally
            ' On the background-thread path only errors from starting the thread are shown here;
            ' on the other path PrintJikko_DL10's message is shown too.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

End Class
