' Holds the function-key handlers for the product maintenance screen and the row checks run on its
' grid. Most handlers branch on m_curTaisyo: the enmTaisyo.Itiran branch works on the spdMaster
' grid and its in-cell editor, and the enmTaisyo.Kobetu branch works on the single-record text
' boxes. When btnF5 is enabled, F6 and F8 ask the user before dropping what is on screen. Each Try
' block writes failures into strErrMsg, and its Finally shows that text, so errors reach the user
' even after an early Exit Sub. FncErrCheckItiran walks the grid rows and, at the first failing
' check, moves the editor to the offending cell.
Option Explicit On

Imports FarPoint.CalcEngine
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Resets the current view to its initial state. If the user declines the discard prompt, the
    ''' view is left as it was.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran

                    ' The editor is hidden before the prompt. The No branch below must show it
                    ' again, or the grid is left with no editor.
                    HideEditor(True)
                    If btnF5.Enabled Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                            ' A negative m_curRow means no cell was being edited, so the editor
                            ' goes back to the first editable cell at row 0, column 3.
                            If m_curRow < 0 Then
                                ShowEditor(0, 3)
                            Else
                                ShowEditor(m_curRow, m_curCol)
                            End If
                            Exit Sub
                        End If
                    End If

                    ' Clears every grid row, then SpdAddRow appends one row, so the grid ends up
                    ' with a single row at index 0 for the editor to use.
                    spdMaster.ActiveSheet.RowCount = 0
                    SpdAddRow()
                    ' Jumps to the first unfrozen column with Top/Left alignment so the grid
                    ' scrolls fully back to its origin. Only then is column 2 selected, with
                    ' Nearest alignment, so the view does not shift again.
                    spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
                    spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                    spdMaster.ActiveSheet.SetActiveCell(0, 2)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                    ShowEditor(0, 3)

                    lblSetumei.Text = ""
                    lblCurrentName.Text = ""
                    txtJoken.Text = ""

                    ' Focus goes to the condition box, not the grid, because the grid now holds
                    ' only the empty starting row.
                    Me.ActiveControl = txtJoken

                    SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.Kobetu
                    If btnF5.Enabled Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtNm1
                            Exit Sub
                        End If
                    End If

                    ' KobetuInitContorl resets the record controls. Focus then moves to txtCd,
                    ' since a fresh record starts from its code.
                    KobetuInitContorl()
                    Me.ActiveControl = txtCd

                    SubChangeMode(MyMode.KobetuInit)

            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds the declaring type
            ' and method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & st.GetMethod.ReflectedType.ToString & vbNewLine _
                    & st.GetMethod.Name

        Finally

            ' Because the Finally runs even on Exit Sub, every way out of this method re-enables
            ' the form, restores the cursor and stops the progress display.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' Toggles between the grid and the single-record panel. From the grid, the row being edited is
    ''' opened in the record panel.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

        Dim strErrMsg As String = ""
        Try
            If btnF5.Enabled Then
                ' Button2 makes No the default answer here, unlike the F6 prompt. Answering No
                ' puts the user back where they were: the grid cell, or txtCd if it is still
                ' editable, otherwise txtNm1.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Kobetu
                            If txtCd.ReadOnly = False Then
                                Me.ActiveControl = txtCd
                            Else
                                Me.ActiveControl = txtNm1
                            End If
                    End Select
                    Exit Sub
                End If
            End If

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    HideEditor(True)
                    ' Column 3 of m_curRow supplies the code to load. Example: with RowCount 4,
                    ' m_curRow 3 loads that row's code, while m_curRow 4 or -1 opens the panel
                    ' with an empty code.
                    If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                        ShowKobetuPanel(SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 3))
                    Else
                        ShowKobetuPanel("")
                    End If
                Case Else

                    ShowItiranPanel()

            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & st.GetMethod.ReflectedType.ToString & vbNewLine _
                    & st.GetMethod.Name

        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the record shown in the single-record panel after the user confirms. Because of
    ''' Button2, No is the default answer.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

        Dim strErrMsg As String = ""
        Try
            If MessageBox.Show("表示中の商品を削除してもよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Me.ActiveControl = txtNm1
                Exit Sub
            End If
            ' The form stays disabled with a wait cursor while the delete runs. The Finally
            ' restores both on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The operation log entry is written before FncDelete runs, so the log also records
            ' attempts that then fail.
            FK01_WriteOpeLog("削除", "商品コード: " & txtCd.Text)

            ' On a negative return, FncDelete has filled strErrMsg. Exit Sub still runs the
            ' Finally, which shows that message.
            If m_clsHin.FncDelete(txtCd.Text, True, strErrMsg) < 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' On success the panel is reloaded with an empty code.
            ShowKobetuPanel("")

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & st.GetMethod.ReflectedType.ToString & vbNewLine _
                    & st.GetMethod.Name

        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Opens FRM_M52_002 as a modal dialog owned by this form. The F10 button shows InUse while the
    ''' dialog is open and CanUse once it is closed and disposed.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim frmFind As New FRM_M52_002

        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
        frmFind.ShowDialog(Me)
        frmFind.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
    End Sub

    ''' <summary>
    ''' Copies a record. In the grid, it copies the active row into the trailing row. In the
    ''' single-record panel, it asks for a new code and keeps the current field values as a new
    ''' record.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""
        Dim frmKopi As FRM_M52_004 = Nothing

        Try

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet
                        ' The last grid row is the one that receives copies, so copying it onto
                        ' itself is skipped and nothing happens.
                        If .ActiveRowIndex = .RowCount - 1 Then
                            Exit Sub
                        End If

                        HideEditor(True)

                        ' Example: with RowCount 6 and the active row at 2, columns 3 to 104 of
                        ' row 2 are copied into row 5. SpdAddRow then adds a row after it.
                        Dim newrow As Integer = .RowCount - 1

                        Dim prerow As Integer = .ActiveRowIndex
                        For i As Integer = 3 To 104
                            .Cells(newrow, i).Value = .Cells(prerow, i).Value
                        Next

                        ' A negative return from SpdAddRow stops here. The copied values stay in
                        ' newrow, but the row color and the mode change below are skipped.
                        If SpdAddRow() < 0 Then
                            Exit Sub
                        End If

                        ' The row header gets the change color so the copied row stands out from
                        ' rows loaded unchanged.
                        .RowHeader.Rows(newrow).BackColor = gcolorChangeRow

                        spdMaster.ActiveSheet.SetActiveCell(newrow, spdMaster.ActiveSheet.FrozenColumnCount)
                        spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                        spdMaster.ActiveSheet.SetActiveCell(newrow, 2)
                        spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                        ' The editor opens on column 3 of the copy, where the code is entered, and
                        ' ShowSetumei updates the description for that cell.
                        ShowEditor(newrow, 3)
                        ShowSetumei(newrow, 3)

                    End With

                    SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.Kobetu
                    frmKopi = New FRM_M52_004
                    ' The dialog starts with the current code filled in. Whatever code it returns
                    ' on OK becomes the new record's code.
                    frmKopi.txtNewHinCd.Text = txtCd.Text

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)

                    If frmKopi.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                        ' The mode label and color switch to new-record mode. Maintenance date,
                        ' input person and counter are cleared, so the copy shows no history from
                        ' its source. All other field values stay as they are.
                        lblMode.Text = "新規"
                        lblMode.BackColor = gcolorModeNew
                        txtCd.Text = frmKopi.txtNewHinCd.Text

                        lblMntYmd.Text = ""
                        lblInpman.Text = ""

                        lblCnter.Text = "0回"

                        ' The checkbox is enabled again and its handler is called directly, so the
                        ' controls that depend on it are updated to match its current state.
                        chkSyokeihiFl.Enabled = True
                        chkSyokeihiFl.BackColor = Color.Transparent
                        chkSyokeihiFl_CheckedChanged(Nothing, Nothing)

                        frmKopi.Dispose()
                        frmKopi = Nothing

                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                        Me.ActiveControl = txtHinBnrCd1

                        SubChangeMode(MyMode.KobetuAdd)
                    Else
                        frmKopi.Dispose()
                        frmKopi = Nothing

                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    End If

            End Select


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & st.GetMethod.ReflectedType.ToString & vbNewLine _
                    & st.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Any path that did not already dispose the dialog, such as an exception during
            ' ShowDialog, disposes it here.
            If frmKopi IsNot Nothing Then
                frmKopi.Dispose()
                frmKopi = Nothing
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Checks grid rows before they are saved. Returns 0 if every row passes and -255 otherwise. On
    ''' failure the error message has already been shown.
    ''' </summary>
    Private Function FncErrCheckItiran() As Integer

        Dim strErrMsg As String = ""
        Dim intErrSIRI As Integer
        Dim intRow As Integer = -1
        Dim intCol As Integer = -1
        Dim ItemData As New List(Of CLS_M52_Hin.gtypHin)
        Dim blChanged As Boolean
        Dim blChanged2 As Boolean
        Dim lstCd As New List(Of String)
        Dim ret As Integer = -255

        Try
            With spdMaster.ActiveSheet
                ' When m_kengenAdd is True, the trailing input row is left out. Example: with 5
                ' rows, rows 0 to 3 are checked, or 0 to 4 when m_kengenAdd is False.
                Dim lastIndex As Integer = .RowCount - 2
                If m_kengenAdd = False Then
                    lastIndex = .RowCount - 1
                End If

                For intRowItem As Integer = 0 To lastIndex

                    blChanged = False
                    blChanged2 = False
                    ' An empty m_trkCol marks a row that has not been registered yet. For such
                    ' rows, leaving the delete flag off counts as a change to be checked.
                    If .Cells(intRowItem, m_trkCol).Text = "" Then

                        If CType(.Cells(intRowItem, m_delCol).Value, Boolean) = False Then

                            blChanged = True

                            If .Cells(intRowItem, m_cdCol).Text = "" Then
                                strErrMsg = "商品ｺｰﾄﾞを入力して下さい。"
                                intRow = intRowItem
                                intCol = m_cdCol
                                Exit Try
                            End If

                            'コードチェック

                            m_clsHin.m_Joken.Initialize()
                            ' Cd1 and Cd2 are both set to the same code, so the lookup covers
                            ' exactly that code, and SiyoKbn All includes every usage class.
                            m_clsHin.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All
                            m_clsHin.m_Joken.Cd1 = .Cells(intRowItem, m_cdCol).Text
                            m_clsHin.m_Joken.Cd2 = .Cells(intRowItem, m_cdCol).Text
                            intErrSIRI = m_clsHin.GetHin(ItemData, strErrMsg)
                            If intErrSIRI < 0 Then
                                Exit Try
                            End If
                            ' A GetHin result of 0 means the code already exists in the data,
                            ' while a negative result is a lookup error whose text is already in
                            ' strErrMsg.
                            If intErrSIRI = 0 Then
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & _
                                            vbNewLine & _
                                            "画面に同じｺｰﾄﾞの商品が表示されていない場合は条件に一致しないか、他の端末で登録された可能性があります。" & vbNewLine & _
                                            "他の端末で登録された可能性があります。" & vbNewLine & _
                                            "検索条件を確認後、表示ボタンをクリックして再表示してください。"
                                intRow = intRowItem
                                intCol = m_cdCol
                                Exit Try
                            End If

                            ' CheckCd_Lower returns -100 when the same code already exists with
                            ' different letter case. That case alone gets its own message and
                            ' cell. Any other negative result leaves the message from
                            ' CheckCd_Lower in place.
                            intErrSIRI = m_clsHin.CheckCd_Lower(.Cells(intRowItem, m_cdCol).Text, strErrMsg)
                            If intErrSIRI < 0 Then
                                If intErrSIRI = -100 Then
                                    strErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                    intRow = intRowItem
                                    intCol = m_cdCol
                                End If

                                Exit Try
                            End If

                            ' lstCd holds only codes from new rows above this one, compared
                            ' trimmed and lowercased. Example: ' ab1' followed later by 'AB1' is
                            ' rejected on the later row.
                            For ii As Integer = 0 To lstCd.Count - 1
                                If lstCd(ii).Trim.ToLower = .Cells(intRowItem, m_cdCol).Text.Trim.ToLower Then
                                    strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbNewLine & _
                                                          "同じｺｰﾄﾞで登録する事は出来ません。"
                                    intRow = intRowItem
                                    intCol = m_cdCol
                                    Exit Try
                                End If
                            Next
                            lstCd.Add(.Cells(intRowItem, m_cdCol).Text)
                        End If

                    Else

                        '更新または削除

                        If CType(.Cells(intRowItem, m_delCol).Value, Boolean) = True Then

                            ' Deleting a registered row is allowed when the user's role is
                            ' OtherJigyoOK, when the row's previous office code is blank, or when
                            ' it matches the user's office.
                            If gstrInpYaku = genmYaku.OtherJigyoOK OrElse _
                               .Cells(intRowItem, m_trkCol).Text = "" OrElse _
                               .Cells(intRowItem, enmCol.PreJigyouCd).Text.Trim = "" OrElse _
                               gstrInpJigyou.Trim = .Cells(intRowItem, enmCol.PreJigyouCd).Text.Trim Then
                                'OK
                            Else
                                strErrMsg = "他事業所データの変更権限がないので削除できません"
                                intRow = intRowItem
                                intCol = m_delCol
                                Exit Try
                            End If

                        Else

                            ' A registered row that is not being deleted is checked only when its
                            ' change column holds 1.
                            If CInt(.Cells(intRowItem, m_chgCol).Value) = 1 Then
                                blChanged = True
                            End If

                        End If


                    End If

                    If blChanged Or blChanged2 Then

                        If .Cells(intRowItem, m_nmCol).Text = "" Then
                            strErrMsg = "品名を入力して下さい。"
                            intRow = intRowItem
                            intCol = m_nmCol
                            Exit Try
                        End If

                        If .Cells(intRowItem, m_rmCol).Text = "" Then
                            strErrMsg = "商品略名を入力して下さい。"
                            intRow = intRowItem
                            intCol = m_rmCol
                            Exit Try
                        End If

                        If .Cells(intRowItem, enmCol.HinBnrCd1).Text = "" Then
                            strErrMsg = gstrHIN_BNR1 & "を入力して下さい。"
                            intRow = intRowItem
                            intCol = enmCol.HinBnrCd1
                            Exit Try
                        End If

                        ' When TanpinFl is 1, TanaHou must be 3. Any other valuation method is
                        ' rejected.
                        If .Cells(intRowItem, enmCol.TanpinFl).Text = "1" AndAlso
                           CType(.Cells(intRowItem, enmCol.TanaHou).Value, Integer) <> 3 Then
                            strErrMsg = "単品管理する商品は棚卸評価法＝在庫単価のみ指定可能です"
                            intRow = intRowItem
                            intCol = enmCol.TanaHou
                            Exit Try
                        End If

                        ' m_hinData is indexed by grid row, so registered rows must stay at the
                        ' same indexes they were loaded at. A changed stock flag is allowed only
                        ' if FncKasiCheck returns 0.
                        If Not .Cells(intRowItem, m_trkCol).Text = "" AndAlso _
                           m_hinData(intRowItem).ZAIKO_YOUHI <> CType(.Cells(intRowItem, enmCol.ZaikoYouhi).Value, Integer) Then
                            intErrSIRI = FncKasiCheck(.Cells(intRowItem, enmCol.Cd).Text, strErrMsg)
                            If intErrSIRI <> 0 Then
                                ' A -255 return keeps the message FncKasiCheck put into strErrMsg.
                                ' Any other nonzero return gets the generic message instead.
                                If intErrSIRI <> -255 Then
                                    strErrMsg = "貸出中のデータが存在する商品は在庫管理要否を変更できません"
                                End If
                                intRow = intRowItem
                                intCol = enmCol.ZaikoYouhiNm
                                Exit Try
                            End If
                        End If

                        If Not .Cells(intRowItem, m_trkCol).Text = "" AndAlso _
                           m_hinData(intRowItem).JISYA_TASYA_FL <> CType(.Cells(intRowItem, enmCol.JisyaTasyaFl).Value, Integer) Then
                            intErrSIRI = FncKasiCheck(.Cells(intRowItem, enmCol.Cd).Text, strErrMsg)
                            If intErrSIRI <> 0 Then
                                If intErrSIRI <> -255 Then
                                    strErrMsg = "貸出中のデータが存在する商品はWレンタルフラグを変更できません"
                                End If
                                intRow = intRowItem
                                intCol = enmCol.JisyaTasyaFlNm
                                Exit Try
                            End If
                        End If

                        ' A row may not have both JisyaTasyaFl and ZaikoYouhi set to 1.
                        If CType(.Cells(intRowItem, enmCol.JisyaTasyaFl).Value, Integer) = 1 AndAlso CType(.Cells(intRowItem, enmCol.ZaikoYouhi).Value, Integer) = 1 Then
                            strErrMsg = "Wレンタル品として使用する商品は在庫管理できません。在庫管理＝不要に変更してください"
                            intRow = intRowItem
                            intCol = enmCol.ZaikoYouhiNm
                            Exit Try
                        End If

                        ' Users without the OtherJigyoOK role may add rows only with a blank or
                        ' matching JigyouCd. They may change registered rows only when the loaded
                        ' PreJigyouCd is blank or matches their office.
                        If Not gstrInpYaku = genmYaku.OtherJigyoOK Then

                            If .Cells(intRowItem, m_trkCol).Text = "" AndAlso _
                               Not .Cells(intRowItem, enmCol.JigyouCd).Text.Trim = "" AndAlso _
                               gstrInpJigyou.Trim <> .Cells(intRowItem, enmCol.JigyouCd).Text.Trim Then
                                strErrMsg = "他事業所データの変更権限がないので登録できません"
                                intRow = intRowItem
                                intCol = enmCol.JigyouRm
                                Exit Try
                            End If

                            If Not .Cells(intRowItem, m_trkCol).Text = "" AndAlso _
                               Not .Cells(intRowItem, enmCol.PreJigyouCd).Text.Trim = "" AndAlso _
                               gstrInpJigyou.Trim <> .Cells(intRowItem, enmCol.PreJigyouCd).Text.Trim Then
                                strErrMsg = "他事業所データの変更権限がないので変更できません"
                                intRow = intRowItem
                                intCol = enmCol.JigyouRm
                                Exit Try
                            End If
                        End If

                        ' A checked SyokeihiFl requires the debit account column for the
                        ' accounting software set in gunyKAIKEI_SOFT. Any other software value
                        ' skips this check.
                        If CInt(IIf(CType(.Cells(intRowItem, enmCol.SyokeihiFl).Value, Boolean) = True, 1, 0)) = 1 Then
                            Select Case gunyKAIKEI_SOFT
                                Case genmKaikeiSoft.Bugyo_i
                                    If .Cells(intRowItem, enmCol.BugyoKariKmk).Text.Trim = "" Then
                                        strErrMsg = "借方科目を指定してください"
                                        intRow = intRowItem
                                        intCol = enmCol.BugyoKariKmk
                                        Exit Try
                                    End If
                                Case genmKaikeiSoft.Daijin
                                    If .Cells(intRowItem, enmCol.DaijinKariKmk).Text.Trim = "" Then
                                        strErrMsg = "借方科目を指定してください"
                                        intRow = intRowItem
                                        intCol = enmCol.DaijinKariKmk
                                        Exit Try
                                    End If
                                Case genmKaikeiSoft.Yayoi
                                    If .Cells(intRowItem, enmCol.YayoiKariKmk).Text.Trim = "" Then
                                        strErrMsg = "借方科目を指定してください"
                                        intRow = intRowItem
                                        intCol = enmCol.YayoiKariKmk
                                        Exit Try
                                    End If

                            End Select
                        End If

                        ' KariHjoFl works the same way: a checked flag requires the sub-account
                        ' column for the configured accounting software.
                        If CInt(IIf(CType(.Cells(intRowItem, enmCol.KariHjoFl).Value, Boolean) = True, 1, 0)) = 1 Then
                            Select Case gunyKAIKEI_SOFT
                                Case genmKaikeiSoft.Bugyo_i
                                    If .Cells(intRowItem, enmCol.BugyoKariHjo).Text.Trim = "" Then
                                        strErrMsg = "補助科目を指定してください"
                                        intRow = intRowItem
                                        intCol = enmCol.BugyoKariHjo
                                        Exit Try
                                    End If
                                Case genmKaikeiSoft.Daijin
                                    If .Cells(intRowItem, enmCol.DaijinKariHjo).Text.Trim = "" Then
                                        strErrMsg = "補助科目を指定してください"
                                        intRow = intRowItem
                                        intCol = enmCol.DaijinKariHjo
                                        Exit Try
                                    End If
                                Case genmKaikeiSoft.Yayoi
                                    If .Cells(intRowItem, enmCol.YayoiKariHjo).Text.Trim = "" Then
                                        strErrMsg = "補助科目を指定してください"
                                        intRow = intRowItem
                                        intCol = enmCol.YayoiKariHjo
                                        Exit Try
                                    End If

                            End Select
                        End If

                    End If

                Next
            End With

            ' ret becomes 0 only after the loop has finished with no Exit Try, so every early exit
            ' returns -255.
            ret = 0
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & st.GetMethod.ReflectedType.ToString & vbNewLine _
                    & st.GetMethod.Name

            Exit Try

        Finally

            ' When a failing cell was recorded, focus moves to the grid and the editor opens on
            ' that cell before the message box appears.
            If Not intRow = -1 And Not intCol = -1 Then

                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intRow, intCol)

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The message is cleared after it is shown so the check below does not show it
                    ' a second time. Exceptions and lookup errors have no cell, so they reach only
                    ' the second box.
                    strErrMsg = ""
                End If

            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Callers should test for 0. Messages have already been shown here, so a caller has
        ' nothing more to report.
        Return ret

    End Function

End Class
