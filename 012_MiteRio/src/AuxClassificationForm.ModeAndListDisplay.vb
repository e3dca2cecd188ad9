' Switches the auxiliary classification master shown in the Spread grid, sets the screen mode and
' function-key buttons, and sets which grid cells each row may edit based on add, edit and delete
' permissions. A radio button change first checks for unsaved input, since an enabled F5 button
' means there are edits. It then recolours the buttons and calls FncShowItiran_State, which sets
' the panels, m_curTaisyo and m_curSht. Except for item categories 2 and 3, it then calls
' FncShowItiran, which picks the sheet, clears the rows, disables the form and starts a background
' worker. bgWorkerHyoji_DoWork loads the chosen master into m_bnrData, or m_Data_SeiqMeiBnrData
' for billing detail categories. FncShowItiran_State must run before FncShowItiran, because the
' latter reads the m_curSht and m_curTaisyo it sets.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

#Region "コントロール"

#End Region

#Region "メンバー変数"

    'マスタデータ格納用

    '各マスタ用クラス

    '現在選択タイプ

    '行ステータス表示用の列番号

    '現在の画面状態

    '選択ラジオボタン
    'ラジオボタンコレクション
    'Spreadのシートビュー

#End Region

#Region "行ロック解除処理"
    ''' <summary>
    ''' Sets the edit state of the delete column and the edit columns for rows PI_FirstRow to
    ''' PI_LastRow. Only the first row's m_trkCol text is checked, so every row in the range is
    ''' treated like the first one; empty text marks a new, unregistered row. Returns 0 on success,
    ''' or -255 with PO_ErrMsg filled when an exception occurs.
    ''' </summary>
    Private Function SetSpdCellLock_Gotantou(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intColFrom As Integer
        Dim intColTo As Integer

        Const THIS_METHOD_NAME As String = "SetSpdCellLock_Gotantou"

        ' Preset to -255 so that leaving through the Catch reports failure; only the normal end
        ' sets 0.
        SetSpdCellLock_Gotantou = -255

        Try

            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' Or evaluates both sides, and either one is enough. A new row therefore always gets
            ' an editable delete column, even without delete permission; a registered row gets one
            ' only with m_kengenDel.
            If m_kengenDel = True Or _sheet.Cells(PI_FirstRow, m_trkCol).Text = "" Then
                '登録済みまたは新規行で権限有（権限有の場合は常に処理可能）
                '削除要権限行：処理開始列～終了列

                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.Editable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = False '背景色対応

            Else
                '登録済みで権限なし
                '削除要権限行：処理開始列～終了列

                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol, PI_LastRow, m_delCol, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(PI_FirstRow, m_delCol, PI_LastRow, m_delCol).Locked = True '背景色対応

            End If

            ' Add permission governs new rows and edit permission governs registered rows. Order
            ' matters: the whole span after the delete column is first made editable, then the
            ' calls below lock narrower ranges on top of it. Example: a registered row with edit
            ' permission ends with columns 2, 3 and 4 and m_trkCol to the last column locked. A
            ' new row with add permission ends with only column 3 and m_trkCol onward locked, so
            ' columns 2 and 4 stay editable.
            If (m_kengenAdd = True And _sheet.Cells(PI_FirstRow, m_trkCol).Text = "") Or (m_kengenEdt = True And _sheet.Cells(PI_FirstRow, m_trkCol).Text <> "") Then

                '編集要権限行：処理開始列～終了列
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol + 1, PI_LastRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip) '背景色対応

                ' Columns 2 and 4 can be typed only on rows not yet registered; once m_trkCol
                ' holds text they are locked.
                If (_sheet.Cells(PI_FirstRow, m_trkCol).Text <> "") Then

                    intColFrom = 2
                    intColTo = 2
                    SpdComm.SetCellState(_sheet, PI_FirstRow, intColFrom, PI_LastRow, intColTo, SpdComm.genmCellState.UnEditable_Skip)


                    intColFrom = 4
                    intColTo = 4
                    SpdComm.SetCellState(_sheet, PI_FirstRow, intColFrom, PI_LastRow, intColTo, SpdComm.genmCellState.UnEditable_Skip)

                End If

                ' Column 3 is locked in this branch whether or not the row is registered.
                intColFrom = 3
                intColTo = 3
                SpdComm.SetCellState(_sheet, PI_FirstRow, intColFrom, PI_LastRow, intColTo, SpdComm.genmCellState.UnEditable_Skip)

                ' Locks everything from the registration-status column to the last column. This
                ' overrides the tail of the editable range set above.
                intColFrom = m_trkCol
                intColTo = _sheet.ColumnCount - 1
                SpdComm.SetCellState(_sheet, PI_FirstRow, intColFrom, PI_LastRow, intColTo, SpdComm.genmCellState.UnEditable_Skip)

            Else
                '未登録（新規行）で権限無の場合、編集欄は全てロック
                '編集要権限行：処理開始列～終了列
                SpdComm.SetCellState(_sheet, PI_FirstRow, m_delCol + 1, PI_LastRow, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

            End If

            'ロック処理終了
            SetSpdCellLock_Gotantou = 0
            Exit Function

        Catch ex As System.Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its declaring
            ' type and method name; every Catch in this file builds its message the same way.
            Dim stTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stTrace.GetMethod().Name
            Exit Function
        End Try

    End Function
#End Region

#Region "画面初期化モード変更"
    ''' <summary>
    ''' 画面初期化モード変更
    ''' </summary>
    ''' <param name="PI_Mode">処理モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Const THIS_METHOD_NAME As String = "SubChangeMode"

        Dim strMsg As String = ""

        Try

            ' InitErr hides pnl1 and disables F5 to F11. Init shows the panel and enables only F6,
            ' F8 and F10. Changed may enable F5. Any other value only builds an error message, yet
            ' the code still falls through and stores it in m_mode.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    ' Item categories 2 and 3 need a parent code first, so the grid stays hidden
                    ' while txtHinBnrCd1 is blank after trimming.
                    If m_curTaisyo = enmTaisyo.ItemCategory2 Or m_curTaisyo = enmTaisyo.ItemCategory3 Then

                        If Trim(txtHinBnrCd1.Text) = "" Then
                            spdMaster.Visible = False
                        Else
                            spdMaster.Visible = True
                        End If

                    Else
                        spdMaster.Visible = True
                    End If

                    ' In Init mode F5 stays out of use, so nothing can be saved until a change
                    ' moves the screen to Changed mode.
                    pnl1.Visible = True

                    '保存可否
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)

                    'F6：一覧表示
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    'F7：追加
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    'F8：取消
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    'F9：複写
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    'F10：削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    'F11：月次指定
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Changed

                    ' Changed mode never disables F5; it enables it only when the user holds at
                    ' least one of the add, edit or delete permissions. The radio handler reads
                    ' this enabled F5 as a sign of unsaved input.
                    If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then

                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                ' The error text includes PI_Mode's numeric value; it is shown by the Finally
                ' block, not raised as an error.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & PI_Mode & "  " & _
                             "SubChangeModeプロシージャ"
            End Select

            'モード設定
            m_mode = PI_Mode
            Exit Sub

        Catch ex As System.Exception
            Dim stTrace As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + _
                     stTrace.GetMethod().ReflectedType.ToString() + vbCrLf + _
                     stTrace.GetMethod().Name
            Exit Sub

        Finally
            ' Finally runs after Exit Sub as well, so a message from either the invalid-mode
            ' branch or the Catch is shown once here.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "ラジオボタンイベント"
    ''' <summary>
    ''' One handler serves every classification radio button; the button's caption decides which
    ''' master is shown.
    ''' </summary>
    Private Sub radTaisyo1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles radSeibiBnr.CheckedChanged, SupplierClassRadio.CheckedChanged, CustomerClassRadio.CheckedChanged, _
                radTani.CheckedChanged, radKeisyo.CheckedChanged, _
                ProductClass1Radio.CheckedChanged, ProductClass2Radio.CheckedChanged, ProductClass3Radio.CheckedChanged, _
                radHaitatu.CheckedChanged, ReturnClassRadio.CheckedChanged, _
                radTekiyou.CheckedChanged, radMitTekiyo.CheckedChanged, radSeiqMeiBnr.CheckedChanged, radGotantou.CheckedChanged
        Const THIS_METHOD_NAME As String = "radTaisyo1_CheckedChanged"

        Dim strMsg As String = ""
        Dim strOkCancel As Boolean = False

        Try

            ' Checking one button raises CheckedChanged for the button being unchecked too; that
            ' event is dropped so the work runs only once, for the newly checked button.
            If CType(sender, RadioButton).Checked = False Then Exit Sub

            ' The grid editor is hidden before any dialog or list reload; the No path below shows
            ' it again at the active cell.
            HideEditor(True)

            Dim clkRad As RadioButton = CType(sender, RadioButton)

            '表示項目が変わる場合、未保存なら確認メッセージ出す
            If btnF5.Enabled = True Then
                '保存ボタンの状態

                If m_radTaisyo(m_curTaisyo) Is clkRad Then
                    'クリックされたのは現在のオプションボタンなら何もしない
                    Exit Sub
                Else
                    ' Another option was clicked while F5 is enabled, so there are edits that
                    ' would be lost and the user must confirm.
                    strOkCancel = True
                End If

                If strOkCancel = True Then
                    If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", _
                                      "補助分類登録", _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                        ' Re-checking the previous option raises CheckedChanged for it. That
                        ' nested call sees F5 still enabled and finds that the clicked button is
                        ' the current option, so it exits early. The screen keeps its current list
                        ' and the editor returns to the active cell.
                        m_radTaisyo(m_curTaisyo).Checked = True
                        ShowEditor(_sheet.ActiveRowIndex, _sheet.ActiveColumnIndex)
                        Exit Sub
                    End If
                End If
            End If

            'オプションボタンの色を設定する
            For ii As Integer = 0 To m_radTaisyo.Length - 1
                ' m_radTaisyo is indexed by enmTaisyo value, as m_radTaisyo(m_curTaisyo) shows.
                ' Only the clicked button gets m_colorSelected; all others are reset to the normal
                ' button colour.
                If m_radTaisyo(ii) Is clkRad Then
                    m_radTaisyo(ii).BackColor = m_colorSelected
                Else
                    m_radTaisyo(ii).BackColor = gcolorButtonBack
                End If
            Next ii

            'スプレッド、画面項目の表示状態を設定する

            Select Case clkRad.Text

                ' Dispatch matches the button's visible caption, so changing a caption needs a
                ' matching change here. Product category captions come from gstrHIN_BNR1 to
                ' gstrHIN_BNR3, and a caption matching no case only recolours the buttons.
                Case "得意先分類"
                    FncShowItiran_State(enmTaisyo.CustomerCategory)
                    FncShowItiran(enmTaisyo.CustomerCategory)

                Case "仕入先分類"
                    FncShowItiran_State(enmTaisyo.ShiiresakiCategory)
                    FncShowItiran(enmTaisyo.ShiiresakiCategory)

                Case gstrHIN_BNR1
                    FncShowItiran_State(enmTaisyo.ItemCategory1)
                    FncShowItiran(enmTaisyo.ItemCategory1)

                ' Item categories 2 and 3 only prepare the screen; no list is loaded until a
                ' parent code is entered.
                Case gstrHIN_BNR2
                    FncShowItiran_State(enmTaisyo.ItemCategory2)

                Case gstrHIN_BNR3
                    FncShowItiran_State(enmTaisyo.ItemCategory3)

                Case "整備分類"
                    FncShowItiran_State(enmTaisyo.SeibiBnr)
                    FncShowItiran(enmTaisyo.SeibiBnr)

                Case "配達区分"
                    FncShowItiran_State(enmTaisyo.Haitatu)
                    FncShowItiran(enmTaisyo.Haitatu)

                Case "返却区分"
                    FncShowItiran_State(enmTaisyo.ReturnType)
                    FncShowItiran(enmTaisyo.ReturnType)

                Case "見積摘要"
                    FncShowItiran_State(enmTaisyo.EstimateRemark)
                    FncShowItiran(enmTaisyo.EstimateRemark)

                Case "請求明細分類"
                    FncShowItiran_State(enmTaisyo.BillingDetailCategory)
                    FncShowItiran(enmTaisyo.BillingDetailCategory)

                Case "先方担当者"
                    FncShowItiran_State(enmTaisyo.Gotantou)
                    FncShowItiran(enmTaisyo.Gotantou)

                Case "摘要"
                    FncShowItiran_State(enmTaisyo.Remark)
                    FncShowItiran(enmTaisyo.Remark)

                Case "単位"
                    FncShowItiran_State(enmTaisyo.Tani)
                    FncShowItiran(enmTaisyo.Tani)

                Case "敬称"
                    FncShowItiran_State(enmTaisyo.Keisyo)
                    FncShowItiran(enmTaisyo.Keisyo)

            End Select


            Exit Sub

        Catch ex As System.Exception
            Dim stTrace As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stTrace.GetMethod().Name
            Exit Sub

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

