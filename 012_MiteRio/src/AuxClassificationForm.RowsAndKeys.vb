' Moves values between the floating editor controls and the spread sheet _sheet, keeps each row's
' editable and locked cells in step with the row's state, appends blank rows, shows help text in
' lblSetumei, and drives keyboard movement between cells. Editing centres on a current cell held
' in m_curRow and m_curCol and an editor held in m_curEditor. FncItiranKeyDown closes the editor,
' picks a target cell and opens the editor there, while CellUpdateFromEditor writes the editor's
' text back and marks the row changed. When a change lands on the last row, SpdAddRow appends a
' fresh row and locks its protected columns, so where adding is allowed the sheet gains a spare
' row at the bottom. Behaviour branches on m_curTaisyo, with Gotantou, BillingDetailCategory,
' Haitatu and ReturnType each getting their own column layout or limits, and every method with a
' Try block builds an error message in its Catch and shows it once in its Finally.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 編集コントロールの内容をスプレッドへ
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        ' Commits the active editor's text into the current cell. Only when the value differs does
        ' it set the change flag, colour the row header and switch the form to changed mode.
        ' wkErMsg stays empty unless an exception occurs, and the Finally shows it, so a failure
        ' is reported once and is never rethrown to the caller.
        Dim wkErMsg As String = ""
        Dim wkChgFlg As Boolean = False
        Try
            ' With no editor open there is nothing to commit. Exit Try still runs the Finally,
            ' which shows nothing because wkErMsg is empty.
            If m_curEditor Is Nothing Then
                Exit Try
            End If
            ' Moving focus to txtDummy and back raises the editor's Leave and Validating
            ' processing, so whatever the editor does on leaving has run before its Text is read
            ' below.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor
            If TypeOf (m_curEditor) Is GcComboBox Then
                Dim cboTmp As GcComboBox = CType(m_curEditor, GcComboBox)
                ' Combo editors edit a pair of cells: the cell one column to the left holds the
                ' code, which is the selected item's Tag, and the current cell holds the display
                ' text. Only the code is compared, so picking an item with the same Tag but
                ' different text counts as no change.
                If _sheet.Cells(m_curRow, m_curCol - 1).Text <> CStr(cboTmp.SelectedItem.Tag) Then
                    wkChgFlg = True
                    _sheet.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    _sheet.Cells(m_curRow, m_curCol - 1).Text = CStr(cboTmp.SelectedItem.Tag)
                End If
            Else
                ' CdCheck must run before the comparison and before m_Rm is read in the write-back
                ' below.
                If m_curEditor.Name = "txtItiranTanCd" Then
                    '担当者はCd→Rmとするためチェック時変換する
                    txtItiranTanCd.CdCheck()
                End If
                ' Both sides are trimmed, so an edit that only adds or removes surrounding spaces
                ' is not a change. The value stored is the trimmed text.
                If Trim(_sheet.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                    wkChgFlg = True
                    _sheet.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    ' For the staff-code editor, the cell to the right receives the converted
                    ' m_Rm, so that column must sit directly after the code column.
                    If m_curEditor.Name = "txtItiranTanCd" Then
                        '担当者はCd→Rmとするためチェック時変換したRmを表示
                        _sheet.Cells(m_curRow, m_curCol + 1).Value = txtItiranTanCd.m_Rm
                    End If
                End If
                ' In the Gotantou layout, column 5 edits only the last part of the display order,
                ' and the full value lives in column 6. The column 6 text is put in front of the
                ' editor text, and the result is written to both. For example, column 6 holding
                ' "01" and an editor holding "3" gives "013" in the editor and in column 6. This
                ' runs whether or not wkChgFlg was set, and it does not set the flag itself.
                If m_curTaisyo = enmTaisyo.Gotantou Then
                    Select Case m_curCol
                        Case 5  '表示順の一番細かいところだけ入力を許可して連結
                            txtItiranKm.Text = _sheet.Cells(m_curRow, 6).Text & txtItiranKm.Text
                            _sheet.Cells(m_curRow, 6).Text = txtItiranKm.Text
                    End Select
                End If
            End If
            ' On a real change the row gets "1" in m_chgCol and its header takes the change
            ' colour.
            If wkChgFlg = True Then
                _sheet.Cells(m_curRow, m_chgCol).Value = "1"    '変更フラグ
                _sheet.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                ' No rows are appended here for BillingDetailCategory. For other targets, editing
                ' the last row appends a row. If SpdAddRow returns a negative value, the method
                ' leaves before SubChangeMode, although the row is already flagged. SpdAddRow
                ' returns 0 when adding is not allowed, and that counts as success here.
                If m_curTaisyo <> enmTaisyo.BillingDetailCategory Then
                    If m_curRow = _sheet.RowCount - 1 Then
                        If SpdAddRow() < 0 Then
                            Exit Try
                        End If
                    End If
                End If
                SubChangeMode(MyMode.Changed)
            End If

        Catch ex As Exception
            ' A StackTrace created here starts at this method, so frame 0 names
            ' CellUpdateFromEditor and its class, not the code that threw. The message reads: the
            ' exception text, a blank line, the class name, then the method name.
            Dim objTrace As New StackTrace()
            Dim wkMsg As String = ex.Message
            Dim objStack As StackFrame = objTrace.GetFrame(0)
            wkErMsg = wkMsg & vbCrLf & vbCrLf _
                & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name
        Finally
            ' Showing the message from the Finally makes it appear once, whichever path left the
            ' Try. MessageBox is modal, so the method returns only after the user closes it.
            If wkErMsg <> "" Then
                MessageBox.Show(wkErMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 1行表示の場合の列色設定
    ''' </summary>
    Private Sub SetLineBackColor()
        ' Sets which cells of the active row can be edited, choosing among three row states:
        ' marked for deletion, empty m_trkCol cell, and otherwise. The row comes from
        ' _sheet.ActiveRowIndex, so the active row must be positioned before the call.
        Dim wkErMsg As String = ""
        Dim wkCurRow As Integer
        Try
            wkCurRow = _sheet.ActiveRowIndex
            ' CBool of an empty Value yields False, so a row whose check cell was never set is not
            ' treated as deleted. For a deleted row, every cell right of the check column is
            ' locked and painted with the deleted-row colour. The check cell itself is not
            ' touched, so the checkbox stays usable.
            If CBool(_sheet.Cells(wkCurRow, m_delCol).Value) = True Then             '削除
                'セル模様替えのため入力不可のみtrue
                SpdComm.SetCellState(_sheet, wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                _sheet.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
            ElseIf _sheet.Cells(wkCurRow, m_trkCol).Text = "" Then
                ' With an empty m_trkCol cell, the whole row right of the delete check is first
                ' made editable, then m_trkCol through column 7 is locked again. The order matters
                ' because the second call overrides part of the first.
                SpdComm.SetCellState(_sheet, wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                SpdComm.SetCellState(_sheet, wkCurRow, m_trkCol, wkCurRow, 7, SpdComm.genmCellState.UnEditable_Skip)
            Else
                ' With m_kengenEdt, the row stays editable except for the code column and the
                ' m_trkCol through m_cntCol range, so a stored code cannot be changed. Without it,
                ' everything right of the delete check is locked and skipped.
                If m_kengenEdt = True Then                                           '通常
                    SpdComm.SetCellState(_sheet, wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                    SpdComm.SetCellState(_sheet, wkCurRow, m_cdCol, wkCurRow, m_cdCol, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(_sheet, wkCurRow, m_trkCol, wkCurRow, m_cntCol, SpdComm.genmCellState.UnEditable_Skip)
                Else
                    SpdComm.SetCellState(_sheet, wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                End If
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim wkMsg As String = ex.Message
            Dim objStack As StackFrame = objTrace.GetFrame(0)
            wkErMsg = wkMsg & vbCrLf & vbCrLf _
                & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name
        Finally
            If wkErMsg <> "" Then
                MessageBox.Show(wkErMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 1行表示の場合の列色設定
    ''' </summary>
    Private Sub SetLineBackColor_Gotantou()
        ' Gotantou version of SetLineBackColor, using fixed column numbers for that layout. Rows
        ' with an empty m_trkCol lock column 3 and m_trkCol through column 12. Other rows with
        ' m_kengenEdt lock columns 2, 3 and 4 plus m_trkCol through m_cntCol.
        Dim wkErMsg As String = ""
        Dim wkCurRow As Integer
        Try
            wkCurRow = _sheet.ActiveRowIndex
            If CBool(_sheet.Cells(wkCurRow, m_delCol).Value) = True Then             '削除
                'セル模様替えのため入力不可のみtrue
                SpdComm.SetCellState(_sheet, wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                _sheet.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
            ElseIf _sheet.Cells(wkCurRow, m_trkCol).Text = "" Then
                SpdComm.SetCellState(_sheet, wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                ' This SetCellState overload takes a single column rather than a range.
                SpdComm.SetCellState(_sheet, wkCurRow, 3, SpdComm.genmCellState.UnEditable_Skip)
                SpdComm.SetCellState(_sheet, wkCurRow, m_trkCol, wkCurRow, 12, SpdComm.genmCellState.UnEditable_Skip)
            Else
                If m_kengenEdt = True Then                                           '通常
                    SpdComm.SetCellState(_sheet, wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                    SpdComm.SetCellState(_sheet, wkCurRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(_sheet, wkCurRow, 3, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(_sheet, wkCurRow, 4, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(_sheet, wkCurRow, m_trkCol, wkCurRow, m_cntCol, SpdComm.genmCellState.UnEditable_Skip)
                Else
                    SpdComm.SetCellState(_sheet, wkCurRow, m_delCol + 1, wkCurRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                End If
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim wkMsg As String = ex.Message
            Dim objStack As StackFrame = objTrace.GetFrame(0)
            wkErMsg = wkMsg & vbCrLf & vbCrLf _
                & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name
        Finally
            If wkErMsg <> "" Then
                MessageBox.Show(wkErMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 1行追加する
    ''' </summary>
    Private Function SpdAddRow() As Integer
        ' Appends one blank row at the bottom of the sheet, styles it and locks its protected
        ' cells. Returns 0 on success, and also when no row is added because m_kengenAdd is off or
        ' the target is Haitatu or ReturnType. Returns -255 when locking fails or an exception
        ' occurs, so callers must test for a negative value rather than for zero.
        Dim wkLockRtn As Integer
        Dim wkErMsg As String = ""
        Dim wkRtn As Integer = -255
        Dim intTmp As Integer
        Try
            ' The early Return 0 still runs the Finally, which shows nothing because wkErMsg is
            ' empty.
            If m_kengenAdd = False Then         '権限
                Return 0
            End If
            ' This matches ShowSetumei, which tells the user that Haitatu and ReturnType allow no
            ' new codes and no deletion.
            If m_curTaisyo = enmTaisyo.Haitatu Or m_curTaisyo = enmTaisyo.ReturnType Then
                Return 0
            End If
            '行追加
            _sheet.AddRows(_sheet.RowCount, 1)   '現在の下に追加
            ' Rows are always appended at the end, so this index is the new last row.
            intTmp = _sheet.RowCount - 1
            '書式設定
            _sheet.Cells(intTmp, m_delCol).StyleName = C_STYLENAME_DELCHK
            ' The delete column gets the checkbox style and every other column the text style. The
            ' m_cntCol cell is then restyled as an integer and starts at "0", overriding the text
            ' style just set.
            _sheet.Cells(intTmp, m_delCol + 1, intTmp, _sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            '更新回数列の表示
            _sheet.Cells(intTmp, m_cntCol).StyleName = C_STYLENAME_INTEGER
            _sheet.Cells(intTmp, m_cntCol).Text = "0"

            '保護列ロック

            If m_curTaisyo = enmTaisyo.Gotantou Then
                ' The lock routine fills wkErMsg itself on failure, so its message is shown by
                ' this method's Finally, and wkRtn stays -255.
                wkLockRtn = SetSpdCellLock_Gotantou(intTmp, intTmp, wkErMsg)
            Else
                wkLockRtn = SetSpdCellLock(intTmp, intTmp, wkErMsg)
            End If
            If wkLockRtn < 0 Then
                Exit Try
            End If

            ' Reached only when every earlier step succeeded.
            wkRtn = 0

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim wkMsg As String = ex.Message
            Dim objStack As StackFrame = objTrace.GetFrame(0)
            wkErMsg = wkMsg & vbCrLf & vbCrLf _
                & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name
        Finally
            If wkErMsg <> "" Then
                MessageBox.Show(wkErMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wkRtn
    End Function

    ''' <summary>
    ''' 説明メッセージ表示
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Puts help text for the given column into lblSetumei. PI_Row is not consulted, so every
        ' row in a column shows the same text. The BillingDetailCategory layout has an extra
        ' column 4, which shifts the date, staff and count columns one place right compared with
        ' other targets. Any other column number clears the label.
        If m_curTaisyo = enmTaisyo.BillingDetailCategory Then
            Select Case PI_Col
                Case 1       '削除
                    lblSetumei.Text = "【削除】削除はできません"
                Case 2      'コード
                    lblSetumei.Text = "【請求明細分類NO】変更できません"
                Case 3       '名称
                    ' The text assumes a full-width character takes two units of MaxLength, so a
                    ' MaxLength of 40 reads as 20 full-width or 40 half-width characters.
                    lblSetumei.Text = "【請求明細分類名】請求明細での分類名です。全角" & CStr(txtItiranNm.MaxLength / 2) & _
                                      "文字、半角" & CStr(txtItiranNm.MaxLength) & "文字まで指定できます"
                Case 4      '商品別繰越数
                    lblSetumei.Text = "【（レンタルのみ）商品別繰越数集計】請求明細でリース商品の繰越数などを集計表示する場合はチェックをONにしてください。不明な場合は管理者に確認してください"
                Case 5       '登録日時
                    lblSetumei.Text = "【登録日時】登録日時です"
                Case 6       '更新日時
                    lblSetumei.Text = "【更新日時】最終更新日時です"
                Case 7       '登録担当者
                    lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
                Case 8       '更新回数
                    lblSetumei.Text = "【更新回数】更新された回数です"
                Case Else
                    lblSetumei.Text = ""
            End Select
        Else
            Select Case PI_Col
                Case 1       '削除
                    ' Haitatu and ReturnType get restricted wording, matching SpdAddRow, which
                    ' adds no rows for them.
                    If m_curTaisyo = enmTaisyo.Haitatu Or m_curTaisyo = enmTaisyo.ReturnType Then
                        lblSetumei.Text = "【削除】削除はできません。名称変更のみ可能です"
                    Else
                        lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
                    End If
                Case 2      'コード
                    If m_curTaisyo = enmTaisyo.Haitatu Or m_curTaisyo = enmTaisyo.ReturnType Then
                        lblSetumei.Text = "【ｺｰﾄﾞ】新規登録はできません。名称変更のみ可能です"
                    Else
                        ' The quoted code length comes from txtItiranCd.MaxLength, so changing
                        ' that property changes the message.
                        lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & CStr(txtItiranCd.MaxLength) & "文字まで指定できます。登録後の変更はできません"
                    End If
                Case 3       '名称
                    lblSetumei.Text = "【名称】全角" & CStr(txtItiranNm.MaxLength / 2) & _
                                      "文字、半角" & CStr(txtItiranNm.MaxLength) & "文字まで指定できます"
                Case 4       '登録日時
                    lblSetumei.Text = "【登録日時】登録日時です"
                Case 5       '更新日時
                    lblSetumei.Text = "【更新日時】最終更新日時です"
                Case 6       '登録担当者
                    lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
                Case 7       '更新回数
                    lblSetumei.Text = "【更新回数】更新された回数です"
                Case Else
                    lblSetumei.Text = ""
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shared Enter handler for the grid editors. It shows help for the cell in m_curRow and
    ''' m_curCol, so those must already point at the edited cell when the editor gets focus.
    ''' </summary>
    Private Sub txtItiranCd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtItiranCd.Enter, txtItiranNm.Enter, txtItiranTanCd.Enter
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Shared Enter handler for the function-key buttons and the target radio buttons, choosing
    ''' text by control name. F7, F9, F10 and F11 clear the label. Radio buttons named in the radio
    ''' Case build their text from their own caption; a caption X gives 【X】Xを編集します. radTekiyou,
    ''' ReturnClassRadio and radHaitatu are handled here but not named in that Case, so they fall to
    ''' Case Else and clear the label.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter _
                                                , SupplierClassRadio.Enter, CustomerClassRadio.Enter, ProductClass1Radio.Enter, ProductClass2Radio.Enter, ProductClass3Radio.Enter, radMitTekiyo.Enter, radSeibiBnr.Enter, radSeiqMeiBnr.Enter, radTani.Enter, radKeisyo.Enter, radTekiyou.Enter _
                                                , ReturnClassRadio.Enter, radHaitatu.Enter
        Dim objRdoTmp As RadioButton
        Dim wkCtlName As String = CType(sender, Control).Name
        Select Case wkCtlName
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = "【対象変更】表示対象を変更します"
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = ""
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "CustomerClassRadio", "SupplierClassRadio", "ProductClass1Radio", "ProductClass2Radio", "ProductClass3Radio", "radSeibiBnr", "radSoBnr" _
                        , "radTani", "radKeisyo", "radMitTekiyo", "radSeiqMeiBnr", "radGotantou"
                ' The cast holds because every name in this Case is a radio button.
                objRdoTmp = CType(sender, RadioButton)
                lblSetumei.Text = "【" & objRdoTmp.Text & "】" & objRdoTmp.Text & "を編集します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' When a grid editor has focus, Tab skips the normal tab order and moves to the next control
    ''' after spdMaster, so Tab leaves the grid instead of moving among the editors. Returning True
    ''' consumes the key, and every other key goes to the base form.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Mid with start 1 and length 9 takes the first nine characters, which is exactly the
        ' length of both prefixes.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" _
            Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                '単にタブされる
                Me.SelectNextControl(Me.spdMaster, True, True, True, True)
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Handles navigation keys for the grid editors and returns e.Handled so the caller knows
    ''' whether the key was used. Each move follows the same order: mark the key handled, close the
    ''' editor with HideEditor(True), compute the target cell, then call ShowEditor there. Some keys
    ''' are left unhandled so the control receives them: keys pressed with Ctrl, Alt or Shift, keys
    ''' at a sheet edge, and keys that should act inside the text.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim intNextRow As Integer
        Dim intNextCol As Integer
        Dim wkErMsg As String = ""
        Try
            ' While a drop-down is open the keys belong to its list, so nothing is intercepted.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                Exit Try
            End If
            'キータイプミスを防止するためアクセラレータｷｰは以下に寄せない
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Enter     '-----　キー入力：ENTER（TAB代替え処理）
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                e.Handled = True
                                HideEditor(True)
                                ' SubSearchNextCell fills intNextRow and intNextCol with the cell
                                ' after the current one, so Enter acts like Tab inside the grid.
                                SpdComm.SubSearchNextCell(_sheet, m_curRow, m_curCol, intNextRow, intNextCol)
                                ShowEditor(intNextRow, intNextCol)
                            End If
                        End If
                    End If
                Case System.Windows.Forms.Keys.Up     '-----　キー入力：↑
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                ' At the top row, Up is left unhandled.
                                If m_curRow = 0 Then Exit Try
                                e.Handled = True
                                HideEditor(True)
                                intNextRow = m_curRow - 1
                                intNextCol = m_curCol
                                ShowEditor(intNextRow, intNextCol)
                            End If
                        End If
                    End If
                Case System.Windows.Forms.Keys.Down     '-----　キー入力：↓
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                ' At the last row, Down does nothing. New rows come only from
                                ' SpdAddRow, when an edit lands on the last row.
                                If m_curRow = _sheet.RowCount - 1 Then
                                    Exit Try
                                End If
                                e.Handled = True
                                HideEditor(True)
                                intNextRow = m_curRow + 1
                                intNextCol = m_curCol
                                ShowEditor(intNextRow, intNextCol)
                            End If
                        End If
                    End If
                Case System.Windows.Forms.Keys.Left     '-----　キー入力：←
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                If m_curCol = 0 Then
                                    Exit Try
                                End If
                                ' In a text box, Left leaves the cell only when the caret is at
                                ' the start with nothing selected, so the arrow still moves the
                                ' caret inside the text. Unlike Home and End, GcNumber editors are
                                ' not checked here and leave the cell at once.
                                If TypeOf sender Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If .SelectionStart <> 0 _
                                            Or .SelectionLength <> 0 Then
                                            Exit Try
                                        End If
                                    End With
                                End If
                                e.Handled = True
                                HideEditor(True)
                                intNextRow = m_curRow
                                intNextCol = m_curCol
                                ' Searches left for the nearest visible column, skipping hidden
                                ' ones. If none is visible, intNextCol keeps m_curCol and the
                                ' editor reopens on the same cell. For example, from column 4 with
                                ' column 3 hidden, the editor moves to column 2.
                                For wkIdx As Integer = m_curCol - 1 To 0 Step -1
                                    If _sheet.Columns(wkIdx).Visible = True Then
                                        intNextCol = wkIdx
                                        Exit For
                                    End If
                                Next
                                ShowEditor(intNextRow, intNextCol)
                            End If
                        End If
                    End If
                Case System.Windows.Forms.Keys.Right     '-----　キー入力：→
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                If m_curCol = _sheet.ColumnCount - 1 Then
                                    Exit Try
                                End If
                                If TypeOf sender Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        ' Right leaves the cell only when the caret is after the
                                        ' last character with no selection.
                                        If .SelectionStart <> .Text.Length _
                                            Or .SelectionLength <> 0 Then
                                            Exit Try
                                        End If
                                    End With
                                End If
                                e.Handled = True
                                HideEditor(True)
                                intNextRow = m_curRow
                                intNextCol = m_curCol
                                ' Mirror of the Left search, scanning toward the right edge for
                                ' the nearest visible column.
                                For wkIdx As Integer = m_curCol + 1 To _sheet.Columns.Count - 1
                                    If _sheet.Columns(wkIdx).Visible = True Then
                                        intNextCol = wkIdx
                                        Exit For
                                    End If
                                Next
                                ShowEditor(intNextRow, intNextCol)
                            End If
                        End If
                    End If
                Case System.Windows.Forms.Keys.Home     '-----　キー入力：Home
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                If m_curCol = 0 Then
                                    Exit Try
                                End If
                                If TypeOf sender Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If .SelectionStart <> 0 _
                                            Or .SelectionLength <> 0 Then
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GcNumber Then
                                    With CType(sender, GcNumber)
                                        If .SelectionStart <> 0 _
                                            Or .SelectionLength <> 0 Then
                                            Exit Try
                                        End If
                                    End With
                                End If
                                e.Handled = True
                                HideEditor(True)
                                intNextRow = m_curRow
                                ' Home jumps straight to m_delCol and End to m_cntCol, whatever
                                ' lies between.
                                intNextCol = m_delCol
                                ShowEditor(intNextRow, intNextCol)
                            End If
                        End If
                    End If
                Case System.Windows.Forms.Keys.End     '-----　キー入力：End
                    If e.Control = False Then
                        If e.Alt = False Then
                            If e.Shift = False Then
                                If m_curCol = _sheet.ColumnCount - 1 Then
                                    Exit Try
                                End If
                                If TypeOf sender Is GcTextBox Then
                                    With CType(sender, GcTextBox)
                                        If .SelectionStart <> .Text.Length _
                                            Or .SelectionLength <> 0 Then
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GcNumber Then
                                    With CType(sender, GcNumber)
                                        If .SelectionStart <> .Text.Length _
                                            Or .SelectionLength <> 0 Then
                                            Exit Try
                                        End If
                                    End With
                                End If
                                e.Handled = True
                                HideEditor(True)
                                intNextRow = m_curRow
                                intNextCol = m_cntCol
                                ShowEditor(intNextRow, intNextCol)
                            End If
                        End If
                    End If
            End Select
        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim wkMsg As String = ex.Message
            Dim objStack As StackFrame = objTrace.GetFrame(0)
            wkErMsg = wkMsg & vbCrLf & vbCrLf _
                & objStack.GetMethod.ReflectedType.ToString _
                & vbCrLf & objStack.GetMethod.Name
        Finally
            If wkErMsg <> "" Then
                MessageBox.Show(wkErMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' If an exception was reported, e.Handled keeps whatever value it had when the exception
        ' occurred.
        Return e.Handled
    End Function

End Class
