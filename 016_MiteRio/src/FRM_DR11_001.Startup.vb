' Handles the start-up, keyboard handling and shutdown of a form that steps through stored
' update-history entries with first/previous/next/last buttons. The constructor prepares the
' spread styles and settings. Load then sets up the function buttons, panels and spreads, restores
' the saved window placement, clears the header labels and enters key-input mode. Both gather any
' error text in a local string that their Finally block shows in a warning box. On closing, the
' form writes a log entry, saves its placement under the same keys that Load reads, and brings the
' calling window forward when its handle is known.
Partial Public Class FRM_DR11_001
    Inherits FRM_COM01_001

#Region "シグネチャ"

    '   スプレッド・セル更新モード（新規分／更新分）
    Private m_SpdRowBakcColor_Upper As Color = FK01.gcolorLightBlue
    Private m_SpdRowBakcColor_Lower As Color = Color.White

    '   F5ボタン使用区分（削除請求で作成されたとき／T伝票データとの関連がないとき）
    Private m_bAutoDenpyoBox As Boolean = False


    '   データ・インデックス
    Private m_nDataNo As Integer = 0


    '   次画面へ「戻る」用　呼び出し元画面ハンドル
    Private m_Yobidasimoto_Handle As Integer = 0


    '共通得意先クラス
    '選択された得意先情報（M_TOKSK行）

    '履歴情報
    Private m_Rireki As New List(Of typHd)


#End Region

#Region "イベント定義"
    'スレッド処理リターン後のイベント

    Public Sub RaiseEvent_AfterBgwKick()
        ' Gives callers a public way to raise AfterBgwKick, passing this form as the argument.
        RaiseEvent AfterBgwKick(Me)
    End Sub

#End Region


