' Switches this form between a grid list panel and a single-record panel and decides which
' function-key buttons (F5 to F11) are usable in each state. SubChangeMode is where a mode is
' turned into button states, filtered by the m_kengenAdd/Edt/Del/Hyj permission flags, and it
' records the mode in m_mode. ShowItiranPanel and ShowKobetuPanel set m_curTaisyo, swap which
' panel is docked and visible, and then call SubChangeMode; on an exception they fall back to
' InitErr. The grid handlers keep one floating editor control (m_curEditor) over the active cell,
' tracked by m_curRow/m_curCol: entering a cell shows it, leaving hides it, and scrolling or
' resizing moves it. m_SpdMouseDownFlg is set on MouseDown so that the Enter handler can tell a
' mouse entry from a keyboard entry.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

#Region "メンバー変数、列挙子定義"

#End Region

#Region "基本イベント"

    ''' <summary>
    ''' Sets the enabled state of F5 to F11 for the given mode and then stores the mode in m_mode.
    ''' The Case Else path only builds a warning, so m_mode is still assigned after it.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim wkStrErrMsg As String = ""
        Try
            Select Case PI_Mode
                ' Hides both panels and disables all seven keys, so no function key can run while
                ' a panel is being rebuilt or after it failed.
                Case MyMode.InitErr
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    '個別登録の更新、一覧表示、新規、個別表示、終了　
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In the list state F6 and F8 are always usable. F10 and btnHyoji follow the view
                ' permission and F11 follows the add permission. F5 stays off until a row is
                ' changed.
                Case MyMode.ItiranInit
                    btnF8.Text = "個別表示"
                    If m_kengenHyj Then
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If

                    '個別登録の更新、一覧表示、新規、個別表示、終了　
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' Only ever turns F5 on, and only while it is still disabled, so repeated change
                ' events do nothing more. Any one of the add, edit or delete permissions is
                ' enough, because one grid save can carry all three kinds of change.
                Case MyMode.ItiranChanged
                    If btnF5.Enabled = False Then
                        If m_kengenAdd Or m_kengenEdt Or m_kengenDel Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If

                ' In the single-record state only F8 (back to the list) and, with view permission,
                ' F10 are usable; F8's caption is switched to match.
                Case MyMode.KobetuInit
                    btnF8.Text = "一覧表示"

                    '個別登録の更新、一覧表示、新規、個別表示、終了　
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' A new record: F5 depends only on the add permission, and F11 is turned off.
                Case MyMode.KobetuAdd

                    '個別登録の更新、一覧表示、新規、個別表示、終了　
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' An existing record: F5 stays off until KobetuEditChanged arrives. Delete (F9)
                ' and F11 are gated by their own permissions.
                Case MyMode.KobetuEdit
                    '個別登録の更新、一覧表示、新規、個別表示、終了　
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    If m_kengenDel Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' Unlike ItiranChanged there is no Else here, so without edit permission F5 keeps
                ' whatever state it already had.
                Case MyMode.KobetuEditChanged
                    '更新可能の場合
                    If btnF5.Enabled = False AndAlso m_kengenEdt Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                Case Else
                    ' Includes the numeric value of the mode so that an unexpected enum value can
                    ' be identified from the message.
                    wkStrErrMsg = "入力パラメータが不正です。" & ControlChars.CrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a trace built here is this method, so the message names the class and
            ' method where the exception was caught.
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            wkStrErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                          objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString _
                          & ControlChars.CrLf & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            ' Runs for both the invalid-mode path and the exception path, so at most one warning
            ' is shown per call.
            If wkStrErrMsg <> "" Then
                MessageBox.Show(wkStrErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 otherwise. A negative result from SpdAddRow leaves by Exit
    ''' Try, which skips RetCD = 0, so that case also returns -255 but shows no message.
    ''' </summary>
    Private Function ShowItiranPanel() As Integer

        Dim wkStrErrMsg As String = ""
        Dim RetCD As Integer = -255

        Try
            m_curTaisyo = FRM_M52_001.enmTaisyo.Itiran

            ' Disables every key first, so that none can fire while the grid is reset; ItiranInit
            ' at the end re-enables the list keys.
            Call SubChangeMode(FRM_M52_001.MyMode.InitErr)

            ' Selects sheet 0 so that every ActiveSheet reference below targets the same sheet.
            spdMaster.ActiveSheetIndex = 0
            Call ReadSetteiFile()
            Call SetColumnHyoji_Itiran()

            radSearchNm.Checked = True
            txtJoken.Text = ""
            lblCurrentName.Text = ""

            ' Hides all the in-place editors, so none left over from an earlier session stays
            ' floating over the refreshed grid.
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            cboItiranCombo.Visible = False
            cboItiranTaniNm.Visible = False
            txtItiranHinBnr1.Visible = False
            txtItiranHinBnr2.Visible = False
            txtItiranHinBnr3.Visible = False

            ' Empties the sheet before SpdAddRow fills it again. If that fill fails, the panel
            ' stays hidden and the keys stay in the InitErr state.
            spdMaster.ActiveSheet.RowCount = 0
            '最大行数分のﾃﾞｰﾀ追加
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            '画面の初期カーソルセットセット
            spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
            ' First scrolls the view to row 0 at the first scrollable column, then moves the
            ' active cell to column 2 with the nearest scroll. The view therefore starts at the
            ' left edge instead of wherever it was scrolled before.
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 2)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Starts at -1 so that the first cell entered counts as a row change and calls
            ' SetCurrentName.
            m_curRow = -1

            ' Only one panel is docked to fill at a time, so the hidden panel is undocked as well
            ' as hidden.
            pnl1.Dock = DockStyle.Fill
            pnl1.Visible = True

            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None
            Me.ActiveControl = txtJoken
            ' Applied last, after focus is set, so that the keys become usable only when the list
            ' is fully prepared.
            Call SubChangeMode(FRM_M52_001.MyMode.ItiranInit)

            RetCD = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            wkStrErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                          objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString _
                          & ControlChars.CrLf & objStackTrace.GetFrame(0).GetMethod().Name
            Call SubChangeMode(FRM_M52_001.MyMode.InitErr)

        Finally
            If wkStrErrMsg <> "" Then
                MessageBox.Show(wkStrErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return RetCD

    End Function

    ''' <summary>
    ''' Opens the single-record panel and, if a code is given, preloads it. Returns 0 on success and
    ''' -255 when an exception occurred.
    ''' </summary>
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer

        Dim wkStrErrMsg As String = ""
        Dim RetCD As Integer = -255
        Try

            ' A code made only of spaces trims to empty and is treated as if no code were given.
            PI_Cd = Trim(PI_Cd)

            m_curTaisyo = FRM_M52_001.enmTaisyo.Kobetu

            Call KobetuInitContorl()

            '漢字変換時のセット先を変更
            ImeComp.SetReadingStringOutput(Me.txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(txtKm))

            ' Hides and undocks the list panel before docking the record panel to fill, mirroring
            ' the swap in ShowItiranPanel.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.None
            pnlKobetu.Dock = DockStyle.Fill
            pnlKobetu.Visible = True

            '個別部カーソル位置設定
            Me.ActiveControl = txtCd
            Call SubChangeMode(FRM_M52_001.MyMode.KobetuInit)

            ' With a code, focus moves forward from txtCd to the next tab-stop control (wrapping
            ' and including nested controls), just as if the user had typed the code and tabbed
            ' out.
            If PI_Cd <> "" Then
                txtCd.Text = PI_Cd
                Me.SelectNextControl(txtCd, True, True, True, True)
            End If

            RetCD = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            wkStrErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                          objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString _
                          & ControlChars.CrLf & objStackTrace.GetFrame(0).GetMethod().Name
            ' On failure every key is disabled through InitErr, so no action can run against a
            ' half-built panel.
            Call SubChangeMode(FRM_M52_001.MyMode.InitErr)

        Finally
            If wkStrErrMsg <> "" Then
                MessageBox.Show(wkStrErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return RetCD

    End Function

#End Region

#Region "一覧初期表示"

#End Region

#Region "一覧関連"

    '表表示ボタン
    Private Sub btnHyoji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHyoji.Click
        ' The display button reloads the list through FncShowItiran.
        FncShowItiran()
    End Sub

    Private Sub txtItiranCd_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtItiranCd.DoubleClick
        ' A double-click on the code editor does the same as pressing F8.
        Call SubF8Syori()
    End Sub

    Private Sub spdMaster_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick

        ' Only a double-click in the code column opens the record through SubF8Syori; clicks in
        ' other columns are ignored.
        If e.Column <> enmCol.Cd Then
        Else
            Call SubF8Syori()
        End If

    End Sub

    '列ヘッダーがﾁｪｯｸされたとき
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked

        Select Case e.Column

            ' Clicking the delete button recolors the row and flags the list as changed.
            Case enmCol.DelBtn
                '行色
                Call SetLineBackColor(e.Row)
                Call SubChangeMode(FRM_M52_001.MyMode.ItiranChanged)
            ' Either checkbox triggers both checks. Worked example: unchecking SyokeihiFl while
            ' KariHjoFl is checked clears the first three cells and forces KariHjoFl to False, so
            ' the second check then clears the other three cells as well.
            Case enmCol.SyokeihiFl, enmCol.KariHjoFl 'マージンチェック、軽減後計算元単価
                If CBool(spdMaster.ActiveSheet.Cells(e.Row, enmCol.SyokeihiFl).Value) = False Then
                    spdMaster.ActiveSheet.Cells(e.Row, enmCol.BugyoKariKmk).Text = "" '軽減前販売価格
                    spdMaster.ActiveSheet.Cells(e.Row, enmCol.YayoiKariKmk).Text = ""
                    spdMaster.ActiveSheet.Cells(e.Row, enmCol.DaijinKariKmk).Text = "" '軽減後販売価格
                    spdMaster.ActiveSheet.Cells(e.Row, enmCol.KariHjoFl).Value = False '軽減後計算元単価
                End If
                If CBool(spdMaster.ActiveSheet.Cells(e.Row, enmCol.KariHjoFl).Value) = False Then
                    spdMaster.ActiveSheet.Cells(e.Row, enmCol.BugyoKariHjo).Text = "" '軽減前売掛単価
                    spdMaster.ActiveSheet.Cells(e.Row, enmCol.YayoiKariHjo).Text = "" '軽減前売掛率
                    spdMaster.ActiveSheet.Cells(e.Row, enmCol.DaijinKariHjo).Text = "" '軽減後売掛単価
                End If
                ' Re-locks the row's cells after the values are set, so the locks match the new
                ' flag states.
                SetLockCell_Syokeihi(e.Row)

                ' Colors the row header and writes "1" to the change column, which marks the row
                ' as modified.
                spdMaster.ActiveSheet.RowHeader.Rows(e.Row).BackColor = FK01.gcolorChangeRow
                spdMaster.ActiveSheet.Cells(e.Row, m_chgCol).Value = "1"
                Call SubChangeMode(FRM_M52_001.MyMode.ItiranChanged)
        End Select

    End Sub

    '列幅が変わった時の処理
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' Keeps the floating editor aligned with its cell after a column is resized.
        Call ResizeEditor()
    End Sub

    '行高さが変わった時の処理
    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ' Keeps the floating editor aligned with its cell after a row is resized.
        Call ResizeEditor()
    End Sub

    'マウスクリックではない入り方をしたとき
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter

        ' Only a keyboard entry (for example Tab) sends focus straight to the visible, enabled
        ' editor. A mouse entry is left to EnterCell.
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible = True Then
                    If m_curEditor.Enabled = True Then
                        Me.ActiveControl = m_curEditor
                    End If
                End If
            End If
        End If

        ' Clears the flag so that the next entry is judged afresh.
        m_SpdMouseDownFlg = False

        Call ShowSetumei(m_curRow, m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell

        ' Clears the mouse flag before ShowEditor places the editor over the cell being entered.
        m_SpdMouseDownFlg = False

        Call ShowEditor(e.Row, e.Column)
        If m_curRow <> e.Row Then
            Call SetCurrentName(e.Row)
        End If
    End Sub

    'ｷｰダウン
    Private Sub spdMaster_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell

        m_SpdMouseDownFlg = False
        ' Hides the editor whenever the active cell is left; ShowEditor brings it back on the next
        ' cell.
        Call HideEditor(True)

    End Sub

    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor IsNot Nothing Then
            ' Frozen columns do not scroll horizontally, so the editor only needs moving when it
            ' sits in a scrollable column.
            If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        ' Records that the next grid Enter comes from a mouse click.
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing Then
            ' Frozen rows do not scroll vertically, so the editor only needs moving when it sits
            ' in a scrollable row.
            If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub

#End Region

#Region "一覧フィールドの初期状況設定"
    ''' <summary>
    ''' Places the matching editor over a cell and copies the cell's value into it. A position
    ''' outside the sheet exits at once. Whether the cell may be edited depends on the row: a row
    ''' with an empty m_trkCol cell needs add permission, and any other row needs edit permission
    ''' and is never editable in the code column.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim wkStrErrMsg As String = ""

        Try
            Dim wkSV As SheetView = spdMaster.ActiveSheet
            Dim wkRect As System.Drawing.Rectangle
            If PI_Row < 0 Or wkSV.RowCount <= PI_Row Or PI_Col < 0 Or wkSV.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            '行が変わった時、状態を更新
            If m_curRow <> PI_Row Then
                Call SetCurrentName(PI_Row)
            End If

            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                Call ShowSetumei(PI_Row, PI_Col)
            End If

            ' Clears the editor before the permission checks, so every early exit leaves no editor
            ' and the Finally block focuses the grid.
            m_curEditor = Nothing
            wkSV.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' Example: on a row whose m_trkCol cell is blank, a user without add permission gets
            ' no editor, and focus returns to spdMaster.
            If wkSV.Cells(PI_Row, m_trkCol).Text = "" Then
                '追加可能かチェック
                If m_kengenAdd = False Then
                    Exit Sub
                End If
            Else
                '編集可能かチェック
                If m_kengenEdt = False Then
                    Exit Sub
                ElseIf PI_Col = m_cdCol Then
                    Exit Sub
                End If

            End If

            ' SetEditor chooses m_curEditor; if it leaves it Nothing, the cell has no in-place
            ' editor.
            Call SetEditor()

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            Select Case True
                Case TypeOf m_curEditor Is GcComboBox
                    ' Only cboItiranTaniNm takes the cell text; any other combo box keeps the
                    ' state SetEditor gave it.
                    If m_curEditor.Name = "cboItiranTaniNm" Then
                        m_curEditor.Text = wkSV.Cells(PI_Row, PI_Col).Text
                    End If
                Case TypeOf m_curEditor Is GcNumber
                    ' In VB, CDec turns an empty (Nothing) cell value into 0, so a blank numeric
                    ' cell opens as 0.
                    CType(m_curEditor, GcNumber).Value = CDec(wkSV.Cells(PI_Row, PI_Col).Value)
                Case TypeOf m_curEditor Is GcDateTime
                    ' Strips the slashes so the date editor receives the digits alone; for
                    ' example, text of the form yyyy/mm/dd becomes yyyymmdd.
                    CType(m_curEditor, GcDateTime).Text = Replace(wkSV.Cells(PI_Row, PI_Col).Text.Trim, "/", "")
                Case Else
                    m_curEditor.Text = wkSV.Cells(PI_Row, PI_Col).Text
            End Select

            ' Insets the editor by 2 pixels on each side: a 100 by 20 cell at (50, 30) gives an
            ' editor of 96 by 16 at (52, 32).
            wkRect = SpdComm.GetCellRectangle(spdMaster, wkSV, PI_Row, PI_Col)
            m_curEditor.Top = wkRect.Top + 2
            m_curEditor.Left = wkRect.Left + 2
            m_curEditor.Width = wkRect.Width - 4
            m_curEditor.Height = wkRect.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            wkStrErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                          objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString _
                          & ControlChars.CrLf & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            If wkStrErrMsg <> "" Then
                MessageBox.Show(wkStrErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Finally also runs on the Exit Sub paths, so focus always ends on the editor if one
            ' exists, and on the grid otherwise.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Moves the editor to follow its cell after a scroll or resize. A cell rectangle whose Left or
    ''' Top is zero or less is treated as off-screen, and the editor is hidden.
    ''' </summary>
    Private Sub ResizeEditor()
        Dim wkRect As System.Drawing.Rectangle

        wkRect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        '画面外にある場合処理終了
        If wkRect.Left <= 0 Or wkRect.Top <= 0 Then
            Call HideEditor(True)
            Exit Sub
        ElseIf m_curEditor Is Nothing Then
            ' If the editor was hidden earlier (for example scrolled away), it is rebuilt through
            ' ShowEditor once the cell is visible again.
            Call ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = wkRect.Top + 2
        m_curEditor.Left = wkRect.Left + 2
        m_curEditor.Width = wkRect.Width - 4
        m_curEditor.Height = wkRect.Height - 4

    End Sub
#End Region

End Class
