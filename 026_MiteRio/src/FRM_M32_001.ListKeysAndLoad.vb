' Handles keyboard movement between cells of the spdMaster grid and loads that grid in the
' background. FncItiranKeyDown moves the floating editor with HideEditor and ShowEditor, and
' tracks the position in the shared m_curRow and m_curCol fields. txtItiranMstCd_SansyoSelected
' fills the text cell beside a looked-up code. FncShowItiran asks whether to discard pending
' input, locks the form, clears the rows and starts bgWorkerHyoji. Its DoWork handler turns the
' search panel into m_clsToksk.m_Joken conditions and fetches the records into m_tokskData. Each
' Try block turns an exception into a warning message box instead of passing it on.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports MiteRio.CLS_M32_Toksk

Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

#Region "一覧"

    ''' <summary>
    ''' The return value is e.Handled. True means the key moved the editor and should go no further,
    ''' and False leaves the key to the control. Only unmodified keys are acted on; with Ctrl, Alt
    ''' or Shift held the key is ignored here.
    ''' </summary>
    Private Function FncItiranKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim tmpRow As Integer
        Dim tmpCol As Integer
        Dim wstrErrMsg As String = ""

        Try
            ' While the editing control's dropdown is open, the keys stay with it, so the arrows
            ' pick list items instead of moving between cells.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            Select Case e.KeyCode

                Case Keys.Return    'Enterキー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        HideEditor(True)
                        ' SpdComm works out the next cell from the current row and column and
                        ' returns it in tmpRow and tmpCol.
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, tmpRow, tmpCol)
                        ShowEditor(tmpRow, tmpCol)
                    End If

                Case Keys.Up    '上キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' At the first row the key is not handled, so e.Handled stays False and
                        ' the control gets the key.
                        If m_curRow = 0 Then Exit Try
                        e.Handled = True
                        HideEditor(True)
                        tmpRow = m_curRow - 1
                        tmpCol = m_curCol
                        ShowEditor(tmpRow, tmpCol)
                    End If

                Case Keys.Down  '下キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' At the last row Down is likewise left unhandled.
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try
                        e.Handled = True
                        HideEditor(True)
                        tmpRow = m_curRow + 1
                        tmpCol = m_curCol
                        ShowEditor(tmpRow, tmpCol)
                    End If

                Case Keys.Left  '左キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Left leaves the cell only when the caret is at position 0 and nothing is
                        ' selected. Otherwise the key just moves the caret inside the text.
                        If m_curCol = 0 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        HideEditor(True)            'editor項目を隠す
                        tmpRow = m_curRow
                        tmpCol = m_curCol
                        ' Scans left for the nearest visible column. For example, from column 5
                        ' with columns 4 and 3 hidden and column 2 visible, tmpCol becomes 2. If
                        ' no visible column is found, tmpCol stays m_curCol and the editor reopens
                        ' on the same cell.
                        For i As Integer = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                tmpCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(tmpRow, tmpCol)  'editor項目を表示
                    End If

                Case Keys.Right '右キー
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Right leaves the cell only when the caret sits after the last character
                        ' and nothing is selected.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        HideEditor(True)            'editor項目を隠す
                        tmpRow = m_curRow
                        tmpCol = m_curCol
                        ' Same scan as for Left, going rightward. With no visible column to the
                        ' right, the editor returns to the current cell.
                        For i As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                tmpCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(tmpRow, tmpCol)  'editor項目を表示
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Home jumps to column 1, not 0. When the editor is already in column 0
                        ' the key is left to the control.
                        If m_curCol = 0 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        HideEditor(True)            'editor項目を隠す
                        tmpRow = m_curRow
                        ' The Home target is fixed at column 1, whether or not that column is
                        ' visible.
                        tmpCol = 1
                        ShowEditor(tmpRow, tmpCol)  'editor項目を表示
                    End If

                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' End has the same caret-at-end precondition as Right.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcDateTime Then
                            With CType(sender, GcDateTime)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        HideEditor(True)            'editor項目を隠す
                        tmpRow = m_curRow
                        ' End always targets the fixed column index 110, whatever the ColumnCount
                        ' of the sheet is.
                        tmpCol = 110
                        ShowEditor(tmpRow, tmpCol)  'editor項目を表示
                    End If

            End Select


        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this class and FncItiranKeyDown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' If an exception happens after e.Handled was set, the function still returns True.
        Return e.Handled
    End Function

    ''' <summary>
    ''' After a lookup picks a code, its text is copied into the display column paired with the code
    ''' column being edited. KozaCd takes m_Nm1, and the other columns take m_Rm. Columns not listed
    ''' are left unchanged.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtItiranMstCd.SansyoSelected
        With spdMaster.ActiveSheet
            Select Case m_curCol
                Case enmCol.EigTntCd
                    .Cells(m_curRow, enmCol.EigTntRm).Text = txtItiranMstCd.m_Rm
                Case enmCol.TokskBnrCd
                    .Cells(m_curRow, enmCol.TokskBnrNm).Text = txtItiranMstCd.m_Rm
                Case enmCol.KozaCd
                    .Cells(m_curRow, enmCol.KozaNm).Text = txtItiranMstCd.m_Nm1
                Case enmCol.SousaiSirskCd
                    .Cells(m_curRow, enmCol.SousaiSirskRm).Text = txtItiranMstCd.m_Rm
            End Select
        End With
    End Sub

#End Region

#Region "一覧表示"

    ''' <summary>
    ''' Returns 0 as soon as the background load has been started, not when it has finished. It
    ''' returns -255 when the user keeps the input or when an error occurs.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim wstrErrMsg As String = ""
        Dim wintRtn As Integer = -255

        Try

            ' When btnF5 is enabled, the user must confirm discarding first. Answering No reopens
            ' the editor on the active cell and returns -255 without reloading.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            FK01_WriteOpeLog("一覧表示", "事業所コード: " + Me.cboItiranJigyou.Text)

            HideEditor(True)

            lblSetumei.Text = ""
            ' The form is disabled, the cursor set and the grid emptied before the worker starts.
            ' Nothing in this method re-enables the form on success.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            'ProgressBarをMovinにして
            Ani_ProgressRev1.StartDsp()

            'Item初期化
            spdMaster.ActiveSheet.RowCount = 0

            lblCurrentName.Text = ""
            ' RunWorkerAsync returns at once, and the search runs in bgWorkerHyoji_DoWork on a
            ' worker thread.
            bgWorkerHyoji.RunWorkerAsync()

            wintRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            ' On failure, the locking done above is undone so the form can be used again, and
            ' Finally then switches to InitErr mode.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return wintRtn
    End Function

    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim wstrErrMsg As String = ""

        Try

            ' The result stays -255 unless every step through GetToksk succeeds.
            e.Result = -255

            '検索条件の設定
            With m_clsToksk.m_Joken
                ' Initialize runs first, and the flag additions below build on whatever it leaves.
                .Initialize()

                .SiyoKbn = MstDef.defFindSiyoKbn.All

                If chkFindSimeTuki.Checked = True Then
                    ' SimeType is built as a sum of bit values 1 and 4, so checking both adds 5.
                    .SimeType += 1
                End If
                If chkFindSimeTudo.Checked = True Then
                    .SimeType += 4
                End If

                ' TaxProcKbn adds bit values 1, 2 and 8. For example, checking Ikkatu and Nasi
                ' adds 9.
                If chkFindTaxProcIkkatu.Checked = True Then
                    .TaxProcKbn += 1
                End If
                If chkFindTaxProcDenSoto.Checked = True Then
                    .TaxProcKbn += 2
                End If
                If chkFindTaxProcNasi.Checked = True Then
                    .TaxProcKbn += 8
                End If

                .SeqskCd = txtFindSeqskCd.Text
                .Simebi = txtFindSimebi.Text
                .Adr_Like = txtFindAdr.Text.Trim
                .TokskBnrCd = txtFindTokskBnrCd.Text
                .EigTntCd = txtFindEigTntCd.Text
                ' The office code is set only when the selected item's Tag is not blank. A blank
                ' Tag leaves JigyouCd as Initialize set it.
                If CStr(cboItiranJigyou.SelectedItem.Tag).Trim <> "" Then
                    .JigyouCd = CStr(cboItiranJigyou.SelectedItem.Tag)
                End If


                ' This handler runs on the worker thread, so the trim of the keyword box is
                ' marshalled to the UI thread through Me.Invoke. The trimmed text is then read
                ' below.
                Me.Invoke(New MethodInvoker(Sub() txtJoken.Text = Trim(txtJoken.Text)))
                ' A non-empty keyword goes into exactly one field. It uses Cd_Like or Km_Like
                ' according to the radio buttons, and Nm_Like when neither of those is checked. An
                ' empty keyword sets none of them.
                If txtJoken.Text <> "" Then
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If
                End If
            End With

            'データの取得
            If m_clsToksk.GetToksk(m_tokskData, wstrErrMsg) < 0 Then Exit Sub

            ' This line is reached only when GetToksk returns a non-negative value. On a negative
            ' return, Exit Sub skips it and leaves -255, and Finally still shows any message
            ' GetToksk wrote into wstrErrMsg.
            e.Result = 0

        Catch ex As Exception
            ' The reported method is bgWorkerHyoji_DoWork, taken from frame 0.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, so progress reports from bgWorkerHyoji change nothing on screen.
    ''' </summary>
    Private Sub bgWorkerHyoji_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

#End Region

End Class
