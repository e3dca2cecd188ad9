' Runs the list and individual panels of the site registration form and the overlay editing of the
' list grid spdMaster. ShowItiranPanel and ShowKobetuPanel each reset their panel, dock it to fill
' the form and hide the other one, then call SubChangeMode. SubChangeMode sets the F5–F11
' function-key buttons from the mode and the permission flags, and records the mode in m_mode.
' Inside the grid, EnterCell calls ShowEditor, which picks an editor through SetEditor and lays it
' over the cell. LeaveCell calls HideEditor, which writes the value back. Scroll and size events
' call ResizeEditor. Together these share m_curRow, m_curCol, m_curEditor and m_SpdMouseDownFlg.
Imports GrapeCity.Win.Editors

Partial Public Class GenbaRegistrationForm
    Inherits FRM_COM01_001

#Region "SubCangeMode"

    ''' <summary>
    ''' 画面モード変更処理
    ''' </summary>
    ''' <param name="PI_Mode">モード（MyMode）</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' ErrMsg holds either the bad-mode message or the exception text, and the Finally block
        ' shows it only when non-empty, so each call shows at most one message box.
        Dim ErrMsg As String = ""
        Try

            '画面モード別のボタン制御
            Select Case PI_Mode
                ' The error state hides both panels and disables every function key from F5 to
                ' F11, so no operation is possible until a panel is shown again.
                Case MyMode.InitErr
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '新規
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  '確定
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '一覧再表示
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  'ボタン名称
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '行挿入
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '行削除

                Case MyMode.ItiranInit                              '一覧初期表示完了
                    ' In list mode F8 is relabelled to switch to the individual view. btnHyoji and
                    ' F10 follow m_kengenHyj, and F11 follows m_kengenAdd.
                    btnF8.Text = "個別表示"
                    If m_kengenHyj Then
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '新規
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)    '確定（内部的に使用不可）   2013/10/17 変更
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '一覧再表示
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '個別表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) '行挿入
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '行挿入
                    End If
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)   '行削除
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '行削除
                    End If

                Case MyMode.ItiranChanged                           '一覧モード更新データあり
                    ' Only F5 is touched, and only while it is still disabled, so later change
                    ' events leave it as the first one set it.
                    If btnF5.Enabled = False Then

                        ' F5 becomes usable if any one of the add, edit or delete flags is True.
                        ' For example, edit-only permission still enables it.
                        If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)        '新規（全て不可なら科目は使用や）   2013/10/17 追加
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '新規（全て不可なら科目は使用や）   2013/10/17 追加
                        End If

                    End If


                Case MyMode.KobetuInit                              '個別初期表示完了
                    ' Initial individual state: F8 switches back to the list, F5, F6, F7, F9 and
                    ' F11 are off, and only F10 depends on a permission flag.
                    btnF8.Text = "一覧表示"
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)          '新規：内部で使用不可       2013/10/17  変更
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)          '確定：使用不可             2013/10/17  変更
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)          '一覧再表示
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)            '一覧表示   2013/10/17 変更
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)          '削除
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       '行挿入：使用可                                 2013/10/17
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '行挿入：使用不可                               2013/10/17
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)         '行挿入（KG：rowinsert）コマンド指定で使用可    2013/10/17 変更


                Case MyMode.KobetuAdd                               '個別新規（常時新規モード）
                    ' In add mode F5 follows the add permission, F6 and F8 are usable, and F9
                    ' stays off whatever the delete permission is.
                    If m_kengenAdd = False Then                                                                         '2013/10/17 権限が新規ある時のみボタン使用可にする
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '新規                                2013/10/17
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)        '新規                                2013/10/17
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)            '確定使用可                          2013/10/17
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)          '一覧再表示（内部的に使用不可）      2013/10/17
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)            '一覧表示                             2013/10/17
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)          '削除（常時使用不可）                 2013/10/17
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       '行挿入                               2013/10/17
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '行挿入                               2013/10/17
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)         '行挿入（KG：rowinsert）コマンド指定で使用可    2013/10/17 変更

                Case MyMode.KobetuEdit                              '個別修正表示完了
                    ' In edit mode F9 follows the delete permission, F10 follows m_kengenHyj and
                    ' F11 follows m_kengenAdd.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)          '新規                                   2013/10/17
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)            '確定                                   2013/10/17
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)          '一覧再表示（内部的に使用不可）         2013/10/17
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)            '一覧表示                               2013/10/17
                    If m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)        '削除                                   2013/10/17
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除                                   2013/10/17
                    End If
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       '行挿入                                 2013/10/17
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '行挿入                                 2013/10/17
                    End If
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)       '行挿入（KG：rowinsert）コマンド指定で使用可 2013/10/17 変更
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '行挿入（KG：rowinsert）コマンド指定で使用可 2013/10/17 変更
                    End If

                Case MyMode.KobetuEditChanged                       '個別修正モード更新データあり
                    ' There is no Else branch, so without edit permission F5 keeps whatever state
                    ' it already had.
                    If btnF5.Enabled = False Then
                        If m_kengenEdt = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        End If
                    End If

                Case Else
                    ' An unknown mode only builds a message showing its numeric value; no button
                    ' is changed.
                    ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' Reached for every mode, including an unrecognised one, so m_mode takes PI_Mode
            ' unless an exception was thrown inside the Select.
            m_mode = PI_Mode
        Catch ex As Exception
            ' The StackTrace is built inside the Catch, so frame 0 is this method itself. The
            ' message therefore names this class and method, not the place where the exception was
            ' thrown.
            Dim stTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                stFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                stFrame.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "画面パネル表示/非表示"
    '*******************************************************
    '　機能：一覧パネル表示処理
    '　引数：なし
    '　戻値：0：成功、-255：エラー
    '*******************************************************
    Private Function ShowItiranPanel() As Integer
        Dim ErrMsg As String = ""
        ' Result stays at -255 unless every step up to the end of the Try completes.
        Dim Result As Integer = -255

        Try


            '初期画面の状態
            m_curTaisyo = enmTaisyo.Itiran
            ' Every function key is turned off first while the list is rebuilt. ItiranInit below
            ' turns them back on, so an exception in between leaves them off.
            SubChangeMode(MyMode.InitErr)

            'スプレッドの初期化処理
            spdMaster.ActiveSheetIndex = 0

            '応急対処
            radSearchNm.Checked = True

            ' Clears the search conditions and the current-row name shown above the grid.
            txtJoken.Text = ""
            lblCurrentName.Text = ""
            '2013.10.02 一覧画面　追加メニューの初期化追加

            txtFindTokskCd.Text = ""
            lblFindTokskRm.Text = ""
            txtFindAdr.Text = ""
            txtFindTel.Text = ""
            ' Both usage-category filters start checked.
            chkFindSiyoKbnOnTeisi.Checked = True
            chkFindSiyoKbnOff.Checked = True


            ' Every overlay editor is hidden so none is left floating over the emptied grid.
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranStr.Visible = False
            cboItiranCombo.Visible = False
            txtItiranYmd.Visible = False

            'スプレッドの初期化
            spdMaster.ActiveSheet.RowCount = 0
            ' The SetActiveCell calls below address row 0, so the grid must hold at least one row
            ' after RowCount is set to 0.
            SpdAddRow()

            ' Activating column 5 with Top/Left scrolls the grid to its top-left corner.
            ' Activating column 1 with Nearest then moves the cursor without scrolling again.
            spdMaster.ActiveSheet.SetActiveCell(0, 5)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' With m_curRow at -1, the next ShowEditor or EnterCell sees a row change and
            ' refreshes the current name and the description.
            m_curRow = -1

            'パネル表示切替
            pnl1.Dock = DockStyle.Fill
            ' Only the visible panel is docked to Fill, so the two panels never compete for the
            ' form area.
            pnl1.Visible = True

            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None


            '更新権限があれば、追加行と削除押下時に移動するコントロール設定
            Me.ActiveControl = txtFindTokskCd

            'ボタンの状態設定
            SubChangeMode(MyMode.ItiranInit)

            ' Set only when the Try runs to the end.
            Result = 0

        Catch ex As Exception
            Dim stTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                stFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                stFrame.GetMethod().Name

            ' After a failure both panels are hidden and the function keys are disabled.
            SubChangeMode(MyMode.InitErr)
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return Result
    End Function


    '*******************************************************
    '　機能：個別パネル表示処理
    '　引数：取引先CD
    '　戻値：0：成功、-255：エラー
    '*******************************************************
    Private Function ShowKobetuPanel(ByVal PI_TokskCd As String _
                             , ByVal PI_GenbaCd As String) As Integer

        Dim ErrMsg As String = ""
        Dim Result As Integer = -255

        Try

            ' Trimming makes a code of only spaces count as empty in the genba-code check below.
            PI_TokskCd = Trim(PI_TokskCd)
            PI_GenbaCd = Trim(PI_GenbaCd)
            '初期画面の状態
            m_curTaisyo = enmTaisyo.Individual

            'コントロールの表示、スプレッドの状態を初期化
            KobetuInitContorl()

            '２カナ変換
            ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(KanaBox, CType(0, ReadingStringOutputMode)))

            'パネル表示切替
            pnl1.Visible = False
            ' The list panel is undocked and hidden before the individual panel fills the form.
            pnl1.Dock = DockStyle.None


            pnlKobetu.Dock = DockStyle.Fill
            pnlKobetu.Visible = True

            ' Focus starts on the customer code so the user can type it directly.
            Me.ActiveControl = txtTokskCd

            '表示項目の設定
            txtTokskCd.Text = ""

            ' The customer name label is cleared so no name from an earlier record stays next to
            ' an empty code.
            lblTokskRm.Text = ""


            ' The customer code is editable again in case an earlier record left it read-only.
            txtTokskCd.ReadOnly = False

            ' The individual-mode button state is set before the code is filled in, so anything
            ' CdCheck triggers runs with those buttons in place.
            SubChangeMode(MyMode.KobetuInit)

            txtTokskCd.Text = PI_TokskCd
            ' The condition below reads txtTokskCd.Text again after CdCheck, so the genba lookup
            ' goes ahead only if the text is still non-empty after the check.
            txtTokskCd.CdCheck()

            '取引先CDと現場CDからのF8呼び出しの場合は続けて現場を表示
            If txtTokskCd.Text <> "" AndAlso PI_GenbaCd <> "" Then
                ' Focus is moved to txtCd first so the simulated key press below matches what a
                ' user would do by hand.
                Me.ActiveControl = txtCd
                txtCd.Text = PI_GenbaCd

                ' A synthetic Enter on txtCd runs the same lookup as pressing Enter. For example,
                ' (" 001 ", "05") becomes "001" and "05", then opens site 05 of customer 001.
                txtCd_KeyDown(txtCd, New KeyEventArgs(Keys.Enter))
            End If


            ' Reached only when no exception occurred.
            Result = 0

        Catch ex As Exception
            Dim stTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                stFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                stFrame.GetMethod().Name

            ' Any failure while switching leaves both panels hidden and the function keys
            ' disabled.
            SubChangeMode(MyMode.InitErr)
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return Result

    End Function

