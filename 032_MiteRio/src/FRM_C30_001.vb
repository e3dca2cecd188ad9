' Form for deleting old sales data. The constructor checks the execute permission and fills
' cboDelNend with the settlement dates from C02_HANB_NDO that are more than three years older than
' gstrSetlYmd. Load sets the backup notice and the function-key states. SubF5Syori runs the
' deletion in one transaction on gcnnMain. It sets the receivable, payable and, conditionally,
' inventory balances, then deletes the work data and each slip type, then inserts the slip headers
' collected by SetZaikoZan and commits. Any failure leaves the transaction open for the Finally
' block to roll back. The progress popup m_frmSyori is shared by these steps, and SubChangeMode
' switches the screen between its normal and error states.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors

Public Class FRM_C30_001

    '------------------------------------------------------------------------------
    ' 機能：コンストラクタ
    ' 引数：
    ' 戻値：
    '------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim w_ErrMsg As String = ""             'エラーメッセージ
        Dim wkstrSQL As String
        Dim w_SqlDs As DataSet = Nothing


        Try
            ' The window caption is taken from the title label, so the title is set in one place
            ' only.
            Me.Text = lblFrmTitle.Text

            '権限チェック
            If FK01_Kengen_CanExecute(-1) = False Then
                ' Without permission, no list is built; Finally shows this message and sets
                ' DialogResult to Abort.
                w_ErrMsg = "データ削除処理の実行権限がありません。"
                Exit Try
            End If

            '販売年度の取得
            wkstrSQL = ""
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal; ORDER BY SETL_YMD lists the oldest settlement dates first in the
            ' combo.
            wkstrSQL = wkstrSQL & "SELECT SETL_YMD,FROM_YMD,TO_YMD FROM " _
                & "C02_HANB_NDO WHERE " _
                & "KAISYA_CD='" & Replace(gstrKaiCd, "'", "''") & "' ORDER BY SETL_YMD"

            w_SqlDs = New DataSet
            ' Any nonzero return from ExecuteAdapter is treated as failure; Tables(0) is only read
            ' after a zero return.
            If gcnnMain.ExecuteAdapter(wkstrSQL, w_SqlDs, "") <> 0 Then
                w_ErrMsg = "販売年度の取得に失敗しました"
                Exit Try
            End If

            '削除可能な決算年月日の上限（セットされている決算年月日の３年前）
            Dim w_6DelSetlYmd As String = Com06_DDto99(Format(CDate(Com06_DayFmt(Com06_99toDD(gstrSetlYmd))).AddYears(-3), "yyyyMMdd"))
            For Loopw As Integer = 0 To w_SqlDs.Tables(0).Rows.Count - 1
                Dim w_6Ymd As String = Com06_DDto99(w_SqlDs.Tables(0).Rows(Loopw).Item("SETL_YMD").ToString)
                '上限より古いデータのみリストに入れる
                If w_6DelSetlYmd > w_6Ymd Then
                    cboDelNend.AddList(Com06_DayFmt(Com06_99toDD(w_6Ymd)), "")
                End If
            Next
            ' An empty list gets one blank entry so SelectedIndex = 0 stays valid; SubF5Syori then
            ' rejects the blank text.
            If cboDelNend.Items.Count = 0 Then
                cboDelNend.AddList("", "")
            End If
            cboDelNend.SelectedIndex = 0

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names the class and method where the
            ' exception was caught.
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            '初期処理でエラーの場合メッセージを表示する。
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the code that opened this form see that initialization failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
            Try
                If w_SqlDs IsNot Nothing Then
                    ' Disposal runs in its own Try so that an error here cannot hide or replace
                    ' the message already shown.
                    w_SqlDs.Dispose()
                    w_SqlDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：フォームロード処理
    ' 引数：
    ' 戻値：
    '------------------------------------------------------------------------------
    Private Sub FRM_M21_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' w_DBOpenFl becomes True only after every step below succeeds. A negative return from
        ' FK01_UpdateActivePG exits early, leaving it False, so Finally switches to InitErr.
        Dim w_ErrMsg As String = ""     'エラーMSG
        Dim w_DBOpenFl As Boolean = False

        Try

            'フォーム更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, w_ErrMsg) < 0 Then Exit Try

            'データベース種別により、説明文を変える
            If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                ' The notice depends on m_DBServerFl. For Cloud servers the user is told to
                ' contact support for a backup; otherwise the user is told to make one from the
                ' system menu before running.
                Me.lblInfo.Text = "現時点のデータベースのバックアップが必要な場合はサンプル販売まで連絡してください。" + vbNewLine + _
                    "有償対応となります。"
            Else
                Me.lblInfo.Text = "当処理実行前に、[システム管理]→[データベースバックアップ]にて" + vbNewLine + _
                "バックアップファイルを作成してください。"
            End If

            '処理ボタン制御
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
            ' Only F5 (execute) is usable; this matches the button states set by
            ' SubChangeMode(Init).
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

            w_DBOpenFl = True

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally

            ' InitErr hides pnl1 and disables every function key, including F5, so the deletion
            ' cannot start after a failed load.
            If w_DBOpenFl = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            '初期処理でエラーの場合メッセージを表示する。
            If w_ErrMsg <> "" Then
                ' The form is shown first so that the error message appears in front of a visible
                ' window during Load.
                MyBase.Show()
                MessageBox.Show(w_ErrMsg, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：フォームの使用可否状態が変わったことを検知
    ' 引数：
    ' 戻値：
    '------------------------------------------------------------------------------
    Private Sub FRM_C30_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        '処理中はカーソルBUSYに
        If Me.Enabled Then
            ' SubF5Syori disables the form while it works. This handler ties the wait cursor and
            ' the Ani_ProgressRev1 animation to that Enabled state.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    '------------------------------------------------------------------------------
    ' 機能：フォームクロージングイベント
    ' 引数：
    ' 戻値：
    '------------------------------------------------------------------------------
    Private Sub FRM_C30_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' All errors are swallowed so that a log or ini write failure never stops the form from
        ' closing.
        Try

            '操作ログ書込み
            FK01_WriteOpeLog("終了", "")


            '前回アプリケーションを閉じたときのサイズ・位置をiniファイルに書込み
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            ' When the window is maximized or minimized, RestoreBounds is saved instead of Bounds,
            ' so the stored position is the normal-size window. WindowState is stored as its
            ' integer value in text.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(rctBounds.Left, String))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(rctBounds.Top, String))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(rctBounds.Width, String))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(rctBounds.Height, String))

        Catch ex As Exception
        End Try

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：実行ボタン押下時の処理
    ' 引数：なし
    ' 戻値：なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()       '実行ボタン押下時の処理
        Dim w_ErrMsg As String = ""     'エラーMSG
        Dim w_ErrParam As String = ""   'エラー型
        Dim w_Ret As Integer = 0        'MSGBOX戻り値

        Dim w_TranBgn As Boolean = False        'トランザクション開始フラグ
#Enable Warning BC42105, BC42105
        Dim w_FBDlg As New FolderBrowserDialog      'フォルダー選択ダイアログ
        Dim w_CLS_D41_Nsk As CLS_D41_Nsk
        ' SetZaikoZan fills this list, and its headers are inserted only after all slip deletions,
        ' inside the same transaction.
        Dim w_LstNskHdAdd As New List(Of CLS_D41_Nsk.gtypNskHd)      '残高更新追加伝票の売上消費税登録用

        Try

            ' The shared search-range globals and the history flag are reset before any work,
            ' including runs that are later cancelled.
            gunyINP_MIN_YMD = "" '検索範囲FROMの初期化
            gunyINP_MAX_YMD = "" '検索範囲TOの初期化
            gunyINP_MIN_YMD_JYUHTU = ""
            gunyINP_MAX_YMD_JYUHTU = ""
            gunyRIREKI_KBN = genmRirekiKbn.No   '変更履歴参照区分に未参照をセット

            ' This check also catches the blank placeholder added by the constructor when no year
            ' qualified.
            If Trim(cboDelNend.Text) = "" Then
                w_ErrMsg = "決算年月日を指定してください"
                Me.ActiveControl = cboDelNend
                Exit Try
            End If

            Dim w_frmFRM_C30_002 As FRM_C30_002
            w_frmFRM_C30_002 = New FRM_C30_002

            ' FRM_C30_002 must return OK to continue. It is disposed immediately after its result
            ' is read, and a cancel clears the message so nothing is shown.
            Dim w_DlgResult As DialogResult = w_frmFRM_C30_002.ShowDialog(Me)
            w_frmFRM_C30_002.Dispose()
            If w_DlgResult <> Windows.Forms.DialogResult.OK Then
                w_ErrMsg = ""
                Exit Try
            End If

            ' Button2 (No) is the default, so pressing Enter does not start the irreversible
            ' delete.
            w_Ret = MessageBox.Show("データを削除すると元に戻すことはできません。" & vbCrLf & "続行しますか？", "データ削除処理", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If w_Ret <> Windows.Forms.DialogResult.Yes Then
                w_ErrMsg = ""
                Exit Try
            End If

            FK01_WriteOpeLog("実行", "決算年月日: " + cboDelNend.Text.Replace("/", ""))

            ' Disabling the form raises EnabledChanged, which starts the progress animation.
            Me.Enabled = False
            '処理中はカーソルBUSYに
            Me.Cursor = Cursors.WaitCursor

            ' The date is stored in module fields without slashes, e.g. "2021/03/31" becomes
            ' "20210331". This form is compared below with gunyZAIKO_KAISI_YMD.
            MDL_Main.m_DelSetlYmd = cboDelNend.Text.Replace("/", "")   '決算年月日のセット
            MDL_Main.m_DelSetlYmdWeek = Com06.GetWeekDay(CDate(cboDelNend.Text))       '決算年月日の曜日取得

            'データベースへ保存
            If gcnnMain.BeginTrans <> 0 Then            'Begin Tran
                w_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' The flag is set only after BeginTrans succeeds, so Finally rolls back only a
            ' transaction that was actually opened.
            w_TranBgn = True

            'ポップアップ画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, "残高設定中")
            ' A three-step bar: receivables, payables, inventory.
            m_frmSyori.SetBarValue(3, 0, 0)

            '掛売残高の設定
            m_frmSyori.CountUp(0)
            w_Ret = SetSeqskZan(w_ErrMsg)
            If w_Ret <> 0 Then Exit Try
            m_frmSyori.SetBarValue(3, 0, 1)
            '掛買残高の設定
            w_Ret = SetSihskZan(w_ErrMsg)
            If w_Ret <> 0 Then Exit Try
            m_frmSyori.SetBarValue(3, 0, 2)

            '在庫残高の設定
            If m_DelSetlYmd > gunyZAIKO_KAISI_YMD Then
                w_Ret = SetZaikoZan(w_LstNskHdAdd, w_ErrMsg)
                If w_Ret <> 0 Then Exit Try
                m_frmSyori.SetBarValue(3, 0, 3)
            End If
            ' The balance popup is closed before the deletion phase opens its own popups.
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            '伝票データの削除
            Dim w_Den() As String = {"受注", "見積", "売上", "入金", "発注", "仕入", "支払", "入出庫"}

            'WKを削除
            w_Ret = DelDenpyo_WK(w_ErrMsg)
            ' Work data is removed before any slip type; a nonzero result stops the run and
            ' Finally rolls back.
            If w_Ret <> 0 Then Exit Try

            ' One popup per slip type, in array order. Each popup is closed before the next is
            ' created. On failure, Exit Try leaves the current popup for Finally to close.
            For LoopDen As Integer = 0 To w_Den.Length - 1
                'ポップアップ画面表示
                m_frmSyori = New FRM_COM09_001(Me, True, "データ削除 " & w_Den(LoopDen))
                m_frmSyori.SetBarValue(1, 0, 1)
                m_frmSyori.CountUp(0)
                w_Ret = DelDenpyo(w_Den(LoopDen), w_ErrMsg)
                If w_Ret <> 0 Then Exit Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Next

            w_CLS_D41_Nsk = New CLS_D41_Nsk(gcnnMain)     '日報伝票処理クラス

            For LoopNskHd As Integer = 0 To w_LstNskHdAdd.Count - 1

                ' Each insert runs on gcnnMain, inside the open transaction. Server time is read
                ' separately for each header, and the first failure stops the loop.
                w_Ret = w_CLS_D41_Nsk.InsertOneDenpyo(w_LstNskHdAdd(LoopNskHd), gcnnMain.GetSvrTime(False), False, w_ErrMsg, w_ErrParam)
                If w_Ret <> 0 Then
                    Exit Try
                End If

            Next

            ' Clearing the flag after Commit stops Finally from rolling back the finished work.
            gcnnMain.Commit()
            w_TranBgn = False


            '正常終了メッセージ
            MessageBox.Show("データを削除しました。", "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' TopMost keeps the form in front after the message box closes.
            Me.TopMost = True

            Me.Enabled = True
            '処理後はカーソルDefaultに
            Me.Cursor = Cursors.Default
            ' Back to Init: pnl1 is visible and only F5 is usable, ready for another run.
            Call SubChangeMode(MyMode.Init)    'モードを「初期」に遷移

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            ' Errors while closing the popup are ignored so that the rollback below still runs.
            Try
                'ポップアップ画面非表示
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try


            '更新中にエラーの場合があるので
            If w_TranBgn = True Then
                ' This is reached after any Exit Try or exception once BeginTrans has succeeded,
                ' so a partial delete is undone.
                gcnnMain.RollBack()
                w_TranBgn = False
            End If

            ' This runs on every path, including cancellations, so the form never stays disabled.
            Me.Enabled = True
            '処理後はカーソルDefaultに
            Me.Cursor = Cursors.Default

            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    ' 機能：処理２ボタン押下時の処理
    ' 引数：なし
    ' 戻値：なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()       '処理２ボタン押下時の処理

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：処理３ボタン押下時の処理
    ' 引数：なし
    ' 戻値：なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()       '処理３ボタン押下時の処理

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：処理４ボタン押下時の処理
    ' 引数：なし
    ' 戻値：なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()       '処理４ボタン押下時の処理

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：処理５ボタン押下時の処理
    ' 引数：なし
    ' 戻値：なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()       '処理５ボタン押下時の処理

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：処理６ボタン押下時の処理
    ' 引数：なし
    ' 戻値：なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()       '処理６ボタン押下時の処理

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：戻るボタン押下時の処理
    ' 引数：なし
    ' 戻値：なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()       '戻るボタン押下時の処理

    End Sub

    '------------------------------------------------------------------------------
    ' 機能：モード設定処理
    ' 引数：PI_Mode  ：モード（InitErr,Init）
    ' 戻値：
    '------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim w_ErrMsg As String = ""     'エラーメッセージ

        Try

            ' InitErr and Init differ only in pnl1 visibility and the F5 state; F6 to F11 are
            ' always unusable.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    '処理ボタン制御
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    '処理ボタン制御
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' An unknown mode produces a message but changes no control.
                Case Else
                    w_ErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' m_Mode is assigned after the Select, including in the Case Else path.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "データ削除処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '==============================================================================
    ' 機能：入力チェック
    ' 引数：ByRef PO_ErrMsg    :エラーメッセージ
    ' 戻値：0      ：正常終了
    '      0 より小：エラー終了（独自)
    '==============================================================================
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255, so an exception before the assignment below returns a negative result
        ' with the message in PO_ErrMsg.
        ErrCheck = -255
        Try

            'デフォルト：正常終了
            ErrCheck = 0

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod.ReflectedType.ToString & vbCrLf & ST.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Holds the mode most recently passed to SubChangeMode.
    ''' </summary>
    Private m_Mode As MyMode

    ''' <summary>
    ''' InitErr is the state after a failed load; Init is the normal state with the input panel
    ''' shown.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
    End Enum

End Class
