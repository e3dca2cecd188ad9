' Handles cell-to-cell editor movement on spdMaster, the F5 to F10 function keys, and the
' background load that fills the sheet. FncShowItiran disables the form, clears the sheet and
' starts bgWorkerHyoji. Its DoWork reads the search controls on the UI thread through Invoke and
' fills m_genbaData through m_clsGenba.GetGenba, and RunWorkerCompleted copies that data into the
' sheet and re-enables the form. Before input is thrown away, an enabled btnF5 is taken as a sign
' of unsaved input and triggers a confirmation. m_curTaisyo chooses between the Itiran and
' Individual behaviour of F5, F6 and F8.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class GenbaRegistrationForm
    Inherits FRM_COM01_001

    'スタイル名

    '一覧で抽出されたデータ

    '現在の対象

    ''' <summary>
    ''' スプレッドのキー入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncItiranKeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        ' The target cell for the move. It starts as zero and is only meaningful once a key case
        ' has set it.
        Dim rtnRow As Integer
        Dim rtnCol As Integer

        Dim strErrMsg As String = ""

        Try

            ' While the sender's drop-down is open, every key is left to the drop-down. e.Handled
            ' stays False, so the caller sees the key as unconsumed.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            ' Each case acts only when no Ctrl, Alt or Shift is held. Exit Try at a sheet edge, or
            ' while the caret is inside the text, skips the move and leaves e.Handled False so the
            ' editor processes the key itself.
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        ' The current editor is hidden before every move so that the next
                        ' ShowEditor call starts from a closed editor.
                        Me.HideEditor(True)
                        ' SpdComm.SubSearchNextCell works out the next cell from m_curRow and
                        ' m_curCol and returns it through rtnRow and rtnCol.
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, rtnRow, rtnCol)
                        Me.ShowEditor(rtnRow, rtnCol)
                    End If
                    Exit Select

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' On the first row Up does nothing and the key passes through.
                        If m_curRow = 0 Then
                            Exit Try
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        rtnRow = m_curRow - 1
                        rtnCol = m_curCol
                        Me.ShowEditor(rtnRow, rtnCol)
                    End If
                    Exit Select

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' On the last row Down does nothing. With RowCount 10 and m_curRow 9, for
                        ' example, the key is not consumed.
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        rtnRow = m_curRow + 1
                        rtnCol = m_curCol
                        Me.ShowEditor(rtnRow, rtnCol)
                    End If
                    Exit Select

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        ' For the three editor types the move only happens with the caret at
                        ' position 0 and nothing selected. Other sender types move at once with no
                        ' caret check.
                        If TypeOf sender Is GcTextBox Then
                            With DirectCast(sender, GcTextBox)
                                ' And is used rather than AndAlso here, so both properties are
                                ' always read. The outcome is the same because both are plain
                                ' comparisons.
                                If Not (.SelectionStart = 0 And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With DirectCast(sender, GcNumber)
                                If Not (.SelectionStart = 0 And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcDateTime Then
                            With DirectCast(sender, GcDateTime)
                                If Not (.SelectionStart = 0 And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        Else
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        rtnRow = m_curRow
                        rtnCol = m_curCol
                        ' Hidden columns are skipped by walking left to the nearest visible
                        ' column. With m_curCol 4, column 3 hidden and column 2 visible, rtnCol
                        ' becomes 2. If none to the left is visible, rtnCol keeps m_curCol and the
                        ' editor reopens in place.
                        For i As Integer = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                rtnCol = i
                                Exit For
                            End If
                        Next
                        Me.ShowEditor(rtnRow, rtnCol)
                    End If
                    Exit Select

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' The check compares against the last column index, not the last visible
                        ' one. A trailing hidden column can therefore still allow the loop below
                        ' to run and find nothing.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf sender Is GcTextBox Then
                            With DirectCast(sender, GcTextBox)
                                ' The move right only happens with the caret after the last
                                ' character and nothing selected. With text "ABC", for example,
                                ' SelectionStart must be 3.
                                If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With DirectCast(sender, GcNumber)
                                If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcDateTime Then
                            With DirectCast(sender, GcDateTime)
                                If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        Else
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        rtnRow = m_curRow
                        rtnCol = m_curCol
                        ' This mirrors the Left case and walks right to the first visible column.
                        ' If none is found, the editor reopens in the same column.
                        For i As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                rtnCol = i
                                Exit For
                            End If
                        Next
                        Me.ShowEditor(rtnRow, rtnCol)
                    End If
                    Exit Select

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If
                        If TypeOf sender Is GcTextBox Then
                            With DirectCast(sender, GcTextBox)
                                If Not (.SelectionStart = 0 And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With DirectCast(sender, GcNumber)
                                If Not (.SelectionStart = 0 And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcDateTime Then
                            With DirectCast(sender, GcDateTime)
                                If Not (.SelectionStart = 0 And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        Else
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        rtnRow = m_curRow
                        ' Home jumps to column 1, which RunWorkerCompleted styles with
                        ' C_STYLENAME_DELCHK, rather than to column 0. Hidden columns are not
                        ' checked here.
                        rtnCol = 1
                        Me.ShowEditor(rtnRow, rtnCol)
                    End If
                    Exit Select

                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf sender Is GcTextBox Then
                            With DirectCast(sender, GcTextBox)
                                If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With DirectCast(sender, GcNumber)
                                If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcDateTime Then
                            With DirectCast(sender, GcDateTime)
                                If Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        Else
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        rtnRow = m_curRow
                        ' End jumps to the fixed column 25, which RunWorkerCompleted fills with
                        ' CNTER and styles as integer. The guard above, however, compares against
                        ' ColumnCount - 1.
                        rtnCol = 25
                        Me.ShowEditor(rtnRow, rtnCol)
                    End If
                    Exit Select
            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message shows the
            ' exception text followed by this method's type and name. Every handler in this file
            ' uses the same pattern.
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then

                ' The message box is shown from Finally, so both the early Exit Try paths and
                ' caught exceptions end here. A message appears only if one was actually built.
                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        ' The return value tells the caller whether this method consumed the key. It is True only
        ' when a case ran its move.
        Return e.Handled

    End Function

    ''' <summary>
    ''' 検索条件の得意先が更新されたら 10001
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Cd"></param>
    ''' <remarks></remarks>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected
    End Sub

    ''' <summary>
    ''' F6(一覧)を押してから表示処理を行います
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FncShowItiran() As Integer

        Dim strErrMsg As String = ""
        ' This flag tracks who is responsible for re-enabling the form. Once the worker has
        ' started, bgWorkerHyoji_RunWorkerCompleted restores the form, and this method's Finally
        ' must not.
        Dim blnInBackground As Boolean = False

        ' The value stays -255 unless the worker was actually started. It remains -255 when the
        ' user cancels, so callers can tell a cancelled or failed request from 0.
        Dim intRetCode As Integer = -255

        Try

            ' An enabled F5 button is treated as pending unsaved input. The default button is No,
            ' so pressing Enter keeps the input.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", _
                                   "現場登録", _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    ' When the user declines, the editor is reopened on the sheet's active cell so
                    ' editing continues where it was.
                    Call ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            'ログ出力
            FK01_WriteOpeLog("一覧表示", "得意先コード：" & txtFindTokskCd.Text.Trim)

            ' The editor is closed before the sheet is cleared and the form is disabled for the
            ' worker.
            Call HideEditor(True)

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            ' The sheet is emptied before the worker starts, so no stale rows remain visible
            ' during the load or after a failure.
            spdMaster.ActiveSheet.RowCount = 0
            lblCurrentName.Text = ""
            ' The worker runs bgWorkerHyoji_DoWork off the UI thread. The form stays disabled with
            ' the progress animation running until RunWorkerCompleted's Finally undoes this.
            bgWorkerHyoji.RunWorkerAsync()
            blnInBackground = True

            intRetCode = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.Name

        Finally
            ' This branch runs only when the worker was never started, either because the user
            ' cancelled or because an exception came before RunWorkerAsync.
            If blnInBackground = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' After a reported error the screen is put into the InitErr mode.
                Call SubChangeMode(MyMode.InitErr)

            End If

        End Try

        Return intRetCode

    End Function

    ''' <summary>
    ''' 一覧 表示処理(データベース上の処理)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        ' Any message built here is shown from this method's own Finally, on the worker thread,
        ' and not from the completion handler.
        Dim strErrMsg As String = ""
        Try
            '正常終了時には0を返す 2014/03/04
            e.Result = -255

            '検索条件のセット
            Me.Invoke(New MethodInvoker(Sub()
            ' This block runs on the UI thread through Invoke, because the controls it reads and
            ' writes belong to that thread. DoWork blocks until the block finishes, so m_Joken is
            ' complete before GetGenba runs.
            With m_clsGenba.m_Joken

                '初期化(不要かもしれないが、後々の追加を考慮する)
                Call .Initialize()

                ' CdCheck is called on txtFindTokskCd before its text is read into TokskCd.
                Call txtFindTokskCd.CdCheck()
                .TokskCd = txtFindTokskCd.Text

                ' The trimmed text is written back into txtJoken, so the control itself changes as
                ' a side effect of searching.
                txtJoken.Text = Trim(txtJoken.Text)

                ' Only one of Cd_Like, Km_Like and Nm_Like is set, chosen by the radio buttons.
                ' Nm_Like is the fallback when neither radSearchCd nor radSearchKm is checked. An
                ' empty txtJoken sets none of them.
                If txtJoken.Text <> "" Then
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If
                End If

                .Adr_Like = txtFindAdr.Text
                .Tel_Like = txtFindTel.Text

                ' Both boxes checked gives All, and only chkFindSiyoKbnOnTeisi gives SiyoOnTeisi.
                ' Every other combination gives SiyoOff, including neither box checked and only
                ' chkFindSiyoKbnOff checked.
                If chkFindSiyoKbnOnTeisi.Checked = True AndAlso chkFindSiyoKbnOff.Checked = True Then
                    .SiyoKbn = MstDef.defFindSiyoKbn.All
                ElseIf chkFindSiyoKbnOnTeisi.Checked = True Then
                    .SiyoKbn = MstDef.defFindSiyoKbn.SiyoOnTeisi
                Else
                    .SiyoKbn = MstDef.defFindSiyoKbn.SiyoOff
                End If
            End With
                                        End Sub))

            'gtypGenbaに該当データを返す
            If m_clsGenba.GetGenba(m_genbaData, strErrMsg) < 0 Then
                Exit Try
            End If

            ' This line is reached only when GetGenba returns zero or more. Both a negative return
            ' and a caught exception leave e.Result at -255 for RunWorkerCompleted to check.
            e.Result = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' 一覧 表示処理中の進行状況(何もしない)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, _
                                              ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
        '何もしない

    End Sub

    ''' <summary>
    ''' 一覧 表示処理終了後、スプレッドに表示する処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, _
                                                 ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strErrMsg As String = ""
        Try

            ' The -255 or 0 from DoWork is read here. A negative value switches to InitErr and
            ' calls FK01_FncToTopGamenEx, and the sheet stays empty as FncShowItiran left it.
            If CInt(e.Result) < 0 Then
                'エラーなら初期化
                Call SubChangeMode(MyMode.InitErr)

                FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Try
            End If

            With spdMaster.ActiveSheet
                ' The sheet gets exactly one row per entry in m_genbaData. Zero entries skip
                ' formatting and filling but still reach SpdAddRow.
                .RowCount = m_genbaData.Count
                If .RowCount <> 0 Then
                    '書式を設定
                    .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                    ' The TEXT style covers columns 2 to the last. The INTEGER style for column 25
                    ' is applied afterwards so that it overrides TEXT, and moving this line after
                    ' the next one would undo that.
                    .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 25, .RowCount - 1, 25).StyleName = C_STYLENAME_INTEGER

                    ' The column mapping below is what F8 relies on. Column 2 holds TOKSK_CD and
                    ' column 4 holds CD, and F8 reads both back for ShowKobetuPanel.
                    For i As Integer = 0 To m_genbaData.Count - 1
                        .Cells(i, 2).Text = Trim(m_genbaData(i).TOKSK_CD)
                        .Cells(i, 3).Text = Trim(m_genbaData(i).TOKSK_RM)
                        .Cells(i, 4).Text = Trim(m_genbaData(i).CD)
                        .Cells(i, 5).Text = Trim(m_genbaData(i).NM1)
                        .Cells(i, 6).Text = Trim(m_genbaData(i).NM2)
                        .Cells(i, 7).Text = Trim(m_genbaData(i).RM)
                        .Cells(i, 8).Text = Trim(m_genbaData(i).KM)
                        .Cells(i, 9).Text = Trim(m_genbaData(i).POST_NO)
                        .Cells(i, 10).Text = Trim(m_genbaData(i).ADR1)
                        .Cells(i, 11).Text = Trim(m_genbaData(i).ADR2)
                        .Cells(i, 12).Text = Trim(m_genbaData(i).GOTANTOU)
                        .Cells(i, 13).Text = Trim(m_genbaData(i).TEL1)
                        .Cells(i, 14).Text = Trim(m_genbaData(i).TEL2)
                        .Cells(i, 15).Text = Trim(m_genbaData(i).TEL3)
                        .Cells(i, 16).Text = Trim(m_genbaData(i).MAIL1)
                        .Cells(i, 17).Text = Trim(m_genbaData(i).MAIL2)
                        .Cells(i, 18).Text = Trim(m_genbaData(i).MAIL3)
                        .Cells(i, 19).Text = Trim(m_genbaData(i).BIKOU)
                        ' Column 20 keeps the raw SIYO_KBN, and column 21 shows the name looked up
                        ' for it in m_listSiyoKbn through MstDef.GetValListNm.
                        .Cells(i, 20).Text = m_genbaData(i).SIYO_KBN
                        .Cells(i, 21).Text = MstDef.GetValListNm(m_listSiyoKbn, m_genbaData(i).SIYO_KBN)
                        .Cells(i, 22).Text = m_genbaData(i).TRK_YMD
                        .Cells(i, 23).Text = m_genbaData(i).MNT_YMD
                        .Cells(i, 24).Text = m_genbaData(i).INPMAN
                        ' CNTER goes in through Value rather than Text, so the integer-styled cell
                        ' receives the value as it is.
                        .Cells(i, 25).Value = m_genbaData(i).CNTER
                    Next

                    ' The locking is applied over the loaded rows only, 0 to RowCount - 1. A
                    ' negative result stops the method before SpdAddRow, and strErrMsg is shown in
                    ' Finally.
                    If SetSpdCellLock(0, .RowCount - 1, strErrMsg) < 0 Then
                        Exit Try
                    End If


                End If
            End With

            ' SpdAddRow runs after the loaded rows, even when no data was found. A negative result
            ' skips positioning and the mode change.
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            Call SetCurrentName(spdMaster.ActiveSheet.ActiveRowIndex)
            ' The first pair of calls scrolls the view so that row 0 is at the top. The second
            ' pair then makes column 1 the active cell, scrolling only as much as needed to show
            ' it.
            spdMaster.ActiveSheet.SetActiveCell(0, 5)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' The editor and the explanation label are then opened on cell (0, 1), which is also
            ' where Home jumps.
            Me.ShowEditor(0, 1)
            ShowSetumei(0, 1)

            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.Name

        Finally
            ' This re-enables the form and stops the animation that FncShowItiran left running for
            ' the worker. It runs on success, on a failed load and on an exception alike.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' F5押下時の処理を記述
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        ' This flag means the same as in FncShowItiran. Once bgWorkerKousin has been started, this
        ' method's Finally leaves the form disabled and the wait cursor and animation running.
        Dim blnInBackground As Boolean = False
        Try

            '初期動作
            Call HideEditor(True)

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' The validation depends on the current mode. A negative result from either check
            ' stops before the worker starts, and Finally then re-enables the form.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    If FncErrCheckItiran() < 0 Then
                        Exit Try
                    End If
                Case enmTaisyo.Individual
                    If FncErrCheckKobetu() < 0 Then
                        Exit Try
                    End If
            End Select

            ' The flag is set just before RunWorkerAsync, so from this point the re-enabling is
            ' left to the worker's completion.
            blnInBackground = True

            Call bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

            If blnInBackground = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' F6押下時の処理を記述
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""

        Try

            ' In Itiran mode the sheet is reset to a single added row. In Individual mode the
            ' entry controls are re-initialised. Both ask first when btnF5 is enabled.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    Call HideEditor(True)
                    If btnF5.Enabled = True Then
                        ' Unlike the F5 and F8 prompts, this one defaults to Yes.
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", _
                                           "現場登録", _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            ' A negative m_curRow means there is no current cell, so the editor is
                            ' reopened at (0, 4) instead. Exit Sub still runs the Finally block
                            ' below.
                            If m_curRow < 0 Then
                                Call ShowEditor(0, 4)
                            Else
                                Call ShowEditor(m_curRow, m_curCol)
                            End If
                            Exit Sub
                        End If
                    End If

                    ' Clearing to zero rows and then calling SpdAddRow leaves the same starting
                    ' state as a load with no results.
                    spdMaster.ActiveSheet.RowCount = 0
                    Call SpdAddRow()

                    ' This uses the same two-step scroll as after a load: the view goes to the
                    ' top, then cell (0, 1) becomes active.
                    spdMaster.ActiveSheet.SetActiveCell(0, 5)
                    spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                    spdMaster.ActiveSheet.SetActiveCell(0, 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    Call Me.ShowEditor(0, 1)

                    lblSetumei.Text = ""
                    lblCurrentName.Text = ""
                    txtJoken.Text = ""

                    ' Focus then moves to the customer code search box, away from the editor that
                    ' was just opened.
                    Me.ActiveControl = txtFindTokskCd

                    SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.Individual
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", _
                                           "現場登録", _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtNm1
                            Exit Sub
                        End If
                    End If

                    'フォームや各コントロールを初期化
                    Call KobetuInitContorl()
                    Me.ActiveControl = txtTokskCd

                    SubChangeMode(MyMode.KobetuInit)
            End Select

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.Name

        Finally
            ' Finally always re-enables the form and resets the cursor and animation. This holds
            ' for both modes and for the early Exit Sub paths.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' F7押下時の処理を記述
    ''' </summary>
    ''' <remarks>MasterTorkに当処理は不要</remarks>
    Protected Overrides Sub SubF7Syori()
        'MasterTorkに当処理は不要
    End Sub

    ''' <summary>
    ''' F8押下時の処理を記述
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
        Dim strErrMsg As String = ""
        Try

            ' The unsaved-input prompt defaults to No. On No, focus goes back to the place being
            ' edited: the sheet editor in Itiran mode, or txtCd in Individual mode if it is
            ' editable and txtNm1 otherwise.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", _
                                   "現場登録", _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            Call ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, _
                                            spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Individual
                            If Me.txtCd.ReadOnly = False Then
                                Me.ActiveControl = txtCd
                            Else
                                Me.ActiveControl = txtNm1
                            End If
                    End Select
                    Exit Sub
                End If
            End If

            ' F8 switches between the two panels. From Itiran it opens the individual panel, and
            ' from any other mode it returns to ShowItiranPanel.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    Call HideEditor(True)

                    ' The current row is used only if it lies inside the sheet. With RowCount 3,
                    ' for example, m_curRow 2 passes it to the panel, while 3 or -1 opens a blank
                    ' one.
                    If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                        ' Columns 2 and 4 are TOKSK_CD and CD as filled by
                        ' bgWorkerHyoji_RunWorkerCompleted, so the panel opens on that row's
                        ' record.
                        ShowKobetuPanel(SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2), SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 4))
                    Else
                        ShowKobetuPanel("", "")
                    End If
                Case Else
                    ShowItiranPanel()
            End Select

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' F9押下時の処理を記述
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
        Dim strErrMsg As String = ""

        Try

            ' This prompt is always shown, whatever the state of btnF5, and defaults to No.
            ' Declining returns focus to txtNm1.
            If MessageBox.Show("表示中の現場を削除してもよろしいですか？", _
                               "現場登録", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Me.ActiveControl = txtNm1
                Exit Try
            End If

            '処理中カーソル(砂時計)表示
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'ログ出力
            FK01_WriteOpeLog("削除", "得意先コード: " & txtTokskCd.Text _
                                   & ", 現場コード: " & txtCd.Text)

            ' The record is identified by the texts of txtTokskCd and txtCd. On a negative result,
            ' Exit Sub still passes through Finally, which shows any message FncDelete placed in
            ' strErrMsg.
            If m_clsGenba.FncDelete(txtTokskCd.Text, txtCd.Text, True, strErrMsg) < 0 Then
                Exit Sub
            End If

            '処理中カーソル解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '画面を初期化
            Call ShowKobetuPanel("", "")

        Catch ex As Exception
            Dim objStack As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStack.GetFrame(0).GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' F10押下時の処理を記述
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim F10_frm_002 As New FRM_M33_002

        ' The F10 button is shown as in use while the modal dialog is open, and set back to usable
        ' after it closes.
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
        F10_frm_002.ShowDialog(Me)
        ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
        ' disposed here once the dialog returns.
        F10_frm_002.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

    End Sub

End Class
