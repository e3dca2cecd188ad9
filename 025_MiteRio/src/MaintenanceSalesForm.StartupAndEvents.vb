' Supports a screen that looks up one maintenance-sales slip and then calls SubModeRirekiDsp for
' it, as the message box title "整備売上更新履歴照会" suggests. The constructor and Load handler prepare the
' grid, restore the saved window placement, load three product-type master records and enter
' key-input mode; any startup failure ends in SubChangeMode(MyMode.InitErr) or an Abort result.
' The slip number reaches txtDenNo either through the lookup dialog (Space, F4, a cancelled
' dropdown, or Enter on an empty box) or by typing and validating it. Each path fills the same
' header labels and m_nDataNo. The grid events share m_curRow, m_curCol, m_curEditor and
' m_SpdMouseDownFlg to keep the overlaid cell editor in step with scrolling. Closing saves the
' window placement for the next Load.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports AppSession
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType

Partial Public Class MaintenanceSalesForm

    Inherits FRM_COM01_001

    '非同期処理完了後に走るイベントを起動する
    Public Sub RaiseEvent_AfterBgwKick()
        ' Lets code outside the form raise AfterBgwKick, passing this form as the argument.
        RaiseEvent AfterBgwKick(Me)
    End Sub

#Region " 変数 "

    ''' <summary>
    ''' Current grid row and column; -1 matches the "no cell" value the GotFocus handlers pass to
    ''' ShowSetumei.
    ''' </summary>
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    ''' <summary>
    ''' Set True on a mouse press in the grid and cleared whenever a cell is entered or left.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False

    Private m_SpdRowBakcColor_Upper As System.Drawing.Color = FK01.gcolorLightBlue         '奇数行背景色
    Private m_SpdRowBakcColor_Lower As System.Drawing.Color = System.Drawing.Color.White   '偶数行背景色

    Private m_bAutoDenpyoBox As Boolean = False     '返還時に登録時表示する伝票の判定

    ''' <summary>
    ''' SEIBIURI_DATA_NO of the slip now shown; 0 means no slip is selected.
    ''' </summary>
    Private m_nDataNo As Integer = 0

    ''' <summary>
    ''' Handle of the calling window; when nonzero, FormClosing brings that window back to the
    ''' front.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    'マスタークラス(過年度のマスター管理用)・構造体

    Private m_Toksk As New CLS_M32_Toksk.gtypToksk  '得意先マスタ