#Region "内部(Private)メソッド"
    ''' <summary>
    ''' Each set-up step returns non-zero on failure. Exit Sub still runs the Finally block, which
    ''' shows any text left in sThisProcName and sets DialogResult to Abort. The two spread steps
    ''' run in order, and the customer object is created only if both succeed.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        Dim sThisProcName As String = ""

        Try
            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            'フォームレベルのデフォルト・コントロールを設定（プロパティ設定以外）』
            SetNrmCtlProperty()

            'Spd_Detail　Spd_Header用　CellStyleModel生成
            If SpdMakeNamedStyle(sThisProcName) <> 0 Then
                Exit Sub
            End If

            'スプレッド関連初期設定
            If SetSpdInfo(sThisProcName) <> 0 Then
                Exit Sub
            End If

            '■得意先ユーザコントロールを設定
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)


        Catch ex As Exception
            ' Builds the message from the exception text plus the type and method name of the
            ' current stack frame, so Finally knows there was an error.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sThisProcName = ex.Message + vbCrLf + vbCrLf _
                    + st.GetMethod().ReflectedType.ToString() + vbCrLf _
                    + st.GetMethod().Name
        Finally
            If sThisProcName <> "" Then
                MessageBox.Show(sThisProcName, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Each step stops the sequence on a non-zero result, and Exit Sub or Exit Try both fall
    ''' through to Finally. Because bIniGet is set only after the last step, any early stop or
    ''' exception puts the form into MyMode.InitErr.
    ''' </summary>
    Private Sub FRM_DR11_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sThisProcName As String = ""
        Dim sWork As String = ""

        Dim bIniGet As Boolean = False

        Try
            '----共通開始処理----
            '----2020 Mod----↓
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sThisProcName) < 0 Then
                Exit Sub
            End If
            '----2020 Mod----↑


            '「機能ボタン」表示設定
            If SetShortcutsAll(sThisProcName) <> 0 Then
                Exit Try
            End If


            'New伝票区分用----↓
            If Me.DispSetting_By_DenpyoKinou(sThisProcName) <> 0 Then
                Exit Try
            End If
            'New伝票区分用----↑


            '縮小表示対応------------------------->>>>>
            If ShrinkHeaderPanel(sThisProcName) <> 0 Then
                Exit Try
            End If

            'スプレッド初期化
            If SpdInitialize(sThisProcName) <> 0 Then Exit Try

            '-----------------------------------------<<<<<

            ' 「位置とサイズ」入力制御
            Select Case True

                ' Select Case True picks the first case whose condition is true. Placement is
                ' restored only when WindowState can be read and is numeric; otherwise the
                ' designer's position and size stay in force.
                Case Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sWork) = 0 _
                     AndAlso IsNumeric(sWork) = True

                    ' 「Normal以外」の場合、プロパティの内容（位置とサイズ）は無視される。
                    Select Case CInt(sWork)
                        ' Minimized (1) is ignored, so a form closed while minimized reopens in
                        ' its default state instead of minimized.
                        Case FormWindowState.Minimized
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        ' Normal (0), or any other number, restores each of the four values on its
                        ' own, so a missing or non-numeric key leaves only that property
                        ' unchanged. For example, saved values 100/50/800/600 give Left 100, Top
                        ' 50, Width 800 and Height 600.
                        Case Else

                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sWork) = 0 _
                                AndAlso IsNumeric(sWork) = True Then

                                Me.Left = CInt(sWork)
                            End If

                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sWork) = 0 _
                                AndAlso IsNumeric(sWork) = True Then

                                Me.Top = CInt(sWork)
                            End If

                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sWork) = 0 _
                                AndAlso IsNumeric(sWork) = True Then

                                Me.Width = CInt(sWork)
                            End If

                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sWork) = 0 _
                                AndAlso IsNumeric(sWork) = True Then

                                Me.Height = CInt(sWork)
                            End If
                    End Select

            End Select

            ' Bold and non-bold variants of btnMoveFirst's font, differing only in the Bold flag.
            m_fntBold = New Font(Me.btnMoveFirst.Font, Me.btnMoveFirst.Font.Style Or FontStyle.Bold)
            m_fntUnBold = New Font(Me.btnMoveFirst.Font, Me.btnMoveFirst.Font.Style And Not FontStyle.Bold)

            m_nDataNo = 0

            'LornefenHB辰設定
            Me.txtDenNo.Text = ""
            Me.lblJyuNo.Text = ""
            Me.lblTokskCd.Text = ""
            Me.lblTokskNm1.Text = ""
            Me.lblTokskNm2.Text = ""
            Me.m_Toksk.Initialize(False)
            Me.lblZeiKbn.Text = ""
            Me.lblDenpyoSyu.Text = ""

            'ステータス設定　初期処理
            SubModeKeyInp()

            bIniGet = True


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sThisProcName = ex.Message + vbCrLf + vbCrLf _
                    + st.GetMethod().ReflectedType.ToString() + vbCrLf _
                    + st.GetMethod().Name
        Finally
            If bIniGet = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            If sThisProcName <> "" Then
                ' Shows the form before the warning box so the message appears over a visible
                ' window.
                MyBase.Show()
                MessageBox.Show(sThisProcName, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' While the form is disabled, for example during button processing, it shows a wait cursor and
    ''' the progress animation; re-enabling it reverses both.
    ''' </summary>
    Private Sub FRM_DR11_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged

        ''ボタン処理中のマウスカーソル表示切替
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    Private Sub FRM_DR11_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Ctrl plus an arrow key acts as the matching history-move button, but only while that
        ' button is enabled. The button gets focus first so its description appears, and the key
        ' is marked handled so it is not processed further.
        Select Case e.KeyCode
            Case Keys.Up                                    ' 先頭の更新履歴
                If e.Control And Me.btnMoveFirst.Enabled Then
                    e.Handled = True
                    Me.btnMoveFirst.Focus()             ' NrmCtl_GotFocusコール
                    Call SubMoveBtnSyori(btnMoveFirst)
                End If

            Case Keys.Left                                  ' 履歴の左移動
                If e.Control And Me.btnMovePrevious.Enabled Then
                    e.Handled = True
                    Me.btnMovePrevious.Focus()             ' NrmCtl_GotFocusコール
                    Call SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right                                 ' 履歴の右移動
                If e.Control And Me.btnMoveNext.Enabled Then
                    e.Handled = True
                    Me.btnMoveNext.Focus()             ' NrmCtl_GotFocusコール
                    Call SubMoveBtnSyori(btnMoveNext)
                End If

            Case Keys.Down                                  ' 最後の更新履歴
                If e.Control And Me.btnMoveLast.Enabled Then
                    e.Handled = True
                    Me.btnMoveLast.Focus()             ' NrmCtl_GotFocusコール
                    Call SubMoveBtnSyori(btnMoveLast)
                End If
        End Select

    End Sub

    '   「任意のコントロール」でF4が押された場合
    '       規定値（ヘルプ画面の起動）の動作を止める
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As System.Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        '
        e.Cancel = True
        '
        Dim keyF4 As New KeyEventArgs(Keys.F4)
        ' Cancelling the drop-down and passing an F4 key to txtDenNo_KeyDown lets that handler
        ' decide what F4 does instead of the editor's built-in drop-down.
        If CType(sender, Control).Name = Me.txtDenNo.Name Then
            txtDenNo_KeyDown(sender, keyF4)

        End If
    End Sub

    '   「任意のコントロール」にフォーカスがきた時
    '       画面項目説明欄を表示
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles btnMoveFirst.GotFocus _
        , btnMovePrevious.GotFocus _
        , btnMoveNext.GotFocus _
        , btnMoveLast.GotFocus _
        , btnF5.GotFocus _
        , btnF6.GotFocus _
        , btnF7.GotFocus _
        , btnF8.GotFocus _
        , btnF9.GotFocus _
        , btnF10.GotFocus _
        , btnF11.GotFocus _
        , btnF12.GotFocus _
        , btnMemo.GotFocus _
        , txtDenNo.GotFocus
        '画面項目説明欄に説明を表示
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    '   「任意のコントロール」でEnterキーが押された時
    '       フォーカスを「次のコントロール」に移動
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles btnMemo.KeyDown
        ' While a custom control's list is dropped down, Enter is left alone so the list can use
        ' it.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub


        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Shift+Enter moves backwards. Only tab-stop controls are considered when the
                ' sender is itself a tab stop, and the search includes nested controls and wraps
                ' at the ends.
                Me.SelectNextControl(CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True, True)
        End Select

    End Sub

    '   日付型テキストボックス上でスペースが押された時
    '       スペースキークリックと同じ内容の動作をする
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDenNo.KeyPress
        ' Only the full-width (ideographic) space is converted into a Space key call; an ordinary
        ' space passes through to the control unchanged.
        If CStr(e.KeyChar) <> "　" Then Exit Sub
        e.Handled = True
        '
        Dim keySPC As New KeyEventArgs(Keys.Space)
        '
        If CType(sender, Control).Name = Me.txtDenNo.Name Then
            txtDenNo_KeyDown(sender, keySPC)

        End If
    End Sub

    '画面閉じる前処理
    Private Sub FRM_DR11_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Every exception in this block is caught and dropped, so the form always finishes
        ' closing.
        Try

            FK01.FK01_WriteOpeLog("終了", "")


            '山作業参照中だったら終了する
            FK03Uri.EndSansyo()

            'ini.mdfへの画面位置サイズ記録
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            ' WindowState is stored as its enum number, which Load reads back with IsNumeric and
            ' CInt.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            ' When minimized or maximized, the normal size and position are saved.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))


            If Me.m_Yobidasimoto_Handle <> 0 Then
                ' The stored Integer is converted back to an IntPtr before being handed to
                ' FK01_FncToTopGamenEx.
                Dim nHandle As IntPtr = CType(Me.m_Yobidasimoto_Handle, IntPtr)
                Dim strWorks As String = ""

                FK01.FK01_FncToTopGamenEx(nHandle, strWorks)
            End If


        Catch ex As Exception

        End Try

    End Sub

#End Region
End Class
