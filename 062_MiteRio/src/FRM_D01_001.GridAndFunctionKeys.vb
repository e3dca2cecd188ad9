' Handles the detail grid's editing and the form's function keys: keys typed into the floating
' numeric editor, grid mouse, focus, scroll and click events, the row-header menu that inserts or
' moves records, the F5–F11 buttons, and the initial setup of header controls. All grid work is
' keyed on the current cell (m_curRow, m_curCol); each record spans DanSuu grid rows, and field
' positions are offsets (Dan, Retu) from the record's first row. A value reaches the grid by
' setting the floating editor and calling CellUpdateFromEditor. Edits that change the grid then
' enable the update button through ChangeKosinBtnStateToCanUse. Errors are turned into a message
' shown once in the Finally block.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D01_001 : Inherits FRM_COM01_001

#Region "コントロールイベント"

    '-------------------------------------------------------------------------------
    '　金額編集系のコントロール[txtEditorNum]
    '-------------------------------------------------------------------------------
    Private Sub txtEditorNum_KeyDown(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow

        'KEY DOWN処理

        Dim sErrMsg As String = ""

        ' Any exception is turned into a message in Catch and shown in Finally, so the handler
        ' never lets an exception escape to the key pipeline.
        Try

            Dim ret As Integer
            Dim iRow As Integer

            Dim sDenku_No As String = ""
            Dim iDenku_Idx As Integer = 0
            Dim sHIN_CD As String = ""
            Dim sHIN_SYU_CD As String = ""

            Dim typHinSyu As FKDef.genmHinSyuBnr
            Dim decTnk As Decimal = 0

            ' First grid row of the record holding the current cell, e.g. DanSuu = 2 and m_curRow
            ' = 7 give 7 - 1 = 6; field rows below are found by adding each field's Dan offset to
            ' it.
            iRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Select Case e.KeyCode

                ' Typing a plus sign on the editor tags 8 or 16 to 23 lifts any sign restriction,
                ' so the value can switch between negative and positive.
                Case Keys.Add, Keys.Oemplus
                    With txtEditorNum
                        Select Case CInt(txtEditorNum.Tag)
                            Case 8, 16 To 23
                                If .ValueSign <> ValueSignControl.Any Then
                                    .ValueSign = ValueSignControl.Any
                                End If
                        End Select
                    End With
                ' Only when the whole text is selected, so the field is being emptied, is the sign
                ' restriction lifted; a partial delete keeps the current sign setting.
                Case Keys.Delete, Keys.Back
                    With txtEditorNum
                        If .SelectedText = .Text Then
                            Select Case CInt(txtEditorNum.Tag)
                                Case 8, 16 To 23
                                    If .ValueSign <> ValueSignControl.Any Then
                                        .ValueSign = ValueSignControl.Any
                                    End If
                            End Select
                        End If
                    End With
                ' Space and F4 open a price lookup, but only while the editor's side button is
                ' shown; e.Handled is set so the key is not passed on to FncItiranKeyDown below.
                Case Keys.Space, Keys.F4
                    Select Case CInt(txtEditorNum.Tag)
                        Case 18    '----印機数量の場合（F4のみ）
                            If txtEditorNum.SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                e.Handled = True

                                '伝区コードインデックス検索
                                With m_SpdInfo
                                    ' Denomination code, item code and item category are read from
                                    ' the same record as the current cell, using each field's
                                    ' offset within the record.
                                    sDenku_No = GetCellValue_String(spd1_Main, iRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                    ' The index into m_DenkuMit is kept so the picked price can
                                    ' take that denomination's price sign.
                                    iDenku_Idx = FK07_GetDenkuIdx(m_DenkuMit, sDenku_No)
                                    sHIN_CD = GetCellValue_String(spd1_Main, iRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                                    typHinSyu = CType(GetCellValue_Integer(spd1_Main, iRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu), FKDef.genmHinSyuBnr)
                                End With

                                'デフォルトアーギュメント
                                Dim argTnka As FK08.gtypFK08UriTnkArg = New FK08.gtypFK08UriTnkArg
                                ' Default arguments for the lookup window are filled in before
                                ' either lookup is opened.
                                SetFK08UriTnkArg(argTnka)

                                '単価参照呼び出し
                                If typHinSyu >= 101 Then
                                    ' Item categories of 101 or more open the rental price lookup;
                                    ' lower ones open the sales price lookup, both returning the
                                    ' chosen price through decTnk.
                                    ret = ShowUriTnkBox_Rental(Me, argTnka, sHIN_CD, typHinSyu, decTnk, False)
                                Else
                                    ret = ShowUriTnkBox_Hanbai(Me, argTnka, sHIN_CD, typHinSyu, decTnk)
                                End If
                                ' Only a return of 0 applies the chosen price; any other result
                                ' leaves the editor and the cell untouched.
                                If ret = 0 Then
                                    ' The sign comes from the denomination, not from the lookup: a
                                    ' picked price of -1200 with TANKA_FUGO = 1 gives 1200, and
                                    ' with TANKA_FUGO = -1 gives -1200.
                                    decTnk = CDec(System.Math.Abs(decTnk)) * m_DenkuMit(iDenku_Idx).TANKA_FUGO
                                    ' Skips the write when the editor already holds the same
                                    ' price, so an unchanged value does not update the cell.
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> decTnk Then
                                        txtEditorNum.Value = decTnk
                                        ' Modified is raised only for the CellUpdateFromEditor
                                        ' call that pushes the editor value into the grid cell,
                                        ' and is lowered again right after.
                                        txtEditorNum.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False
                                    End If
                                End If
                            End If

                        ' Tag 22 always opens the rental lookup with the SystemUse category and a
                        ' final True, instead of the category stored in the row.
                        Case 22       '----印機単価　手入力可　サイズ可変の場合（F4のみ）

                            If txtEditorNum.SideButtons(0).Visible <> ButtonVisibility.NotShown Then

                                e.Handled = True

                                '伝区コードインデックス検索
                                With m_SpdInfo.Fld(fldId.DENKU_CD)
                                    sDenku_No = GetCellValue_String(spd1_Main, iRow + .Dan, .Retu)
                                End With
                                ' Looked up separately here because this branch reads each field
                                ' through its own With block.
                                iDenku_Idx = FK07_GetDenkuIdx(m_DenkuMit, sDenku_No)

                                With m_SpdInfo.Fld(fldId.HIN_CD)
                                    sHIN_CD = GetCellValue_String(spd1_Main, iRow + .Dan, .Retu)
                                End With

                                'デフォルトアーギュメント
                                Dim argTnka As FK08.gtypFK08UriTnkArg = New FK08.gtypFK08UriTnkArg
                                SetFK08UriTnkArg(argTnka)

                                '売単アーギュメント
                                ret = ShowUriTnkBox_Rental(Me, argTnka, sHIN_CD, FKDef.genmHinSyuBnr.SystemUse, decTnk, True)

                                ' Same rule as above: only a 0 result applies the price, signed by
                                ' the record's denomination.
                                If ret = 0 Then
                                    decTnk = CDec(System.Math.Abs(decTnk)) * m_DenkuMit(iDenku_Idx).TANKA_FUGO
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> decTnk Then
                                        txtEditorNum.Value = decTnk
                                        txtEditorNum.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False
                                    End If
                                End If

                            End If

                    End Select

                ' F3 opens FK18Uri.ShowSansyo for the customer and the record's item; unlike F4 it
                ' does not depend on the side button being shown.
                Case Keys.F3
                    Select Case CInt(txtEditorNum.Tag)
                        Case 18    '----印機数量の場合（F3のみ）
                            ' Marked handled before the lookup so the key does not also reach
                            ' FncItiranKeyDown.
                            e.Handled = True

                            '伝区コードインデックス検索
                            With m_SpdInfo
                                sDenku_No = GetCellValue_String(spd1_Main, iRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                iDenku_Idx = FK07_GetDenkuIdx(m_DenkuMit, sDenku_No)
                                sHIN_CD = GetCellValue_String(spd1_Main, iRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                                sHIN_SYU_CD = GetCellValue_String(spd1_Main, iRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu)
                                typHinSyu = CType(GetCellValue_Integer(spd1_Main, iRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu), FKDef.genmHinSyuBnr)
                            End With

                            Dim arg As New FK18Uri.gtypFK18UriInfo
                            arg.Initialize()
                            ' The customer code is trimmed, and the two name boxes are joined with
                            ' one space to form the display name passed to the lookup.
                            arg.TOKSK_CD = txtTokskCd.Text.Trim
                            arg.TOKSK_NM = txtTokskNm1.Text & " " & txtTokskNm2.Text
                            arg.HIN_CD = sHIN_CD
                            arg.HIN_SYU_CD = sHIN_SYU_CD
                            ' Tag 18 passes the item kind code stored in the grid together with
                            ' the normal-line flag.
                            arg.GYO_SYU_FL = FKDef.genmGyoSyuFl.NrmLine
                            ret = FK18Uri.ShowSansyo(arg, Me, decTnk)

                            If ret = 0 Then
                                decTnk = CDec(System.Math.Abs(decTnk)) * m_DenkuMit(iDenku_Idx).TANKA_FUGO
                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> decTnk Then
                                    txtEditorNum.Value = decTnk
                                    txtEditorNum.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorNum.Modified = False
                                End If
                            End If

                        Case 22       '----印機単価　手入力可　サイズ可変の場合（F3のみ）
                            e.Handled = True

                            With m_SpdInfo
                                sDenku_No = GetCellValue_String(spd1_Main, iRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                iDenku_Idx = FK07_GetDenkuIdx(m_DenkuMit, sDenku_No)
                                sHIN_CD = GetCellValue_String(spd1_Main, iRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                            End With

                            ' Tag 22 does not read the kind code from the grid; it always passes
                            ' this fixed code, together with the KihonLine flag below.
                            sHIN_SYU_CD = "061"

                            Dim arg As New FK18Uri.gtypFK18UriInfo
                            arg.Initialize()
                            arg.TOKSK_CD = txtTokskCd.Text.Trim
                            arg.TOKSK_NM = txtTokskNm1.Text & " " & txtTokskNm2.Text
                            arg.HIN_CD = sHIN_CD
                            arg.HIN_SYU_CD = sHIN_SYU_CD
                            arg.GYO_SYU_FL = FKDef.genmGyoSyuFl.KihonLine
                            ret = FK18Uri.ShowSansyo(arg, Me, decTnk)

                            ' The returned price is signed by the denomination exactly as in the
                            ' F4 paths before it is pushed to the cell.
                            If ret = 0 Then
                                decTnk = CDec(System.Math.Abs(decTnk)) * m_DenkuMit(iDenku_Idx).TANKA_FUGO
                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> decTnk Then
                                    txtEditorNum.Value = decTnk
                                    txtEditorNum.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorNum.Modified = False
                                End If
                            End If

                    End Select

                Case Else

            End Select

            ' Keys the editor did not consume go to FncItiranKeyDown, the same routine
            ' spd1_KeyDown uses, so grid key handling still works while the editor has focus.
            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' The frame is taken inside the handler, so the message names this handler rather than
            ' the method where the exception arose.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        Finally
            ' The message is shown once, after the Try has finished, whether it came from the
            ' Catch or stayed empty.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　リストボックス系のコントロールイベント[ｺﾝﾎﾞﾎﾞｰﾄﾞ]
    '-------------------------------------------------------------------------------
    Private Sub cboEditableType_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cboEditor_Tani.KeyPress
        '全角スペースの場合、コンボボックスのドロップダウン表示のON/OFF
        If e.KeyChar = "　" Then
            ' Marking the key handled keeps the full-width space out of the combo text; the cast
            ' requires the sender to be a Ctl_GcColorCombo.
            e.Handled = True
            With DirectCast(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

    '-------------------------------------------------------------------
    'マウス押し下げイベント
    '-------------------------------------------------------------------
    Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        ' The flag records that focus is arriving through a mouse press; spd1_Enter reads it to
        ' decide whether to move focus to the editor, and EnterCell and LeaveCell clear it.
        m_SpdMouseDownFlg = True
    End Sub

    '-------------------------------------------------------------------
    'スプレッドセル選択時イベント
    '-------------------------------------------------------------------
    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As EnterCellEventArgs) Handles spd1.EnterCell
        m_SpdMouseDownFlg = False
        ' The floating editor is placed over the newly entered cell.
        ShowEditor(e.Row, e.Column, True, False)
    End Sub

    '-------------------------------------------------------------------
    '　エディタのエンターイベント
    '-------------------------------------------------------------------
    Private Sub spd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spd1.Enter
        ' When the grid gains focus by keyboard or code rather than a mouse press, focus is
        ' forwarded to the current editor, but only if it exists and is visible and enabled.
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing AndAlso _
                m_curEditor.Visible = True AndAlso _
                m_curEditor.Enabled = True Then
                m_curEditor.Focus()
            End If
        End If
        ' Cleared on every call so a stale mouse press does not affect the next entry.
        m_SpdMouseDownFlg = False
    End Sub

    '-------------------------------------------------------------------
    '　スプレッドのキー押下イベント
    '-------------------------------------------------------------------
    Private Sub spd1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown

        ' Grid key handling is shared with the editor's KeyDown, so keys behave the same whether
        ' the grid or the editor has focus.
        FncItiranKeyDown(sender, e)

    End Sub

    '-------------------------------------------------------------------
    '　エディタのフォーカス移動イベント
    '-------------------------------------------------------------------
    Private Sub spd1_LeaveCell(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        ' The editor is hidden as the cell is left; EnterCell shows it again on the next cell.
        HideEditor(True)
    End Sub

    '-------------------------------------------------------------------
    '　エディタの左スクロールイベント
    '-------------------------------------------------------------------
    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As LeftChangeEventArgs) Handles spd1.LeftChange
        'エディタを再配置
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            ' Only an editor over a scrolling column needs repositioning; a cell in a frozen
            ' column stays in place when the grid scrolls sideways.
            ResizeEditor()
        End If
    End Sub

    '-------------------------------------------------------------------
    '　エディタの上スクロールイベント
    '-------------------------------------------------------------------
    Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As TopChangeEventArgs) Handles spd1.TopChange
        'エディタを再配置
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            ' Likewise for vertical scrolling: editors over frozen rows do not move, so only rows
            ' at or below FrozenRowCount trigger a resize.
            ResizeEditor()
        End If
    End Sub

    '-------------------------------------------------------------------
    '　スプレッドのセルクリックイベント
    '-------------------------------------------------------------------
    Private Sub spd1_CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spd1.CellClick

        Dim sErrMsg As String = ""

        Try

            ' The row menu opens only for a right-click on a row header, and only when the screen
            ' permission allows editing.
            If e.RowHeader = True AndAlso e.Button = MouseButtons.Right Then
                If m_GamenKyoka.EditValue Then
                    ' ChangeMenuEnabled sets the menu items for the clicked row; a non-zero result
                    ' leaves the menu closed and sErrMsg holds the reason shown in Finally.
                    If ChangeMenuEnabled(e.Row, sErrMsg) <> 0 Then
                        Exit Try
                    End If
                    ' The menu appears at the click position relative to the grid.
                    Me.mnuSpd.Show(Me.spd1, e.X, e.Y)
                End If
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spd1_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spd1.EnabledChanged
    End Sub

    '-------------------------------------------------------------------
    '　Spread内のボタンクリックイベント
    '-------------------------------------------------------------------
    Private Sub spd1_ButtonClicked(ByVal sender As Object, ByVal e As EditorNotifyEventArgs) Handles spd1.ButtonClicked

        Dim fldIdx As Integer
        Dim recRow As Integer

        ' The clicked cell is mapped to its field and the first row of its record. Only the delete
        ' and loss checks, the order-done flag and the check mark enable the update button.
        GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, fldIdx, recRow)

        Select Case fldIdx

            Case fldId.DelChk
                ' A delete check runs the record's delete handling before the update button is
                ' enabled.
                SpdInput_On_DelChk(recRow)
                ChangeKosinBtnStateToCanUse()

            Case fldId.LOSS_FL
                ' A loss check likewise runs its own record handling first.
                SpdInput_On_LossChk(recRow)
                ChangeKosinBtnStateToCanUse()

            Case fldId.JYU_SUMI_FL
                ChangeKosinBtnStateToCanUse()

            Case fldId.CHECK_MK
                ChangeKosinBtnStateToCanUse()

            ' Clicks on this field and on any other field change nothing and leave the update
            ' button as it is.
            Case fldId.DENKU_RM

            Case Else

        End Select

    End Sub

    '-------------------------------------------------------------------
    '　明細パネルのエンターイベント
    '-------------------------------------------------------------------
    Private Sub pnlBd_Spd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBd_Spd.Enter
        ' An empty text is passed together with the current cell when the detail panel is entered.
        ShowSetumei("", m_curRow, m_curCol)
    End Sub

    '-------------------------------------------------------------------
    '　明細パネルのリーブイベント
    '-------------------------------------------------------------------
    Private Sub pnlBd_Spd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBd_Spd.Leave
        ' Leaving the detail panel pushes any pending editor value into the grid, passing the
        ' form's active control at that moment.
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

#End Region

#Region "メニュー（行挿入、行を上に移動、行を下に移動）"
    ''' <summary>Klickイベント(行挿入)</summary>
    Private Sub mnuRowIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRowIns.Click

        Dim sErrMsg As String = ""

        Try

            Dim cell_top As Integer

            ' The inserted record goes at the first grid row of the current record, found the same
            ' way as in the editor key handler.
            cell_top = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            SpdAddNewRow(cell_top)

            ' Record numbers are rewritten after the insert so the rows that moved down show the
            ' right numbers.
            SpdReNumber()
            HideEditor(True)
            ' The editor is reopened on the item code field of the record now starting at
            ' cell_top, so typing can begin there.
            ShowEditor(cell_top + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, True, False)

            ' Totals are recalculated because the set of records has changed.
            RefreshTotal(-1)

            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>Klickイベント(行を上に移動)</summary>
    Private Sub mnuRowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRowUp.Click

        Dim sErrMsg As String = ""

        Try

            Dim cell_top As Integer

            ' First row of the current record; e.g. DanSuu = 2 and m_curRow = 5 give cell_top = 4.
            cell_top = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' Swaps the whole record, all DanSuu rows and every column, with the record just
            ' above; with the example this swaps rows 4 and 5 with rows 2 and 3.
            spd1_Main.SwapRange(cell_top, -1, cell_top - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            SpdReNumber()

            RefreshTotal(-1)

            HideEditor(True)
            ' The editor follows the moved record, staying on the same field offset and column one
            ' record higher.
            ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>Klickイベント(行を下に移動)</summary>
    Private Sub mnuRowDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRowDown.Click

        Dim sErrMsg As String = ""

        Try

            Dim cell_top As Integer

            cell_top = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' Mirror of the move up: the current record's DanSuu rows swap with the record
            ' directly below.
            spd1_Main.SwapRange(cell_top, -1, cell_top + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            SpdReNumber()

            RefreshTotal(-1)

            HideEditor(True)
            ' The editor follows the record one record lower, on the same field and column.
            ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    '-------------------------------------------------------------------
    '　メニュー（入力ヒント）
    '-------------------------------------------------------------------
    Private Sub mnuHint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHint.Click

        ' Fixed help text listing the grid's shortcut keys and the fields that cannot be typed
        ' into directly.
        MessageBox.Show("【倉庫】" & vbCrLf _
                      & "  ・直接手入力はできません。" & vbCrLf _
                      & "  ・商品入力時に伝票担当者の事業所に設定されている倉庫が自動セットされますので、" & vbCrLf _
                      & "    変更したい場合は Space もしくは F4 キーで倉庫参照画面から選択して" & vbCrLf _
                      & "    下さい。" & vbCrLf _
                      & "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf _
                      & vbCrLf _
                      & "【日数・月数】" & vbCrLf _
                      & "  ・開始日～返却予定日の期間で自動計算されます。" & vbCrLf _
                      & "  ・返却予定日を入力しない場合は日数および月数を手入力して下さい。" & vbCrLf _
                      & vbCrLf _
                      & "【仕入先】" & vbCrLf _
                      & "  ・直接手入力はできません。" & vbCrLf _
                      & "  ・商品入力時に商品マスタで登録している仕入先が自動セットされますので、" & vbCrLf _
                      & "  　変更したい場合は Space もしくは F4 キーで仕入先参照画面から選択して" & vbCrLf _
                      & "    下さい。" & vbCrLf _
                      & "  ・クリアしたい場合は Delete キーを押して下さい。" & vbCrLf _
                      & vbCrLf _
                      & "【前行コピー】" & vbCrLf _
                      & "  ・品名、備考、仕入先のセルで、Ctrl＋F キーを押すと、" & vbCrLf _
                      & "  　一つ上の行の内容をコピー入力できます。" & vbCrLf _
                      & vbCrLf _
                      & "【行の挿入】" & vbCrLf _
                      & "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、" & vbCrLf _
                      & "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。" & vbCrLf _
                      & vbCrLf _
                      & "【行を上に移動】" & vbCrLf _
                      & "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、" & vbCrLf _
                      & "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。" & vbCrLf _
                      & vbCrLf _
                      & "【行を下に移動】" & vbCrLf _
                      & "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、" & vbCrLf _
                      & "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。", _
                      "明細の入力ヒント", _
                      MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

#Region "ファンクションボタン（パブリック）"


    '-------------------------------------------------------------------
    '　[F5 確定]ボタン押下時処理振り分け（処理概要）
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()

        ' Commits according to the second-stage mode: insert, update or delete; in any other mode
        ' F5 does nothing.
        Select Case m_Mode

            Case MyMode.Add_2

                SubDataInsert()

            Case MyMode.Edit_2

                SubDataUpdate()

            Case MyMode.Delete_2

                SubDataDelete()

        End Select

    End Sub

    '-------------------------------------------------------------------
    '　[F6　クリア]ボタン押下時処理（処理中止）
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()

        ' Clearing returns the screen to its initial mode, dropping whatever is being entered.
        SubModeInit()

    End Sub

    '-------------------------------------------------------------------
    '　[F7 追加]ボタン押下時処理（追加するデータの検索）
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()

        SubModeAdd_1()

    End Sub

    '-------------------------------------------------------------------
    '　[F8 修正]ボタン押下時処理（修正するデータの検索）
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()

        ' F8 and F9 share the same search step and differ only in the mode they pass in.
        SubModeEdit_1(MyMode.Edit_1)

    End Sub

    '-------------------------------------------------------------------
    '　[F9 削除]ボタン押下時処理（削除するデータの検索）
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()

        SubModeEdit_1(MyMode.Delete_1)

    End Sub

    '-------------------------------------------------------------------
    '　[F10 ]ボタン押下時処理（コピー元データの検索）
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()

        Dim sErrMsg As String = ""

        Dim fFRM_D01_004 As FRM_D01_004 = Nothing

        Try

            ' The copy settings start from the current estimate and customer, and the New_
            ' customer fields begin equal to the old ones.
            With g_CopySetting

                .Old_MDATA_NO = m_MitOld.MDATA_NO
                .Old_TOKSK_CD = m_MitOld.TOKSK_CD
                .Old_TOKSK_NM1 = m_Toksk.NM1.Trim
                .Old_TOKSK_NM2 = m_Toksk.NM2.Trim

                .New_TOKSK_CD = .Old_TOKSK_CD
                .New_TOKSK_NM1 = .Old_TOKSK_NM1
                .New_TOKSK_NM2 = .Old_TOKSK_NM2

            End With

            fFRM_D01_004 = New FRM_D01_004(m_clsToksk)
            ' The copy dialog is modal; any result other than OK leaves the Try, and Finally
            ' disposes the dialog.
            fFRM_D01_004.ShowDialog(Me)

            If fFRM_D01_004.DialogResult <> DialogResult.OK Then
                Exit Try
            End If

            ' The dialog is disposed and cleared before the copy begins, so Finally does not
            ' dispose it again.
            fFRM_D01_004.Dispose()
            fFRM_D01_004 = Nothing

            ' Enters add mode with copied data only after the dialog returned OK.
            SubModeCopyAdd_2()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so that a pending error message is still shown
            ' afterward.
            If fFRM_D01_004 IsNot Nothing Then
                Try
                    fFRM_D01_004.Dispose()
                    fFRM_D01_004 = Nothing
                Catch ex As Exception
                End Try
            End If
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------
    '　[F11 ]ボタン押下時処理（画面ヘッダー部の表示切替え）
    '-------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()

        Dim sErrMsg As String = ""

        Try

            ' F11 toggles the header group between shown and hidden.
            grpHd.Visible = Not grpHd.Visible

            If grpHd.Visible = True Then

                ' When the header reappears during add, edit or delete entry, it is shown in its
                ' reduced size.
                If m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 OrElse m_Mode = MyMode.Edit_2 Then
                    '-- ヘッダーパネルの縮小
                    ShrinkHeaderPanel(sErrMsg)
                End If

                ' The Enter handler is called directly to move focus back into the grid editor,
                ' since the flag it checks is normally clear at this point.
                spd1_Enter(Nothing, Nothing)

            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "初期処理（プライベート）"

    '-------------------------------------------------------------------------------
    '　初期処理関数群
    '-------------------------------------------------------------------------------
    Private Sub SetNrmCtlProperty()

        With txtMitNo
            ' Header fields take their formats and IME modes from shared character-set settings
            ' and their length limits from fixed values.
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        With txtTokskCd
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        txtTokskNm1.MaxLength = 100
        txtTokskNm2.MaxLength = 100

        With txtDenYmd
            ' Each date field is limited to the years 1901 through 2999 and displays the date with
            ' its weekday.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            ' The cast to CollectionBase gives access to Clear, so the added format replaces the
            ' display fields instead of adding to them.
            CType(.DisplayFields, CollectionBase).Clear()
            .DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        End With

        txtJyuKakudo.MaxLength = 4

        txtTanCd.MaxLength = 4

        txtNounyuKigenCd.MaxLength = 3
        txtNounyuKigenNm.MaxLength = 32
        txtTorihikiCd.MaxLength = 3
        txtTorihikiNm.MaxLength = 32
        txtYukoKigenCd.MaxLength = 3
        txtYukoKigenNm.MaxLength = 32

        With txtGenbaCd
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 6
        End With

        txtGenbaNm1.MaxLength = 100
        txtGenbaNm2.MaxLength = 100

        txtPostNo.MaxLength = 8
        txtAdr1.MaxLength = 100
        txtAdr2.MaxLength = 100
        txtTelNo.MaxLength = 15

        With txtStartYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            CType(.DisplayFields, CollectionBase).Clear()
            .DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        End With

        txtGotantou.MaxLength = 20

        With txtHaitYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            CType(.DisplayFields, CollectionBase).Clear()
            .DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        End With

        txtKenmei.MaxLength = 40

        txtTokskTno.MaxLength = 20
        txtTekiCd.MaxLength = 7
        txtTekiNm.MaxLength = 40

        With txtZeiSum
            ' The tax total accepts values from -99,999,999,999 to 99,999,999,999, shown with
            ' comma grouping.
            .MinValue = -99999999999D
            .MaxValue = 99999999999D
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With txtEditorYmd
            ' The grid's date editor gets the same 1901–2999 range but keeps its existing display
            ' format.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        InitChildCtrlAllowDrop(New Control() {grpKey})
        InitChildCtrlAllowDrop(New Control() {grpHd})

    End Sub

    '-------------------------------------------------------------------------------
    '　静的コンボボックスを設定する
    '-------------------------------------------------------------------------------
    '<Argument>PO_ErrMsg    :(OUT)エラー内容
    '<Return>  0            :(OK)
    '          -255         :キャッチした例外エラー
    '-------------------------------------------------------------------------------
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure code -255 and becomes 0 only after all items are added, so an
        ' exception returns -255 with PO_ErrMsg filled.
        Dim WW_FuncRetCode As Integer = -255

        Try
            PO_ErrMsg = ""

            With cboTaxProcFl

                ' Cleared first so that calling this again does not add the items twice.
                .Items.Clear()

                ' Each entry pairs its display text with the tax-processing value it stands for.
                .AddList("請求時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)

            End With

            WW_FuncRetCode = 0

        Catch ex As Exception
            Dim WW_StackTrace As New System.Diagnostics.StackTrace()
            Dim WW_StackFrame As System.Diagnostics.StackFrame = WW_StackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & WW_StackFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                        & WW_StackFrame.GetMethod.Name
        End Try

        ' The caller checks this code, 0 for success and -255 for an exception, and reads
        ' PO_ErrMsg when it is not 0.
        Return WW_FuncRetCode

    End Function

#End Region

End Class
