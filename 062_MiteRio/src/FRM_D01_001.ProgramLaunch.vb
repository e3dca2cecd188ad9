' Handles what the estimate form does after a background save finishes, and starts other programs
' while keeping a per-terminal program ID registration. Save results flow from the AfterBgwKousin
' handler into SubAfterKousinBtn. SubAfterKousinBtn picks the next mode, restores focus and shows
' collected messages, and the save path may start estimate printing through Sokuden_Mit. Program
' launches go through KickMstExe_NoWait or the bgwKick_WithWait worker; the waits poll
' ReadPgHandle on a worker thread and re-enable the form in a completion handler. Error text
' gathered off the UI thread is appended to the ErrMsg of m_BgKick_WithWait or m_BgKick_NoWait and
' shown later on the UI thread.
Option Strict Off
Option Explicit On

Imports System.Data.SqlTypes
Imports System.Drawing.Printing
Imports System.Linq.Expressions
Imports System.Runtime.CompilerServices
Imports System.Runtime.Remoting.Messaging
Imports System.Threading
Imports VBReport.Shared

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数(共通)"
#End Region

#Region "変数(業務)"

    '他PGキック用Structure

#End Region

    ''' <summary>
    ''' Runs once the background save has finished. It shows SaiWrnMsg, then, only on an Ok result,
    ''' shows DenNoMsg and starts the print chosen by m_nSokudenType. Every exit path, including the
    ''' early one on failure, reaches the Finally block, which calls SubAfterKousinBtn because
    ''' bNoClose is never set to True here.
    ''' </summary>
    Private Sub FRM_D01_001_AfterBgwKousin(ByRef PI_Sender As Object) Handles Me.AfterBgwKousin
        Dim WLogErrMsg As String = ""
        Dim bNoClose As Boolean = False

        Try
            '処理終了

            If m_BgKousin.SaiWrnMsg <> "" Then
                ' SaiWrnMsg is shown before the result is checked, so it appears even when the
                ' save failed.
                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' A failed result only gets a default ErrMsg here. SubAfterKousinBtn, called from the
            ' Finally block, is what displays it, so the text must be set before the Exit Sub.
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok
                Case Else
                    If m_BgKousin.ErrMsg = "" Then
                        m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                    End If
                    Exit Sub
            End Select

            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Only MitLst triggers an immediate print, and only after an Ok result, since failures
            ' have already left above.
            Select Case m_nSokudenType
                Case enmSokudenType.MitLst      '見積
                    Call Sokuden_Mit()
            End Select

            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a StackTrace built inside the handler is this method, so the text reads:
            ' exception message, blank line, declaring type, method name. The same format is used
            ' in every Catch block of this file.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WLogErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                                sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                                sf.GetMethod.Name
            Exit Sub
        Finally
            ' Exception text is appended to m_BgKick_WithWait.ErrMsg after a blank line, because
            ' SubAfterKousinBtn merges that field into the message it shows.
            If WLogErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= ControlChars.NewLine & ControlChars.NewLine
                End If
                m_BgKick_WithWait.ErrMsg &= WLogErrMsg
            End If
            If (bNoClose = False) Then
                'バックグラウンド処理は終了しました
                SubAfterKousinBtn()
            End If
        End Try
    End Sub
    '
    '機能：キックするPGが表示中でないかチェックする
    '
    '引数：PI_TargetPgId    I  キックするPGのPGID
    '      PI_TargetPgNm    I  キックするPGの画面名
    '      PI_SyoriNm       I  キックする処理の内容
    '                          (見出しからかけるもの「●●をしない場合は～」)
    '      PO_ErrMsg        O  エラーメッセージ
    '
    '戻値：0        正常
    '      0以外    エラー
    '
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String,
                            ByVal PI_TargetPgNm As String,
                            ByVal PI_SyoriNm As String,
                            ByRef PO_ErrMsg As String) As Integer
        Dim WhWnd As IntPtr

        ' Starts as failure, so every Exit Function other than the one after the loop returns
        ' -255.
        CheckHyojiPG = -255
        Try
            PO_ErrMsg = ""

            ' Repeats the check until FK01_FncCheckHyojiPG returns 0. While the target is
            ' displayed, its window is brought to the front and the user is asked to close it: OK
            ' checks again and Cancel leaves with -255. Any other result also returns -255, with
            ' whatever message the check left in PO_ErrMsg.
            Do
                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, WhWnd, PO_ErrMsg)
                    Case 0
                        Exit Do

                    Case genmKidoSts.PG_Hyoji
                        'XX画面は表示中です。

                        If FK01.FK01_FncToTopGamen(WhWnd, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If

                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" &
                                           PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & ControlChars.CrLf &
                                           PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください",
                                           C_GAMEN_NAME,
                                           MessageBoxButtons.OKCancel,
                                           MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                            Exit Function
                        End If

                    Case Else
                        Exit Function
                End Select
            Loop

            CheckHyojiPG = 0
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        sf.GetMethod.Name
            Exit Function
        End Try

    End Function
    ' 指定された画面名が自端末で起動中かのチェック
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Queries C14_ACTIVE_PG for rows with a nonzero HWND for this program ID, terminal and
        ' company. Returns 0 when ExecuteAdapter reports Nml and 15 when it reports Inv. It
        ' returns -255 on any other status, on an empty ID or on an exception, with a message in
        ' PO_ErrMsg except for the Inv case. The background pollers keep waiting on 15 and stop on
        ' 0.
        ReadPgHandle = -255
        Dim WStat As Com01Def.Com01Err
        Dim WSql As String
        Dim WdtView As DataSet = Nothing
        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            WSql = ""
            WSql &= "SELECT HWND "
            WSql &= "FROM C14_ACTIVE_PG "
            WSql &= "WHERE "
            WSql &= " HWND <> 0 AND "
            ' Single quotes are doubled so a quote in a value stays inside the SQL literal, e.g.
            ' O'K is written as 'O''K'.
            WSql &= " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            WSql &= " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            WSql &= " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            WdtView = New DataSet
            WStat = gcnnMain.ExecuteAdapter(WSql, WdtView, "")
            If WStat <> Com01Def.Com01Err.Nml Then
                If WStat = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ReadPgHandle = 0
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        sf.GetMethod.Name
            Exit Function
        Finally
            ' The DataSet is disposed whatever the outcome, and a failure while disposing is
            ' ignored so it cannot replace the function's result.
            Try
                If (WdtView IsNot Nothing) Then
                    WdtView.Dispose()
                    WdtView = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Runs on the worker thread and reports back only through e.Result and the shared
    ''' m_BgKick_WithWait fields, which the completion handlers read on the UI thread.
    ''' </summary>
    Private Sub bgwKick_WithWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork
        Dim WLogErrMsg As String = ""

        Try
            Select Case m_BgKick_WithWait.TaskType
                Case bgKickType.Self_TopPG_Send,
                     bgKickType.Self_TopPG_Recv
                    '自端末のトップ画面で前伝票転送待ち
                    Dim WCounter As Integer
                    ' Stays -255 if the loop leaves through Case Else, so RunWorkerCompleted
                    ' reports a failure.
                    e.Result = -255       'とりあえず失敗にしておく

                    '状態変更があるまで
                    WCounter = 0
                    ' Polls ReadPgHandle with Sleep(100) between reads: 0 ends the wait, 15 counts
                    ' one more try and anything else aborts. The counter exits after the 501st
                    ' result of 15, that is after about 501 pauses, and that exit also falls
                    ' through to e.Result = 0.
                    Do
                        Call Sleep(100)

                        Dim WPGHandle As Integer
                        ' Any message from ReadPgHandle lands in WLogErrMsg and is appended to
                        ' m_BgKick_WithWait.ErrMsg by the Finally block.
                        WPGHandle = ReadPgHandle(m_BgKick_WithWait.TargetPgId, WLogErrMsg)

                        Select Case WPGHandle
                            Case 0
                                Exit Do
                            Case 15
                                WCounter = WCounter + 1
                                If WCounter > 500 Then Exit Do
                            Case Else
                                Exit Sub
                        End Select

                    Loop

                    e.Result = 0        '成功
                Case Else
                    Dim WExecmdline As String
                    WExecmdline = m_BgKick_WithWait.ExeCmdLine

                    ' Blocks this worker until the started program ends. IsKickOk is True only
                    ' while it runs, and both flags are cleared after it exits. AfterBgwKick reads
                    ' these flags to decide whether the program ID registration must be released.
                    Dim proc As Process = Process.Start(m_BgKick_WithWait.ExeFullPath, WExecmdline)
                    '起動した
                    m_BgKick_WithWait.IsKickOk = True

                    proc.WaitForExit()
                    'ダウンした
                    m_BgKick_WithWait.IsKickOk = False
                    m_BgKick_WithWait.IsEntryOk = False
            End Select

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WLogErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                                sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                                sf.GetMethod.Name
            Exit Sub
        Finally
            If WLogErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= ControlChars.NewLine & ControlChars.NewLine
                End If
                m_BgKick_WithWait.ErrMsg &= WLogErrMsg
            End If
        End Try
    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The two Self_TopPG types only re-enable the form and, for a nonzero
    ''' result, show the collected ErrMsg or a default text. Every other task type is passed on to
    ''' RaiseEvent_AfterBgwKick.
    ''' </summary>
    Private Sub bgwKick_WithWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted
        Select Case m_BgKick_WithWait.TaskType
            Case bgKickType.Self_TopPG_Send,
                 bgKickType.Self_TopPG_Recv
                Dim WErrMsg As String = ""
                If CType(e.Result, Integer) <> 0 Then
                    '失敗
                    If m_BgKick_WithWait.ErrMsg <> "" Then
                        WErrMsg = m_BgKick_WithWait.ErrMsg
                    Else
                        WErrMsg = "バックグラウンド処理でエラーが発生しました。"
                    End If
                End If
                Me.Enabled = True

                If WErrMsg <> "" Then
                    MessageBox.Show(WErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            Case Else   '別PGキック
                RaiseEvent_AfterBgwKick()
        End Select
    End Sub

    '
    '機能：通常画面起動完了後の処理
    '
    '引数：PI_Sender:呼び元         I/O  Object
    '
    '戻値：なし
    '
    '備考：バックグラウンドから呼ぶ
    '
    Private Sub FRM_D01_001_AfterBgwKick(ByRef PI_Sender As Object) Handles Me.AfterBgwKick
        Dim WLogErrMsg As String = ""
        Dim bNoClose As Boolean = False

        Try
            ' Releases the program ID registration only when the entry flag is still set but the
            ' kick flag is not, as when the worker stopped before marking the launch. After a
            ' normal exit the worker has already cleared both flags, so nothing is done here.
            If m_BgKick_WithWait.IsEntryOk Then
                If m_BgKick_WithWait.IsKickOk Then
                    '起動し,ダウンしてない場合
                    'なにもしない
                Else
                    '起動できなかった場合
                    m_BgKick_WithWait.IsKickOk = False
                    m_BgKick_WithWait.IsEntryOk = False
                    ' A release failure is appended to the shared ErrMsg, and WLogErrMsg is then
                    ' emptied so the Finally block does not append the same text a second time.
                    FK01.FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, WLogErrMsg)
                    If WLogErrMsg <> "" Then
                        If m_BgKick_WithWait.ErrMsg <> "" Then
                            m_BgKick_WithWait.ErrMsg &= ControlChars.NewLine & ControlChars.NewLine
                        End If
                        m_BgKick_WithWait.ErrMsg &= WLogErrMsg
                        WLogErrMsg = ""
                    End If
                End If
            Else
                '起動してないからキックしようとしている場合
                'なにもしない
            End If

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WLogErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                                sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                                sf.GetMethod.Name
            Exit Sub
        Finally
            If WLogErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= ControlChars.NewLine & ControlChars.NewLine
                End If
                m_BgKick_WithWait.ErrMsg &= WLogErrMsg
            End If
            ' SubAfterKousinBtn is reached on every path here, and that method is where the
            ' collected m_BgKick_WithWait.ErrMsg gets shown.
            If (bNoClose = False) Then
                'バックグラウンド処理は終了しました
                SubAfterKousinBtn()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Puts the form back into a usable state after a save. It picks the next mode and focus target
    ''' from m_BgKousin.TaskType. In Finally it brings the form forward, sets focus and shows the
    ''' save and launch messages. SaiExpand gets the same mode change as Ok but skips every Ok-only
    ''' step.
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        Dim WlogErrMsg As String = ""
        Try
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.SaiExpand
                    'SaiExpand・・・変則。失敗ではないが、なお書きメッセージがある。

                    If (m_BgKousin.TaskType = bgKousinType.DataInsert) AndAlso (m_bCopyAddExMode) AndAlso (m_BgKousin.Result = bgKousinResult.Ok) Then
                        ' Only after a successful insert in copy-add mode is the user offered
                        ' deletion of the copy source. Yes switches to delete mode on
                        ' g_CopySetting.Old_MDATA_NO, and the Exit Sub still runs the Finally
                        ' block, so focus and messages are handled for this path as well.
                        If MessageBox.Show("複写元の伝票を削除しますか？" & vbCrLf & vbCrLf &
                                           "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbCrLf &
                                           "　しますので、そこで[更新]ボタンを押せば削除されます。）",
                                           C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            SubChangeMode(MyMode.Delete_1)
                            m_Target.MDATA_NO = g_CopySetting.Old_MDATA_NO
                            SubModeEdit_2(MyMode.Delete_2, True)
                            Exit Sub
                        End If
                    End If

                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert     'DataInsert
                            SubChangeMode(MyMode.Add_1)     '登録用初期設定

                            '登録成功した場合
                            If m_BgKousin.Result = bgKousinResult.Ok Then

                                ' 伝票日付は引き継ぐ
                                m_KjnDate.DefaultDenYmd = m_MitNew.DEN_YMD
                                ' The target number is reset to 0 only on Ok, and only after
                                ' SubChangeMode(Add_1) has already run.
                                m_Target.MDATA_NO = 0
                            End If

                            '入力方式が入力のときは、先頭項目に戻る
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then

                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    ' Pre-fills the next number: MIT_NO 1005 puts 1006 in
                                    ' txtMitNo, and Modified is set back to False so the box
                                    ' counts as unedited. Focus then goes to txtTokskCd rather
                                    ' than the number, whether or not the save was Ok.
                                    txtMitNo.Text = CInt(m_MitNew.MIT_NO) + 1
                                    txtMitNo.Modified = False
                                End If

                                m_BgKousin.FocusCtl = txtTokskCd
                            Else
                                ' Under the Nyuryoku method the number is typed by hand, so focus
                                ' returns to txtMitNo.
                                m_BgKousin.FocusCtl = txtMitNo
                            End If
                        Case bgKousinType.DataUpdate     'DataUpdate
                            SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtMitNo
                        Case bgKousinType.DataDelete     'DataDelete
                            SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtMitNo
                    End Select
            End Select


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WlogErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                                sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                                sf.GetMethod.Name
            Exit Sub
        Finally
            '起動
            Call FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            ' These steps also run after an exception or after the copy-delete Exit Sub, so the
            ' form is shown and re-enabled on those paths too.
            Me.Show()
            Me.Enabled = True

            Try
                ' A FocusRow other than -1 selects a grid cell: the editor is closed, the grid is
                ' focused and the editor is reopened at FocusRow and FocusCol. Otherwise FocusCtl
                ' gets focus if it is set and enabled. FocusCtl is cleared afterwards so it is not
                ' reused after the next save, and any focus error is ignored.
                If m_BgKousin.FocusRow <> -1 Then
                    Call HideEditor(False)
                    spd1.Focus()
                    Call ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)

                ElseIf m_BgKousin.FocusCtl IsNot Nothing AndAlso
                       m_BgKousin.FocusCtl.Enabled Then
                    m_BgKousin.FocusCtl.Focus()
                End If

                m_BgKousin.FocusCtl = Nothing
            Catch ex2 As Exception
            End Try

            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Launch errors from m_BgKick_WithWait.ErrMsg come first, then any exception text from
            ' this method after a blank line, all shown in one message box.
            If WlogErrMsg = "" Then
                WlogErrMsg = m_BgKick_WithWait.ErrMsg
            ElseIf m_BgKick_WithWait.ErrMsg <> "" Then
                WlogErrMsg = m_BgKick_WithWait.ErrMsg & ControlChars.NewLine & ControlChars.NewLine & WlogErrMsg
            End If

            If WlogErrMsg <> "" Then
                MessageBox.Show(WlogErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '更新が実行されていた場合
            If m_bAutoDenpyoBox AndAlso m_BgKousin.Result = bgKousinResult.Ok Then
                '常に自動表示 or f4_Mode時
                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                    ' Calls the txtMitNo_KeyDown handler with an F4 key. This happens only when
                    ' m_bAutoDenpyoBox is set, the save result was Ok and the mode is now Edit_1
                    ' or Delete_1.
                    Call txtMitNo_KeyDown(Me.txtMitNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                End If
            End If
        End Try
    End Sub
    '
    '機能：メニュー以外のPGをキックする(前伝票転送待ちなし)
    '
    '引数：PI_MstPgName     I    キックするPGの画面名
    '      PI_MstPgId       I    キックするPGのPGID
    '      PI_MstExeName    I    キックするPGのEXE名称
    '      PI_Cd            I    キーとなる変数
    '
    '戻値：なし(エラーの場合は,エラーメッセージを表示してExitする)
    '
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String,
                               ByVal PI_MstPgId As String, ByVal PI_MstExeName As String,
                               ByVal PI_Cd As String)
        Dim WErrMsg As String = ""
        Dim WExeStat As Integer             '戻り値
        Dim WExeName As String = ""         'EXE名称
        Dim WExeParam As String = ""        '起動パラメタ
        Dim WHndPgid As String = ""         '起動中PG取得用:PGID
        Dim WHndPgnm As String = ""         '起動中PG取得用:PG名称
        Dim bPgidEntry As Boolean = False   'Entry済フラグ
        Dim bKickOf As Boolean = False      'Kick済フラグ
        Dim bNoClose As Boolean = False
        Dim WhWnd As IntPtr

        Try
            ' Starts another program without waiting for it. It disables the form, checks the
            ' target is not displayed, registers its program ID, starts the EXE and hands the wait
            ' to bgwKick_NoWait. bNoClose becomes True only once the worker has started; from then
            ' on bgwKick_NoWait_RunWorkerCompleted re-enables the form instead of this Finally
            ' block.
            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            '初期処理
            Me.Enabled = False

            'EXE名とパラメタを作成する
            Call Com05_PathBuild(gstrExeDirNm, PI_MstExeName, WExeName)
            ' Builds a space-separated argument list: company code, input user, terminal, terminal
            ' name, call mode 0 and the trimmed key code. For example, values 01, U1, T1, N1 and
            ' key 123 give "01 U1 T1 N1 0 123".
            WExeParam = gstrKaiCd & " "          ' 会社コード
            WExeParam &= gstrInpMan & " "        ' 入力者
            WExeParam &= gstrTanmatu & " "       ' 端末名称
            WExeParam &= gstrTanmatuName & " "   ' 担当者１
            WExeParam &= CStr(0) & " "   ' 呼出しモード(0:メニュー 1:通常画面)
            WExeParam &= PI_Cd.Trim   ' キーコード


            '前画面が表示中でないことをチェックする

            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", WErrMsg) <> 0 Then
                Exit Sub
            End If

            '前の画面を戻す
            WhWnd = Me.Handle
            ' Brings this form back to the front after the check, which may have raised the
            ' target's window.
            If FK01.FK01_FncToTopGamen(WhWnd, WErrMsg) < 0 Then
                Exit Sub
            End If

            Dim WpiGid As String

            WpiGid = PI_MstPgId

            '他端末では起動していないか？起動している場合は取得する
            WExeStat = FK01.FK01_FncEntry_PGID(WpiGid, WHndPgid, WHndPgnm, WErrMsg, False)

            If WExeStat <> 0 Then
                If WExeStat > 0 Then
                    WErrMsg = "他の端末で 『" & WHndPgnm & "』 が起動されているため、" & ControlChars.CrLf &
                              "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' From here on, a failure must release the registration. The Finally block does this
            ' when bPgidEntry is set and bKickOf is not.
            bPgidEntry = True

            ' 待つ必要なしの起動を行う
            Dim proc As Process = Process.Start(WExeName, WExeParam)
            If proc Is Nothing Then
                WErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Sub
            End If

            bKickOf = True
            ' Only the Process object is disposed; the started program keeps running.
            proc.Dispose()

            ' バックグラウンドキック
            bgwKick_NoWait.RunWorkerAsync()

            bNoClose = True

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        sf.GetMethod.Name
            Exit Sub
        Finally
            ' On every failure path the form is brought forward, re-enabled and the message shown
            ' before the registration is released. A release failure reuses WErrMsg for its own
            ' message.
            If (bNoClose = False) Then
                '前の画面を戻す
                WhWnd = Me.Handle
                Call FK01.FK01_FncToTopGamen(WhWnd, "")

                Me.Enabled = True

                If WErrMsg <> "" Then
                    MessageBox.Show(WErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                If bPgidEntry AndAlso bKickOf = False Then
                    WExeStat = FK01.FK01_FncClear_PGID(PI_MstPgId, WErrMsg)
                    If WExeStat <> 0 Then
                        MessageBox.Show(WErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same polling as the wait types of bgwKick_WithWait: Sleep(100) between reads, stop
    ''' on 0, up to 501 results of 15, and abort on anything else, leaving e.Result at -255.
    ''' ReadPgHandle writes its message straight into m_BgKick_NoWait.ErrMsg. That field is cleared
    ''' first so text from an earlier launch is not reported.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork
        Try
            e.Result = -255       'とりあえず失敗にしておく
            m_BgKick_NoWait.ErrMsg = ""

            '状態変更があるまで
            Dim WCounter As Integer
            WCounter = 0
            Do
                Call Sleep(100)

                Dim WPGHandle As Integer
                WPGHandle = ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)

                Select Case WPGHandle
                    Case 0
                        Exit Do
                    Case 15
                        WCounter = WCounter + 1
                        If WCounter > 500 Then Exit Do
                    Case Else
                        Exit Sub
                End Select

            Loop

            e.Result = 0        '成功

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            m_BgKick_NoWait.ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                                sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                                sf.GetMethod.Name
        End Try
    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' Shows a failure message for a nonzero worker result, preferring the text the worker
    ''' collected. The form is re-enabled only for Mst_NoWait, the type KickMstExe_NoWait sets when
    ''' it leaves the form disabled.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        Dim WErrMsg As String = ""

        Try
            If CType(e.Result, Integer) <> 0 Then
                '失敗
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    WErrMsg = m_BgKick_NoWait.ErrMsg
                Else
                    WErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                                sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                                sf.GetMethod.Name
            Exit Sub
        Finally
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            If WErrMsg <> "" Then
                MessageBox.Show(WErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '機能：即時プレビュー起動,見積
    '
    '引数：なし
    '
    '戻値：なし
    '
    Private Sub Sokuden_Mit()
        Dim WErrMsg As String = ""
        Dim WBgPreviewOn As String = ""

        Try
            Call FK01.FK01_WriteOpeLog("発行", "見積書, 見積No: " & txtMitNo.Text)

            WBgPreviewOn = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, "FRM_DL01_001", "SokudenPreviewOn", WBgPreviewOn)

            ' With SokudenPreviewOn equal to "0", printing runs on a new thread through
            ' Sokuden_Mit_NoWait, so this method returns at once. Any other value runs
            ' PrintJikko_DL01 here, passing Me, and its message is shown in Finally.
            If WBgPreviewOn = "0" Then
                '即時プレビュー(バックグラウンド)OFF

                If m_BgPrint_Mit IsNot Nothing Then
                    ' Setting the field to Nothing only drops the reference; a thread started
                    ' earlier keeps running.
                    m_BgPrint_Mit = Nothing
                End If

                m_BgPrint_Mit = New Thread(New ThreadStart(AddressOf Sokuden_Mit_NoWait))
                m_BgPrint_Mit.Start()
            Else
                '即時プレビュー(バックグラウンド)ON
                Call PrintJikko_DL01(Me, m_MitNew.MDATA_NO, False, WErrMsg)

            End If
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                                sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                                sf.GetMethod.Name
            Exit Sub
        Finally
            If WErrMsg <> "" Then
                MessageBox.Show(WErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '
    '機能：即時プレビュー起動，見積
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：別スレッドで呼ばれる
    '
    Private Sub Sokuden_Mit_NoWait()
        Dim WErrMsg As String = ""

        Try
            ' m_OnPrint_MitLst stays True for the whole print and is reset in Finally even on
            ' error. Nothing is passed where Sokuden_Mit passes Me, since this method runs on the
            ' thread Sokuden_Mit starts.
            m_OnPrint_MitLst = True

            Call PrintJikko_DL01(Nothing, m_MitNew.MDATA_NO, False, WErrMsg)

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                                sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                                sf.GetMethod.Name
            Exit Sub
        Finally
            If WErrMsg <> "" Then
                MessageBox.Show(WErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            m_OnPrint_MitLst = False

        End Try
    End Sub
    Private Sub SetMyTitleMenu()
        Dim WErrMsg As String = ""

        Try

            ' Starts from the items FK01_SetTitleMenu puts in titleMenu, then adds three top-level
            ' items; the last of them holds five sub-items.
            Call FK01.FK01_SetTitleMenu(titleMenu)

            Dim mmnu_Zen As New ToolStripMenuItem()
            mmnu_Zen.Text = "前伝票(&J)"
            titleMenu.Items.Add(mmnu_Zen)

            Dim mmnu_Ato As New ToolStripMenuItem()
            mmnu_Ato.Text = "後伝票(&K)"
            titleMenu.Items.Add(mmnu_Ato)

            Dim mmnu_Other As New ToolStripMenuItem()
            mmnu_Other.Text = "その他(&O)"
            titleMenu.Items.Add(mmnu_Other)

            Dim mmnu_SaiSansyomi As New ToolStripMenuItem()
            mmnu_SaiSansyomi.Text = "得意先債権情報を表示(&U)"
            mmnu_Other.DropDownItems.Add(mmnu_SaiSansyomi)

            Dim mmnu_DenpyoSettei As New ToolStripMenuItem()
            mmnu_DenpyoSettei.Text = "伝票設定(&D)"
            mmnu_Other.DropDownItems.Add(mmnu_DenpyoSettei)

            Dim mmnu_FontBig As New ToolStripMenuItem()
            mmnu_FontBig.Text = "フォントサイズ大(&B)"
            mmnu_Other.DropDownItems.Add(mmnu_FontBig)

            Dim mmnu_FontSmall As New ToolStripMenuItem()
            mmnu_FontSmall.Text = "フォントサイズ小(&S)"
            mmnu_Other.DropDownItems.Add(mmnu_FontSmall)

            Dim mmnu_ColWidthClear As New ToolStripMenuItem()
            mmnu_ColWidthClear.Text = "明細列幅クリア(&W)"
            mmnu_Other.DropDownItems.Add(mmnu_ColWidthClear)


            ' Hooks TitleMenuItem_Click to every top-level ToolStripMenuItem, including those
            ' FK01_SetTitleMenu added, and to their direct drop-down items. Deeper levels are not
            ' hooked, and parent items such as その他 receive the handler as well.
            For i As Integer = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(i) Is System.Windows.Forms.ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim WTitleMenu As ToolStripMenuItem = titleMenu.Items(i)
                    For j As Integer = 0 To WTitleMenu.DropDownItems.Count - 1
                        AddHandler WTitleMenu.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        sf.GetMethod.Name
        Finally
            If WErrMsg <> "" Then
                MessageBox.Show(WErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
End Class
