' Handles the in-grid editor, keyboard movement between grid cells, and the screen's mode switches
' for browsing the change history of a maintenance-sales record. ProcessDialogKey passes editor
' keys to FncItiranKeyDown. That method asks SpdComm2.SearchNextCell for a target cell and, when
' the cell changes, hides the current editor, activates the new cell and shows an editor there.
' m_curEditor, m_curRow and m_curCol are shared by these routines and describe the editor on
' screen. The mode routines clear internal state with HensuuClear_On_DataInput, load data and fill
' the header labels from m_Rireki, then call SubChangeMode.
Imports GrapeCity.Win.Editors

Partial Public Class MaintenanceSalesForm
    Inherits FRM_COM01_001

#Region "InputManコントロール関連 :スプレッド直接編集に関する処理 (SpdPgPutubuss.frmから移植)"

    '! -----------------------------------------------------------------------------------------
    '! <summary>
    '!     エディタ情報を設定する
    '! </summary>
    '! <remarks>
    '!     エディタを無効にし、現在アクティブなセルの情報を取得する
    '! </remarks>
    '! -----------------------------------------------------------------------------------------
    Private Sub SetEditor()
        ' An empty ErrMsg means success; the Finally block shows a message box only when the Catch
        ' has filled it.
        Dim ErrMsg As String = ""

        Try
            ' エディタを無効にする
            m_curEditor = Nothing

            ' A negative row or column means no cell is current, so the routine ends with the
            ' editor reference left cleared.
            If m_curRow < 0 OrElse m_curCol < 0 Then
                Exit Try
            End If

            Dim RowIdx As Integer
            Dim ColIdx As Integer
            ' Translates the displayed row and column through m_SpdInfo; the results come back
            ' through the ByRef RowIdx and ColIdx.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, RowIdx, ColIdx)

            ' セルの状況を取得する
            Dim curIsEditable As Boolean = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            ' 紐付いているエディタがある場合は行インデックスを設定する
            If Not m_curEditor Is Nothing Then
                m_curEditor.Tag = RowIdx
                Exit Try
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message is the exception text
            ' followed by the declaring type and method name, separated by blank lines.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '! -----------------------------------------------------------------------------------------
    '! <summary>
    '!     エディタをセルサイズにリサイズする
    '! </summary>
    '! <remarks>
    '!     現在表示中のエディタをスプレッドのセルサイズにリサイズする
    '! </remarks>
    '! -----------------------------------------------------------------------------------------
    Private Sub ResizeEditor()
        ' When no editor is shown nothing happens, so callers may invoke this at any time.
        Dim cellRect As New Rectangle
        If (Not m_curEditor Is Nothing) Then
            ' セルのサイズや座標を取得
            cellRect = SpdComm.GetCellRectangle(Spread, spd1_Main, m_curRow, m_curCol)

            ' Buttons cover the whole cell, while other editors are inset 2 pixels on each side;
            ' for example, a 100x20 cell at (50,30) gives a text editor of 96x16 at (52,32).
            If (TypeOf m_curEditor Is Button) Then
                ' ボタン表示の場合
                With m_curEditor
                    .Width = cellRect.Width
                    .Height = cellRect.Height
                    .Left = cellRect.Left
                    .Top = cellRect.Top
                End With
            Else
                ' テキストボックス表示の場合
                With m_curEditor
                    .Width = cellRect.Width - 4
                    .Height = cellRect.Height - 4
                    .Left = cellRect.Left + 2
                    .Top = cellRect.Top + 2
                End With
            End If

        End If

    End Sub

    '! -----------------------------------------------------------------------------------------
    '! <summary>
    '!     エディタを非表示にする
    '! </summary>
    '! <remarks>
    '!     現在表示中のエディタを非表示にしてスプレッドにフォーカスを移す
    '! </remarks>
    '! -----------------------------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim ErrMsg As String = ""

        Try
            ' With no editor shown there is nothing to hide, and focus is left where it is.
            If (m_curEditor Is Nothing) Then
                Exit Try
            End If

            ' エディタを非表示にしてスプレッドにフォーカスを当てる
            m_curEditor.Hide()
            ' Passing False keeps focus off the grid, for callers that move focus themselves.
            If PI_SpdFocus Then
                Spread.Focus()
            End If

            ' Clearing the reference turns later HideEditor and ResizeEditor calls into no-ops
            ' until another editor is assigned.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region

