' Drives the maintenance-completion update history inquiry screen (整備完了更新履歴照会). The constructor
' sets the caption, registers named cell styles on spd1 and fills m_SpdInfo with the column
' layout. The Load handler then assigns shortcuts, trims the header panels, initializes the
' spread, restores the saved window placement and enters the initial mode. txtDenNo is the single
' entry point: a typed number is resolved in Validating, while Enter on a blank box, Space, a
' full-width space, F4 or the drop-down open the SeibiLookup search. Either path stores the
' record's SEIBI_NO, SEIBI_DATA_NO and KENSYU_NO before SubModeRirekiDsp shows the history. Setup
' helpers return 0 on success and -255 otherwise, and callers stop at the first failure.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports FarPoint.Win.Spread

Partial Public Class MaintenanceHistoryForm
    Inherits FRM_COM01_001
#Region "定数定義"
    Private m_SpdRowBakcColor_Upper As System.Drawing.Color = FK01.gcolorLightBlue          '上段の背景色
    Private m_SpdRowBakcColor_Lower As System.Drawing.Color = System.Drawing.Color.White     '下段の背景色

    ''' <summary>
    ''' Set True when txtDenNo was filled from the SeibiLookup search dialog and False when that
    ''' dialog returns a nonzero code; numbers resolved through txtDenNo_Validating leave it
    ''' unchanged.
    ''' </summary>
    Private m_bAutoDenpyoBox As Boolean = False

    ''' <summary>
    ''' Holds SEIBI_DATA_NO of the record resolved from txtDenNo; 0 means nothing is resolved, and
    ''' each path in this file that blanks txtDenNo also resets it to 0.
    ''' </summary>
    Private m_nDataNo As Integer = 0                        '選択レコードデータNo
#End Region

#Region "フィールド定義"
    ''' <summary>
    ''' FormClosing reactivates this handle only when it is nonzero, so the default 0 means no other
    ''' window is brought forward on close.
    ''' </summary>
    Private m_Yobidasimoto_Handle As IntPtr = 0                            '回転すし起動元ハンドル
    Private m_Rireki As List(Of HistoryRecord) = New List(Of HistoryRecord)               '表示している更新履歴（データ項目は未編集：フォーマット前）
#End Region

#Region "コンストラクタ"
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' A failing setup step leaves its message here; GoTo ExitPath leaves the Try block, so
        ' Finally still runs, shows the message and sets DialogResult.Abort.
        Dim strErrMsg As String = ""

        Try
            '-----------------------------------------------------------------------------------
            '主に、フォームデザインを行った場合に、設定した値をここで書き込む
            '-----------------------------------------------------------------------------------
            With Me
                ' The window caption is copied from the title label so the two match at startup.
                .Text = Me.lblFrmTitle.Text

                .lblSetumei.Text = ""       '説明用ラベルはデザイン上は名称ことなるが、実行時は見た目、機能ともに消去

                Call SetNrmCtlProperty()
                ' Styles are registered before SetSpdInfo assigns their names to fields, and a
                ' nonzero return skips the remaining step.
                If SpdMakeNamedStyle(strErrMsg) <> 0 Then GoTo ExitPath
                If SetSpdInfo(strErrMsg) <> 0 Then GoTo ExitPath
            End With

        Catch ex As Exception
            ' The message combines the exception text with the type and name of the method at
            ' frame 0 of a trace taken here, which is this method itself; the other helpers build
            ' their messages the same way.
            Dim oSt As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備完了更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

ExitPath:

    End Sub
#End Region

#Region "フォームイベント関連"
    ''' <summary>
    ''' Runs the common setup steps in order and stops at the first one returning nonzero. blnOpenNG
    ''' turns True only after every step succeeds, and Finally treats a False flag, whether from an
    ''' early GoTo or an exception, as a failed start.
    ''' </summary>
    Private Sub MaintenanceHistoryForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strWork As String = ""
        Dim blnOpenNG As Boolean = False

        Try
            With Me
                '-----------------------------------------------------------------------------------
                '【共通処理】
                '-----------------------------------------------------------------------------------
                '操作ログ出力関連の情報更新
                If FK01.FK01_UpdateActivePG(FK01.gstrPgID, .Handle, strErrMsg) < 0 Then GoTo ExitPath

                'ショートカットキー割当
                If SetShortcutsAll(strErrMsg) <> 0 Then GoTo ExitPath

                '帳票種類・LP関連の表示
                If DispSetting_By_DenpyoKinou(strErrMsg) <> 0 Then GoTo ExitPath

                '不要なヘッダー部パネルの非表示化
                If ShrinkHeaderPanel(strErrMsg) <> 0 Then GoTo ExitPath

                'スプレッド初期化
                If SpdInitialize(strErrMsg) <> 0 Then GoTo ExitPath

                '-----------------------------------------------------------------------------------
                '初期画面サイズ設定
                '-----------------------------------------------------------------------------------
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 AndAlso IsNumeric(strWork) Then
                    ' The stored WindowState is read as a number: 1 keeps the designer layout and
                    ' 2 maximizes. Case Else, which also catches 0 and any other value, is the
                    ' only branch that applies the saved left, top, width and height, and each of
                    ' these keys is used only if it reads back as numeric.
                    Select Case CInt(strWork)
                        Case 1
                            'メォームを「標準」で起動
                        Case 2
                            'メォームを「最大化」で起動
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            'メォームを「最小化」で起動
                            '本当に最小化してしまうと意味不明なため"自前の最小化動作"とする
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 AndAlso IsNumeric(strWork) Then Me.Left = CInt(strWork)
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 AndAlso IsNumeric(strWork) Then Me.Top = CInt(strWork)
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 AndAlso IsNumeric(strWork) Then Me.Width = CInt(strWork)
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 AndAlso IsNumeric(strWork) Then Me.Height = CInt(strWork)
                    End Select
                End If

                '-----------------------------------------------------------------------------------
                '【アプリケーション固有の初期処理】
                '-----------------------------------------------------------------------------------
                Me.m_fntBold = New System.Drawing.Font(Me.btnMoveFirst.Font, Me.btnMoveFirst.Font.Style Or FontStyle.Bold)          'フォント（太字）作成
                ' Both fonts derive from btnMoveFirst's font: OR adds the Bold flag and AND NOT
                ' removes it, so an Italic base font yields Bold|Italic and Italic respectively.
                Me.m_fntUnBold = New System.Drawing.Font(Me.btnMoveFirst.Font, Me.btnMoveFirst.Font.Style And (Not FontStyle.Bold))  'フォント（太字解除）作成

                ' Clears any resolved record before SubModeKeyInp sets up the no-number-entered
                ' state.
                Me.m_nDataNo = 0
                Me.txtDenNo.Text = ""
                Me.lblKensyuNo.Text = ""

                '画面初期設定（伝票未入力状態の設定）
                Call SubModeKeyInp()

            End With

            blnOpenNG = True
            Exit Sub

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.Name
        Finally
            ' Leaving the Try block by GoTo ExitPath still runs Finally, so a step that returns
            ' nonzero also lands here with the flag still False.
            If blnOpenNG = False Then
                '初期処理にて失敗する場合はモードチェンジ処理を呼んで、内部でコントロールをロックする
                Call Me.SubChangeMode(MyMode.InitErr)
            End If

            If strErrMsg <> "" Then
                ' The form is shown first so the message appears over the visible, locked screen
                ' rather than before the window has appeared.
                Me.Show()

                MessageBox.Show(strErrMsg, "整備完了更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'Load時のエラーは発生し得るため、破棄ロジックは組み込まない⇒フォーム内部ではコントロールがロックされるため通常操作を行うことが不能となる
            End If
        End Try
ExitPath:

        Exit Sub
    End Sub

    Private Sub MaintenanceHistoryForm_EnabledChanged(sender As Object, e As System.EventArgs) Handles MyBase.EnabledChanged

        ' Disabling the form is the busy signal: it switches to the wait cursor and starts the
        ' progress animation, and re-enabling restores both, so toggling Enabled drives both
        ' indicators.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default         'カーソルを元に戻す
            Call Ani_ProgressRev1.EndDsp()      'ｶﾞﾁｬｶﾞﾁｬ君非表示（処理完了時）
        Else
            Me.Cursor = Cursors.WaitCursor      'カーソルを砂時計にする
            Call Ani_ProgressRev1.StartDsp()    'ｶﾞﾁｬｶﾞﾁｬ君表示（処理中のみ）
        End If
    End Sub

    ''' <summary>
    ''' フォームのキー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Ctrl＋矢印キーで移動ボタンの処理を行う</remarks>
    Private Sub MaintenanceHistoryForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+arrow drives the four move buttons (Up first, Left previous, Right next, Down
        ' last), but only while the target button is enabled; otherwise the key is left unhandled.
        Select Case e.KeyCode
            Case Keys.Up  'アクティブな部品的に上キーが押されたとして処理してほしいケース（スプレッドの入力モード上で上キーが押された場合等）
                If e.Control = True Then
                    If Me.btnMoveFirst.Enabled = True Then
                        'ハンドルしたことを明示
                        e.Handled = True

                        'フォーカスを最初メニューに移動してからボタン処理
                        Me.btnMoveFirst.Focus()
                        ' The Focus call just above fires NrmCtl_GotFocus, so ShowSetumei shows
                        ' the button's description before the move runs; the other three keys
                        ' follow the same order.
                        Call SubMoveBtnSyori(Me.btnMoveFirst)
                    End If
                End If

            Case Keys.Left  'アクティブな部品的に左キーが押されたとして処理してほしいケース（スプレッドの入力モード上で上キーが押された場合等）
                If e.Control = True Then
                    If Me.btnMovePrevious.Enabled = True Then
                        'ハンドルしたことを明示
                        e.Handled = True

                        'フォーカスを前メニューに移動してからボタン処理
                        Me.btnMovePrevious.Focus()
                        Call SubMoveBtnSyori(Me.btnMovePrevious)
                    End If
                End If

            Case Keys.Right  'アクティブな部品的に右キーが押されたとして処理してほしいケース（スプレッドの入力モード上で上キーが押された場合等）
                If e.Control = True Then
                    If Me.btnMoveNext.Enabled = True Then
                        'ハンドルしたことを明示
                        e.Handled = True

                        'フォーカスを次メニューに移動してからボタン処理
                        Me.btnMoveNext.Focus()
                        Call SubMoveBtnSyori(Me.btnMoveNext)
                    End If
                End If

            Case Keys.Down  'アクティブな部品的に下キーが押されたとして処理してほしいケース（スプレッドの入力モード上で上キーが押された場合等）
                If e.Control = True Then
                    If Me.btnMoveLast.Enabled = True Then
                        'ハンドルしたことを明示
                        e.Handled = True

                        'フォーカスを最終メニューに移動してからボタン処理
                        Me.btnMoveLast.Focus()
                        Call SubMoveBtnSyori(Me.btnMoveLast)
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' All steps share one Try whose Catch exits silently, so a failure while logging, ending the
    ''' lookup or writing the ini never blocks closing, though it skips the steps after it.
    ''' </summary>
    Private Sub MaintenanceHistoryForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            With Me
                '操作ログ出力
                Call FK01.FK01_WriteOpeLog("終了", "")

                ' Called on every close, whether or not a search was opened from txtDenNo.
                Call SeibiLookup.EndSansyo()

                'ウィンドウ状態・位置をiniに保存
                Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
                ' RestoreBounds is used when the window is maximized or minimized, so the saved
                ' position and size are those of the normal window, which Load reapplies through
                ' its Case Else branch.
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", .WindowState)
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)

                If Me.m_Yobidasimoto_Handle <> 0 Then
                    Call FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
                End If
            End With

        Catch ex As Exception
            Exit Try
        End Try

    End Sub
#End Region

#Region "他オブジェクトのｲﾍﾞﾝﾄ同士の各種関連付け"
    ''' <summary>
    ''' Opening the drop-down is cancelled and replaced by a synthetic F4 key press, so the
    ''' drop-down button opens the same SeibiLookup search as F4 and Space.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        '既定の操作はキャンセル
        DirectCast(e, System.ComponentModel.CancelEventArgs).Cancel = True

        Dim e_key As KeyEventArgs = New KeyEventArgs(Keys.F4)
        If CType(sender, Control).Name = txtDenNo.Name Then
            Call txtDenNo_KeyDown(sender, e_key)

        End If
    End Sub

    ''' <summary>
    ''' Each listed control passes its own name to ShowSetumei on focus, with -1 for both remaining
    ''' arguments.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As System.EventArgs) Handles txtDenNo.GotFocus, btnMoveFirst.GotFocus, btnMovePrevious.GotFocus, btnMoveLast.GotFocus, btnMoveNext.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        Call ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    ''' <summary>
    ''' Enter moves focus like Tab, and Shift+Enter moves backwards; while the sender's drop-down is
    ''' open the key is left alone. Wrapping past the last control is allowed, and whether only tab
    ''' stops are visited follows the sender's own TabStop.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            '★要注意
            'ショートカットキー(WithEvents GcShortcut1)が設定されているフォームの場合、
            'KeyPreviewプロパティ有効化(True)のフォーム上でこのKeyDownイベントでキーの取込を行うと、
            'GcShortcut1_Executing/GcShortcut1_Executedの各イベントは発生してくれない点に注意が必要

            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    Call Me.SelectNextControl(CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True, True)

            End Select
        End If
    End Sub

    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDenNo.KeyPress
        ' A full-width space (U+3000) is swallowed and handled as the Space key, so both kinds of
        ' space open the search.
        If CStr(e.KeyChar) = ChrW(&H3000) Then
            e.Handled = True

            Dim e_key As KeyEventArgs = New KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = txtDenNo.Name Then
                Call txtDenNo_KeyDown(sender, e_key)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter first runs the same validation as leaving the box, so a typed number is resolved or
    ''' cleared before the blank check decides whether to open the search. Nothing is passed for the
    ''' event args because txtDenNo_Validating never reads them.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDenNo.KeyDown
        Dim iRet As Integer
        Dim lstKensakuResult As List(Of SeibiLookup.gtypFK03Seibi) = New List(Of SeibiLookup.gtypFK03Seibi)

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Call Me.txtDenNo_Validating(sender, Nothing)

                If Trim(Me.txtDenNo.Text) = "" Then
                    '施工前検索機能の呼出は１度だけに限定
                    iRet = SeibiLookup.ShowSansyo(Me, lstKensakuResult, False, False, SeibiLookup.genmFK03SebInitialCond_LogData.Include)
                    ' Called with this form's handle right after the search dialog returns,
                    ' whatever its result.
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    ' A zero return is treated as having at least one result, and only the first
                    ' entry is used; any other code leaves the box blank.
                    If iRet = 0 Then
                        Dim typBuf As SeibiLookup.gtypFK03Seibi = lstKensakuResult(0)
                        Me.txtDenNo.Text = CStr(typBuf.SEIBI_NO)
                        Me.txtDenNo.Modified = False    '再度、コード入力お知らせ機能が発動しないためModifiedプロパティは明示的に設定する
                        Me.m_nDataNo = typBuf.SEIBI_DATA_NO
                        Me.lblKensyuNo.Text = CStr(typBuf.KENSYU_NO)
                        typBuf = Nothing
                        Me.m_bAutoDenpyoBox = True
                    Else
                        Me.m_bAutoDenpyoBox = False
                    End If
                End If

                ' Reached both after a typed number was validated and after a search pick; a box
                ' still blank at this point shows no history.
                If Trim(Me.txtDenNo.Text) <> "" Then
                    Call SubModeRirekiDsp()
                End If

            ' Space and F4 open the search even when a number is already in the box, replacing it
            ' on a pick, but only while the box is editable. Unlike Enter, the history is shown
            ' here only when the search returns 0.
            Case Keys.Space, Keys.F4
                If Me.txtDenNo.ReadOnly = False Then
                    e.Handled = True

                    '施工前検索機能の呼出は１度だけに限定
                    iRet = SeibiLookup.ShowSansyo(Me, lstKensakuResult, False, False, SeibiLookup.genmFK03SebInitialCond_LogData.Include)
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If iRet = 0 Then
                        Me.txtDenNo.Text = CStr(lstKensakuResult.Item(0).SEIBI_NO)
                        Me.txtDenNo.Modified = False    '再度、コード入力お知らせ機能が発動しないためModifiedプロパティは明示的に設定する
                        Me.m_nDataNo = lstKensakuResult.Item(0).SEIBI_DATA_NO
                        With lstKensakuResult.Item(0)
                            Me.lblKensyuNo.Text = CStr(.KENSYU_NO)
                        End With

                        Me.m_bAutoDenpyoBox = True
                        Call SubModeRirekiDsp()

                    Else
                        Me.m_bAutoDenpyoBox = False

                    End If

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Resolves a typed number into a record, and runs only when Modified reports the text differs
    ''' from its state on entry.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating
        '伝票番号入力欄
        Dim strErrMsg As String = ""
        Dim iRet As Integer
        Dim lstKensakuResult As List(Of SeibiLookup.gtypFK03Seibi) = New List(Of SeibiLookup.gtypFK03Seibi)

        If DirectCast(Me.txtDenNo, GrapeCity.Win.Editors.EditBase).Modified = False Then
            'Modifiedが「データに変更があるか否か」を物語るプロパティであるため
            'Entry時点と変わっていない場合は処理を行わない
            Exit Sub
        Else
            If Me.txtDenNo.Text <> "" Then
                ' A zero return with more than one match goes through ShowSansyoForDenNo with
                ' iIdx, which starts at 0, the index used when there is exactly one match.
                iRet = SeibiLookup.GetDenpyoLstWithLog(CInt(Me.txtDenNo.Text), lstKensakuResult, strErrMsg)
                If iRet = 0 Then
                    Dim iIdx As Integer = 0
                    If lstKensakuResult.Count > 1 Then
                        Call ShowSansyoForDenNo(lstKensakuResult, iIdx)
                    End If
                    Dim typBuf As SeibiLookup.gtypFK03Seibi = lstKensakuResult.Item(iIdx)
                    ' The box is rewritten with SEIBI_NO from the chosen record, so the stored
                    ' number replaces the typed text on screen.
                    Me.txtDenNo.Text = CStr(typBuf.SEIBI_NO)
                    Me.m_nDataNo = typBuf.SEIBI_DATA_NO
                    With typBuf
                        Me.lblKensyuNo.Text = CStr(.KENSYU_NO)
                    End With
                    typBuf = Nothing
                Else
                    ' Any nonzero return blanks the box, the data number and the KENSYU_NO label
                    ' together; the message box is skipped only for return code 15.
                    Me.txtDenNo.Text = ""
                    Me.m_nDataNo = 0
                    Me.lblKensyuNo.Text = ""
                    If iRet <> 15 Then
                        '該当データ無しの場合以外
                        MessageBox.Show(strErrMsg, "整備完了更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                ' An emptied box clears the resolved record the same way, without a message.
                Me.txtDenNo.Text = ""
                Me.m_nDataNo = 0
                Me.lblKensyuNo.Text = ""
            End If

            'カーソルが異なる項目へ移動すると
            '再バリデートが走ってしまうことの対応 -------------------------start
            DirectCast(Me.txtDenNo, GrapeCity.Win.Editors.EditBase).Modified = False
            'カーソルが異なる項目へ移動すると
            '再バリデートが走ってしまうことの対応 -------------------------end

        End If
    End Sub

    ''' <summary>
    ''' Gives spd1 the same ShowSetumei call that the other controls get from NrmCtl_GotFocus.
    ''' </summary>
    Private Sub spd1_GotFocus(sender As Object, e As System.EventArgs)
        Call ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    ''' <summary>
    ''' All four move buttons share one handler that passes the clicked button to SubMoveBtnSyori,
    ''' the same routine the Ctrl+arrow keys reach.
    ''' </summary>
    Private Sub btnMove_Click(sender As Object, e As System.EventArgs) Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        Call SubMoveBtnSyori(CType(sender, System.Windows.Forms.Button))
    End Sub
