' Switches the form between a grid list view (spdMaster on pnl1) and a single-record detail view
' (pnlKobetu), and keeps the F5–F11 function buttons in step with the current mode and the
' MDL_M32_Main m_kengen flags. ShowItiranPanel and ShowKobetuPanel both finish through
' SubChangeMode, and the list path drops to InitErr first, so a failure part way leaves the
' buttons disabled. In the list view, cell entry goes to ShowEditor, which lays one of the
' txtItiran or cbo editor controls over the active cell, and scroll or resize events go to
' ResizeEditor to keep it aligned. The handlers share m_curRow, m_curCol, m_curEditor, m_mode and
' m_SpdMouseDownFlg, and the Try-based methods report exceptions in a message box instead of
' rethrowing.
Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 現在の状態をセットする
    ''' </summary>
    ''' <param name="PI_Mode">指定モード</param>
    Private Sub SubChangeMode(PI_Mode As MyMode)
        ' stErrMsg also serves as the error flag: Finally shows a box only when it is non-empty,
        ' so an unknown mode and an exception surface the same way.
        Dim stErrMsg As String = ""

        Try
            Select Case PI_Mode
                ' InitErr hides both panels and disables F5–F11, leaving no action available;
                ' ShowItiranPanel enters it before rebuilding the grid so that an early exit stays
                ' locked.
                Case MyMode.InitErr
                    '起動時制御不能
                    Me.pnlKobetu.Visible = False
                    Me.pnl1.Visible = False

                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In the list, F6 and F8 are always usable, F10 and btnHyoji follow m_kengenHyj,
                ' F11 follows m_kengenAdd, and F5 stays off until ItiranChanged.
                Case MyMode.ItiranInit
                    Me.btnF8.Text = "個別表示"

                    If MDL_M32_Main.m_kengenHyj = True Then
                        Me.btnHyoji.Enabled = True
                    Else
                        Me.btnHyoji.Enabled = False
                    End If

                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If MDL_M32_Main.m_kengenHyj = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If MDL_M32_Main.m_kengenAdd = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' Only F5 is touched, and only while btnF5.Enabled is still False; any one of the
                ' three flags is enough, so repeated change events after the first do nothing.
                Case MyMode.ItiranChanged
                    If Me.btnF5.Enabled = False Then
                        If MDL_M32_Main.m_kengenAdd = True Or MDL_M32_Main.m_kengenEdt = True Or MDL_M32_Main.m_kengenDel = True Then
                            Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If

                ' F8 now carries the list caption and is the only button enabled regardless of
                ' flags; F10 still depends on m_kengenHyj.
                Case MyMode.KobetuInit
                    Me.btnF8.Text = "一覧表示"
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If MDL_M32_Main.m_kengenHyj = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Here F5 follows m_kengenAdd rather than m_kengenEdt, and F9 and F11 stay off.
                Case MyMode.KobetuAdd
                    If MDL_M32_Main.m_kengenAdd = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If MDL_M32_Main.m_kengenHyj = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' F5 starts off in this mode and is turned on only by KobetuEditChanged; F9
                ' follows m_kengenDel and F11 follows m_kengenAdd.
                Case MyMode.KobetuEdit
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    If MDL_M32_Main.m_kengenDel = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If
                    If MDL_M32_Main.m_kengenHyj = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If MDL_M32_Main.m_kengenAdd = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' Unlike ItiranChanged there is no Else, so without m_kengenEdt F5 simply keeps
                ' the off state set by KobetuEdit.
                Case MyMode.KobetuEditChanged
                    If Me.btnF5.Enabled = False Then
                        If MDL_M32_Main.m_kengenEdt = True Then
                            Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        End If
                    End If

                Case Else
                    ' After this branch, execution still reaches the m_mode assignment below, so
                    ' m_mode records the value even though no button was changed.
                    stErrMsg = "入力パラメータが不正です。PI_Mode = " & PI_Mode

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is the current method, so the message names this
            ' class and method, not the frame where the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            stErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If stErrMsg <> "" Then
                MessageBox.Show(stErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一覧用のパネルを表示する
    ''' </summary>
    ''' <param name="PI_JokenSyokika">選択条件を初期化する場合、True</param>
    Private Function ShowItiranPanel(Optional PI_JokenSyokika As Boolean = True) As Integer
        Dim stErrMsg As String = ""
        ' ret stays -255 unless every step completes; 0 means the list is shown and ItiranInit
        ' applied.
        Dim ret As Integer = -255

        Try
            '現在の対象は一覧
            Me.m_curTaisyo = enmTaisyo.Itiran

            '制御不能ならいったん戻る
            Me.SubChangeMode(MyMode.InitErr)

            'スプレッドシートを選択
            Me.spdMaster.ActiveSheetIndex = 0

            ' Passing False keeps the user's current search radio choice while the grid is
            ' rebuilt.
            If PI_JokenSyokika = True Then
                '検索モード、名前はON
                Me.radSearchNm.Checked = True
            End If

            '選択行名を消す
            Me.lblCurrentName.Text = ""

            'エディタをとりあえずすべて隠す
            Me.txtItiranMstCd.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranStr.Visible = False
            Me.cboItiranCombo.Visible = False
            Me.txtItiranDate.Visible = False
            Me.txtItiranKm.Visible = False
            Me.txtItiranNum.Visible = False
            Me.cboItiranKeisyoNm.Visible = False
            Me.cboItiranNyukinGrpKbn.Visible = False
            Me.txtItiranYayoiHjo.Visible = False
            Me.txtItiranBugyoTorisk.Visible = False
            Me.txtItiranDaijinHjo.Visible = False

            'スプレッドの行数を0にする
            Me.spdMaster.ActiveSheet.RowCount = 0

            'データを取得し、スプレッドに行追加
            If Me.SpdAddRow() < 0 Then
                ' A negative SpdAddRow result leaves the mode at InitErr and ret at -255 without a
                ' message from this method.
                Exit Try
            End If

            ' The first pair scrolls so that row 0 and the Nm2 column sit at the top-left; the
            ' second makes DelBtn the active cell, scrolling only as far as needed to show it.
            Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Nm2)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            '現在行
            Me.m_curRow = -1

            '一覧パネルを表示する
            Me.pnl1.Dock = DockStyle.Fill
            ' pnl1 is docked before being shown and pnlKobetu undocked after being hidden,
            ' mirroring ShowKobetuPanel, so only the visible panel fills the form.
            Me.pnl1.Visible = True
            Me.pnlKobetu.Visible = False
            Me.pnlKobetu.Dock = DockStyle.None

            '選択条件へ
            Me.ActiveControl = Me.txtJoken

            ' Buttons are enabled only after the grid is filled; with m_curRow reset to -1 above,
            ' the first cell entry counts as a row change and calls SetCurrentName.
            Me.SubChangeMode(MyMode.ItiranInit)
            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            stErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            ' Falls back to InitErr so no function button stays usable after a failed rebuild.
            Me.SubChangeMode(MyMode.InitErr)

        Finally
            If stErrMsg <> "" Then
                MessageBox.Show(stErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' 個別表示用のパネルを表示する
    ''' </summary>
    ''' <param name="PI_Cd">表示したいコード</param>
    Private Function ShowKobetuPanel(PI_Cd As String) As Integer
        Dim stErrMsg As String = ""
        ' Returns 0 on success and -255 only when an exception was caught.
        Dim ret As Integer = -255

        Try
            ' Trimming means a code of only spaces is treated as empty and skips the automatic
            ' lookup below.
            PI_Cd = Trim(PI_Cd)

            '現在の対象は個別
            Me.m_curTaisyo = enmTaisyo.Kobetu

            '個別コントロールをクリア
            Me.KobetuInitContorl()

            ' Registers txtKm to receive the katakana reading of text typed into txtNm1 through
            ' ImeComp, after KobetuInitContorl has cleared the detail controls.
            Me.ImeComp.SetReadingStringOutput(Me.txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(Me.txtKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Katakana))

            '個別パネルを表示する
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.None
            Me.pnlKobetu.Dock = DockStyle.Fill
            Me.pnlKobetu.Visible = True

            'コード入力
            Me.ActiveControl = Me.txtCd

            ' KobetuInit is applied before the code is filled in, so whatever the focus move below
            ' triggers runs with the detail view already in that mode.
            Me.SubChangeMode(MyMode.KobetuInit)
            If PI_Cd <> "" Then
                '取得した値を設定した後、強制的にSelectNextControl処理を実行する
                Me.txtCd.Text = PI_Cd
                ' Moving focus forward out of txtCd raises its Leave and Validating events as if
                ' the user had tabbed out, so the handlers for an entered code run for PI_Cd as
                ' well.
                Me.SelectNextControl(Me.txtCd, True, True, True, True)
            End If


            ret = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            stErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            ' An exception here also disables every function button, even though the detail panel
            ' may already be visible.
            Me.SubChangeMode(MyMode.InitErr)

        Finally
            If stErrMsg <> "" Then
                MessageBox.Show(stErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' btnHyoji is enabled only when m_kengenHyj is True (set in ItiranInit).
    ''' </summary>
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        Call FncShowItiran()
    End Sub

    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick
        ' Double-clicking the code overlay acts like pressing F8.
        Call SubF8Syori()
    End Sub

    ''' <summary>
    ''' 一覧ダブルクリックでコードの詳細表示
    ''' </summary>
    Private Sub spdMaster_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick
        ' Double clicks outside the code column are ignored.
        If e.Column = enmCol.Cd Then
            Call SubF8Syori()
        End If
    End Sub

    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        Dim spdSht As FarPoint.Win.Spread.SheetView = Me.spdMaster.ActiveSheet

        ' For the JidoHikiYouhi column the row is marked changed by writing "1" into m_chgCol and
        ' colouring the header of m_curRow; other button columns use SetLineBackColor(e.Row)
        ' instead.
        If spdSht.ActiveColumnIndex = enmCol.JidoHikiYouhi Then
            spdSht.Cells(Me.spdMaster.ActiveSheet.ActiveRowIndex, Me.m_chgCol).Value = "1"
            spdSht.RowHeader.Rows(Me.m_curRow).BackColor = FK01.gcolorChangeRow
        Else
            Me.SetLineBackColor(e.Row)
        End If
        spdSht = Nothing
        ' Either branch leaves the grid changed, so ItiranChanged may now enable F5.
        Me.SubChangeMode(MyMode.ItiranChanged)

    End Sub


    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' Width or height changes move the current cell, so the overlay must be realigned.
        Me.ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        Me.ResizeEditor()
    End Sub

    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        ' m_SpdMouseDownFlg is set by MouseDown, which runs before Enter; when focus arrives
        ' without a click, it is passed on to a visible, enabled overlay so keyboard input goes
        ' into the editor.
        If Me.m_SpdMouseDownFlg = False Then
            '非マウスクリックからのスプレッドフォーカスの場合
            If Me.m_curEditor IsNot Nothing Then
                If Me.m_curEditor.Visible = True Then
                    If Me.m_curEditor.Enabled = True Then
                        Me.ActiveControl = Me.m_curEditor
                    End If
                End If
            End If
        End If

        ' Cleared after each use so the next entry is judged on its own.
        Me.m_SpdMouseDownFlg = False

        Me.ShowSetumei(Me.m_curRow, Me.m_curCol)

    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        Me.m_SpdMouseDownFlg = False

        Me.ShowEditor(e.Row, e.Column)

        ' ShowEditor already sets m_curRow to e.Row for an in-range cell, so this runs only when
        ' ShowEditor exited on a range check or failed before updating m_curRow.
        If Me.m_curRow <> e.Row Then
            Me.SetCurrentName(e.Row)
        End If

    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        Me.m_SpdMouseDownFlg = False
        ' The overlay of the cell being left is hidden before EnterCell shows one for the new
        ' cell.
        Me.HideEditor(True)

    End Sub

    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns do not scroll horizontally, so only an editor over a column at or after
        ' FrozenColumnCount needs moving.
        If Me.m_curEditor Is Nothing = False Then
            '隠している場合はリサイズしない
            If Me.m_curCol >= Me.spdMaster.ActiveSheet.FrozenColumnCount Then
                Me.ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        ' Lets Enter tell a mouse click from keyboard focus.
        Me.m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        ' Same rule as LeftChange, applied to frozen rows on vertical scrolling.
        If Me.m_curEditor Is Nothing = False Then
            '隠している場合はリサイズしない
            If Me.m_curRow >= Me.spdMaster.ActiveSheet.FrozenRowCount Then
                Me.ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' スプレッドシートエディタのポップアップ
    ''' </summary>
    ''' <param name="PI_Row">現在行</param>
    ''' <param name="PI_Col">現在列</param>
    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)
        Dim stErrMsg As String = ""

        Try
            ' An out-of-range cell, such as row -1 or any cell of an empty sheet, ends quietly;
            ' Finally then focuses whatever m_curEditor still holds, or the grid.
            If PI_Row < 0 _
                    Or PI_Row >= Me.spdMaster.ActiveSheet.RowCount _
                    Or PI_Col < 0 _
                    Or PI_Col >= Me.spdMaster.ActiveSheet.ColumnCount Then

                Exit Try
            End If

            If Me.m_curRow <> PI_Row Then
                '行が変わった場合、行情報を設定
                Me.SetCurrentName(PI_Row)
            End If

            ' For the same cell, position and ShowSetumei are skipped, but the editor is still
            ' rebuilt below, which ResizeEditor relies on when it calls this with unchanged
            ' m_curRow and m_curCol.
            If Me.m_curCol = PI_Col And Me.m_curRow = PI_Row Then
                '前回と同じ場合は処理をとばす
            Else
                Me.m_curCol = PI_Col
                Me.m_curRow = PI_Row


                '設定行の説明を表示する
                Me.ShowSetumei(PI_Row, PI_Col)

            End If

            ' エディタ非表示
            Me.m_curEditor = Nothing
            ' With m_curEditor cleared above, every early Exit Try below leaves no editor and
            ' Finally focuses the grid.
            Me.spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            If Me.spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                '追加?
                If MDL_M32_Main.m_kengenAdd = False Then
                    '追加権限がなければエディタは表示しない
                    Exit Try
                End If
            Else
                '編集?
                If MDL_M32_Main.m_kengenEdt = False Then
                    '編集権限がなければエディタは表示しない
                    Exit Try
                End If
                '編集権限があっても、得意先コードだけはショートカットによる編集の為、エディタ表示をしない
                If PI_Col = Me.m_cdCol Then
                    ' So the m_cdCol cell gets an editor only on rows whose m_trkCol text is
                    ' empty.
                    Exit Try
                End If
            End If

            'エディタのセット
            Me.SetEditor()

            ' When SetEditor assigns no editor for this cell, the grid keeps focus.
            If Me.m_curEditor Is Nothing Then
                Exit Try
            End If

            ' Values are loaded by editor type: CDec turns an empty numeric cell into 0 and throws
            ' on non-numeric text, which Catch reports; date text loses its slashes, so text of
            ' the form aaaa/bb/cc becomes aaaabbcc.
            If (TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcComboBox) = True Then
                'コンボの時は選択したままなのでセットしない
            ElseIf (TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcNumber) = True Then
                DirectCast(Me.m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf (TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcDateTime) = True Then
                DirectCast(Me.m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                Me.m_curEditor.Text = Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text

            End If
            ' These two combos skip the generic branch above but still take the cell text here;
            ' other GcComboBox editors keep their current selection.
            If Me.m_curEditor Is Me.cboItiranKeisyoNm OrElse Me.m_curEditor Is Me.cboItiranNyukinGrpKbn Then
                Me.m_curEditor.Text = Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The overlay is inset by 2 pixels on each side: a 100x20 cell at (50,30) gives an
            ' editor at (52,32) sized 96x16.
            Dim r As Rectangle = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, PI_Row, PI_Col)

            Me.m_curEditor.Top = r.Top + 2
            Me.m_curEditor.Left = r.Left + 2
            Me.m_curEditor.Width = r.Width - 4
            Me.m_curEditor.Height = r.Height - 4
            Me.m_curEditor.BringToFront()
            Me.m_curEditor.Show()
            Me.ActiveControl = Me.m_curEditor

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            stErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If stErrMsg <> "" Then
                MessageBox.Show(stErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Focus is always placed, even after an error, so either the editor or the grid ends
            ' up active.
            If Me.m_curEditor IsNot Nothing Then
                Me.ActiveControl = Me.m_curEditor
            Else
                Me.ActiveControl = Me.spdMaster
            End If

        End Try

    End Sub

    ''' <summary>
    ''' エディタのサイズを現在のセルに合わせる
    ''' </summary>
    Private Sub ResizeEditor()
        Dim r As Rectangle = SpdComm.GetCellRectangle(Me.spdMaster, Me.spdMaster.ActiveSheet, Me.m_curRow, Me.m_curCol)

        ' A rectangle with Left or Top at or below 0 is taken to mean the cell is not visible, and
        ' the overlay is hidden instead of moved.
        If r.Left <= 0 Or r.Top <= 0 Then
            Me.HideEditor(True)
            Exit Sub
        End If
        ' With no current editor, ShowEditor rebuilds one for the same cell, repeating the
        ' permission checks; since the cell is unchanged, it skips ShowSetumei.
        If Me.m_curEditor Is Nothing Then
            Me.ShowEditor(Me.m_curRow, Me.m_curCol)
            Exit Sub
        End If

        ' Uses the same 2-pixel inset as ShowEditor, so both placements match.
        Me.m_curEditor.Top = r.Top + 2
        Me.m_curEditor.Left = r.Left + 2
        Me.m_curEditor.Width = r.Width - 4
        Me.m_curEditor.Height = r.Height - 4

    End Sub

End Class