#Region "コントロールのフォーカス移動制御の処理(リターンキー移動、カーソル移動対応) (SpdPgPutusss.frmバージョン1.01から移植)"

    '------------------------------------------------------------------------------------------------------------------------
    '   <機能>  ダイアログキー押下時の処理(エディタ上のキー移動制御)
    '   <返値>  True:キーを処理した,False:既定の処理結果
    '------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Dialog keys such as Tab, Enter and the arrows arrive here before the focused control
        ' handles them; returning True consumes the key.
        If TypeOf Me.ActiveControl Is Button Then
            ' Only the in-grid button named btnEditor gets cell navigation; other buttons keep the
            ' default handling.
            If CType(Me.ActiveControl, Button).Name = "btnEditor" Then
                Dim e As New KeyEventArgs(keyData)
                ' A KeyEventArgs is built from keyData so the shared navigation routine can be
                ' reused; it returns True only when it moved to another cell.
                If FncItiranKeyDown(Me.ActiveControl, e) Then
                    Return True
                End If
                ' Tab from the editor goes to the control after Spread in tab order, leaving the
                ' grid instead of stepping through its cells.
                If keyData = Keys.Tab Then
                    Me.SelectNextControl(Spread, True, True, True, True)
                    Return True
                End If
                Return MyBase.ProcessDialogKey(keyData)
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End If

        ' Mid takes six characters starting at position 4, so a name such as "txtEditor" matches;
        ' these editors get only the Tab handling here.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(Spread, True, True, True, True)
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    '   <機能>  SPD一覧断片およびスプレッド内ボタン押下時の処理
    '   <返値>  True:キー取り込みorカーソル移動した,False:なにもしていない
    '------------------------------------------------------------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' These receive the target cell from SearchNextCell; when no move is possible they come
        ' back equal to the current cell.
        Dim nextRow As Integer
        Dim nextCol As Integer

        Dim ErrMsg As String = ""
        Try
            ' While a drop-down list is open the keys belong to that list, so nothing moves and
            ' False is returned.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            With e
                Select Case .KeyCode
                    Case Keys.Enter      '::取込/下に移動
                        ' Any Ctrl, Alt or Shift combination leaves the key to default handling;
                        ' Exit Select falls through to returning e.Handled, which is still False.
                        If .Control OrElse .Alt OrElse .Shift Then Exit Select
                        ' Enter searches with NextEditableNoSkip, so it advances to the next
                        ' editable cell rather than in a fixed direction.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, nextRow, nextCol)
                        '' 移動条件が合致しない場合は処理終了
                        If nextRow = m_curRow AndAlso nextCol = m_curCol Then Exit Try
                        '' キーダウンイベントをキャンセル(通知音をならさない)
                        e.Handled = True
                        '' 移動条件に合致する場合は、新しいセルに移動しエディタ表示
                        Call HideEditor()
                        ' The old editor is hidden and cleared before the active cell changes;
                        ' ShowEditor then places a new one on the target cell.
                        spd1_Main.SetActiveCell(nextRow, nextCol)
                        ' Unlike the arrow keys, Enter passes True as the last ShowEditor
                        ' argument.
                        Call ShowEditor(nextRow, nextCol, True, True)
                    Case Keys.Up         '::上に移動
                        If .Control OrElse .Alt OrElse .Shift Then Exit Select
                        ' On the first row there is nothing above, so the key is not consumed.
                        If m_curRow = 0 Then Exit Try
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, nextRow, nextCol)
                        '' 移動条件が合致しない場合は処理終了
                        If nextRow = m_curRow AndAlso nextCol = m_curCol Then Exit Try
                        '' キーダウンイベントをキャンセル(通知音をならさない)
                        e.Handled = True
                        '' 移動条件に合致する場合は、新しいセルに移動しエディタ表示
                        Call HideEditor()
                        spd1_Main.SetActiveCell(nextRow, nextCol)
                        Call ShowEditor(nextRow, nextCol, True, False)
                    Case Keys.Down       '::下に移動
                        If .Control OrElse .Alt OrElse .Shift Then Exit Select
                        ' On the last row the key is left unhandled; with 5 rows, row index 4
                        ' stops here.
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, nextRow, nextCol)
                        '' 移動条件が合致しない場合は処理終了
                        If nextRow = m_curRow AndAlso nextCol = m_curCol Then Exit Try
                        '' キーダウンイベントをキャンセル(通知音をならさない)
                        e.Handled = True
                        '' 移動条件に合致する場合は、新しいセルに移動しエディタ表示 
                        Call HideEditor()
                        spd1_Main.SetActiveCell(nextRow, nextCol)
                        Call ShowEditor(nextRow, nextCol, True, False)
                    Case Keys.Left       '::左に移動
                        If .Control OrElse .Alt OrElse .Shift Then Exit Select
                        ' In the first column the key is left to the editor.
                        If m_curCol = 0 Then Exit Try
                        '' テキストボックスの場合カーソル左移動を優先する
                        If TypeOf (sender) Is GcTextBox Then
                            Dim Txt As GcTextBox = sender

                            '' ReadOnly属性がTrueまたはカーソルが左端にある場合、下記処理を行う
                            If Txt.ReadOnly OrElse ((Txt.SelectionStart = 0) And (Txt.SelectionLength = 0)) Then
                                '' 以下の処理を実行
                            Else
                                '' 処理を行わない
                                Exit Try
                            End If
                        Else
                            ' GcNumber follows the same rule; any other sender type, such as the
                            ' button, moves to the next cell at once.
                            If TypeOf (sender) Is GcNumber Then
                                Dim Txt As GcNumber = sender

                                '' ReadOnly属性がFalseでかつカーソルが左端にない場合、処理を行わない
                                If Not Txt.ReadOnly AndAlso Not ((Txt.SelectionStart = 0) And (Txt.SelectionLength = 0)) Then
                                    '' 処理を行わない
                                    Exit Try
                                End If
                            End If
                        End If
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, nextRow, nextCol)
                        '' 移動条件が合致しない場合は処理終了
                        If nextRow = m_curRow AndAlso nextCol = m_curCol Then Exit Try
                        '' キーダウンイベントをキャンセル(通知音をならさない)
                        e.Handled = True
                        '' 移動条件に合致する場合は、新しいセルに移動しエディタ表示
                        Call HideEditor()
                        spd1_Main.SetActiveCell(nextRow, nextCol)
                        Call ShowEditor(nextRow, nextCol, True, False)
                    Case Keys.Right      '::右に移動
                        If .Control OrElse .Alt OrElse .Shift Then Exit Select
                        ' The right edge is the last displayed column from m_SpdInfo.ColCnt_Dsp;
                        ' with 8 displayed columns, index 7 stops here.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try
                        '' テキストボックスの場合カーソル右移動を優先する
                        If TypeOf (sender) Is GcTextBox Then
                            Dim Txt As GcTextBox = sender

                            '' ReadOnly属性がTrueまたはカーソルが右端にある場合、下記処理を行う
                            If Txt.ReadOnly OrElse ((Txt.SelectionStart = Txt.Text.Length) And (Txt.SelectionLength = 0)) Then
                                '' 以下の処理を実行
                            Else
                                '' 処理を行わない
                                Exit Try
                            End If
                        Else
                            If TypeOf (sender) Is GcNumber Then
                                Dim Txt As GcNumber = sender

                                '' ReadOnly属性がFalseでかつカーソルが右端にない場合、処理を行わない
                                If Not Txt.ReadOnly AndAlso Not ((Txt.SelectionStart = Txt.Text.Length) And (Txt.SelectionLength = 0)) Then
                                    '' 処理を行わない
                                    Exit Try
                                End If
                            End If
                        End If
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, nextRow, nextCol)
                        '' 移動条件が合致しない場合は処理終了
                        If nextRow = m_curRow AndAlso nextCol = m_curCol Then Exit Try
                        '' キーダウンイベントをキャンセル(通知音をならさない)
                        e.Handled = True
                        '' 移動条件に合致する場合は、新しいセルに移動しエディタ表示
                        Call HideEditor()
                        spd1_Main.SetActiveCell(nextRow, nextCol)
                        Call ShowEditor(nextRow, nextCol, True, False)
                End Select
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' This is True only when a move happened; ProcessDialogKey uses it to decide whether to
        ' consume the key.
        Return e.Handled
    End Function