#End Region

#Region "ボタン押下関連"
    ''' <summary>
    ''' F5, F7, F8, F9, F10 and F11 are overridden with empty bodies, so calling them does nothing
    ''' in this form; only F6 has an action.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        ''-----------------------------------------------------------------------------------
        '' F5:形式変換
        ''-----------------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' F6 returns the screen to its initial mode through SubModeInit.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        ''-----------------------------------------------------------------------------------
        '' F6:クリア
        ''-----------------------------------------------------------------------------------
        Call SubModeInit()

    End Sub
    Protected Overrides Sub SubF7Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub
    Protected Overrides Sub SubF9Syori()
        ''-----------------------------------------------------------------------------------
        '' F9:帳票選択へ
        ''-----------------------------------------------------------------------------------

    End Sub
    Protected Overrides Sub SubF10Syori()
        ''-----------------------------------------------------------------------------------
        '' F10:印刷
        ''-----------------------------------------------------------------------------------

    End Sub
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "初期処理関連"
    ''' <summary>
    ''' Runs from the constructor, before the spread styles are made, and covers only the grpKey and
    ''' grpHd groups.
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        '子コントロールがﾄﾞﾗｯｸﾞ&ﾄﾞﾛｯﾌﾟ可能か否かの初期化
        Me.InitChildCtrlAllowDrop(Me.grpKey)
        Me.InitChildCtrlAllowDrop(Me.grpHd)

    End Sub

    ''' <summary>
    ''' Registers the named cell styles spd1 uses. Each SpdComm call returns 0 on success, and the
    ''' first nonzero return jumps to ExitPath with RtnCd still -255 and PO_ErrMsg as that call left
    ''' it.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer = -255

        Try
            PO_ErrMsg = ""

            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo ExitPath

            ' The three text styles differ only in horizontal alignment: left, center and right.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo ExitPath

            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo ExitPath

            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo ExitPath

            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo ExitPath

            ' In the numeric styles, the third argument is 0 for KIN and INTEGER and comes from
            ' FK01 display settings for SUR, JUR and TANKA. The next two arguments are the
            ' negative and positive limits, for example ±99999999999 for KIN and ±999999999 for
            ' INTEGER.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo ExitPath

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo ExitPath

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo ExitPath

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo ExitPath

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo ExitPath

            RtnCd = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.Name
        Finally

        End Try