#End Region

#Region "一覧・個別切替処理"

    '2013.09.30 一覧表示時の処理を切り出し
    Private Sub btnHyoji_Click(sender As System.Object, e As System.EventArgs) Handles btnHyoji.Click
        ' The list display itself is handled in FncShowItiran.
        FncShowItiran()
    End Sub

    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick
        ' Double-clicking the list code editor does the same as pressing F8.
        SubF8Syori()
    End Sub

    ''-----------------------------------------------------------------------------------------------------
    ''   機能：ｽﾌﾟﾚｯﾄﾞのｶｰｿﾙがセル結合された1列目にある時、F8で現場情報へ行く。
    ''   とりあえず対面で必要なのでコピーする。結合化された1列目であることは、content列の空文字チェック
    ''   で判定できるためそそこから飛ぶ列へ遷移する
    ''-----------------------------------------------------------------------------------------------------
    Private Sub spdMaster_CellDoubleClick(sender As System.Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick
        ' Only columns 2 to 4 jump, and only when column 22 is non-empty. SetEditor uses the same
        ' column-22 test, so rows with column 22 empty get an editor in columns 2 and 4 instead of
        ' jumping.
        If (e.Column >= 2 AndAlso e.Column <= 4) AndAlso spdMaster.ActiveSheet.Cells(e.Row, 22).Text <> "" Then     'DOUBLE CLICKが未結合列、含む結合列であれば
            SubF8Syori()
        End If
    End Sub
#End Region

#Region "スプレッドイベント"
    '*******************************************************
    '　機能：ボタンがクリックされた時の処理
    '*******************************************************
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        ' A button click counts as a user change: the row is coloured and the list enters its
        ' changed mode, which can enable F5.
        SetLineBackColor(e.Row) 'ユーザーによる変更あり
        SubChangeMode(MyMode.ItiranChanged)
    End Sub
    '*******************************************************
    '　機能：カラム幅が変更された時の処理
    '*******************************************************
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' Keeps the overlay editor aligned with its cell after a column is resized.
        ResizeEditor()
    End Sub
    '*******************************************************
    '　機能：行高さが変更された時の処理
    '*******************************************************
    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ' Keeps the overlay editor aligned with its cell after a row is resized.
        ResizeEditor()
    End Sub


    '*******************************************************
    '　機能：スプレッドにFOCUSがあたった時の処理
    '*******************************************************
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter

        ' When the grid was entered by a mouse click, focus stays with the grid and the clicked
        ' cell's EnterCell places the editor. When it was entered by keyboard, focus goes straight
        ' to the visible, enabled overlay editor.
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        ' The flag is cleared after each entry so it only ever describes the entry in progress.
        m_SpdMouseDownFlg = False    '他の項目からタブなどで移動してきた時はFalse

        ' Refreshes the description for the remembered cell on every entry into the grid.
        ShowSetumei(m_curRow, m_curCol)
    End Sub
    '*******************************************************
    '　機能：セルにFOCUSがあたった時の処理
    '*******************************************************
    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False    '他の項目からタブなどで移動してきた時はFalse
        ' ShowEditor sets m_curRow to e.Row for in-range cells, so the check below fires only when
        ' ShowEditor left m_curRow unchanged.
        ShowEditor(e.Row, e.Column)
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If
    End Sub
    '*******************************************************
    '　機能：キー制御処理
    '　説明：一覧画面でキーが押された時の処理です。
    '*******************************************************
    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        ' All list-key handling is done in FncItiranKeyDown.
        FncItiranKeyDown(sender, e)
    End Sub

    '*******************************************************
    '　機能：セルからフォーカスが離れる時の処理
    '*******************************************************
    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False    '他の項目へタブなどで移動する時はFALSE
        ' Writes the editor's value back into the cell and hides the editor before the active cell
        ' changes.
        HideEditor(True)
    End Sub
    '*******************************************************
    '　機能：列がスクロールされた時の処理
    '*******************************************************
    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns do not move on a horizontal scroll, so the editor is realigned only when
        ' the current column lies past them.
        If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub
    '*******************************************************
    '　機能：（スプレッド上で？）マウスボタンが押された時の処理
    '*******************************************************
    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        ' Checked in spdMaster_Enter to tell a mouse entry from a keyboard entry.
        m_SpdMouseDownFlg = True    'SPREADのフォーカスフラグ表示。マウスクリックならTure
    End Sub
    '*******************************************************
    '　機能：行がスクロールされた時の処理
    '*******************************************************
    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        ' Frozen rows do not move on a vertical scroll, so the editor is realigned only when the
        ' current row lies below them.
        If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

#End Region

#Region "編集コントロール処理"

    '*******************************************************
    '　機能：セルに編集コントロールを表示する処理
    '　引数：PI_Row、PI_Col：表示するセルの位置
    '*******************************************************
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim ErrMsg As String = ""
        Try

            ' An out-of-range cell, such as row -1 after the list is reset, exits at once. The
            ' Finally block still runs and focuses the previous editor, if one remains, or the
            ' grid.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then Exit Sub
            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If
            ' The description is refreshed only when the row or column actually changes.
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row

                ShowSetumei(PI_Row, PI_Col)
            End If
            ' Cleared before the permission checks so that any early exit below leaves no editor,
            ' and Finally then focuses the grid.
            m_curEditor = Nothing

            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' An empty m_trkCol cell marks a row not yet saved, which needs add permission. A
            ' saved row needs edit permission, and its code column is never edited.
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False = True Then Exit Sub             '新規追加権限がない場合は終了（権限信じすぎ）
            Else
                If m_kengenEdt = False Then Exit Sub                    '修正権限がない場合は終了（権限信じすぎ）
                If PI_Col = m_cdCol Then Exit Sub                       'コードの時は何もしない
            End If

            ' SetEditor picks the editor from m_curRow and m_curCol, which are already set to this
            ' cell.
            SetEditor()                                                 'コードセル用の編集コントロールを返す

            If m_curEditor Is Nothing Then Exit Sub

            ' Comboboxes get no value copied in. Each other editor type gets the cell content in
            ' its own form.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                'コンボの時は値を設定しない（予期しない値が格納されているケースがある）
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' CDec turns an empty cell (Nothing) into 0. Non-numeric content throws and is
                ' reported by the Catch.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                ' Slashes are removed before the text is given to the date editor. For example,
                ' yyyy/MM/dd becomes yyyyMMdd.
                CType(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The editor is inset 2 pixels on every side. A 100x20 cell at (50,30) gives an editor
            ' at (52,32) that is 96x16.
            Dim rectCell As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            With rectCell
                m_curEditor.Top = .Top + 2
                m_curEditor.Left = .Left + 2
                m_curEditor.Width = .Width - 4
                m_curEditor.Height = .Height - 4
            End With

            m_curEditor.Show()

        Catch ex As Exception
            Dim stTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                stFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                stFrame.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Runs even after an early exit or an error, so focus always ends on either the editor
            ' or the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If

        End Try
    End Sub

    '*******************************************************
    '　機能：編集コントロールのサイズを指定されたセルの大きさに合わせます
    '*******************************************************
    Private Sub ResizeEditor()
        ' Works on the remembered cell, not on the grid's active cell.
        Dim rectCell As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        With rectCell
            ' A cell whose left or top edge is at or before 0 counts as scrolled out of view, so
            ' the editor is hidden and its value written back.
            If .Left <= 0 Or .Top <= 0 Then
                HideEditor()
            Else
                If m_curEditor Is Nothing Then
                    ' With no editor, ShowEditor is called to create one again, which re-runs the
                    ' range and permission checks.
                    ShowEditor(m_curRow, m_curCol)
                Else
                    ' The editor is placed as in ShowEditor, so it tracks the cell after a scroll
                    ' or resize.
                    m_curEditor.Top = .Top + 2
                    m_curEditor.Left = .Left + 2
                    m_curEditor.Width = .Width - 4
                    m_curEditor.Height = .Height - 4
                End If
            End If
        End With
    End Sub

    '*******************************************************
    '　機能：セルに表示する編集コントロールをセットします
    '*******************************************************
    Private Sub SetEditor()

        ' A cell that is not editable never gets an editor.
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' Columns 5 to 19 share txtItiranStr. It is reconfigured each time by copying MaxLength,
        ' ImeMode and Format from the matching field on the individual panel, so list input keeps
        ' the same limits.
        Select Case m_curCol
            Case 2      '取引先CDで被った取引先名表示時
                ' The customer code gets an editor only when column 22 of the row is empty, the
                ' same test used for double-click jumps.
                If spdMaster.ActiveSheet.Cells(m_curRow, 22).Text = "" Then
                    ' The code box is pointed at the customer master before use.
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    m_curEditor = txtItiranMstCd
                Else
                    m_curEditor = Nothing
                End If

            Case 4      '現場CD
                If spdMaster.ActiveSheet.Cells(m_curRow, 22).Text = "" Then
                    ' The site code likewise gets an editor only when column 22 is empty.
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If

            Case 5      '現場名
                With txtNm1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
                '２カナ
                txtItiranKm.Text = ""
                ' Only the two name columns clear txtItiranKm and route the IME reading of the
                ' input into it.
                ImeComp.SetReadingStringOutput(txtItiranStr, New ReadingStringOutput(txtItiranKm, CType(0, ReadingStringOutputMode)))

            Case 6      '現場名２
                With txtNm2
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
                '２カナ
                txtItiranKm.Text = ""
                ' Same reading-output wiring as the first name column.
                ImeComp.SetReadingStringOutput(txtItiranStr, New ReadingStringOutput(txtItiranKm, CType(0, ReadingStringOutputMode)))

            Case 7      '備考
                With txtRm
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' Remarks column uses txtRm's input settings.
                m_curEditor = txtItiranStr

            Case 8      'フリガナ
                With KanaBox
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' Reading column uses KanaBox's input settings.
                m_curEditor = txtItiranStr

            Case 9    '郵便番号
                With txtPostNo
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' Postal code column uses txtPostNo's input settings.
                m_curEditor = txtItiranStr

            Case 10    '住所１
                With txtAdr1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' First address column uses txtAdr1's settings.
                m_curEditor = txtItiranStr

            Case 11    '住所２
                With txtAdr2
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' Second address column uses txtAdr2's settings.
                m_curEditor = txtItiranStr

            Case 12    '御担当者
                With txtGotantou
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' Contact person column uses txtGotantou's settings.
                m_curEditor = txtItiranStr

            Case 13 To 15   '電話番号

                With txtTel1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' All three phone columns take txtTel1's settings.
                m_curEditor = txtItiranStr

            Case 16 To 18 'メールアドレス

                With txtMail1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' All three mail columns take txtMail1's settings.
                m_curEditor = txtItiranStr

            Case 19    '会社備考

                With txtBikou
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                ' Company remarks column uses txtBikou's settings.
                m_curEditor = txtItiranStr

            Case 21   '区分コンボボックス
                ' The combo list is rebuilt for this row and column before the combobox is used as
                ' the editor.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo

            Case Else
                ' Column 20, column 22 and any column not listed get no editor.
                m_curEditor = Nothing
        End Select

    End Sub

    '*******************************************************
    '　機能：現在表示中の編集コントロールを非表示にする処理
    '　引数：PI_SpdFocus：スプレッドにフォーカスを設定する場合は指定です
    '*******************************************************
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim ErrMsg As String = ""
        Try
            ' With no editor shown there is nothing to write back or hide.
            If m_curEditor Is Nothing Then Exit Sub
            ' The value is written back into the cell before the editor is hidden, so the cell
            ' reflects the edit.
            CellUpdateFromEditor()

            ' Focus moves to the grid before Hide so that focus never stays on a hidden control.
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()

            If PI_SpdFocus Then
                Me.ActiveControl = spdMaster
            End If

            ' Clearing the reference tells ShowEditor, ResizeEditor and spdMaster_Enter that no
            ' editor is shown.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim stTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                stFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                stFrame.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region



End Class