#End Region

#Region "その他（PG作成者が必要とした処理）"

    Private Sub ShowSetumei(ByVal PI_CtrlName As String,
                            Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        ' The label is cleared first, so names with an empty Case, such as btnF5 and btnF7 to
        ' btnF11, end with a blank label; VB Case branches do not fall through, and unknown names
        ' also leave it blank.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case txtDenNo.Name
                lblSetumei.Text = "【整備売上No】対象の整備売上Noを入力します"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"
            Case Spread.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"
            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"
            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"
            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"
            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"
            Case btnF5.Name
            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"
            Case btnF7.Name
            Case btnF8.Name
            Case btnF9.Name
            Case btnF10.Name
            Case btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"
        End Select

    End Sub


    '''=========================================================================
    '''<summary>キー入力モードへ変更</summary>
    Private Sub SubModeKeyInp()

        Dim ErrMsg As String = ""
        Dim FocusedCtrl As Control = Nothing

        Try
            With txtDenNo
                .Text = ""
                .Modified = False
            End With
            ' Clears the data number that ErrCheck_1 uses for its lookups.
            m_nDataNo = 0
            '
            lblKensyuNo.Text = ""
            lblTokskCd.Text = ""
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            ' This is the same Initialize(False) call that ErrCheck_1 makes before loading a
            ' customer.
            m_Toksk.Initialize(False)
            lblGenbaCd.Text = ""
            lblGenbaNm1.Text = ""
            lblGenbaNm2.Text = ""

            ' Focus is only recorded here; it is applied in the Finally block after the mode
            ' change has updated the controls.
            FocusedCtrl = txtDenNo

            Call SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            ' Errors while showing or focusing are swallowed by this inner Try, so the main error
            ' message below is still shown.
            Try
                Me.Show()
                If Not FocusedCtrl Is Nothing AndAlso FocusedCtrl.Enabled Then
                    FocusedCtrl.Focus()
                Else
                    ' If the target is missing or disabled, focus goes to the next tab stop after
                    ' pnlKey.
                    Call Me.SelectNextControl(pnlKey, True, True, True, True)
                    ActiveControl.Focus()
                End If
                FocusedCtrl = Nothing
            Catch ex2 As Exception
            End Try

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''=========================================================================
    '''<summary>履歴表示モードへ変更</summary>
    Private Sub SubModeRirekiDsp()

        Dim ErrMsg As String = ""
        Dim RtnVal As Integer
        Dim FocusedCtrl As Control = Nothing

        Try
            ' The operation log entry is written from the current screen values before any
            ' validation, so it is recorded even when the lookup later fails.
            FK01_WriteOpeLog("表示" _
                             , "整備伝票No: " & txtDenNo.Text _
                             & ", 検収No: " & lblKensyuNo.Text _
                             & ", 得意先コード: " & lblTokskCd.Text _
                             & ", 現場コード: " & lblGenbaCd.Text _
                             )

            ' The form stays disabled during loading to block input; the Finally block re-enables
            ' it on every path.
            Me.Enabled = False
            ' Empties m_Rireki and the grid so that ErrCheck_1 starts from an empty history list.
            Call HensuuClear_On_DataInput()

            ' On failure ErrCheck_1 supplies both the message and the control to focus, normally
            ' txtDenNo.
            If ErrCheck_1(FocusedCtrl, ErrMsg) <> 0 Then
                Exit Try
            End If

            ' ErrCheck_1 has set m_nRirekiPos to the newest entry, so the header shows the latest
            ' history record.
            With m_Rireki(m_nRirekiPos)
                lblKensyuNo.Text = .KENSYU_NO
                lblTokskCd.Text = .TOKSK_CD
                lblTokskNm1.Text = .TOKSK_NM1
                lblTokskNm2.Text = .TOKSK_NM2
                lblGenbaCd.Text = .GENBA_CD
                lblGenbaNm1.Text = .GENBA_NM1
                lblGenbaNm2.Text = .GENBA_NM2
            End With

            ' The count is taken after ErrCheck_1 may have dropped the newest entry; 3 loaded
            ' entries can become 2 here.
            lblRirekiCnt.Text = m_Rireki.Count
            lblNotice.Visible = False
            ' The mode changes only if RefreshRireki returns 0; otherwise the screen keeps its
            ' current mode and ErrMsg is shown.
            RtnVal = RefreshRireki(ErrMsg)

            If RtnVal <> 0 Then
                Exit Try
            End If

            Call SubChangeMode(MyMode.RirekiDsp)
            FocusedCtrl = btnMovePrevious

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            Me.Enabled = True
            Try
                If Not FocusedCtrl Is Nothing AndAlso FocusedCtrl.Enabled Then
                    FocusedCtrl.Focus()
                Else
                    ' The fallback focus is the next tab stop after HeaderPanel.
                    Call Me.SelectNextControl(HeaderPanel, True, True, True, True)
                    ActiveControl.Focus()
                End If
                FocusedCtrl = Nothing
            Catch ex2 As Exception
            End Try

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''=========================================================================
    '''<summary>クイック表示モードへ変更</summary>
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)

        Dim ErrMsg As String = ""
        Dim FocusedCtrl As Control = Nothing
        Dim IsSucceeded As Boolean = False

        Try
            Me.Enabled = False
            Call HensuuClear_On_DataInput()

            ' Set after the clear, so that ErrCheck_QuickDsp works on the requested record number.
            m_nDataNo = PI_DataNo

            ' The code below reads m_Rireki(0), which was just emptied, so it depends on this
            ' check having loaded an entry whenever it returns 0.
            If ErrCheck_QuickDsp(ErrMsg) <> 0 Then
                Exit Try
            End If

            With m_Rireki(0)
                txtDenNo.Text = .SEIBIURI_NO
                lblKensyuNo.Text = .KENSYU_NO
                lblTokskCd.Text = .TOKSK_CD
                lblTokskNm1.Text = .TOKSK_NM1
                lblTokskNm2.Text = .TOKSK_NM2
                lblGenbaCd.Text = .GENBA_CD
                lblGenbaNm1.Text = .GENBA_NM1
                lblGenbaNm2.Text = .GENBA_NM2
            End With

            With m_Rireki(0)
                lblUriYmd.Text = ToYMDFormat(.URI_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                lblSoukoCd.Text = .SOUKO_CD
                lblSoukoRm.Text = .SOUKO_RM
                lblHenkYmd.Text = ToYMDFormat(.HENK_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                lblKensyuYmd.Text = ToYMDFormat(.KENSYU_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                lblLeaseEndYmd.Text = ToYMDFormat(.LEASE_END_YMD, FORMAT_DATE_TYPE.SLASH_YMD)
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                BusinessNameLabel.Text = .JIGYOU_RM
                g_sMemo = .MEMO
                ' A memo made only of spaces counts as none; the caption shows only whether a memo
                ' exists, while the full text goes to g_sMemo and lblMemo.
                If .MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                Else
                    btnMemo.Text = "メモ 有"
                End If
                lblMemo.Text = .MEMO
            End With

            ' Fills the grid from the record's Bd list; a nonzero result stops before the mode
            ' change.
            If SetSpdFromList(m_Rireki(0).Bd, ErrMsg) <> 0 Then
                Exit Try
            End If

            Call SubChangeMode(MyMode.QuickDsp)
            FocusedCtrl = btnF12

            IsSucceeded = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            ' Any failure, including an exception, switches the screen to InitErr mode instead of
            ' leaving a partly filled display.
            If IsSucceeded = False Then
                Call SubChangeMode(MyMode.InitErr)
            End If
            Me.Enabled = True
            Me.Show()
            Try
                If Not FocusedCtrl Is Nothing AndAlso FocusedCtrl.Enabled Then
                    FocusedCtrl.Focus()
                Else
                    Call Me.SelectNextControl(HeaderPanel, True, True, True, True)
                    ActiveControl.Focus()
                End If
                FocusedCtrl = Nothing
            Catch ex2 As Exception
            End Try

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''=========================================================================
    '''<summary>初期表示モードへ</summary>
    Private Sub SubModeInit()

        Dim ErrMsg As String = ""

        Try
            ' Only history display mode is handled; in any other mode the call does nothing.
            Select Case m_Mode
                Case MyMode.RirekiDsp
                    Call SubChangeMode(MyMode.KeyInp)
                    txtDenNo.Focus()
                    ' When m_bAutoDenpyoBox is True, an F4 KeyDown is passed straight to
                    ' txtDenNo_KeyDown, so the F4 action runs right after returning to key input.
                    If m_bAutoDenpyoBox Then
                        Call txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''=========================================================================
    '''<summary>内部データ初期化</summary>
    Private Sub HensuuClear_On_DataInput()

        Dim ErrMsg As String = ""

        Try
            ' Setting RowCount to 0 removes every detail row from the grid.
            spd1_Main.RowCount = 0

            m_Rireki.Clear()
            ' The position is reset together with the list; the loaders set it again after
            ' reloading.
            m_nRirekiPos = 0

            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""

            InputPersonNoteLabel.Text = ""
            MaintenanceDateLabel.Text = ""
            lblLogFl.Text = ""
            MaintenancePageIdLabel.Text = ""
            MaintenanceComputerNameLabel.Text = ""

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''=========================================================================
    '''<summary>伝票一覧（表示）チェック</summary>
    '''<param name="PO_FocusCtl">(出力)エラー時のフォーカス設定対象コントロール</param>
    '''<param name="PO_ErrMsg">(出力)エラーメッセージ</param>
    '''<returns>0=OK, 0以外=NG</returns>
    Private Function ErrCheck_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255 and becomes 0 only at the end, so every Exit Try and any
        ' exception returns -255.
        ErrCheck_1 = -255

        Try
            ' The outputs are reset so that the caller never sees values left over from an earlier
            ' call.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' 伝票Noに文字列が入力されているかのチェック
            If txtDenNo.Text = "" Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "整備売上Noを入力して下さい。"
                Exit Try
            End If

            ' (Log用)T_DR57_SEIBIURI_HD_LOGの検索

            Dim nRes As Integer
            ' The lookups use m_nDataNo; the text in txtDenNo is only checked for being non-empty.
            nRes = Read_DR57_SEIBIURI_HD_LOG(m_nDataNo, PO_ErrMsg, False)

            ' A negative result is an error, and the read routine has already put its message in
            ' PO_ErrMsg.
            If nRes < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Try
            End If

            ' (Temp用)D57_SEIBIURI_HDの検索

            nRes = Read_D57_SEIBIURI_HD(m_nDataNo, PO_ErrMsg)

            If nRes < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Try
            End If

            ' データの存在チェック(データの存在する伝票のみ参照可!!)
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "入力された整備売上Noは存在しません。"
                Exit Try
            End If

            With m_Rireki
                ' When the newest entry is LOG_FL CurRec and an older entry exists, the two are
                ' compared. A result of 0 drops the newest entry, 50 keeps it, and any other value
                ' is an error. For example, [log, log, current] with result 0 leaves 2 entries.
                If (m_Rireki.Count > 1) AndAlso (.Item(.Count - 1).LOG_FL = FKDef.genmLogKbn.CurRec) Then
                    nRes = CompareDataList(.Item(.Count - 1), .Item(.Count - 2), PO_ErrMsg)

                    Select Case nRes
                        Case 0
                            .RemoveAt(.Count - 1)
                        Case 50
                        Case Else
                            PO_FocusCtl = txtDenNo
                            Exit Try
                    End Select
                End If

            End With

            ' The position points at the newest remaining entry; 2 entries give position 1.
            m_nRirekiPos = m_Rireki.Count - 1

            ' 得意先マスタを取得
            m_Toksk.Initialize(False)
            nRes = m_clsToksk.GetOneToksk(m_Rireki(m_nRirekiPos).TOKSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)

            ' 0 stores the found customer; 15 is accepted and leaves m_Toksk in its initialized
            ' state; any other value fails.
            Select Case nRes
                Case 0
                    m_Toksk = m_clsToksk.myData
                Case 15
                Case Else
                    PO_FocusCtl = txtDenNo
                    Exit Try
            End Select

            ErrCheck_1 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The exception text replaces any earlier message, and PO_FocusCtl keeps whatever was
            ' assigned before the exception.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

#End Region

End Class
