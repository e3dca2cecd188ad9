' Switches the form between a list panel (pnl1, holding the spreadsheet spdMaster) and a
' single-record panel (pnlKobetu), and sets function keys F5–F11 for each mode from the permission
' flags m_kengenHyj, m_kengenAdd, m_kengenEdt and m_kengenDel. While the list is shown,
' spreadsheet events float one editor control, m_curEditor, over the active cell: EnterCell shows
' it, LeaveCell hides it, and scrolling or resizing moves it. The methods share m_curRow,
' m_curCol, m_curEditor, m_SpdMouseDownFlg and m_mode. Each method collects any error text and
' shows it in a warning box in its Finally block.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.TextBoxBase
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Drawing

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "共通部品"

    ''' <summary>
    ''' Sets the button states for the requested mode and then records it in m_mode. ItiranChanged
    ''' and KobetuEditChanged touch only F5, so they rely on the matching Init or Edit mode having
    ''' set the other keys first.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim wkMsg As String = ""

        Try

            Select Case PI_Mode

                ' Hides both panels and disables F5–F11. Callers use this as a reset before
                ' building a panel and as the fallback on errors.
                Case MyMode.InitErr
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' F8 is relabelled so it switches to the single-record view. F10 and btnHyoji
                ' follow the display right, and F11 follows the add right.
                Case MyMode.ItiranInit
                    btnF8.Text = "個別表示"
                    If m_kengenHyj = True Then
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)        'アクティブセルの行をコピーする
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                Case MyMode.ItiranChanged
                    ' F5 is enabled only while it is still disabled, so repeated changes do not
                    ' reapply it. Any one of the add, edit or delete rights is enough to allow
                    ' saving list changes.
                    If btnF5.Enabled = False Then   '新規追加中でない場合
                        If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If


                ' F8 is relabelled to return to the list. Until a record is loaded, only F8 and,
                ' with the display right, F10 are usable.
                Case MyMode.KobetuInit
                    btnF8.Text = "一覧表示"
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In add mode F5 depends on the add right, while F7 and F11 stay disabled, as the
                ' inline comments explain.
                Case MyMode.KobetuAdd
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)        'データをそのままにして追加モードに変更する
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '追加モード中は、コピー元選択画面に戻れない
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)        'キャンセル可能
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '追加のまま追加モードへの変更はできない・既追加モード

                ' Editing an existing record allows F9 only with the delete right, and F5 stays
                ' off until KobetuEditChanged turns it on.
                Case MyMode.KobetuEdit
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '未記入のため常に無効
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)        '個別データを変更したときのみ、F5に切り替わる
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '未使用
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)        '前の画面へ戻る
                    If m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       '個別表示
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                Case MyMode.KobetuEditChanged
                    If btnF5.Enabled = False And m_kengenEdt = True Then    '更新登録中でない場合
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse) 'データの変更
                    End If

                ' An unrecognised mode queues a message that includes the numeric mode value, and
                ' the Finally block shows it.
                Case Else
                    wkMsg = "入力パラメータが不正です。" & vbCrLf &
                        "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the class
            ' and method where the exception was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Sub
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list panel from scratch. It returns 0 on success and keeps -255 on any failure,
    ''' including when SpdAddRow returns a negative value, in which case no message is shown.
    ''' </summary>
    Private Function ShowItiranPanel() As Integer
        Dim wkMsg As String = ""
        Dim wkRtn As Integer = -255

        Try
            m_curTaisyo = enmTaisyo.Itiran
            ' All function keys are disabled while the panel is reset, and ItiranInit re-enables
            ' them only at the end once the panel is ready.
            SubChangeMode(MyMode.InitErr)
            spdMaster.ActiveSheetIndex = 0
            radSearchKm.Checked = True
            txtJoken.Text = ""      '検索条件クリア
            lblCurrentName.Text = ""   '選択中の項目名をクリア
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            cboItiranCombo.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranNum.Visible = False
            cboItiranKeisyoNm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            ' Clears every row, then SpdAddRow must add the starting row; the active-cell calls
            ' below expect row 0 to exist.
            spdMaster.ActiveSheet.RowCount = 0


            If SpdAddRow() < 0 Then
                Exit Try
            End If

            ' First the sheet is scrolled to its top-left through the Nm2 cell. The active cell
            ' then moves to the DelBtn column with Nearest positioning, so the view does not jump
            ' further than needed.
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Nm2)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' Setting m_curRow to -1 makes the next ShowEditor or EnterCell see a row change, so
            ' SetCurrentName runs for the first selected row.
            m_curRow = -1

            ' Only the visible panel is docked to Fill, and the hidden one is undocked so it does
            ' not take layout space.
            pnl1.Visible = True
            pnl1.Dock = DockStyle.Fill
            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None

            ActiveControl = txtJoken

            SubChangeMode(MyMode.ItiranInit)

            wkRtn = 0

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            SubChangeMode(MyMode.InitErr)
            Exit Try
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return wkRtn
    End Function

    ''' <summary>
    ''' Opens the single-record panel. PI_Cd is trimmed, and a non-blank code is placed in txtCd,
    ''' after which focus moves on with SelectNextControl as if the user had tabbed out. It returns
    ''' 0 on success and -255 on failure.
    ''' </summary>
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer
        Dim wkMsg As String = ""
        Dim wkRtn As Integer = -255

        Try
            PI_Cd = Trim(PI_Cd)
            m_curTaisyo = enmTaisyo.Kobetu

            KobetuInitContorl()

            '自動ルビ取得先の設定
            ImeComp.SetReadingStringOutput(txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(txtKm, ReadingStringOutputMode.Ideograph))

            ' The panels are swapped before SubChangeMode so the button states are set against the
            ' panel that is now visible.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.None
            pnlKobetu.Visible = True
            pnlKobetu.Dock = DockStyle.Fill

            SubChangeMode(MyMode.KobetuInit)

            ActiveControl = txtCd
            SubChangeMode(MyMode.KobetuInit)
            If PI_Cd <> "" Then
                txtCd.Text = PI_Cd
                SelectNextControl(txtCd, True, True, True, True)
            End If

            wkRtn = 0

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            SubChangeMode(MyMode.InitErr)
            Exit Try
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return wkRtn
    End Function

#End Region

#Region "イベント"

    '◆一覧画面

    '項目選択画面を表示ボタン
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        FncShowItiran()
    End Sub

    ' コードダブルクリック
    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick
        SubF8Syori()    '個別表示
    End Sub

    ' 名称ダブルクリック
    Private Sub spdMaster_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdMaster.CellDoubleClick
        ' Only a double-click in the code column opens the single-record view; double-clicks in
        ' other cells are ignored.
        If e.Column = enmCol.Cd Then
            SubF8Syori()    '個別表示
        End If
    End Sub

    ' ボタンクリック
    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        ' A button cell click recolours that row and marks the list as changed, which can enable
        ' F5.
        SetLineBackColor(e.Row)
        SubChangeMode(MyMode.ItiranChanged)
    End Sub

    ' 列幅変更
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    ' 行列幅変更
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    ' エンター
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        ' When focus arrives by keyboard, it is passed on to the visible, enabled floating editor.
        ' A mouse press sets m_SpdMouseDownFlg in MouseDown, which stops the editor from taking
        ' focus away from the cell the user clicked. The flag is then cleared for the next entry.
        If m_SpdMouseDownFlg = False And m_curEditor IsNot Nothing Then
            If m_curEditor.Visible And m_curEditor.Enabled Then
                ActiveControl = m_curEditor
            End If
        End If
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ' セル移動
    Private Sub spdMaster_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdMaster.EnterCell
        ' ShowEditor updates m_curRow itself. By this check the row differs only when ShowEditor
        ' rejected the position as out of range.
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If
    End Sub

    ' キーダウン処理
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ' セルの移動時にエディタを非表示
    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMaster.LeaveCell
        ' Each cell change hides the editor first, so EnterCell starts with no editor over the old
        ' cell.
        HideEditor(True)
    End Sub

    ' 左位置変更
    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' The editor is repositioned only when the current column is past the frozen columns,
        ' because frozen columns do not move when the sheet scrolls horizontally.
        If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    ' マウスクリック
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ' 上位置変更
    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMaster.TopChange
        ' Works the same way for vertical scrolling: frozen rows stay in place, so only editors in
        ' scrolling rows need to move.
        If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' 指定された行・列のセルにエディタを表示する
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Places the editor over the cell, but only when the position is valid and the user's
        ' rights allow editing that cell. Exit Sub inside the Try still runs the Finally block,
        ' which always hands focus to either the editor or the spreadsheet.
        Dim strMsg As String = ""

        Try
            ' Rows and columns use zero-based indexes. For example, with RowCount 5, rows 0–4 are
            ' accepted and PI_Row 5 is rejected.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or
                PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                '不正な入力値の場合は何もしない
                Exit Try
            End If

            ' SetCurrentName is called before m_curRow is updated below, because the comparison
            ' needs the old row.
            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If

            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)    'コードの説明画面表示用
            End If

            ' Clearing m_curEditor means that an early exit on a permission check leaves focus on
            ' spdMaster in Finally, not on a stale editor.
            m_curEditor = Nothing
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' An empty m_trkCol cell marks a row that is not yet registered, which needs the add
            ' right. A registered row needs the edit right, and its code column can never be
            ' edited.
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False Then
                    Exit Sub
                End If
            Else
                If m_kengenEdt = False Then
                    Exit Sub
                End If
                If PI_Col = m_cdCol Then    '仕入先コード
                    Exit Sub
                End If
            End If


            ' SetEditor picks the editor for the active cell. Nothing means the cell has no
            ' editor, and the spreadsheet keeps focus.
            SetEditor()
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' A combo box gets no value copied here, except the one named below. A numeric editor
            ' gets the cell value as a Decimal, so an empty cell becomes 0. Text that cannot be
            ' converted raises an exception and ends up in the warning box.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            '使用区分のコンボボックスのみ‘●を表示させるためのイレギュラー対応 2022/02/01
            If m_curEditor.Name = "cboItiranKeisyoNm" Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            '　ここまで


            Dim rctWk As System.Drawing.Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
            ' The editor is inset 2 pixels inside the cell on each side. For example, a cell at
            ' (50,30) of size 100×20 gives an editor at (52,32) of size 96×16.
            m_curEditor.Top = rctWk.Top + 2
            m_curEditor.Left = rctWk.Left + 2
            m_curEditor.Width = rctWk.Width - 4
            m_curEditor.Height = rctWk.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()

            ActiveControl = m_curEditor

            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If m_curEditor IsNot Nothing Then
                ActiveControl = m_curEditor
            Else
                ActiveControl = spdMaster
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッドの列幅、行幅が変わったときにエディタの位置を調整する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        ' Recomputes the editor bounds for m_curRow and m_curCol. A rectangle with Left or Top at
        ' 0 or below is treated as off-screen, and the editor is hidden.
        Dim rctWk As System.Drawing.Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        If rctWk.Left <= 0 Or rctWk.Top <= 0 Then
            HideEditor(True)
            Exit Sub
        End If

        ' With no editor yet, ShowEditor is tried at the stored position. It does nothing when
        ' m_curRow is still -1 after the list was rebuilt.
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        ' Uses the same 2-pixel inset as ShowEditor, so a resized or scrolled cell keeps the
        ' editor sitting just inside its borders.
        m_curEditor.Top = rctWk.Top + 2
        m_curEditor.Left = rctWk.Left + 2
        m_curEditor.Width = rctWk.Width - 4
        m_curEditor.Height = rctWk.Height - 4
    End Sub

#End Region

End Class
