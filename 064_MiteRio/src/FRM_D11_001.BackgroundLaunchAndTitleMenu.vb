' Starts a separate master program without blocking this screen, prints the delivery invoice for
' the quick-slip button, controls the quick-slip checkbox, builds and dispatches the title menu,
' switches the slip's billing code, and applies saved display settings. A master launch runs in
' stages. KickMstExe_NoWait disables the form, registers exclusive use and starts the process. It
' then runs bgwKick_NoWait, whose DoWork polls ReadPgHandle until the master reports in, and
' RunWorkerCompleted re-enables the form and shows any error. These stages share state through
' m_BgKick_NoWait (TaskType, TargetPgId, ErrMsg). SetMyTitleMenu and TitleMenuItem_Click must use
' identical item texts, because clicks without a Tag are dispatched by text.
Option Strict On

Imports FarPoint.Win.Spread         'SPREAD
Imports FarPoint.Win.Spread.CellType
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "バックグラウンド処理"

    '----------------------------------------------------------------------
    '処理名　：処理開始（マスタ起動）
    '
    '機能　　：なにもせず、すぐ終わる　←　初期表示画面の上に、起動タスクボタンを表示するため
    '
    '返り値　：なし
    '
    '備考　　：
    '----------------------------------------------------------------------
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, ByVal PI_MstPgId As String, ByVal PI_MstExeName As String, ByVal PI_Cd As String)

        ' Collects the first error met; the Finally block shows it only when the background
        ' watcher was never started.
        Dim strErrMsg As String = ""                     'エラーメッセージ
        Dim intRtn As Integer                   'メソッド戻り値
        Dim strExePath As String = ""                    '起動モジュールフルパス
        Dim strArgs As String = ""                       'コマンドライン引数
        Dim strTopPgId As String = ""                   '最上位に移行する画面を起動した画面ID
        Dim strTopPgNm As String = ""                 '　　　〃　　　　　　　　　　　　の名称
        ' These three flags record how far the launch got, and Finally uses them to decide what to
        ' undo: exclusivity is released only when it was registered but no process started.
        Dim bolFncEntry As Boolean = False               'ファンクションＩＤ登録フラグ
        Dim bolStart As Boolean = False                  'マスタ起動完了フラグ
        Dim bolGetExitCode As Boolean = False            '終了コード取得完了（バックグラウンド処理起動）フラグ
        Dim hWnd As IntPtr                              'ウィンドウハンドル

        Try

            'バックグラウンド機能情報の初期化
            With m_BgKick_NoWait
                ' Resets the shared launch state before reuse. TaskType Mst_NoWait is what
                ' RunWorkerCompleted checks before re-enabling the form.
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                ' TargetPgId is read by DoWork on the worker thread to find the master's handle.
                .TargetPgId = PI_MstPgId
            End With

            '初期設定
            Me.Enabled = False      'メニューバーなど、全てのコントロールを使用不可とする　（マスタ起動はSHELLを使用しているため、フォームが表示された状態になってしまうため、）

            'マスタモジュールの作成
            Call Com05_PathBuild(gstrExeDirNm, PI_MstExeName, strExePath)      '起動モジュールフルパス
            ' The values are joined with single spaces in a fixed order (company, input person,
            ' terminal, terminal name, a literal 0, trimmed code), so the launched program must
            ' read them by position.
            strArgs = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & 0 & " " & PI_Cd.Trim() 'コマンドライン引数

            '▼ 排他内で行っていた処理 ----------------------------------------

            '他の端末で起動中のポップアップ画面があればエラー
            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErrMsg) <> 0 Then Exit Try

            'マスタ起動時に退避する最上位画面を特定する
            hWnd = Me.Handle
            ' A negative return aborts; Exit Try reaches Finally with bolGetExitCode still False,
            ' so the form is re-enabled there.
            If FK01_FncToTopGamen(hWnd, strErrMsg) < 0 Then Exit Try

            '新しいファンクションを模擬的に起動し、排他チェック（ESCで取り消し）
            'ポップアップPG起動可
            intRtn = FK01_FncEntry_PGID(PI_MstPgId, strTopPgId, strTopPgNm, strErrMsg, False)
            ' Any nonzero return aborts the launch. A negative value keeps the message set by
            ' FK01_FncEntry_PGID.
            If intRtn <> 0 Then
                ' A positive value means another terminal holds the program, so a message is built
                ' from the holder's name returned in strTopPgNm.
                If intRtn > 0 Then
                    strErrMsg = "他の端末で 『" & strTopPgNm & "』 が起動されているため、" & vbCrLf & _
                        "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                End If
                Exit Try
            End If
            ' Set only after registration succeeds, so Finally knows to release it if the process
            ' does not start.
            bolFncEntry = True

            'マスタ起動
            If Process.Start(strExePath, strArgs) Is Nothing Then
                ' Process.Start returns Nothing when no new process resource is started, and this
                ' is treated as a failed launch.
                strErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Try
            End If
            ' From here on the master is running, so Finally no longer releases exclusivity even
            ' if starting the worker throws.
            bolStart = True

            'バックグラウンド処理機能を起動（起動したマスタの状況を監視する）
            bgwKick_NoWait.RunWorkerAsync()
            ' Once the worker is running, restoring the screen and re-enabling the form become
            ' RunWorkerCompleted's job, and Finally skips its rollback.
            bolGetExitCode = True

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method where the exception was caught.
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name

        Finally

            ' Runs on every exit path; the block undoes the launch steps only when the watcher was
            ' not started.
            If bolGetExitCode = False Then

                '---------------------
                '異常終了
                '---------------------

                '最上位の表示画面を復元
                hWnd = Me.Handle
                ' Restores the top screen chosen earlier. An empty error argument is passed and
                ' the return value is ignored, because the form must be re-enabled anyway.
                Call FK01_FncToTopGamen(hWnd, "")
                Me.Enabled = True       'マスタ起動により無効になっていたコントロールを再び使用可能にする

                'エラーメセージ表示
                If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                '排他登録後にマスタが起動されていない場合、排他登録を取消
                If bolFncEntry = True AndAlso bolStart = False Then
                    ' Releasing the registration reuses strErrMsg, and a second message box
                    ' appears only if the release itself fails.
                    intRtn = FK01_FncClear_PGID(PI_MstPgId, strErrMsg)      '排他登録を取消
                    If intRtn <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

            End If

        End Try

    End Sub

    '----------------------------------------------------------------------
    '処理名　：即伝ボタン押下時納品請求書印刷処理
    '
    '機能　　：即伝ボタン押下時の納品請求書を印刷
    '
    '返り値　：なし
    '
    '備考　　：
    '----------------------------------------------------------------------
    Private Sub Sokuden_Nhn_NoWait()

        Dim strErrMsg As String = ""                        'エラーメッセージ
        Dim strPreview As String = ""                       '画面設定情報（プレビュー機能の使用有無）

        Try

            '納品書の印刷プレビューがOnになっている場合、印刷プレビュー画面起動
            FK01_WriteOpeLog("発行", "納品請求書, 売上No: " & txtDenNo.Text)

            '画面項目の印刷プレビューがＯｎである場合、プレビュー起動
            strPreview = ""
            ' Reads SokudenPreviewOn from this program's ini file. Only the exact value "0" skips
            ' the preview; any other value takes the preview path on the UI thread.
            Com05_IniGet(gstrMyPgIniFullPath, "FRM_DL11_001", "SokudenPreviewOn", strPreview)
            If strPreview = "0" Then
                'プレビューは使用しない
                If m_BgPrint_Nouhin IsNot Nothing Then
                    ' Dropping the old reference does not stop a thread that is still printing, so
                    ' each press starts its own thread.
                    m_BgPrint_Nouhin = Nothing
                End If
                m_BgPrint_Nouhin = New Threading.Thread(AddressOf NouhinHakko)
                ' Printing runs in NouhinHakko on a separate thread so the form stays responsive
                ' while the slip prints.
                m_BgPrint_Nouhin.Start()
            Else
                'プレビューを起動し、印刷処理を行う
                MDL_DL11_001.PrintJikko_DL11(Me, 0, m_UriNew.DATA_NO, False, strErrMsg)
            End If

        Catch ex As Exception
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name
        Finally

            'エラーメセージ表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    '----------------------------------------------------------------------
    '処理名　：即伝ボタン押下時納品請求書印刷処理（バックグラウンド処理を想定）
    '
    '機能　　：即伝ボタン押下時の納品請求書を印刷
    '
    '返り値　：なし
    '
    '備考　　：
    '----------------------------------------------------------------------
    Private Sub NouhinHakko()

        Dim strErrMsg As String = ""                        'エラーメッセージ

        ' No owner form is passed because this runs off the UI thread. The slip number is read
        ' from m_UriNew when the thread runs, not when the button was pressed.
        Try

            'プレビューは使用しない
            MDL_DL11_001.PrintJikko_DL11(Nothing, 0, m_UriNew.DATA_NO, False, strErrMsg)

        Catch ex As Exception
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name
        Finally

            'エラーメセージ表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    '----------------------------------------------------------------------
    '処理名　：処理開始
    '
    '機能　　：処理開始を行う（処理は別スレッドで行う。）
    '
    '返り値　：なし
    '
    '備考　　：
    '----------------------------------------------------------------------
    Private Sub bgwKick_NoWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        Try

            ' Preset to failure, so an Exit Sub on an unexpected return code or a caught exception
            ' is reported to RunWorkerCompleted as -255.
            e.Result = -255

            'マスタ起動待ち
            m_BgKick_NoWait.ErrMsg = ""
            ' Counts only "not yet registered" answers from ReadPgHandle.
            Dim intCount As Integer = 0
            Do

                'マスタが起動されるまで待機
                Sleep(100)

                ' Polls the master's registered handle after each Sleep(100). 0 means the master
                ' is up, 15 means not yet, and anything else ends the wait with ErrMsg as set by
                ' ReadPgHandle.
                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)

                    Case 0
                        'マスタ起動済み
                        Exit Do

                    Case 15

                        'マスタが起動されるまでループ処理を行う
                        intCount += 1
                        ' After 500 "not yet" answers (500 × Sleep(100) plus the call time), the
                        ' loop stops waiting.
                        If intCount > 500 Then
                            'マスタ起動できないままだった場合、終了
                            Exit Do
                        End If

                    ' Leaves e.Result at -255, so the completion handler shows an error.
                    Case Else
                        '異常
                        Exit Sub

                End Select

            Loop

            e.Result = 0        '処理成功

        Catch ex As Exception
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            ' ErrMsg is written here on the worker thread and read in RunWorkerCompleted on the UI
            ' thread, after the worker has finished.
            m_BgKick_NoWait.ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name
        End Try

    End Sub

    '----------------------------------------------------------------------
    'プログレスが変更された時に発生
    '
    '機能　　：メインスレッドに処理の途中経過を伝える
    '
    '----------------------------------------------------------------------
    Private Sub bgwKick_NoWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

    End Sub

    '----------------------------------------------------------------------
    'BackgoundWorkerの処理が終了した時に発生
    '
    '機能　　：処理の終了を表示する
    '
    '----------------------------------------------------------------------
    Private Sub bgwKick_NoWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted

        Dim strMsg As String = ""

        Try

            ' DoWork catches its own exceptions and always sets Result first, so reading e.Result
            ' here does not rethrow a worker exception.
            If CInt(e.Result) <> 0 Then
                ' The worker's own message is preferred, and the generic text covers a failure
                ' that left ErrMsg empty.
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    strMsg = m_BgKick_NoWait.ErrMsg
                Else
                    strMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name
        Finally

            'ボタン操作可　（マスタ起動中は保存ボタンなどは使用不能としている）
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then Me.Enabled = True

            ' The form, disabled by KickMstExe_NoWait, is re-enabled just above, before this
            ' message box appears, so an error never leaves the screen locked.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

    '----------------------------------------------------------------------
    '処理名　：処理状況明細部を警告状態にする
    '
    '機能　　：受領書などを発行していない明細が一件でもある場合、警告値とする
    '
    '返り値　：なし
    '
    '備考　　：
    '----------------------------------------------------------------------
    Private Sub SetPrintCheck(ByVal PI_check_Init As Boolean)

        Dim strErrMsg As String = ""             'エラーメッセージ

        Try

            ' The quick-slip checkbox is hidden and unchecked when editing is not permitted or the
            ' mode is neither Add_2 nor Edit_2.
            If m_GamenKyoka.EditValue = False OrElse (m_Mode <> MyMode.Add_2 AndAlso m_Mode <> MyMode.Edit_2) Then

                '即伝
                chkSokudenNhn.Checked = False       'チェックオフ
                chkSokudenNhn.Visible = False       '非表示　

            Else

                '納品書-------------------------------------------------------------------------------------------------------------

                'チェックボックスの初期値をセット
                With chkSokudenNhn
                    'Check表示可？
                    .Visible = FK01_Kengen_CanUse(m_nKyokaKbn_NhnLst) AndAlso
                                                  CInt(cboSimeType.SelectedItem.Tag) = genmSimeType.Tudo
                    'Checkオン？
                    If .Visible = False Then
                        ' The box is visible only when FK01_Kengen_CanUse allows
                        ' m_nKyokaKbn_NhnLst and the selected closing type's Tag equals
                        ' genmSimeType.Tudo. A hidden box is always forced off.
                        .Checked = False                    '非表示のときに、OFF
                    Else
                        ' PI_check_Init True clears the box; False keeps whatever the user already
                        ' ticked.
                        If PI_check_Init = True Then
                            .Checked = False                '初期化を行うときに、OFF
                        Else
                            '現在値を維持
                        End If
                    End If

                End With

            End If

        Catch ex As Exception
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name
        Finally

            'エラーメセージ表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '----------------------------------------------------------------------
    '処理名　：固有タイトルメニュー作成処理
    '
    '機能　　：固有のタイトルメニューを作成する
    '
    '返り値　：なし
    '
    '備考　　：特になし
    '----------------------------------------------------------------------
    Private Sub SetMyTitleMenu()

        Dim strErrMsg As String = ""                         'エラーメッセージ

        Try

            ' Items added here get no Tag, so their clicks reach the text-based Select Case in
            ' TitleMenuItem_Click rather than FK01_OpenPg.
            Dim tmi1 As ToolStripMenuItem

            '画面共通のタイトルメニュー作成処理
            Call FK01_SetTitleMenu(titleMenu)

            'メニューの追加
            '１番目       前伝票（&J)
            tmi1 = New ToolStripMenuItem
            ' Each Text value, mnemonic included, must match a Case label in TitleMenuItem_Click
            ' exactly, or the click does nothing.
            tmi1.Text = "前伝票(&J)"
            titleMenu.Items.Add(tmi1)

            '２番目       後伝票（&K)
            tmi1 = New ToolStripMenuItem
            tmi1.Text = "後伝票(&K)"
            titleMenu.Items.Add(tmi1)

            '３番目       その他(&O)
            Dim tmiSonota As New ToolStripMenuItem
            tmiSonota.Text = "その他(&O)"
            titleMenu.Items.Add(tmiSonota)

            '分類中メニュー
            Dim tmiSonota1 As ToolStripMenuItem

            '得意先債権情報を表示

            tmiSonota1 = New ToolStripMenuItem
            tmiSonota1.Text = "得意先債権情報を表示(&U)"
            tmiSonota.DropDownItems.Add(tmiSonota1)

            '伝票設定（&D）
            tmiSonota1 = New ToolStripMenuItem
            tmiSonota1.Text = "伝票設定(&D)"
            tmiSonota.DropDownItems.Add(tmiSonota1)

            'フォントサイズ大（&B）
            tmiSonota1 = New ToolStripMenuItem
            tmiSonota1.Text = "フォントサイズ大(&B)"
            tmiSonota.DropDownItems.Add(tmiSonota1)

            'フォントサイズ小（&S）
            tmiSonota1 = New ToolStripMenuItem
            tmiSonota1.Text = "フォントサイズ小(&S)"
            tmiSonota.DropDownItems.Add(tmiSonota1)

            '明細列幅クリア(&W)
            tmiSonota1 = New ToolStripMenuItem
            tmiSonota1.Text = "明細列幅クリア(&W)"
            tmiSonota.DropDownItems.Add(tmiSonota1)

            '請求先コード確認・変更
            tmiSonota1 = New ToolStripMenuItem
            tmiSonota1.Text = "請求先コード確認・変更(&Q)"
            tmiSonota.DropDownItems.Add(tmiSonota1)

            ' Wires every top-level menu item, including those added by FK01_SetTitleMenu, and
            ' their direct drop-down items to one handler. Deeper levels are not wired, and each
            ' call adds the handlers again.
            For cnt As Integer = 0 To titleMenu.Items.Count - 1

                If TypeOf titleMenu.Items(cnt) Is ToolStripMenuItem Then
                    'メニュー項目への共通イベントの定義
                    AddHandler CType(titleMenu.Items(cnt), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    Dim tmi As ToolStripMenuItem = CType(titleMenu.Items(cnt), ToolStripMenuItem)
                    ' Drop-down items are wired as ToolStripItem, and the handler then casts the
                    ' sender to ToolStripMenuItem.
                    For cnt2 As Integer = 0 To tmi.DropDownItems.Count - 1
                        AddHandler tmi.DropDownItems(cnt2).Click, AddressOf TitleMenuItem_Click
                    Next

                End If

            Next

        Catch ex As Exception
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name
        Finally

            'エラーメセージ表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '----------------------------------------------------------------------
    '処理名　：タイトルメニュー項目　クリック時のイベント処理
    '
    '機能　　：クリックされたメニュー項目のイベントを実行する
    '
    '返り値　：なし
    '
    '備考　　：特になし
    '----------------------------------------------------------------------
    Private Sub TitleMenuItem_Click(ByVal sender As Object, _
                                    ByVal e As System.EventArgs)
        Dim strErrMsg As String = ""             'エラーメッセージ

        Try

            ' A sender that is not a ToolStripMenuItem throws here, and the exception is caught
            ' and shown as an error message.
            Dim tmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            ' A tagged item opens the program named by its Tag and skips the text dispatch below.
            If tmi.Tag IsNot Nothing Then

                'ファンクションキー⇔メニュー対応1対1に対する処理
                Me.Cursor = Cursors.WaitCursor
                FK01_OpenPg(CStr(tmi.Tag))                'ファンクションキー⇔メニュー対応1対1に対する処理
                ' Blocks the UI thread for one second under the wait cursor while the opened
                ' function starts.
                Threading.Thread.Sleep(1000)              'ファンクションを起動しきる間強制待機
                Me.Cursor = Cursors.Default
                Exit Try

            End If

            ' Dispatch is by the displayed text, mnemonic included, as set in SetMyTitleMenu.
            Select Case tmi.Text

                Case "得意先債権情報を表示(&U)"    '得意先売掛情報を呼び出し

                    Me.Cursor = Cursors.WaitCursor
                    GetSaikenInfo(True, Nothing)        '得意先債権情報を呼び出し
                    Threading.Thread.Sleep(1000)              'ファンクションを起動しきる間強制待機
                    Me.Cursor = Cursors.Default

                ' The editor is hidden and the DelChk cell of the current row is made active
                ' before the modal settings dialog opens. Any result other than OK leaves the
                ' layout unchanged.
                Case "伝票設定(&D)"         '伝票設定呼び出し

                    'Hide状態にする
                    HideEditor(True)

                    'セル選択
                    spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(fldId.DelChk).Retu)

                    '伝票設定画面 呼び出し
                    Dim frm As New FRM_D11_005
                    If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Select
                    '表示の再設定
                    ChangeFromSettei_Hyoji()
                    ' The header panel is shrunk only when it is visible and the mode is Add_2,
                    ' Delete_2 or Edit_2, and this happens between the display and function
                    ' updates.
                    If grpHd.Visible = True AndAlso (m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 OrElse m_Mode = MyMode.Edit_2) Then
                        ShrinkHeaderPanel(strErrMsg)
                    End If
                    ChangeFromSettei_Kinou()

                Case "フォントサイズ大(&B)"

                    ' Steps the font size by one point from the current form font, in either
                    ' direction.
                    ChangeFromSettei_FontSize(Me.Font.Size + 1)

                Case "フォントサイズ小(&S)"
                    ChangeFromSettei_FontSize(Me.Font.Size - 1)

                Case "明細列幅クリア(&W)"
                    SetspdWidthClear()

                Case "前伝票(&J)"
                    ' 0 moves to the previous slip and 1 to the next.
                    MoveDenpyo(0)

                Case "後伝票(&K)"
                    MoveDenpyo(1)

                ' Three outcomes: matching codes only show the code; different codes without edit
                ' or DB-update permission show both codes; otherwise the user is asked whether to
                ' switch to the customer master's code.
                Case "請求先コード確認・変更(&Q)"

                    '編集対象の伝票の請求先と得意先マスタの請求先が異なる場合、編集対象の伝票の請求先コードを得意先マスタの請求先コードに変更する
                    If m_UriOld.SEQSK_CD.Trim() = m_Toksk.SEQSK_CD.Trim Then
                        '請求先コードが一致している場合
                        MessageBox.Show("この伝票の請求先コードは [ " & _
                                        m_UriOld.SEQSK_CD.Trim & _
                                        " ] です。", _
                                        "請求先コード確認・変更", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Information)
                    ElseIf m_GamenKyoka.EditValue = False OrElse m_GamenKyoka.DbKousin = False Then
                        '売上データの更新が許可されてない場合
                        MessageBox.Show("この伝票の請求先コードは [ " & _
                                        m_UriOld.SEQSK_CD.Trim & _
                                        " ] です。" & vbCrLf & _
                                        "得意先マスタに設定されている請求先コードは [ " & _
                                        m_Toksk.SEQSK_CD.Trim & _
                                        " ] です。", _
                                        "請求先コード確認・変更", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Information)
                    Else
                        '請求先コードが異なる場合、請求先コードを変更するかどうか尋ねる
                        If MessageBox.Show("この伝票の請求先コードは [ " & _
                                        m_UriOld.SEQSK_CD.Trim & _
                                        " ] です。" & vbCrLf & _
                                        "得意先マスタに設定されている請求先コード [ " & _
                                        m_Toksk.SEQSK_CD.Trim & _
                                        " ] に変更しますか？", _
                                        "請求先コード確認・変更", _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                            'はいが選択された場合
                            If ChangeSeqskCd(strErrMsg) < 0 Then Exit Select

                            ' ChangeSeqskCd changes only the in-memory slip, so the change is not
                            ' stored until the user presses the update button.
                            MessageBox.Show("請求先コードを変更しました。「更新」ボタンをクリックしてデータを登録してください。", _
                                            "請求先コード確認・変更", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Information)
                        End If

                    End If

            End Select

        Catch ex As Exception
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name
        Finally

            'エラーメセージ表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '----------------------------------------------------------------------
    '処理名：請求先コード変更処理
    '
    '機能：請求先コードを変更する
    '
    '返り値：
    '   0:正常
    '  -255:エラー
    '
    '機能説明：
    '   
    '----------------------------------------------------------------------
    Private Function ChangeSeqskCd(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every early return, and only a full run sets it to 0.
        Dim result As Integer = -255
        Dim ret As Integer

        PO_ErrMsg = ""

        ' The new billing code is assigned before the lookup, so it stays assigned even when the
        ' lookup fails and -255 is returned.
        m_UriNew.SEQSK_CD = m_Toksk.SEQSK_CD.Trim()

        '請求先レコードの取得-----------------------------------------------------------------------
        ret = m_clsToksk.GetOneToksk(m_Toksk.SEQSK_CD.Trim, PO_ErrMsg, MstDef.defFindSiyoKbn.All)     '得意先の場合
        ' 0 means the billing customer was found and 15 means its record is missing. Any other
        ' value returns with the message GetOneToksk set.
        If ret = 0 Then
            m_Seqsk = m_clsToksk.myData
        ElseIf ret = 15 Then
            PO_ErrMsg = "システムエラーです。請求先のデータが削除されています。請求先コード[" & m_Toksk.SEQSK_CD.Trim & "]"
            Return result
        Else
            Return result
        End If

        ' Replaces the record taken from myData on a successful lookup, so the closing data below
        ' comes from the parent record.
        m_Seqsk = m_clsToksk.OyaData    '親レコードのデータをセット

        '締め日チェック用のシステム日付を取得する-------------------------------------------------
        With m_SimeYmdChkArgs
            ' Slot 0 holds the current-month collection, and slot 1 holds closing day 1 padded to
            ' two characters (5 becomes "05"). Slots 2 and 3 are cleared to "00" and empty codes.
            ' KET slots 0 and 1 come from the CHUKET and HONKET fields.
            .KAISYU_CD(0) = Trim(m_Seqsk.KAISYU_CD_TUDO)   'マスタ上の当月請求レコードの回収コード
            .KAISYU_NM(0) = Trim(m_Seqsk.KAISYU_NM_TUDO)   'マスタ上の当月請求レコードの回収名称
            .SIME_YMD(1) = CStr(m_Seqsk.SIME_YMD1).PadLeft(2, "0"c)
            .KAISYU_CD(1) = Trim(m_Seqsk.KAISYU_CD1)
            .KAISYU_NM(1) = Trim(m_Seqsk.KAISYU_NM1)
            .SIME_YMD(2) = "00"
            .KAISYU_CD(2) = ""
            .KAISYU_NM(2) = ""
            .SIME_YMD(3) = "00"
            .KAISYU_CD(3) = ""
            .KAISYU_NM(3) = ""
            .KET_MD(0) = Trim(m_Seqsk.CHUKET_MD)
            .KET_KAISYU_CD(0) = Trim(m_Seqsk.CHUKET_KAISYU_CD)
            .KET_KAISYU_NM(0) = Trim(m_Seqsk.CHUKET_KAISYU_NM)
            .KET_MD(1) = Trim(m_Seqsk.HONKET_MD)
            .KET_KAISYU_CD(1) = Trim(m_Seqsk.HONKET_KAISYU_CD)
            .KET_KAISYU_NM(1) = Trim(m_Seqsk.HONKET_KAISYU_NM)
        End With

        ' In VB CInt(True) is -1, so the expression gives 1 when DB updates are permitted and 0
        ' otherwise; that value sets the F5 button state.
        Call SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin = True) * -1, SyoriBtnState))

        result = 0

        Return result

    End Function

    '----------------------------------------------------------------------
    '処理名：請求情報を表示に関する処理（伝票設定画面より）
    '
    '機能：伝票設定機能の請求情報を表示の変更による表示の更新
    '
    '返り値：
    '   なし
    '
    '機能説明：
    '----------------------------------------------------------------------
    Private Sub ChangeFromSettei_Hyoji()

        Dim strErrMsg As String = ""                         'エラーメッセージ

        Try

            '伝票設定の設定値の取得（キャッシュされている情報を取得）
            With g_Settei

                '値を取得するコントロールのタブインデックスの変数
                Dim tpIdx As Integer
                Dim tb As Control
                Dim blnValue As Boolean
                Dim strItem As String

                'ループ
                For ii As Integer = 0 To .Hyoji_ItemName.Count - 1
                    ' Hyoji_ItemValue is indexed in parallel with Hyoji_ItemName, so it needs at
                    ' least as many entries.
                    blnValue = .Hyoji_ItemValue(ii)

                    tb = Nothing
                    tpIdx = ii
                    Select Case tpIdx
                        Case 0
                            '締日

                            lblSimeType_Title.Visible = blnValue
                            cboSimeType.Visible = blnValue
                            ' tb names the control whose Parent is shown when the item is on.
                            ' Cases 8 to 14 work on grid columns and leave tb as Nothing.
                            tb = lblGotantou_Title

                        Case 1
                            '郵便番号、住所
                            lblAdr_Title.Visible = blnValue
                            txtPostNo.Visible = blnValue
                            txtAdr1.Visible = blnValue
                            txtAdr2.Visible = blnValue
                            tb = lblAdr_Title
                        Case 2
                            '保証請求

                            lblhosyoSeiqKbn_Title.Visible = blnValue
                            lblhosyoSeiqKbnNm.Visible = blnValue
                            tb = lblGotantou_Title

                        Case 3
                            '御担当
                            lblGotantou_Title.Visible = blnValue   'ラベル
                            lblGotantou_Sama.Visible = blnValue    'ラベル
                            txtGotantou.Visible = blnValue         'テキスト
                            tb = lblGotantou_Title

                        Case 4
                            '件名見出し、件名

                            lblKenmei_Title.Visible = blnValue
                            txtKenmei.Visible = blnValue
                            tb = lblKenmei_Title

                        Case 5
                            '取引先

                            lblTokskTno_Title.Visible = blnValue
                            txtTokskTno.Visible = blnValue
                            tb = lblTokskTno_Title

                        Case 6
                            '摘要×２

                            lblTekiyou_Title.Visible = blnValue
                            txtTekiCd.Visible = blnValue
                            txtTekiNm.Visible = blnValue
                            tb = lblTekiyou_Title

                        Case 7
                            '摘要メモ

                            btnMemo.Visible = blnValue
                            lblMemo.Visible = blnValue
                            tb = btnMemo

                        Case 8
                            '行備考

                            Dim ltFI As New List(Of SpdComm2.gtypSpdFldInfo)
                            ltFI.Add(m_SpdInfo.Fld(fldId.GENTANKA))
                            ltFI.Add(m_SpdInfo.Fld(fldId.GENKA))
                            ltFI.Add(m_SpdInfo.Fld(fldId.KIHON_GENTANKA))
                            ltFI.Add(m_SpdInfo.Fld(fldId.KIHON_GENKA))
                            For ci As Integer = 0 To ltFI.Count - 1
                                ' Header text is hidden by painting it Transparent instead of
                                ' hiding the column. The cell is addressed by each field's Dan and
                                ' Retu.
                                spd1_Main.ColumnHeader.Cells(ltFI(ci).Dan, ltFI(ci).Retu).ForeColor = If(blnValue = True, Color.Black, Color.Transparent)
                            Next

                        Case 9
                            '数量

                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu).Visible = blnValue

                        Case 10
                            '単位

                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KIHON_KIN).Retu).Visible = blnValue

                        Case 11
                            '単価

                            With m_SpdInfo.Fld(fldId.SIRSK_RM)
                                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).ForeColor = If(blnValue = True, Color.Black, Color.Transparent)
                            End With

                        Case 12
                            '内税表示

                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.IDLE_NISSU).Retu).Visible = blnValue

                        Case 13
                            '外税額表示

                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.KensyuHinCd).Retu).Visible = blnValue

                        Case 14
                            '課税区分

                            spd1_Main.Columns(m_SpdInfo.Fld(fldId.CHECK_MK).Retu).Visible = blnValue

                    End Select

                    ' A parent container is only ever made visible here and never hidden, so it
                    ' stays shown after its contents are hidden.
                    If tb IsNot Nothing Then
                        If blnValue = True Then
                            tb.Parent.Visible = True
                        End If
                    End If

                    'DBへの設定
                    strItem = .Hyoji_ItemName(ii)
                    ' When gunyHYOJI_SETTEI_TANTO is Ari, each setting is stored under the input
                    ' person's code; otherwise it is stored under the shared code "9999". Values
                    ' are written as "1" or "0" under "D11".
                    If (gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari) Then
                        Call FK01_WriteUnyoInfo("D11", gstrInpMan, strItem, CStr(If(blnValue = True, "1", "0")), "", True, True, "", "", "", "")
                    Else
                        Call FK01_WriteUnyoInfo("D11", "9999", strItem, CStr(If(blnValue = True, "1", "0")), "", True, True, "", "", "", "")
                    End If

                Next
            End With

            '仕切り罫線の設定
            For rr As Integer = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                ' Stepping by DanSuu visits the first row of each multi-row line; with DanSuu 2
                ' and 6 rows, rr is 0, 2 and 4.
                SpdSetCellState_OneLine(rr)
            Next

        Catch ex As Exception
            Dim objSt As Diagnostics.StackFrame = (New Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objSt.GetMethod.Name
        Finally

            'エラーメセージ表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

End Class