#End Region

    ''' <summary>
    ''' Any failure here is turned into a message and DialogResult.Abort instead of an exception, so
    ''' the caller can check the result.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' Helpers report errors by filling this string and returning nonzero; the Finally block
        ' treats any non-empty value as a failure.
        Dim strErrInfo As String = ""

        Try

            '画面名表示
            Me.Text = Me.lblFrmTitle.Text

            '表示用説明文を初期化
            lblSetumei.Text = ""

            'コントロールのイベントを初期化(DropDownOpening、KeyDown)
            SetNrmCtlProperty()

            'スプレッド初期化（デザインのプロパティでは出来ない設定をコード記述） 
            If SpdMakeNamedStyle(strErrInfo) <> 0 Then
                ' Exit Sub inside Try still runs Finally, so the message collected by the helper
                ' is shown.
                Exit Sub
            End If

            'スプレッドのプロパティ設定＆前回終了時の状態に復元
            If SetSpdInfo(strErrInfo) <> 0 Then
                Exit Sub
            End If

            'マスタークラスの初期化
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            _productTypeData = New CLS_M62_HinSyu(gcnnMain)

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method now running, so the message ends with this
            ' class name and "New".
            Dim objStackFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErrInfo = ex.Message & vbNewLine & vbNewLine _
                                   & objStackFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                                   & objStackFrame.GetMethod.Name

        Finally
            'エラーが発生している場合、メッセージを表示するだけ
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private m_Rireki As New List(Of HistoryEntry)
    Private m_SpdHideFldLst As New List(Of typSpdHideFld)    '非表示項目の一覧保持用

#Region " Windowsフォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Each step returns nonzero on failure and exits early; Finally then switches to InitErr mode
    ''' because bCanShow is still False.
    ''' </summary>
    Private Sub FRM_DR57_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strErrInfo As String = ""
        Dim strTemp As String = ""
        Dim intRtn As Integer
        Dim bCanShow As Boolean = False

        Try

            ' Only a negative result stops startup here, unlike the later steps, which stop on any
            ' nonzero value.
            intRtn = FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrInfo)
            If intRtn < 0 Then
                Exit Sub
            End If

            '---------------------------------------
            '全てのファンクションキーを無効にする
            '---------------------------------------
            intRtn = SetShortcutsAll(strErrInfo)
            If intRtn <> 0 Then
                Exit Sub
            End If

            intRtn = DispSetting_By_DenpyoKinou(strErrInfo)
            If intRtn <> 0 Then
                Exit Sub
            End If

            intRtn = ShrinkHeaderPanel(strErrInfo)
            If intRtn <> 0 Then
                Exit Sub
            End If

            '***************スプレッド初期化処理***************
            intRtn = SpdInitialize(strErrInfo)
            If intRtn <> 0 Then
                Exit Sub
            End If

            ' *** サイズ・位置を復元
            '   0:標準; 1:最小化; 2:最大化
            intRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strTemp)
            ' FormWindowState values are Normal=0, Minimized=1 and Maximized=2. For example, a
            ' stored "2" maximizes the window and skips the four bounds. A stored "0" reads
            ' GamenLeft, GamenTop, GamenWidth and GamenHeight. A stored "1" restores nothing, so
            ' the designer size and position remain.
            If intRtn = 0 Then
                ' WindowStateの復元
                If IsNumeric(strTemp) Then
                    Dim nState As Integer = CInt(strTemp)
                    Select Case nState
                        Case FormWindowState.Minimized      ' 最小化
                        Case FormWindowState.Maximized      ' 最大化
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            ' 大きさを復元
                            intRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTemp)
                            ' Each bound is applied on its own, so a missing or non-numeric key
                            ' leaves only that one value at its designer setting.
                            If intRtn = 0 Then If IsNumeric(strTemp) Then Me.Left = CInt(strTemp)

                            intRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strTemp)
                            If intRtn = 0 Then If IsNumeric(strTemp) Then Me.Top = CInt(strTemp)

                            intRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTemp)
                            If intRtn = 0 Then If IsNumeric(strTemp) Then Me.Width = CInt(strTemp)

                            intRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTemp)
                            If intRtn = 0 Then If IsNumeric(strTemp) Then Me.Height = CInt(strTemp)
                    End Select
                End If
            End If

            m_typHinsyu_Seibi = New CLS_M62_HinSyu.gtypHinSyu
            ' Code 15 gets a specific message that the record is missing; other nonzero codes keep
            ' the text the call put in strErrInfo. All three records must load for startup to
            ' succeed.
            intRtn = _productTypeData.GetOneHinSyu("041", m_typHinsyu_Seibi, strErrInfo)
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    strErrInfo = "商品種別マスタに整備が登録されていません。システム管理者に確認して下さい。"
                End If
                Exit Sub
            End If

            m_typHinsyu_Messon = New CLS_M62_HinSyu.gtypHinSyu
            intRtn = _productTypeData.GetOneHinSyu("051", m_typHinsyu_Messon, strErrInfo)
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    strErrInfo = "商品種別マスタに滅失が登録されていません。システム管理者に確認して下さい。"
                End If
                Exit Sub
            End If

            m_typHinsyu_Zenson = New CLS_M62_HinSyu.gtypHinSyu
            intRtn = _productTypeData.GetOneHinSyu("052", m_typHinsyu_Zenson, strErrInfo)
            If intRtn <> 0 Then
                If intRtn = 15 Then
                    strErrInfo = "商品種別マスタに全損が登録されていません。システム管理者に確認して下さい。"
                End If
                Exit Sub
            End If

            'Boldと通常のFontオブジェクト作成しておく(行追加の都度、作成すると重いため)
            m_fntBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or FontStyle.Bold)
            m_fntUnBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style And Not FontStyle.Bold)

            m_nDataNo = 0

            ' Clears the header to the same empty state that a failed or empty slip validation
            ' produces.
            txtDenNo.Text = ""
            lblKensyuNo.Text = ""
            lblTokskCd.Text = ""
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            m_Toksk.Initialize(False)
            lblGenbaCd.Text = ""
            lblGenbaNm1.Text = ""
            lblGenbaNm2.Text = ""

            SubModeKeyInp()

            bCanShow = True

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErrInfo = ex.Message & vbNewLine & vbNewLine _
                                   & objStackFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                                   & objStackFrame.GetMethod.Name

        Finally

            ' True only if every step above finished, so any early exit or exception leaves the
            ' form in InitErr mode.
            If bCanShow = False Then

                SubChangeMode(MyMode.InitErr)

            End If

            'エラーが発生している場合、メッセージを表示するだけ
            If strErrInfo <> "" Then
                ' The form is shown before the message box so the message appears over the visible
                ' screen.
                Me.Show()
                MessageBox.Show(strErrInfo, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' While the form is disabled, a wait cursor and the progress animation show that work is
    ''' running; re-enabling restores both.
    ''' </summary>
    Private Sub FRM_DR57_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' フォームがEnabled = Falseになればプログレスバーをカーソル
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Up, Ctrl+Left, Ctrl+Right and Ctrl+Down act as the first, previous, next and last
    ''' buttons, only when that button is enabled. Focus moves to the button before it runs.
    ''' </summary>
    Private Sub FRM_DR57_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If e.Control And btnMoveFirst.Enabled Then
                    e.Handled = True
                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)
                End If
            Case Keys.Left
                If e.Control And btnMovePrevious.Enabled Then
                    e.Handled = True
                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right
                If e.Control And btnMoveNext.Enabled Then
                    e.Handled = True
                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)
                End If
            Case Keys.Down
                If e.Control And btnMoveLast.Enabled Then
                    e.Handled = True
                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Exceptions are swallowed so that closing always goes ahead.
    ''' </summary>
    Private Sub FRM_DR57_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            '終了ログ出力
            FK01_WriteOpeLog("終了", "")

            '参照用フォームがあればすべて閉じる
            FK03Ken.EndSansyo()

            ' *** サイズ・位置を保存
            '   0:標準; 1:最小化; 2:最大化
            '   復元時は、最小化でなければ、標準のサイズと位置に復元する
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            ' When minimized or maximized, the normal size and position are saved. Loading ignores
            ' them in those states.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)

            ' Brings the calling window back to the front as this form closes.
            If m_Yobidasimoto_Handle <> 0 Then
                Call FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " イベント "

