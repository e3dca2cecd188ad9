' Runs the in-grid cell editor for the spread spd1, keyboard movement between its cells, the F10
' print action, and customer-code lookup for a pickup-document form. The fields m_curRow, m_curCol
' and m_curEditor are shared by all the editor methods. SetEditor picks the editor control for the
' current cell. HideEditor commits the editor's text to the cell through CellUpdateFromEditor
' before hiding it, so navigation always hides first and then shows the editor at the next cell.
' Space, F4, a full-width space and the dropdown button all reach txtTokskCd_KeyDown, which opens
' the customer search. Every method catches its own errors and shows them in a message box titled
' 引取書.
Option Explicit On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class FRM_DL13_001
    Inherits MiteRio.FRM_COM01_001

    '-----------------------------------------------------------------------------------------------------
    'スプレッド関連
    '-----------------------------------------------------------------------------------------------------

    ' セルエディタをセルにあわせて再描画する
    Private Sub ResizeEditor()
        ' The editor is placed inside the cell with a 2-pixel inset on every side. For example, a
        ' 100x20 cell at (50,30) gives an editor at (52,32) sized 96x16.
        Dim rect As Rectangle = SpdComm.GetCellRectangle(spd1, spd1.ActiveSheet, m_curRow, m_curCol)

        ' A left or top edge at or below zero is taken to mean the cell is scrolled out of view.
        ' The editor is then committed and hidden rather than drawn outside the grid.
        If rect.Left <= 0 Or rect.Top <= 0 Then
            HideEditor()
        ElseIf m_curEditor Is Nothing Then
            ' The cell is visible but has no editor, for example after scrolling back to it, so a
            ' new editor is opened for the current cell.
            ShowEditor(m_curRow, m_curCol)
        Else
            m_curEditor.Top = rect.Top + 2
            m_curEditor.Left = rect.Left + 2
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4
        End If
    End Sub

    ' 指定されたセルにエディタをセットする
    Private Sub SetEditor()
        ' Editability is checked first. Callers read m_curEditor = Nothing as "this cell has no
        ' editor".
        Dim CellState_Editable As Boolean = SpdComm.GetCellState_Editable(spd1.ActiveSheet, m_curRow, m_curCol)

        If CellState_Editable = False Then
            '編集不可の場合
            m_curEditor = Nothing
        Else
            '編集可の場合
            Select Case m_curCol
                ' The same txtItiranNum control serves every cell in column 3. It is set up again
                ' on each call and clamped to the range -9999999 to 9999999.
                Case 3  '数値
                    txtItiranNum.SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                    txtItiranNum.orgMaxValue = 9999999
                    txtItiranNum.orgMinValue = -9999999
                    m_curEditor = txtItiranNum
                ' Column 4 reuses txtItiranStr: up to 20 characters, IME in Hiragana, and no
                ' format mask.
                Case 4  '英数カナ20
                    txtItiranStr.MaxLength = 20
                    txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
                    txtItiranStr.Format = ""
                    m_curEditor = txtItiranStr
                ' Any other column gets no editor, even when the cell is editable.
                Case Else
                    m_curEditor = Nothing
            End Select
        End If
    End Sub

    ' エディタを隠す
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' An empty strMsg means no error. Finally shows a message only when strMsg is not empty.
        Dim strMsg As String = ""

        Try
            ' With no active editor this is a no-op, so ResizeEditor, the key handler and F10 can
            ' call it without checking first.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' The commit must run before m_curEditor is cleared, because CellUpdateFromEditor
            ' reads m_curEditor and returns early when it is Nothing.
            CellUpdateFromEditor()
            ' Focus moves to the grid before the editor is hidden, so the control being hidden no
            ' longer holds focus.
            Me.ActiveControl = spd1
            m_curEditor.Hide()

            If PI_SpdFocus = True Then
                Me.ActiveControl = spd1
            End If
            ' Clearing the field marks the cell as having no editor. ResizeEditor then opens a new
            ' one through ShowEditor.
            m_curEditor = Nothing

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message names this class
            ' and this method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ' エディタの内容をセルへ転記する
    Private Sub CellUpdateFromEditor()
        Dim strMsg As String = ""

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            '※最後の入力内容をセルに反映させるため、ダミーにフォーカス移動させる
            Me.ActiveControl = txtDummy
            ' Focus returns to the editor after passing through txtDummy, so the editor is the
            ' active control again while its Text is read.
            Me.ActiveControl = m_curEditor

            With spd1.ActiveSheet
                ' For numbers, commas are removed from the cell text before comparing. A cell
                ' showing "1,234" and an editor holding "1234" count as equal, and the cell is not
                ' rewritten.
                If TypeOf m_curEditor Is GcNumber Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                ElseIf TypeOf m_curEditor Is GcDateTime Then
                    ' For dates, slashes are removed before comparing. When the values differ, the
                    ' editor text is passed through Com06.Com06_DayFmt before it is stored in the
                    ' cell.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                        .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))
                    End If
                Else
                    ' Other editors compare trimmed text. The cell is written only when the value
                    ' really changed.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Of the listed header controls, only a Ctl_GcColorDate that holds a value reacts: its
    ''' zero-based characters 4 and 5 are selected on focus.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As System.EventArgs) Handles _
        chkPreview.GotFocus, txtHiktoriYmd.GotFocus, m_chkInsatuHikae.GotFocus, _
        m_chkInsatuSei.GotFocus, txtKibouTime.GotFocus, txtTokskNm2.GotFocus, _
        txtTokskNm1.GotFocus, txtMemo1.GotFocus, txtMemo4.GotFocus, _
        txtMemo3.GotFocus, txtMemo2.GotFocus, txtTanCd.GotFocus, _
        txtTokskCd.GotFocus, txtGenbaCd.GotFocus, btnReadKasi.GotFocus, txtGotantou.GotFocus
        ' Select Case True runs the first branch whose type test is true.
        Select Case True
            Case TypeOf sender Is Ctl_GcColorDate
                With CType(sender, Ctl_GcColorDate)
                    If IsNothing(.Value) = False Then
                        .SelectionStart = 4
                        .SelectionLength = 2
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Every cell editor sends its keys to FncItiranKeyDown. The returned value is discarded here;
    ''' the effect comes through e.Handled.
    ''' </summary>
    Private Sub txtItiran_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranStr.KeyDown, txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranDate.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ' スプレッド以外にフォーカスがあるとき、TabによりSpreadにフォーカスがうつるように
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' In a cell editor (name starting with txtItiran or cboItiran), Tab moves to the control
        ' after spd1 in tab order, not the control after the editor. Returning True consumes the
        ' key.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
           Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spd1, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Each movement branch follows the same order: mark the key handled, hide the editor (which
    ''' commits the cell), compute the target cell, then ShowEditor there. The return value mirrors
    ''' e.Handled.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strBuf As String = ""
        Dim nxtRow As Integer
        Dim nxtCol As Integer

        Try
            ' While the editor's dropdown is open, keys are left to the dropdown and no cell
            ' movement happens.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                GoTo EXIT_FUNC
            End If

            Select Case e.KeyCode
                Case Keys.Enter             'Enter
                    ' Only unmodified keys move between cells. With Ctrl, Alt or Shift held, the
                    ' editor handles the key itself.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        HideEditor()                                        'ｾﾙｴﾃﾞｨﾀを隠し
                        ' The target cell comes from SubSearchNextCell, given the current cell and
                        ' nxtRow/nxtCol.
                        SpdComm.SubSearchNextCell(spd1.ActiveSheet, m_curRow, m_curCol, nxtRow, nxtCol)
                        ShowEditor(nxtRow, nxtCol)                                  '表示
                    End If

                Case Keys.Up                '上
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' On the first row the key stays unhandled, so the editor keeps its own
                        ' handling of Up.
                        If m_curRow = 0 Then
                            GoTo EXIT_FUNC
                        End If
                        ' Handled is set before moving so the editor does not also act on the
                        ' arrow.
                        e.Handled = True
                        HideEditor()                                        'ｾﾙｴﾃﾞｨﾀを隠し
                        nxtRow = m_curRow - 1                               '上に移動
                        nxtCol = m_curCol                                   '列はそのままで
                        ShowEditor(nxtRow, nxtCol)                                  '表示
                    End If

                Case Keys.Down              '下
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' On the last row (RowCount - 1) the key is left to the editor.
                        If m_curRow = spd1.ActiveSheet.RowCount - 1 Then
                            GoTo EXIT_FUNC
                        End If
                        e.Handled = True
                        HideEditor()                                        'ｾﾙｴﾃﾞｨﾀを隠し
                        nxtRow = m_curRow + 1                               '下に移動
                        nxtCol = m_curCol                                   '列はそのままで
                        ShowEditor(nxtRow, nxtCol)                                  '表示
                    End If

                Case Keys.Left              '左
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            GoTo EXIT_FUNC
                        Else
                            ' Left leaves the cell only when the caret is at position 0 with
                            ' nothing selected. With text "123" and the caret at 2, the key just
                            ' moves the caret.
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                If CType(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> 0 Or CType(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                If CType(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart <> 0 Or CType(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                If CType(sender, GrapeCity.Win.Editors.GcDateTime).SelectionStart <> 0 Or CType(sender, GrapeCity.Win.Editors.GcDateTime).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            End If
                        End If
                        e.Handled = True
                        HideEditor()                                        'ｾﾙｴﾃﾞｨﾀを隠し
                        nxtRow = m_curRow                                   '行はそのままで
                        nxtCol = m_curCol                                   '左に移動
                        ' The scan looks left for the nearest visible column. If none is found,
                        ' nxtCol stays at m_curCol and the editor reopens on the same cell.
                        For i As Integer = m_curCol - 1 To 0 Step -1
                            If spd1.ActiveSheet.Columns(i).Visible = True Then
                                nxtCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(nxtRow, nxtCol)                                  '表示
                    End If

                Case Keys.Right             '右
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Right leaves the cell only when the caret is at the end of the text
                        ' (SelectionStart = Text.Length) with no selection. With "abc", that means
                        ' the caret is at 3.
                        If m_curCol = spd1.ActiveSheet.ColumnCount - 1 Then
                            GoTo EXIT_FUNC
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                If CType(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> CType(sender, GrapeCity.Win.Editors.GcTextBox).Text.Length Or _
                                   CType(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                If CType(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart <> CType(sender, GrapeCity.Win.Editors.GcNumber).Text.Length Or _
                                   CType(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                If CType(sender, GrapeCity.Win.Editors.GcDateTime).SelectionStart <> CType(sender, GrapeCity.Win.Editors.GcDateTime).Text.Length Or _
                                   CType(sender, GrapeCity.Win.Editors.GcDateTime).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            End If
                        End If
                        e.Handled = True
                        HideEditor()                                        'ｾﾙｴﾃﾞｨﾀを隠し
                        nxtRow = m_curRow                                   '行はそのままで
                        nxtCol = m_curCol                                   '右に移動
                        ' The scan looks right for the nearest visible column. If none is found,
                        ' the editor reopens on the same cell.
                        For i As Integer = m_curCol + 1 To spd1.ActiveSheet.Columns.Count - 1
                            If spd1.ActiveSheet.Columns(i).Visible = True Then
                                nxtCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(nxtRow, nxtCol)
                    End If

                Case Keys.Home              'Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Home uses the same caret guard as Left. The target column is fixed at 1,
                        ' and its visibility is not checked.
                        If m_curCol = 0 Then
                            GoTo EXIT_FUNC
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                If CType(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> 0 Or CType(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                If CType(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart <> 0 Or CType(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                If CType(sender, GrapeCity.Win.Editors.GcDateTime).SelectionStart <> 0 Or CType(sender, GrapeCity.Win.Editors.GcDateTime).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            End If
                        End If
                        e.Handled = True
                        HideEditor()
                        nxtRow = m_curRow                                   '行はそのままで
                        nxtCol = 1                                          '左に移動
                        ShowEditor(nxtRow, nxtCol)                                  '表示
                    End If

                Case Keys.End               'End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' End uses the same caret guard as Right. The target column is fixed at 4,
                        ' which SetEditor maps to the text editor.
                        If m_curCol = spd1.ActiveSheet.ColumnCount - 1 Then
                            GoTo EXIT_FUNC
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                If CType(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> CType(sender, GrapeCity.Win.Editors.GcTextBox).Text.Length Or _
                                   CType(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                If CType(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart <> CType(sender, GrapeCity.Win.Editors.GcNumber).Text.Length Or _
                                   CType(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                If CType(sender, GrapeCity.Win.Editors.GcDateTime).SelectionStart <> CType(sender, GrapeCity.Win.Editors.GcDateTime).Text.Length Or _
                                   CType(sender, GrapeCity.Win.Editors.GcDateTime).SelectionLength <> 0 Then
                                    GoTo EXIT_FUNC
                                End If
                            End If
                        End If
                        e.Handled = True
                        HideEditor()
                        nxtRow = m_curRow                                   '行はそのままで
                        nxtCol = 4
                        ShowEditor(nxtRow, nxtCol)                                  '表示
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strBuf = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strBuf <> "" Then
                MessageBox.Show(strBuf, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Reached both by GoTo and after the Try block. Early exits return whatever e.Handled held, which
' is False unless something set it earlier.
EXIT_FUNC:
        Return e.Handled
    End Function

    'F5キーメソッド
    Protected Overrides Sub SubF5Syori()

    End Sub

    'F6キーメソッド
    Protected Overrides Sub SubF6Syori()

    End Sub

    'F8キーメソッド
    Protected Overrides Sub SubF8Syori()

    End Sub

    'F9キーメソッド
    Protected Overrides Sub SubF9Syori()

    End Sub

    '印刷
    Protected Overrides Sub SubF10Syori()
        ' strMsg collects both validation and exception text. Finally shows it after the form has
        ' been re-enabled.
        Dim strMsg As String = ""

        Try
            '最後のセルの編集内容をコントロールに格納させる
            HideEditor()

            ' At least one of the two print checkboxes must be on. Exit Sub inside Try still runs
            ' Finally, which shows this message.
            If MDL_DL13_001.m_chkInsatuOn(0).Checked = False AndAlso MDL_DL13_001.m_chkInsatuOn(1).Checked = False Then
                strMsg = "出力チェックのいずれかをONにしてください"
                Exit Sub
            End If

            ' A negative result from FncErrCheck stops the print here without setting any message.
            If FncErrCheck() < 0 Then
                '入力チェックエラーあり
                Exit Sub
            End If

            ' The form is disabled and the wait cursor shown. Finally restores both on every exit
            ' path, including the early exits above.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The operation log records the customer code, site code and pickup date before any
            ' data is built.
            FK01.FK01_WriteOpeLog("発行", "得意先コード: " & txtTokskCd.Text & ", 現場コード: " & txtGenbaCd.Text & ", 引取日: " & txtHiktoriYmd.Text)
            '構造体へデータコピー
            If SetToStruct(strMsg) < 0 Then
                ' strMsg is handed to SetToStruct, and whatever it holds afterwards is shown by
                ' Finally.
                Exit Sub
            End If

            ' The customer is looked up again by code without opening a dialog, across all usage
            ' statuses. Each FK02 search leaves its result in a global record, so each call must
            ' come before its read.
            Dim usrToksk As New FK02.gtypToksk_Rec
            FK02.FK02_Search_Toksk(txtTokskCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "")
            usrToksk = FK02.gusrFK02_Toksk

            Dim usrGenba As New FK02.gtypGenba_Rec
            ' The site search is keyed by both the customer code and the site code.
            FK02.FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, False, FK02.FK02Siyokbn.SiyoAll)
            usrGenba = FK02.gusrFK02_Genba

            ' The preview checkbox decides between preview and print. The header data passed in is
            ' MDL_DL13_001.gusrHikHd. On failure, focus goes back to the customer code.
            If MDL_DL13_001.PrintJikko_DL13(Me, chkPreview.Checked, MDL_DL13_001.gusrHikHd, usrToksk, usrGenba, strMsg) < 0 Then
                Me.ActiveControl = txtTokskCd
                Exit Sub
            End If


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' The default printer is reset in Finally, so it is restored whether printing
            ' succeeded, failed or was never reached.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)                 'デフォルトプリンタを元に戻す

            Try
                ' Closing the processing window has its own Try with an empty Catch, so a failure
                ' there cannot stop the form from being re-enabled below.
                If MDL_DL13_001.m_frmSyori Is Nothing = False Then
                    '処理中モードレス閉じる
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_DL13_001.m_frmSyori.Close()
                    MDL_DL13_001.m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'F11キーメソッド
    Protected Overrides Sub SubF11Syori()

    End Sub

    '検索ヘルプ実行メソッド
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtTokskCd.DropDownOpening, txtGenbaCd.DropDownOpening
        ' The control's own dropdown is cancelled. A simulated F4 KeyDown is sent instead, so the
        ' button opens the same search dialog as the keyboard.
        e.Cancel = True

        Dim keyF4 As New KeyEventArgs(System.Windows.Forms.Keys.F4)

        Select Case CType(sender, Control).Name
            Case txtTokskCd.Name                        '取引先CD
                txtTokskCd_KeyDown(sender, keyF4)
            Case txtGenbaCd.Name                        '現場CD
                txtGenbaCd_KeyDown(sender, keyF4)
        End Select
    End Sub

    '全角スペース入力の場合、検索ヘルプを開きます
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTokskCd.KeyPress, txtGenbaCd.KeyPress
        '全角スペース押下チェック
        If e.KeyChar = "　" Then
            ' A typed full-width space is suppressed and turned into a Space KeyDown, which takes
            ' the same search path as F4.
            e.Handled = True

            Dim keySpace As New KeyEventArgs(System.Windows.Forms.Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtTokskCd.Name
                    txtTokskCd_KeyDown(sender, keySpace)
                    '取引先CD
                Case txtGenbaCd.Name
                    txtGenbaCd_KeyDown(sender, keySpace)
                    '現場CD
            End Select
        End If
    End Sub

    '------------------------------------------------------------------------------------------------
    ' txtTokskCd KeyDown
    '------------------------------------------------------------------------------------------------
    Private Sub txtTokskCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown
        Dim strMsg As String = ""
        ' The code is captured before any search so a cancelled or unchanged pick can be detected
        ' afterwards.
        Dim TopCd As String = txtTokskCd.Text

        Try
            Select Case e.KeyCode
                Case Keys.Space, Keys.F4                '拡張検索 or F4押下
                    ' A read-only code box leaves the key unhandled and opens no dialog.
                    If txtTokskCd.ReadOnly Then Exit Sub

                    e.Handled = True
                    ' The previous code is stored in FK02.gusrFK02_TokskCdTop before the search
                    ' dialog opens. The search shows in-use customers only and is passed
                    ' m_sKnskInitJigyouCd.
                    FK02.gusrFK02_TokskCdTop = TopCd
                    Dim ret As Integer = FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)
                    ' m_usrToksk takes the global record even when the dialog is cancelled.
                    m_usrToksk = FK02.gusrFK02_Toksk

                    'キャンセル時は戻る
                    If ret <> 0 OrElse TopCd.Trim() = FK02.gusrFK02_Toksk.TOKSK_CD.Trim() Then Exit Sub

                    'コードに変更があった場合
                    txtGenbaCd.Text = ""
                    ' Reached only when a different customer was picked. The site fields are
                    ' cleared because site lookup is keyed by the customer code.
                    lblGenbaRm.Text = ""
                    lblGenbaNm1_2.Text = ""
                    lblGenbaPostNo.Text = ""
                    lblGenbaAdr1_2.Text = ""
                    lblGenbaTel.Text = ""

                    With FK02.gusrFK02_Toksk
                        txtTokskCd.Text = .TOKSK_CD
                        lblTokskNm1_2.Text = .TOKSK_NM1.Trim & " " & .TOKSK_NM2.Trim
                        txtTokskNm1.Text = .TOKSK_NM1.Trim
                        txtTokskNm2.Text = .TOKSK_NM2.Trim
                        txtTanCd.Text = .EIG_TNT_CD.Trim
                        txtTanCd.CdCheck()
                        txtGotantou.Text = .GOTANTOU.Trim
                    End With

                    ' Changing the customer also empties the detail rows.
                    spd1_Sheet1.RowCount = 0                   '明細クリア
                Case Keys.Enter                             'エンター
                    e.Handled = True
                    ' Enter runs the validation directly; the handler never reads its event
                    ' argument, so Nothing is passed. An unknown code is cleared by validation,
                    ' and the box then being empty opens the search dialog below.
                    txtTokskCd_Validating(sender, Nothing)

                    If Trim(txtTokskCd.Text) = "" Then
                        FK02.gusrFK02_TokskCdTop = TopCd
                        Dim ret As Integer = FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)
                        m_usrToksk = FK02.gusrFK02_Toksk
                        If ret = 0 Then
                            With FK02.gusrFK02_Toksk
                                txtTokskCd.Text = .TOKSK_CD
                                lblTokskNm1_2.Text = .TOKSK_NM1.Trim & " " & .TOKSK_NM2.Trim
                                txtTokskNm1.Text = .TOKSK_NM1.Trim
                                txtTokskNm2.Text = .TOKSK_NM2.Trim
                                txtTanCd.Text = .EIG_TNT_CD.Trim
                                txtTanCd.CdCheck()
                                txtGotantou.Text = .GOTANTOU.Trim
                            End With
                        End If
                    End If

                    e.Handled = True
                    ' After Enter, focus moves to the next control, or to the previous one when
                    ' Shift is held.
                    Com09.SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtTokskCd_Validating(sender As Object, e As CancelEventArgs) Handles txtTokskCd.Validating
        Dim strMsg As String = ""

        Try
            ' Only a user-modified code is looked up. The flag is reset at the end, so leaving the
            ' box again without typing changes nothing.
            If Me.txtTokskCd.Modified Then
                txtGenbaCd.Text = ""
                lblGenbaRm.Text = ""
                lblGenbaNm1_2.Text = ""
                lblGenbaPostNo.Text = ""
                lblGenbaAdr1_2.Text = ""
                lblGenbaTel.Text = ""

                If txtTokskCd.Text <> "" Then
                    ' The lookup opens no dialog and covers all usage statuses. On success the box
                    ' is rewritten with the code from the record; on failure every customer field
                    ' is cleared.
                    Dim ret As Integer = FK02.FK02_Search_Toksk(txtTokskCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "")
                    m_usrToksk = FK02.gusrFK02_Toksk
                    If ret = 0 Then
                        With FK02.gusrFK02_Toksk
                            txtTokskCd.Text = .TOKSK_CD
                            lblTokskNm1_2.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                            txtTokskNm1.Text = .TOKSK_NM1.Trim
                            txtTokskNm2.Text = .TOKSK_NM2.Trim
                            txtTanCd.Text = .EIG_TNT_CD.Trim
                            txtTanCd.CdCheck()
                            txtGotantou.Text = .GOTANTOU.Trim
                        End With
                    Else
                        txtTokskCd.Text = ""
                        lblTokskNm1_2.Text = ""
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""
                        txtTanCd.Text = ""
                        lblTanRm.Text = ""
                        txtGotantou.Text = ""
                    End If
                Else
                    ' A blank code clears the same customer fields as a failed lookup.
                    txtTokskCd.Text = ""
                    lblTokskNm1_2.Text = ""
                    txtTokskNm1.Text = ""
                    txtTokskNm2.Text = ""
                    txtTanCd.Text = ""
                    lblTanRm.Text = ""
                    txtGotantou.Text = ""
                End If
                ' Any modified customer code, whether valid, invalid or blank, empties the detail
                ' rows.
                spd1_Sheet1.RowCount = 0
            End If

            Me.txtTokskCd.Modified = False

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