ExitPath:

        Return RtnCd

    End Function

    ''' <summary>
    ''' Fills m_SpdInfo with a nine-field layout: fields 0 to 7 are displayed at fixed Retu and Dan
    ''' positions, and field 8 is hidden and placed just right of the displayed columns. Fld is
    ''' sized from FldCnt_All, so the loop bounds 0-7 and 8-8 must stay in step with the two field
    ''' counts.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer = -255

        Dim iFld As Integer
        Dim iCol As Integer
        Dim iRow As Integer
        Try
            PO_ErrMsg = ""

            With Me.m_SpdInfo
                .DanSuu = C_SPD_DANSUU_ONELINE
                ' The column counts start at 0 and are raised in the two loops below to the
                ' furthest right edge found.
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                .FldCnt_Dsp = 8
                .FldCnt_All = 9
                ReDim .Fld(0 To .FldCnt_All - 1)

                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            '-----------------------------------------------------------------------------------------
            '表示項目・・・スプレッドの表示行列位置および単位項目、単位行列の設定・項目数の算出まで行う
            '             その他のフィールド設定を行う（スタイル設定、Key設定など）
            '-----------------------------------------------------------------------------------------
            For iFld = 0 To 7
                With Me.m_SpdInfo.Fld(iFld)
                    '共通設定
                    .Initialize()   '最初に初期化
                    ' Each field's Nm is the name of the fldId member with the same number, so the
                    ' field order here follows the order of that enumeration.
                    .Nm = CType(iFld, fldId).ToString
                    .IsDisp = True
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    '個別設定
                    Select Case iFld
                        Case 0
                            .Retu = 0
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 1
                            .Retu = 0
                            .Dan = 1
                            ' Field 1 is the only one spanning two columns; it starts at column 0
                            ' on Dan 1, while field 0 sits at Dan 0.
                            .ColSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 2
                            .Retu = 1
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' No field is assigned to columns 4 and 5; the layout jumps from field 4
                        ' at column 3 to field 5 at column 6.
                        Case 3
                            .Retu = 2
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = CDec(0)

                        Case 4
                            .Retu = 3
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case 5
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = CDec(0)

                        Case 6
                            .Retu = 7
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = CDec(0)

                        Case 7
                            .Retu = 8
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = CDec(0)

                        Case Else
                            ' Reached only if the Select cases and the loop bounds drift apart;
                            ' RtnCd stays -255, which makes the constructor show the message and
                            ' set Abort.
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            GoTo ExitPath
                    End Select

                    '項目数のカウント
                    If .Retu + .ColSpan > Me.m_SpdInfo.ColCnt_Dsp Then
                        Me.m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        Me.m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next

            '-----------------------------------------------------------------------------------------
            '非表示項目・・・・・スプレッドの表示行列位置は隣接する行列位置に自動設定
            '                  （ただし、本ロジック移後でこれをユーザーが変更することはできる）
            '-----------------------------------------------------------------------------------------

            'スプレッドの列位置を最後の表示項目の隣からに変更
            iCol = Me.m_SpdInfo.ColCnt_Dsp

            '各行の列位置を制御するためのカウンター変数を初期化
            iRow = -1

            ' iRow cycles through 0 and 1 and then wraps to a new column, so hidden fields fill
            ' two rows per column. With only field 8, it lands at Retu = ColCnt_Dsp and Dan 0, and
            ' ColCnt_All becomes ColCnt_Dsp + 1.
            For iFld = 8 To 8
                '各行の列位置を計算
                iRow += 1
                If iRow > 1 Then
                    iRow = 0
                    iCol += 1
                End If

                With Me.m_SpdInfo.Fld(iFld)

                    '共通設定
                    .Initialize()   '最初に初期化
                    .Nm = CType(iFld, fldId).ToString
                    .Retu = iCol
                    .Dan = iRow
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    '個別設定
                    Select Case iFld
                        Case 8
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            GoTo ExitPath
                    End Select

                    '項目数のカウント
                    If .Retu + 1 > Me.m_SpdInfo.ColCnt_All Then Me.m_SpdInfo.ColCnt_All = .Retu + 1
                End With

            Next

            RtnCd = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.Name
        Finally

        End Try

ExitPath:

        Return RtnCd
    End Function

    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer = -255
        Dim lstCaroucelKey As List(Of String) = New List(Of String)

        Try
            PO_ErrMsg = ""

            '' Carouselで強制フォーカスを移動しないコントロールを指定
            lstCaroucelKey.Clear()

            ' The carousel exclusion list is cleared and left empty, so SetShortcuts receives an
            ' empty array for it.
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, lstCaroucelKey.ToArray, False)

            RtnCd = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.Name
        Finally

        End Try

        Return RtnCd
    End Function

    ''' <summary>
    ''' Clears the message and returns 0 without changing any display setting.
    ''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer = -255

        Try
            PO_ErrMsg = ""

            RtnCd = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.Name
        Finally

        End Try

        Return RtnCd
    End Function

    ''' <summary>
    ''' Hides each direct child of pnlHd whose type name is exactly Panel when none of its own
    ''' controls is visible, and shows it otherwise. It then sizes grpHd from the lowest bottom edge
    ''' among those panels.
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer = -255

        Dim ctl_Pnl As Control = New Control
        Dim ctl_InPnl As Control = New Control
        Dim blnVsbl_Pnl As Boolean

        Dim iH_MostLow As Integer = 0
        Try
            PO_ErrMsg = ""

            For Each ctl_Pnl In Me.pnlHd.Controls
                ' Matching on the type name means controls of other types, including subclasses of
                ' Panel, are skipped.
                If ctl_Pnl.GetType.Name = "Panel" Then
                    blnVsbl_Pnl = False
                    For Each ctl_InPnl In ctl_Pnl.Controls
                        If ctl_InPnl.Visible = True Then
                            blnVsbl_Pnl = True
                            Exit For
                        End If
                    Next

                    If blnVsbl_Pnl = False Then
                        ctl_Pnl.Visible = False
                    Else
                        ctl_Pnl.Visible = True
                    End If
                End If
            Next

            ' This pass measures every Panel, hidden ones included, because Visible is not
            ' checked. For example, a lowest panel at Top 120 with Height 40 gives 160, and
            ' grpHd.Height becomes 197.
            For Each ctl_Pnl In Me.pnlHd.Controls
                If ctl_Pnl.GetType.Name = "Panel" Then
                    With ctl_Pnl
                        If .Top + .Height > iH_MostLow Then
                            iH_MostLow = .Top + .Height
                        End If
                    End With
                End If
            Next

            Me.grpHd.Height = iH_MostLow + 37

            RtnCd = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                          & oSt.GetFrame(0).GetMethod.Name
        Finally

        End Try

        Return RtnCd
    End Function
#End Region

End Class