#Region " 入力チェック・値の表示・ヘルプ表示等の各種コントロールイニシャル処理(主に値設定の際発生するイベント設定) "

    '----------------------------
    'DROPDOWNにフォーカスか外れないようにする
    '----------------------------
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        'ここで、F4キーFOCUS移動時にドロップダウンListをキャンセルできない場合のため、F4の時、ドロップダウンListを再度表示するように修正
        e.Cancel = True

        '↑でCancel = Trueとすることで、TEXTBOX以外でフォーカスは移らない為、F4を押した時ドロップダウンLISTが表示を行うため下の文が必要
        Dim objKeyEventArgs As New KeyEventArgs(Keys.F4)
        ' Cancelling the dropdown keeps focus in the box; replaying the key as F4 opens the slip
        ' lookup dialog instead.
        If CType(sender, Control).Name = Me.txtDenNo.Name Then Call Me.txtDenNo_KeyDown(sender, objKeyEventArgs) '売上伝票番号
    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenNo.GotFocus, btnMemo.GotFocus, btnMoveFirst.GotFocus, btnMovePrevious.GotFocus, btnMoveLast.GotFocus, btnMoveNext.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        ' -1, -1 tells ShowSetumei there is no grid cell, so the description comes from the
        ' control name.
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    Private Sub NrmCtl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMemo.KeyDown

        ' ドロップダウン検索
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then

            Select Case e.KeyCode
                Case Keys.Enter

                    '後でここを移動するなど、Controlのタイプによって切り分けフォーカス移動
                    e.Handled = True
                    ' Enter moves forward and Shift+Enter moves backward. Because TabStop is
                    ' passed as tabStopOnly, controls outside the tab order are skipped only when
                    ' the sender itself is a tab stop.
                    Me.SelectNextControl(CType(sender, Control), (e.Shift = False), CType(sender, Control).TabStop, True, True)

            End Select
        End If

    End Sub

    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDenNo.KeyPress

        ' A full-width space is handled here and replayed as a Space key press, which opens the
        ' lookup dialog like F4.
        If e.KeyChar = "　" Then    '全角スペースキーは、2回キーイベントが発生するので、それを回避
            e.Handled = True

            Dim objKeyEventArgs As New KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = Me.txtDenNo.Name Then Call Me.txtDenNo_KeyDown(sender, objKeyEventArgs) '売上伝票番号
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Enter jumps to CHECK3 to validate the typed number; Space and F4 fall through to CHECK1 for
    ''' the lookup dialog; other keys are ignored.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenNo.KeyDown

        Dim lst As New List(Of FK03SEU.gtypFK03Seu)

        Select Case e.KeyCode

            Case Keys.Enter
                GoTo CHECK3
            Case Keys.Space, Keys.F4
                'スルー
            Case Else
                Exit Sub

        End Select

CHECK1: '↓F4、SPACEの場合は参照ボタンと同じ動作

        '読み取り専用ならば下の処理は実行しない
        If txtDenNo.ReadOnly = True Then Exit Sub

CHECK2: '↓F4、SPACEの場合は、参照ボタンと同じ処理

        e.Handled = True

        ' A return of 0 means a slip was chosen and lst(0) holds it; any other value is treated as
        ' cancel and leaves the current contents unchanged.
        Dim nSansyoRet As Integer = FK03SEU.ShowSansyo(Me, lst, False, False, FK03SEU.genmFK03SeuInitialCond_LogData.Include)
        Call FK01_FncToTopGamen(Me.Handle, "")

        Select Case nSansyoRet

            Case 0
                txtDenNo.Text = lst(0).SEIBIURI_NO
                ' Clearing Modified stops the next Validating from looking the number up again.
                txtDenNo.Modified = False 'この制御を入れないとPaintでもう一度Change処理が実行される
                m_nDataNo = lst(0).SEIBIURI_DATA_NO
                With lst(0)
                    lblKensyuNo.Text = .KENSYU_NO
                    lblTokskCd.Text = .TOKSK_CD
                    lblTokskNm1.Text = .TOKSK_NM1
                    lblTokskNm2.Text = .TOKSK_NM2
                    lblGenbaCd.Text = .GENBA_CD
                    lblGenbaNm1.Text = .GENBA_NM1
                    lblGenbaNm2.Text = .GENBA_NM2
                End With
                ' Set only when a slip is chosen from the dialog; typed numbers resolved by
                ' Validating leave this flag as it was.
                m_bAutoDenpyoBox = True
                SubModeRirekiDsp()
            Case Else
                'キャンセル
                m_bAutoDenpyoBox = False
        End Select

        Exit Sub
CHECK3: '↓ENTERキーの場合、伝票番号をチェックする

        e.Handled = True
        ' Validating does not read e, so Nothing is acceptable. If the text is unchanged, it
        ' returns at once and the existing m_nDataNo is kept.
        txtDenNo_Validating(sender, Nothing)

        '空の場合、伝票選択画面表示
        If Trim(txtDenNo.Text) = "" Then
            Dim nRet As Integer = FK03SEU.ShowSansyo(Me, lst, False, False, FK03SEU.genmFK03SeuInitialCond_LogData.Include)
            Call FK01_FncToTopGamen(Me.Handle, "")

            Select Case nRet
                Case 0
                    With lst(0)
                        txtDenNo.Text = .SEIBIURI_NO
                        txtDenNo.Modified = False 'この制御を入れないとPaintでもう一度Change処理が実行される
                        m_nDataNo = .SEIBIURI_DATA_NO
                        lblKensyuNo.Text = .KENSYU_NO
                        lblTokskCd.Text = .TOKSK_CD
                        lblTokskNm1.Text = .TOKSK_NM1
                        lblTokskNm2.Text = .TOKSK_NM2
                        lblGenbaCd.Text = .GENBA_CD
                        lblGenbaNm1.Text = .GENBA_NM1
                        lblGenbaNm2.Text = .GENBA_NM2
                    End With
                    m_bAutoDenpyoBox = True

                Case Else
                    'キャンセル
                    m_bAutoDenpyoBox = False
            End Select
        End If

        '伝票番号があればデータをセットする
        If Trim(txtDenNo.Text) <> "" Then
            SubModeRirekiDsp()
        End If

    End Sub

    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating

        Dim strErrInfo As String = ""

        Dim lst As New List(Of FK03SEU.gtypFK03Seu)

        Dim nRtn As Integer

        'ユーザーの入力があった時に処理を始めます。
        If txtDenNo.Modified = False Then
            Exit Sub
        End If

        '数値入力ジェネレータを使用しないのでデータが削除された時空欄になる 
        If txtDenNo.Text <> "" Then

            ' Several slips may share one number; with one match nCursol stays 0, and with more,
            ' ShowSansyoForDenNo receives the list and nCursol before the entry is read.
            nRtn = FK03SEU.GetDenpyoLstWithLog(txtDenNo.Text, lst, strErrInfo)

            If nRtn = 0 Then
                Dim nCursol As Integer = 0

                If lst.Count > 1 Then
                    ShowSansyoForDenNo(lst, nCursol)
                End If

                With lst(nCursol)
                    txtDenNo.Text = .SEIBIURI_NO
                    m_nDataNo = .SEIBIURI_DATA_NO
                    lblKensyuNo.Text = .KENSYU_NO
                    lblTokskCd.Text = .TOKSK_CD
                    lblTokskNm1.Text = .TOKSK_NM1
                    lblTokskNm2.Text = .TOKSK_NM2
                    lblGenbaCd.Text = .GENBA_CD
                    lblGenbaNm1.Text = .GENBA_NM1
                    lblGenbaNm2.Text = .GENBA_NM2
                End With
            Else
                txtDenNo.Text = ""
                m_nDataNo = 0
                lblKensyuNo.Text = ""
                lblTokskCd.Text = ""
                lblTokskNm1.Text = ""
                lblTokskNm2.Text = ""
                m_Toksk.Initialize(False)
                lblGenbaCd.Text = ""
                lblGenbaNm1.Text = ""
                lblGenbaNm2.Text = ""

                '未登録以外のエラーは表示をする
                If nRtn <> 15 Then
                    MessageBox.Show(strErrInfo, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Else
            txtDenNo.Text = ""
            m_nDataNo = 0
            lblKensyuNo.Text = ""
            lblTokskCd.Text = ""
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            m_Toksk.Initialize(False)
            lblGenbaCd.Text = ""
            lblGenbaNm1.Text = ""
            lblGenbaNm2.Text = ""
        End If

        'これがないと、validateイベントでフォーカスをセット(シフト+TAB等)を
        'すると戻った時またValidateイベントが発生してしまう
        txtDenNo.Modified = False
    End Sub

    Private Sub btnMemo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMemo.Click

        Dim strErrInfo As String = ""
        Dim WinMemo As MemoForm = Nothing

        Try
            ' The memo form is modal; it is disposed on the normal path and again in Finally only
            ' if an exception left it alive.
            WinMemo = New MemoForm()
            WinMemo.ShowDialog(Me)
            WinMemo.Dispose()
            WinMemo = Nothing

            'Tabindexの大きい順でボタンにフォーカスを移動していく時、
            '隠れてるボタンをスキップする場合の処理
            Me.SelectNextControl(CType(btnMemo, Control), True, True, True, True)

        Catch ex As Exception
            Dim objStackFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strErrInfo = ex.Message & vbNewLine & vbNewLine _
                               & objStackFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                               & objStackFrame.GetMethod.Name
        Finally
            If WinMemo IsNot Nothing Then
                Try
                    WinMemo.Dispose()
                    WinMemo = Nothing
                Catch ex As Exception
                End Try
            End If

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' For a Ctl_GcColorDate with a value, selects the two characters starting at index 4 so typing
    ''' replaces only that part.
    ''' </summary>
    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf (sender) Is Ctl_GcColorDate Then
            Dim c As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)

            If IsNothing(c.Value) = False Then
                c.SelectionStart = 4
                c.SelectionLength = 2
            End If
            c = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Passes keys on to FncItiranKeyDown, the same routine the grid uses, unless a dropdown is
    ''' open or an earlier handler already set Handled.
    ''' </summary>
    Private Sub txtEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' ドロップダウン検索
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            If e.Handled = True Then Exit Sub
            FncItiranKeyDown(sender, e)
        End If
    End Sub

    Private Sub spd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Spread.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    ''' <summary>
    ''' The editor is shown over the entered cell and hidden again in LeaveCell, so at most one cell
    ''' editor is visible.
    ''' </summary>
    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As EnterCellEventArgs) Handles Spread.EnterCell
        m_SpdMouseDownFlg = False
        '' アクティブセルはエディタで表示する
        ShowEditor(e.Row, e.Column, True, False)
    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Spread.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles Spread.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub

    ''' <summary>
    ''' Frozen columns do not scroll, so the editor moves only when the current column is past them.
    ''' For example, with FrozenColumnCount 2, column 1 keeps its place and column 2 is resized.
    ''' </summary>
    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As LeftChangeEventArgs) Handles Spread.LeftChange
        If m_curEditor IsNot Nothing Then
            If m_curCol >= spd1_Main.FrozenColumnCount Then 'FrozenColumnCountとの比較は０はじまり
                ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Spread.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As TopChangeEventArgs) Handles Spread.TopChange
        If m_curEditor IsNot Nothing Then
            ' Same rule for rows: an editor on a frozen row stays put during vertical scrolling.
            If m_curRow >= spd1_Main.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' m_curRow and m_curCol let the description follow the last cell, even when focus enters the
    ''' panel without entering a cell.
    ''' </summary>
    Private Sub pnlBd_Spd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBd_Spd.Enter
        ''スプレッドパネルのどこかにフォーカスが移ったら、セルの説明を入れる.
        Call ShowSetumei("", m_curRow, m_curCol)
    End Sub

    Private Sub pnlBd_Spd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBd_Spd.Leave
    End Sub

    Private Sub btnMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        SubMoveBtnSyori(CType(sender, Button))
    End Sub

#Region " F5 "
    ''' <summary>
    ''' Overriding with an empty body keeps the base form's handler from running, so F5 does nothing
    ''' on this screen; F7 to F11 below work the same way.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        '何もしない
    End Sub