#End Region


#Region "一覧表示用画面状態設定"
    ''' <summary>
    ''' Resets the item-category code inputs and the txtTokskCd code, shows the panel the target
    ''' needs, and records the target in m_curTaisyo and m_curSht. Returns 0 on success or -255
    ''' after an exception.
    ''' </summary>
    Private Function FncShowItiran_State(ByVal PI_Taisyo As enmTaisyo) As Integer
        Const THIS_METHOD_NAME As String = "FncShowItiran_State"
        Dim strMsg As String = ""

        FncShowItiran_State = -255

        Try

            txtHinBnrCd1.ReadOnly = False
            txtHinBnrCd2.ReadOnly = False
            txtHinBnrCd1.Text = ""
            lblHinBnrNm1.Text = ""
            txtHinBnrCd2.Text = ""
            lblHinBnrNm2.Text = ""
            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()

            Select Case PI_Taisyo

                Case enmTaisyo.ItemCategory2 '品分類2

                    ' Rows are cleared and the grid hidden so an earlier list does not stay
                    ' visible while the parent code is still empty.
                    _sheet.RowCount = 0
                    spdMaster.Visible = False

                    ActiveControl = txtHinBnrCd1
                    pnlHinBnr.Visible = True
                    ' Category 2 needs only the first parent code. Category 3 also shows the
                    ' second code field, because its load reads both txtHinBnrCd1 and
                    ' txtHinBnrCd2.
                    lblHinBnr2Title.Visible = False

                    txtHinBnrCd2.Visible = False
                    lblHinBnrNm2.Visible = False
                    pnlGotantou.Visible = False

                Case enmTaisyo.ItemCategory3 '品分類3
                    _sheet.RowCount = 0
                    spdMaster.Visible = False

                    ActiveControl = txtHinBnrCd1
                    pnlHinBnr.Visible = True
                    lblHinBnr2Title.Visible = True

                    txtHinBnrCd2.Visible = True
                    lblHinBnrNm2.Visible = True
                    pnlGotantou.Visible = False

                Case enmTaisyo.Gotantou
                    pnlHinBnr.Visible = False
                    pnlGotantou.Visible = True

                Case Else

                    pnlHinBnr.Visible = False
                    pnlGotantou.Visible = False

            End Select

            ' The sheet follows from the target: billing detail categories use BillingDetailSheet,
            ' Gotantou uses its own sheet, and every other target shares CategorySheet.
            ' FncShowItiran selects the sheet from m_curSht.
            m_curTaisyo = PI_Taisyo
            If m_curTaisyo = enmTaisyo.BillingDetailCategory Then
                m_curSht = SheetKind.BillingDetailSheet
            Else
                If PI_Taisyo = enmTaisyo.Gotantou Then
                    m_curSht = SheetKind.Gotantou
                Else
                    m_curSht = SheetKind.CategorySheet
                End If
            End If

            Return 0

        Catch ex As System.Exception
            Dim stTrace As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stTrace.GetMethod().Name

            ' The Catch re-enables the form, restores the cursor and stops the progress display,
            ' undoing what FncShowItiran sets before loading.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            Exit Function

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "一覧データ表示"
    ''' <summary>
    ''' 一覧データ表示
    ''' </summary>
    ''' <returns>
    ''' 0:成功
    ''' 0以外失敗
    ''' </returns>
    ''' <remarks></remarks>
    Private Function FncShowItiran(ByVal PI_Taisyo As enmTaisyo) As Integer

        Const THIS_METHOD_NAME As String = "FncShowItiran"

        Dim strMsg As String = ""

        ' Returns 0 as soon as the worker has started; the data itself arrives later, in the
        ' background worker.
        FncShowItiran = -255

        Try
            lblSetumei.Text = ""

            ' The form is disabled and the progress animation started before the worker runs, so
            ' the user cannot switch targets while a load is running. Only the Catch here undoes
            ' this.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'シートセット
            spdMaster.ActiveSheetIndex = m_curSht
            ' _sheet is the sheet every grid method in the form works on, so it must be reassigned
            ' whenever the active sheet index changes.
            _sheet = spdMaster.ActiveSheet

            '行を初期化
            _sheet.RowCount = 0

            ' m_curTaisyo, not the PI_Taisyo argument, chooses the worker: Gotantou has its own
            ' worker, and all other targets share bgWorkerHyoji.
            If m_curTaisyo = enmTaisyo.Gotantou Then
                Me.bgWorkerHyoji_Gotantou.RunWorkerAsync()
            Else

                ' BackgroundWorker.RunWorkerAsync throws InvalidOperationException if the worker
                ' is still busy; the Catch below then shows the message and re-enables the form.
                Me.bgWorkerHyoji.RunWorkerAsync()
            End If


            Return 0

        Catch ex As System.Exception
            Dim stTrace As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stTrace.GetMethod().Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            Exit Function

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "非同期処理"
    ''' <summary>
    ''' データ読込
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        ' Runs on a worker thread and fetches the master for m_curTaisyo into shared fields for
        ' later display.
        Const THIS_METHOD_NAME As String = "bgWorkerHyoji_DoWork"        'このメソッド名

        Dim strMsg As String = ""        'メッセージ文字列

        Try
            ' Preset to -255. Every loader that returns a negative value exits early and leaves
            ' this failure result, with its message in strMsg for the Finally block.
            e.Result = -255

            Select Case m_curTaisyo

                Case enmTaisyo.CustomerCategory
                    If m_clsTokskBnr.GetTokskBnr(m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.ShiiresakiCategory
                    If m_clsSirskBnr.GetSirskBnr(m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.ItemCategory1
                    ' Item category 1 is fetched at level "1" with empty parent codes. Levels "2"
                    ' and "3" pass one or two trimmed parent codes.
                    If m_clsHinBnr.GetHinBnr("1", m_bnrData, "", "", strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.ItemCategory2
                    ' Controls cannot be read directly from the worker thread, so the parent code
                    ' text is fetched on the UI thread through Me.Invoke.
                    If m_clsHinBnr.GetHinBnr("2", m_bnrData, _
                                            Trim(CStr(Me.Invoke(New Func(Of String)(Function() txtHinBnrCd1.Text)))), _
                                            "", strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.ItemCategory3
                    If m_clsHinBnr.GetHinBnr("3", m_bnrData, _
                                            Trim(CStr(Me.Invoke(New Func(Of String)(Function() txtHinBnrCd1.Text)))), _
                                            Trim(CStr(Me.Invoke(New Func(Of String)(Function() txtHinBnrCd2.Text)))), strMsg) < 0 Then
                        Exit Sub
                    End If


                Case enmTaisyo.SeibiBnr
                    If m_clsSeibiBnr.GetSeibiBnr(m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.Haitatu
                    ' Delivery and return categories share one loader; only the genmHaihenFl flag
                    ' differs.
                    If m_clsHaihen.GetHaihen(genmHaihenFl.UriHaitatu, m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.ReturnType
                    If m_clsHaihen.GetHaihen(genmHaihenFl.UriHenkyaku, m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.EstimateRemark
                    If m_clsMiTeki.GetMitTekiyo(m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If


                Case enmTaisyo.BillingDetailCategory
                    ' Billing detail categories fill m_Data_SeiqMeiBnrData rather than m_bnrData,
                    ' matching the separate sheet chosen for them.
                    If m_clsSeiqMeiBnr.GetSeiqMeiBnr(m_Data_SeiqMeiBnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.Remark
                    If m_clsTekiyou.GetTekiyou(m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.Tani
                    If m_clsTani.GetTani(m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

                Case enmTaisyo.Keisyo
                    If m_clsKeisyo.GetKeisyo(m_bnrData, strMsg) < 0 Then
                        Exit Sub
                    End If

            End Select


            ' Reached only when the selected loader did not report failure, or when m_curTaisyo
            ' matched no case, such as Gotantou.
            e.Result = 0 '成功の場合

        Catch ex As System.Exception
            Dim stTrace As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stTrace.GetMethod().ReflectedType.ToString() + vbCrLf + stTrace.GetMethod().Name

        Finally
            ' The message is shown both for a failure reported by a loader and for an exception
            ' caught here.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, _
                                              ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

#End Region


End Class
