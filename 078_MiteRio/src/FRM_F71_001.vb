' Drives the company closing screen, which creates closing adjustment slips for sales, writes an
' optional list file, or deletes closing slips for a monthly or yearly closing date. The
' constructor checks permission and creates the sales and collection helpers. Load restores the
' window and reads the closing month-day and the sales operating periods. The F5, F6 and F9
' handlers each build a closing date from the input and pass it to SubMainProc or SubDeleteProc.
' m_ListOnly tells SubMainProc whether to move the input-allowed date range in the operating
' settings afterwards; only F5 and F9 set it to False.
Imports System.Globalization
Imports System.Text
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Public Class FRM_F71_001
#Region "定数定義"
    Private Const C_GAMEN_NAME As String = "会社決算処理" '画面名称
    '' <<共通定数>>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5 ''列幅を0にすると、その列をクリックしたときにエラーになる為、下限を5と設定。
#End Region

#Region "画面変数定義（モードを唯一判定するStatic変数）"
    ''' <summary>
    ''' Written only by SubChangeMode, and only after that method has set the F5–F11 buttons for the
    ''' mode. It is still written when the mode value is not recognised.
    ''' </summary>
    Private m_Mode As MyMode ''画面モード（モードを唯一判定する変数）
#End Region

#Region "列挙体定数定義"
    ''' <summary>画面モード定義</summary>
    Private Enum MyMode
        InitErr = 0 '初期化失敗
        Init = 1    '初期表示
    End Enum
#End Region

#Region "変数定義"
    ''' <summary>
    ''' Filled in Load by FK01_GetHanbInfoAll. F5 scans the SETL_YMD column of its first table to
    ''' check that the closing year falls inside an operating period.
    ''' </summary>
    Private m_dsHanb As New DataSet 'ふくろう販売運用期間情報
    ''' <summary>
    ''' Created in the constructor on the shared connection FK01.gcnnMain, and passed with
    ''' m_clsKaisyu to FK23Uri.Initialize in Load.
    ''' </summary>
    Private m_clsUri As CLS_D11_Uri 'a014売上Clsインスタンス
    Private m_clsKaisyu As CLS_M23_Kaisyu '回収予定表Clsインスタンス
#End Region

#Region "フォームイベント関連"
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = "" 'エラー詳細

        ' If permission is denied or an exception occurs, the message is shown and DialogResult
        ' becomes Abort, and the helper objects stay Nothing.
        Try
            'フォームタイトルを設定
            Me.Text = Me.lblFrmTitle.Text
            If FK01.FK01_Kengen_CanExecute(-1) <> True Then
                strErrMsg = "会社決算処理の実行権限がありません。"
                Exit Try
            End If
            '各インスタンス化
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that creates it, so the message names this
            ' class and method. Every catch block below uses the same pattern.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                '処理を中止したことをコールモトに伝える
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_F71_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = "" 'エラー詳細
        Dim strKeyVal As String = "" 'INI値（変換用）
        Dim bInitOK As Boolean = False '初期表示正常終了:True

        ' Steps run in order and any failure jumps to Finally: lock the menu, set shortcuts,
        ' initialize the sales helpers, restore the window, check the closing month-day, load the
        ' operating periods, then enable the buttons. Whenever bInitOK is still False, every
        ' function button is switched off.
        Try
            '起動元の画面（メニュー）をロックする
            Dim RetInt = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            If RetInt < 0 Then
                Exit Try
            End If

            'ショートカットキー設定
            If SetShortcutsAll(strErrMsg) <> 0 Then
                Exit Try
            End If

            If FK23Uri.Initialize(m_clsUri, m_clsKaisyu, strErrMsg) <> 0 Then
                Exit Try
            End If

            '画面の左上座標を復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strKeyVal) = 0 Then
                If IsNumeric(strKeyVal) = True Then
                    Select Case CInt(strKeyVal)
                        ' A saved minimized state is ignored, so the form does not open minimized
                        ' and keeps its designer bounds.
                        Case Windows.Forms.FormWindowState.Minimized
                            '最小化：何もしない
                        Case Windows.Forms.FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized '最大化
                        ' For a normal window, each of left, top, width and height is restored on
                        ' its own. A missing or non-numeric value leaves that one property
                        ' unchanged.
                        Case Else
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strKeyVal) = 0 Then
                                If IsNumeric(strKeyVal) = True Then
                                    Me.Left = CInt(strKeyVal)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strKeyVal) = 0 Then
                                If IsNumeric(strKeyVal) = True Then
                                    Me.Top = CInt(strKeyVal)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strKeyVal) = 0 Then
                                If IsNumeric(strKeyVal) = True Then
                                    Me.Width = CInt(strKeyVal)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strKeyVal) = 0 Then
                                If IsNumeric(strKeyVal) = True Then
                                    Me.Height = CInt(strKeyVal)
                                End If
                            End If
                    End Select
                End If
            End If

            If FK01.gunyKESSAN_MD.Trim = "" Then
                strErrMsg = "運用設定に決算月日が設定されていません"
                Exit Try
            End If

            If FK01.FK01_GetHanbInfoAll(m_dsHanb, strErrMsg) < 0 Then
                Exit Try
            End If

            ' Mid is 1-based, so a month-day of "0331" displays as "03/31".
            lblKessanYmd.Text = Mid(FK01.gunyKESSAN_MD.Trim, 1, 2) & "/" & Mid(FK01.gunyKESSAN_MD.Trim, 3, 2)

            ' When this changes the check state, radKessanType_CheckedChanged rebuilds the date
            ' input for the monthly format and fills in the previous month.
            radGetujiKessan.Checked = True '月次決算
            ' Only the exact text "True" restores the tick. This matches Boolean.ToString, which
            ' FormClosing writes.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKihonKeijo", strKeyVal) = 0 AndAlso strKeyVal = "True" Then
                chkKihonKeijo.Checked = True '基本料計上
            Else
                chkKihonKeijo.Checked = False '基本料計上
            End If

            'モード制御（×ボタンロック、ボタン制御）
            SubChangeMode(MyMode.Init)

            bInitOK = True '初期表示が正常終了した。
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            'エラーメッセージがあった場合の処理
            If bInitOK = False Then
                '初期表示に失敗
                SubChangeMode(MyMode.InitErr) 'モード制御（×ボタンロック、ボタン制御）
            End If
            If strErrMsg <> "" Then
                ' The form is shown first, so the warning from a failed load appears with the
                ' screen visible behind it.
                Me.Show()
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' EnabledChanged イベント
    ''' </summary>
    Private Sub FRM_F71_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' SubMainProc and SubDeleteProc disable the form while they work. This handler pairs that
        ' with the wait cursor and the progress animation, and stops both when the form is enabled
        ' again.
        If Me.Enabled Then '使用可能
            Me.Cursor = Cursors.Default '通常カーソル
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor '砂時計カーソル
            Call Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' KeyDown イベントハンドラ
    ''' </summary>
    Private Sub FRM_F71_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
    End Sub


    ''' <summary>
    ''' FormClosing イベントハンドラ
    ''' </summary>
    Private Sub FRM_F71_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' All errors are swallowed so that closing is never blocked. The log entry and the saved
        ' settings are best effort.
        Try
            Call FK01.FK01_WriteOpeLog("終了", "") '「終了」ログを残す
            '画面位置の保存
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState).ToString)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left.ToString)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top.ToString)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width.ToString)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height.ToString)
            ' Saved as "True" or "False" and read back by the exact-match test in Load.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKihonKeijo", chkKihonKeijo.Checked.ToString)

        Catch ex As Exception
            '特にエラーメッセージなし
        End Try
    End Sub