#End Region

#Region " F6 "

    ''' <summary>
    ''' F6ボタン押下処理
    ''' </summary>
    ''' <remarks>キーの入力状態を初期化する</remarks>
    Protected Overrides Sub SubF6Syori()

        ' F6 is the only function key here with an action; it passes control to SubModeInit.
        SubModeInit()

    End Sub
#End Region

#Region " F7 "

    Protected Overrides Sub SubF7Syori()
        '何もしない
    End Sub

#End Region

#Region " F8 "
    Protected Overrides Sub SubF8Syori()
        '何もしない
    End Sub
#End Region

#Region " F9 "
    Protected Overrides Sub SubF9Syori()
        '何もしない
    End Sub
#End Region

#Region " F10 "
    Protected Overrides Sub SubF10Syori()
        '何もしない
    End Sub
#End Region

#Region " F11 "
    Protected Overrides Sub SubF11Syori()
        '何もしない
    End Sub
#End Region

#End Region

#Region " イベント以外の処理 "

#Region " 初期設定系 "

    ''' <summary>
    ''' 一部コントロール(テキストボックスなど)が右クリック/ドラッグ＆ドロップ動作を受け付けるように各種設定を行う
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        '子コントロールのドラッグ＆ドロップを有効にする（OnDragDropのみ）
        '親画面でセットしたFMKのAllowDropプロパティは子コントロールには継承されないので開発者がFormLoad時に実行する必要があります。
        InitChildCtrlAllowDrop(New Control() {Me.grpKey})

        '子コントロールのドラッグ＆ドロップを有効にする（OnDragDropのみ）
        InitChildCtrlAllowDrop(New Control() {Me.HeaderGroup})

    End Sub


#End Region

#End Region

End Class