#End Region

#Region "ファンクション処理"
    ''' <summary>
    ''' [F5]実行ボタン押下処理 実行
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = "" '←エラーメッセージ
        Dim strKessanYmd As String = ""

        ' Validation runs in order: operating period, lower bound, upper bound, then confirmation.
        ' Processing starts only if every step passes. A "No" on the confirmation exits without a
        ' message.
        Try
            Call FK01.FK01_WriteOpeLog("実行", "決算種類: " & If(radGetujiKessan.Checked, "月次決算", "本決算") & ", 決算年(月): " & txtKessanYm.Text.Trim) '「実行」ログを残す
            If radGetujiKessan.Checked Then
                ' Monthly closing appends the closing day to the year-month, for example "202403"
                ' plus the day. Yearly closing appends the month-day, for example "2024" plus
                ' "0331". The checks below treat the result as a string that begins with a
                ' four-digit year.
                strKessanYmd = Com06.Com06_99toDD(txtKessanYm.Text & FK01.gunyKESSAN_D)
            Else
                strKessanYmd = Com06.Com06_99toDD(txtKessanYm.Text & FK01.gunyKESSAN_MD)
            End If

            Dim iNen As Integer = CInt(strKessanYmd.Substring(0, 4))
            Dim bOK As Boolean = False
            ' The year passes if any row's SETL_YMD starts with it. An empty table always fails
            ' with the out-of-period message.
            For i As Integer = 0 To m_dsHanb.Tables(0).Rows.Count - 1
                If CInt(CStr(m_dsHanb.Tables(0).Rows(i)("SETL_YMD")).Substring(0, 4)) = iNen Then
                    bOK = True
                End If
            Next
            If bOK = False Then
                strErrMsg = "ふくろう販売の運用期間外のため、" & iNen & "年の会社決算処理はできません"
                Exit Try
            End If

            ' Plain string comparison, so the bounds and the closing date must share the same
            ' digit layout. An empty bound skips that side of the check.
            If FK01.gunyINP_MIN_YMD <> "" Then
                If strKessanYmd < FK01.gunyINP_MIN_YMD Then
                    strErrMsg = "月次決算年月日が入力可能年月日自(" & Com06.Com06_DayFmt(FK01.gunyINP_MIN_YMD) & ")以前の日付のため処理できません"
                    Exit Try
                End If
            End If

            If FK01.gunyINP_MAX_YMD <> "" Then
                If strKessanYmd > FK01.gunyINP_MAX_YMD Then
                    strErrMsg = "月次決算年月日が入力可能年月日至(" & Com06.Com06_DayFmt(FK01.gunyINP_MAX_YMD) & ")以降の日付のため分割できません"
                    Exit Try
                End If
            End If

            ' Button2 makes "No" the default, so pressing Enter does not start the closing.
            If MessageBox.Show("会社決算処理を実行してよろしいですか？" & vbCrLf & vbCrLf & "※ 実行後、運用設定の入力可能年月日の範囲が自動更新され、決算日以前の伝票更新は不可となります ※", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Exit Try
            End If

            ' False makes SubMainProc write the new input-allowed range after the slips are
            ' created.
            m_ListOnly = False
            Call SubMainProc(strKessanYmd)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' [F6]リスト作成ボタン押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        Dim strErrMsg As String = "" '←エラーメッセージ
        Dim strKessanYmd As String = ""

        ' Order: build the closing date, copy the checkbox to m_chkKihonKeijo for KessanList_Make,
        ' ask for a path, write the list, run SubMainProc in list-only mode, then open the file in
        ' Notepad. Cancelling the dialog exits silently.
        Try
            Call FK01.FK01_WriteOpeLog("作成", "会社決算リストの作成") '「作成」ログを残す
            If radGetujiKessan.Checked Then
                strKessanYmd = Com06.Com06_99toDD(txtKessanYm.Text & FK01.gunyKESSAN_D)
            Else
                strKessanYmd = Com06.Com06_99toDD(txtKessanYm.Text & FK01.gunyKESSAN_MD)
            End If
            '基本料計上する・しないをModule変数（m_chkKihonKeijo）へセットする
            m_chkKihonKeijo = chkKihonKeijo.Checked

            'ダイアログの初期設定
            Dim sfd As New System.Windows.Forms.SaveFileDialog
            'ファイル名
            sfd.FileName = "会社決算リスト"
            'はじめに表示されるフォルダを指定する
            sfd.InitialDirectory = FK01.gstrMyTmpDirNm
            '[ファイルの種類]に表示される選択肢を指定する
            sfd.Filter = "テキストファイル(*.txt)|*.txt|CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            ' FilterIndex is 1-based, so the text file filter is preselected.
            sfd.FilterIndex = 1
            'タイトルを設定する
            sfd.Title = "保存先のファイルを指定してください"
            '[ダイアログ]の表示
            If sfd.ShowDialog() <> DialogResult.OK Then
                Exit Try
            End If
            m_ListPath = sfd.FileName
            'リスト作成
            Call KessanList_Make(strErrMsg)
            ' KessanList_Make reports failure only through the ByRef message. A non-empty message
            ' stops the run before any closing processing.
            If strErrMsg <> "" Then
                Exit Try
            End If

            ' True keeps SubMainProc from changing the operating settings. SubMainProc still runs
            ' the unshipped-order check and FncKessanSyori.
            m_ListOnly = True
            Call SubMainProc(strKessanYmd)

            ' Reached only after SubMainProc returns, so Notepad opens the file after processing
            ' has finished.
            Process.Start("NotePad.exe", m_ListPath)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' [F7]未使用
    ''' </summary>
    ''' <remarks>未使用</remarks>
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' [F8]未使用
    ''' </summary>
    ''' <remarks>未使用</remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' [F9]削除ボタン押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

        Dim strErrMsg As String = "" '←エラーメッセージ
        Dim strKessanYmd As String = ""

        ' Unlike F5, there is no operating-period check. Only the input-allowed bounds are checked
        ' before the confirmation.
        Try
            Call FK01.FK01_WriteOpeLog("削除", "決算種類: " & If(radGetujiKessan.Checked, "月次決算", "本決算") & ", 決算年(月): " & txtKessanYm.Text.Trim) '「削除」ログを残す
            If radGetujiKessan.Checked Then
                strKessanYmd = Com06.Com06_99toDD(txtKessanYm.Text & FK01.gunyKESSAN_D)
            Else
                strKessanYmd = Com06.Com06_99toDD(txtKessanYm.Text & FK01.gunyKESSAN_MD)
            End If

            If FK01.gunyINP_MIN_YMD <> "" Then
                If strKessanYmd < FK01.gunyINP_MIN_YMD Then
                    strErrMsg = "月次決算年月日が入力可能年月日自(" & Com06.Com06_DayFmt(FK01.gunyINP_MIN_YMD) & ")以前の日付のため処理できません"
                    Exit Try
                End If
            End If

            If FK01.gunyINP_MAX_YMD <> "" Then
                If strKessanYmd > FK01.gunyINP_MAX_YMD Then
                    strErrMsg = "月次決算年月日が入力可能年月日至(" & Com06.Com06_DayFmt(FK01.gunyINP_MAX_YMD) & ")以降の日付のため分割できません"
                    Exit Try
                End If
            End If

            ' The confirmation text names a month or a year depending on the selected closing
            ' type. Both default to "No".
            If radGetujiKessan.Checked Then
                If MessageBox.Show("指定した年月の月次決算伝票を削除します。" & vbCrLf & "実行してよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
            Else
                If MessageBox.Show("指定した年の本決算伝票を削除します。" & vbCrLf & "実行してよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
            End If

            ' Delete processing never touches the operating settings, whatever this flag holds.
            m_ListOnly = False
            Call SubDeleteProc(strKessanYmd)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' [F10]未使用
    ''' </summary>
    ''' <remarks>未使用</remarks>
    Protected Overrides Sub SubF10Syori()

    End Sub
    ''' <summary>
    ''' [F11]未使用
    ''' </summary>
    ''' <remarks>未使用</remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "ショートカットキー設定"
    ''' <summary>
    ''' ショートカットキー一括設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>成否(0=成功/0以外=失敗)</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success. It returns -255 with an exception message if setting the shortcuts
        ' throws.
        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "ショートカットキー一括設定"
        Dim iRetCD As Integer = -255 '戻り値
        Dim listButtons As New List(Of String) '除外ボタンのリスト

        Try
            PO_ErrMsg = ""

            listButtons.Clear()
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            iRetCD = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return iRetCD
    End Function
#End Region

#Region "Sub Function"

    ''' <summary>
    ''' モード制御（×ボタンロック、ボタン制御、フォーム項目制御）セット
    ''' </summary>
    ''' <param name="PI_Mode">[in] MyMode</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = "" 'エラーメッセージ


        ' InitErr switches off every button from F5 to F11. Init enables only F5 (run), F6 (list)
        ' and F9 (delete).
        Try
            '画面モードにより、ボタン制御
            Select Case PI_Mode

                Case MyMode.InitErr '初期化失敗

                    '----- F5～F11  -----
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init '初期表示

                    '----- F5～F11  -----
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' An unknown mode leaves the buttons as they were and shows a warning.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            Me.m_Mode = PI_Mode

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 子コントロールの使用可/不可をセットする
    ''' </summary>
    ''' <param name="PI_Container">[in] Form Or Panel</param>
    ''' <param name="PI_ChildEnabled">[in] 使用可不可</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        Dim ChildCtrl As Control
        Dim strTypeName As String

        ' Matches on the exact runtime type name from TypeName, so a control type not listed keeps
        ' its state. Panels and group boxes are walked recursively, and only their listed children
        ' change.
        For Each ChildCtrl In PI_Container.Controls
            strTypeName = TypeName(ChildCtrl)
            Select Case strTypeName
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"

                    ChildCtrl.Enabled = PI_ChildEnabled

                Case "Panel", "GroupBox"

                    Dim strName As String
                    strName = ChildCtrl.Name
                    '再帰処理
                    If ChildCtrl.HasChildren Then
                        SetChildCtrlEnabled(ChildCtrl, PI_ChildEnabled)
                    End If

                Case Else

            End Select
        Next ChildCtrl

    End Sub


    ''' <summary>
    ''' メイン処理
    ''' </summary>
    ''' <param name="PI_sKessanYmd">[In]決算年月日</param>
    ''' <remarks></remarks>
    Private Sub SubMainProc(ByVal PI_sKessanYmd As String)

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "メイン処理"
        Dim strErrMsg As String = ""    'エラーメッセージ
        Dim iRet As Integer      '戻り値
        Dim strInfMsg As String = "" '情報メッセージ
        Dim uktKeyList As List(Of Integer) = New List(Of Integer)  'UPD用インデックス

        ' Flow: unshipped-order check, progress window, slip creation through FncKessanSyori, then
        ' (unless m_ListOnly) moving the input-allowed range. The form stays disabled throughout
        ' and is always re-enabled in Finally.
        Try
            m_chkKihonKeijo = False
            Me.Enabled = False
            ' A declined confirmation returns -255 with an empty message, so processing stops with
            ' no warning shown.
            iRet = CheckMiSyukka(PI_sKessanYmd, strErrMsg)
            If iRet < 0 Then
                Exit Try
            End If

            ' The progress window is given two step labels, one for reading the target data and
            ' one for building the sales closing data.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"決算対象データ読込", "決算データ作成中（売上）"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '基本料計上する・しないをModule変数（m_chkKihonKeijo）へセットする
            m_chkKihonKeijo = chkKihonKeijo.Checked
            ' Any nonzero return stops processing before the operating settings change.
            ' Informational text from strInfMsg is shown, but processing continues.
            iRet = FncKessanSyori(PI_sKessanYmd, strErrMsg, strInfMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            If strInfMsg <> "" Then
                MessageBox.Show(strInfMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If m_ListOnly = False Then
                Dim strUpdInf As FK01.gtypUnyoInfo = Nothing '更新情報
                Dim dDateFrom As Date
                Dim strYmd As String

                'a09_unyo.入力可能（自）をセットする
                dDateFrom = CDate(Com06.Com06_DayFmt(Com06.Com06_99toDD(PI_sKessanYmd)))
                dDateFrom = dDateFrom.AddDays(1) '決算処理後：決算期間の翌日
                strYmd = dDateFrom.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)

                strUpdInf.TAN_CD = "" '（未使用）
                strUpdInf.PGID = ""
                strUpdInf.UNYO_KEY = "INP_MIN_YMD" '入力可能(自)
                strUpdInf.UNYO_VAL = strYmd
                strUpdInf.HENKO_OK = True '変更可
                strUpdInf.HYOJI_OK = True '表示
                strUpdInf.BIKOU_1 = ""
                strUpdInf.BIKOU_2 = ""
                strUpdInf.BIKOU_3 = ""
                iRet = FK01.FK01_WriteUnyoInfo(strUpdInf, strErrMsg)

                If iRet <> 0 Then
                    Exit Try
                End If

                ' String comparison of yyyyMMdd values. If the current upper bound is empty, any
                ' date exceeds it, so the upper bound is always written then.
                If strYmd > FK01.gunyINP_MAX_YMD Then
                    'a09_unyo.入力可能（至）をセットする
                    dDateFrom = CDate(Com06.Com06_DayFmt(Com06.Com06_99toDD(PI_sKessanYmd)))
                    dDateFrom = dDateFrom.AddYears(1) '決算期間の1年後
                    strYmd = dDateFrom.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)

                    strUpdInf.TAN_CD = "" '（未使用）
                    strUpdInf.PGID = ""
                    strUpdInf.UNYO_KEY = "INP_MAX_YMD" '入力可能(至)
                    strUpdInf.UNYO_VAL = strYmd
                    strUpdInf.HENKO_OK = True '変更可
                    strUpdInf.HYOJI_OK = True '表示
                    strUpdInf.BIKOU_1 = ""
                    strUpdInf.BIKOU_2 = ""
                    strUpdInf.BIKOU_3 = ""
                    iRet = FK01.FK01_WriteUnyoInfo(strUpdInf, strErrMsg)

                    If iRet <> 0 Then
                        Exit Try
                    End If
                End If

            End If

            ' This completion message appears in list-only mode too.
            MessageBox.Show("会社決算処理が終了しました。", Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Re-enabling the form ends the wait cursor and the progress animation through the
            ' EnabledChanged handler.
            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the closing slips for the given date through FncKessanDeleteSyori behind a two-step
    ''' progress window. There is no unshipped-order check and no change to the operating settings.
    ''' The form is disabled during the work and re-enabled in Finally.
    ''' </summary>
    Private Sub SubDeleteProc(ByVal PI_sKessanYmd As String)

        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "メイン処理"
        Dim strErrMsg As String = ""    'エラーメッセージ
        Dim iRet As Integer      '戻り値

        Try
            Me.Enabled = False
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"会社決算データ削除中（決算売上）", "会社決算データ削除中（継続返却売上）"})
            m_frmSyori.SetBarValue(1, 0, 0)

            iRet = FncKessanDeleteSyori(PI_sKessanYmd, strErrMsg)
            If iRet <> 0 Then
                Exit Try
            End If

            MessageBox.Show("終了しました。", Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Enabled = True

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs for the radio that is unchecked and again for the one that is checked, so one switch
    ''' runs it twice. Each run reads only radGetujiKessan and rebuilds the fields from scratch. The
    ''' clears stop fields from piling up.
    ''' </summary>
    Private Sub radKessanType_CheckedChanged(sender As Object, e As EventArgs) Handles radGetujiKessan.CheckedChanged, radHonKessan.CheckedChanged
        txtKessanYm.Fields.Clear()
        txtKessanYm.DisplayFields.Clear()
        If txtKessanYm.SideButtons.Count > 0 Then
            txtKessanYm.SideButtons.Clear()
        End If
        ' New field objects are created on every call because the old ones were just removed from
        ' the control.
        Dim dateYearField1 As DateYearField = New DateYearField(YearDigitType.Y4Digit)
        Dim dateMonthField1 As DateMonthField = New DateMonthField(MonthPattern.Leading2Digit)
        Dim dateDayField1 As DateDayField = New DateDayField()

        Dim dateYearDisplayField1 As New GrapeCity.Win.Editors.Fields.DateYearDisplayField(False)
        Dim dateLiteralDisplayField1 As New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField("年")
        Dim dateMonthDisplayField1 As New GrapeCity.Win.Editors.Fields.DateMonthDisplayField(False)
        Dim dateLiteralDisplayField2 As New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField("月")
        Dim dateDayDisplayField1 As New GrapeCity.Win.Editors.Fields.DateDayDisplayField(False)
        Dim dateLiteralDisplayField3 As New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField("日")


        If radGetujiKessan.Checked Then
            lblSimeYmd_Title.Text = "月次決算年月"
            lblSetumei.Text = "請求期間が月次決算日をまたがる売上の決算用調整伝票を作成します。"
            ' Monthly mode uses only the year and month fields and shows them as "yyyy年MM月". The
            ' day field is created but not added.
            txtKessanYm.Fields.AddRange(New DateField() {dateYearField1, dateMonthField1})
            txtKessanYm.DisplayFields.AddRange(New DateDisplayField() {dateYearDisplayField1, dateLiteralDisplayField1, dateMonthDisplayField1, dateLiteralDisplayField2}) '日表示を削除
            txtKessanYm.SideButtons.Add(New DropDownButton())

            txtKessanYm.DropDown.AllowDrop = True

            ' Defaults to the previous month, so in May 2024 the input becomes "202404".
            txtKessanYm.Text = Now.AddMonths(-1).ToString("yyyyMM")
        Else
            lblSimeYmd_Title.Text = "本決算年"
            lblSetumei.Text = "請求期間が会社決算日をまたがる売上の決算用調整伝票を作成します。"
            ' Yearly mode gets no side button. Because the buttons were cleared above, switching
            ' from monthly mode removes the dropdown.
            txtKessanYm.Fields.AddRange(New DateField() {dateYearField1})
            txtKessanYm.DisplayFields.AddRange(New DateDisplayField() {dateYearDisplayField1, dateLiteralDisplayField1})
            txtKessanYm.DropDown.AllowDrop = False
            ' Compares today's month-day with the closing month-day as strings. With a closing of
            ' "0331", on February 15 "0215" < "0331", so last year's closing is the default. From
            ' March 31 on, the current year is used.
            If Now.ToString("MMdd", DateTimeFormatInfo.InvariantInfo) < FK01.gunyKESSAN_MD Then
                txtKessanYm.Text = Now.AddYears(-1).ToString("yyyy")
            Else
                txtKessanYm.Text = Now.ToString("yyyy")
            End If
        End If
    End Sub

    ''' <summary>
    ''' 未出荷売上伝票チェック
    ''' </summary>
    ''' <param name="PI_sKessanYmd"></param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>成否(0=成功/0以外=失敗)</returns>
    ''' <remarks></remarks>
    Private Function CheckMiSyukka(ByVal PI_sKessanYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Lists, once per customer, the order headers dated on or before the closing date that
        ' have body lines with a shipping flag other than FKDef.genmSyukkaFl.All and a slip type
        ' other than '490'. If any exist, the user confirms whether to continue.
        Const THIS_METHOD_NAME As String = C_GAMEN_NAME & "未出荷売上伝票チェック"
        Dim iRetCD As Integer = -255 '戻り値
        Dim sqlBuf As New StringBuilder 'SQL文
        Try
            PO_ErrMsg = ""
            sqlBuf.Length = 0
            sqlBuf.AppendLine("SELECT DISTINCT H.TOKSK_CD, M32.TOKSK_RM FROM ")
            sqlBuf.AppendLine(" D06_JYU_HD AS H ")
            ' The WHERE clause tests body columns, so headers with no matching body row are
            ' dropped. Comparisons on NULL never pass.
            sqlBuf.AppendLine(" LEFT JOIN D07_JYU_BD AS B ON ")
            sqlBuf.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sqlBuf.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            ' The customer name comes only from a master row whose TOKSK_CD equals its SEQSK_CD.
            ' Without such a row, the name prints as empty text.
            sqlBuf.AppendLine("  M32.TOKSK_CD = M32.SEQSK_CD AND ")
            sqlBuf.AppendLine("  M32.TOKSK_CD = H.TOKSK_CD AND M32.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            sqlBuf.AppendLine("WHERE ")
            sqlBuf.AppendLine(" B.SYUKKA_FL <> " & FKDef.genmSyukkaFl.All & " AND ")
            sqlBuf.AppendLine(" B.DENKU_CD <> '490' AND ")
            sqlBuf.AppendLine(" H.HAIT_YMD <= '" & PI_sKessanYmd & "' AND ")
            sqlBuf.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            sqlBuf.AppendLine("ORDER BY ")
            sqlBuf.AppendLine("  H.TOKSK_CD, M32.TOKSK_RM ")

            Dim ds As New DataSet
            If FK01.gcnnMain.ExecuteAdapter(sqlBuf.ToString, ds, "") < 0 Then
                PO_ErrMsg = "未出荷データの取得に失敗しました。"
                Exit Try
            End If

            ' With no rows the check passes straight to success.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim msg As String = "未出荷の受注伝票があります。会社決算処理を続行しますか？"
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    msg &= vbCrLf & ds.Tables(0).Rows(i)("TOKSK_RM").ToString & " (得意先コード：" & CStr(ds.Tables(0).Rows(i)("TOKSK_CD")).Trim & ")"
                Next
                ' Any answer other than Yes leaves the return at -255 with an empty message, which
                ' the caller treats as a silent stop.
                If MessageBox.Show(msg, Me.C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                    Exit Try
                End If
            End If

            iRetCD = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

Exit_fnc:
        CheckMiSyukka = iRetCD
    End Function

#End Region

End Class
