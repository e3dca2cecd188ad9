' Drives the supplier list screen: it shows help text for focused controls, fills and moves the
' inline editors laid over the spdMaster grid, and loads the list on a background worker. The
' grid's edited cell is held in m_curRow and m_curCol. SetItiranCboList and the key handling set
' or read that pair, and the reference-lookup handler relies on it to know which row and column to
' fill. Loading runs in two stages: FncShowItiran checks for unsaved edits, locks the form and
' clears the grid, then bgWorkerHyoji_DoWork builds the search conditions and fetches rows into
' m_sirskData. Each routine catches its own exceptions and reports them in the same warning box.
Imports System.Windows.Forms
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

'/ ----------------------------------------------------------
'/ 機能      : 仕入先一覧用フォーム
'/
'/ 機能説明  : 仕入先一覧用フォーム
'/
'/ ----------------------------------------------------------
Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

#Region "        変数定義"
#End Region


    ''' <summary>
    ''' Runs whenever a function button or list filter control gets focus, and writes a one-line
    ''' help text for that control into lblSetumei; the control is picked by its Name, so renaming a
    ''' control silently drops its help text.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter,
        btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter,
        btnF12.Enter, btnHyoji.Enter, cboItiranJigyou.Enter, radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter, txtJoken.Enter
        '-----------------------------------------------------------------------
        '機能：ファンクションボタン、一覧の絞込条件のエンター
        '
        '引数：sender：自身を指すオブジェクト
        '　　：e　　　：イベント
        '-----------------------------------------------------------------------
        Select Case DirectCast(sender, Control).Name
            Case "btnF5" : lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6" : lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            ' F7 has no help text, so the label is cleared rather than left showing the previous
            ' control's text.
            Case "btnF7" : lblSetumei.Text = ""
            ' Built from the button's current caption, so the help follows whatever display mode
            ' F8 is showing; with a caption of "X" the label reads "【X】表示方法をXに変更します".
            Case "btnF8" : lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9" : lblSetumei.Text = "【削除】表示中の仕入先を削除します"
            Case "btnF10" : lblSetumei.Text = "【印刷、出力】仕入先の印刷、エクセル出力、テキスト出力します"
            Case "btnF11" : lblSetumei.Text = "【複写】現在選択中の仕入先を新規仕入先に複写します"
            Case "btnF12" : lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
                                '一覧
            Case "cboItiranJigyou" : lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd" : lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm" : lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm" : lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken" : lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji" : lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"

            ' Every control in the Handles list has its own case, so this branch only runs if a
            ' handler is added without a matching case.
            Case Else : lblSetumei.Text = ""


        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the shared grid combo editor for the cell at PI_Row, PI_Col and preselects the
    ''' entry matching the grid's stored value, so the editor opens on the current choice.
    ''' </summary>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        '-----------------------------------------------------------------------
        '機能：コンボボックスの内容をセットする
        '
        '引数：PI_Row, PI_Col
        '-----------------------------------------------------------------------
        Dim r_ErrPos As String = ""
        ' Left Nothing by the office and SimeTypeNm cases and by any column not listed, so the
        ' shared fill loop below adds nothing for them.
        Dim wk_data As List(Of MstDef.gtypValList) = Nothing

        Try

            ' Recording the position here is what later lets the key handler and the reference
            ' lookup know which cell is being edited.
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' Cleared first because one combo control serves every list column, so items from the
            ' last column must not carry over.
            cboItiranCombo.Items.Clear()
            Select Case m_curCol
                Case enmCol.JigyouRm     '事業所
                    ' The office choices are copied item by item from cboJigyou, keeping each
                    ' item's Tag as the stored value.
                    For w_Ix As Integer = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(cboJigyou.Items(w_Ix).Text, cboJigyou.Items(w_Ix).Tag)
                    Next

                Case enmCol.GenkakeFlNm     '現価計上区分
                    wk_data = MDL_M42_Main.m_listGenkakeFl

                Case enmCol.TesuuryoFlNm     '手数料計上区分
                    wk_data = MDL_M42_Main.m_listTesuuryoFl

                Case enmCol.ChuPrnFlNm     '注文書への印刷区分
                    wk_data = MDL_M42_Main.m_listChuPrnFl

                Case enmCol.SirskSyubetuNm     '仕入先種別
                    wk_data = MDL_M42_Main.m_listSirskSyubetu

                Case enmCol.SimeTypeNm     '顧客コード
                    ' This column gets a two-entry list instead of a master list: its current cell
                    ' text with value "0", then "変更、確認" with value "1".
                    cboItiranCombo.AddList(spdMaster.ActiveSheet.ActiveCell.Text, "0")
                    cboItiranCombo.AddList("変更、確認", "1")

                Case enmCol.KngHsuFlNm     '金額端数処理区分
                    wk_data = MDL_M42_Main.m_listKngHsuFL

                Case enmCol.TaxProcFlNm     '仕入先計上区分
                    wk_data = MDL_M42_Main.m_listTaxProcFl

                Case enmCol.TaxHsuFlNm     '消費税課税区分
                    wk_data = MDL_M42_Main.m_listTaxHsuFl

                Case enmCol.TkaSyuruiNm     '手数料課税区分
                    wk_data = MDL_M42_Main.m_listTkaSyurui

                Case enmCol.SiyoKbnNm     '使用区分
                    wk_data = MDL_M42_Main.m_listSiyoKbn

                Case enmCol.OyaFlNm     '仕入先使用区分
                    wk_data = MDL_M42_Main.m_listSihSiyoKbn

                Case enmCol.FbFlNm     'FB
                    wk_data = MDL_M42_Main.m_listFbFl

                Case enmCol.FbKozaSyuNm     '預金種類
                    wk_data = MDL_M42_Main.m_listFbKozaSyu

                Case enmCol.FbTakoFlNm     '他振込区分
                    wk_data = MDL_M42_Main.m_listFbTakoFl

                Case enmCol.FbTesuryoFlNm     '振込手数料負担区分
                    wk_data = MDL_M42_Main.m_listFbTesuryoFl

                Case enmCol.FbFuriHouFlNm     '振込方法区分
                    wk_data = MDL_M42_Main.m_listFbFuriHouFl

            End Select

            ' Each master list entry becomes one combo item, with nm as the shown text and value
            ' as the stored value.
            If wk_data IsNot Nothing Then
                For ix As Integer = 0 To wk_data.Count - 1
                    cboItiranCombo.AddList(wk_data(ix).nm, wk_data(ix).value)
                Next
            End If

            ' The match uses the text of the cell one column to the left of the edited cell, so
            ' each list column must sit directly right of the column holding its stored value.
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method where the error was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            r_ErrPos = ex.Message & vbCrLf & vbCrLf & _
                       st.GetMethod.ReflectedType.ToString & vbCrLf & _
                       st.GetMethod.Name
        Finally
            ' r_ErrPos stays empty unless the Catch ran, so the warning box appears only on an
            ' error.
            If r_ErrPos <> "" Then
                MessageBox.Show(r_ErrPos, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends key events from every inline grid editor, including the number box's arrow-key event,
    ''' to the shared grid navigation routine; its return value is not used here.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtItiranMstCd.KeyDown, txtItiranStr.KeyDown, txtItiranCd.KeyDown,
        txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranDate.KeyDown,
        cboItiranCombo.KeyDown,
        cboItiranKeisyoNm.KeyDown,
        txtItiranYayoiHjo.KeyDown,
        txtItiranBugyoTorisk.KeyDown,
        txtItiranDaijinHjo.KeyDown


        '一覧のキーDOWN
        FncItiranKeyDown(sender, e)

    End Sub
    ''' <summary>
    ''' 一覧の編集中にTabキーで一覧の次のコントロールへ移動する処理
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Mid(name, 1, 9) takes the first nine characters, exactly the length of "txtItiran" and
        ' "cboItiran", so this matches any inline grid editor whatever follows the prefix.
        If (Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran") Or
           (Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran") Then
            If keyData = Keys.Tab Then
                ' Tab leaves the grid for the next tab stop after spdMaster, searching nested
                ' controls and wrapping around, instead of stepping to the next cell.
                Me.SelectNextControl(spdMaster, True, True, True, True)
                ' Returning True marks Tab as consumed, so the default dialog handling does not
                ' move focus a second time.
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        Else
            Return MyBase.ProcessDialogKey(keyData)

        End If

    End Function

    ''' <summary>
    ''' Moves the inline editor around the grid from the keyboard: each move hides the editor on the
    ''' old cell, then opens it on the new one. Only unmodified keys act. Returning e.Handled gives
    ''' True only when the key was used for a move.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, e As KeyEventArgs) As Boolean
        '-----------------------------------------------------------------------
        '機能：一覧のキーDOWN処理
        '
        '引数：e　　　：KeyEventArgsオブジェクト
        '
        '戻り値：True:キー処理済　False:未処理
        '-----------------------------------------------------------------------
        Dim r_Row As Integer
        Dim r_Col As Integer
        Dim r_ErrPos As String = ""

        Try
            '■Dropダウン時は処理を抜ける
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            ' Every branch that moves sets e.Handled first, so the editor control does not also
            ' act on the key.
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True

                        ' The editor on the old cell is hidden before ShowEditor opens the next
                        ' one.
                        HideEditor(True)

                        ' Finding the cell after m_curRow and m_curCol is left to
                        ' SpdComm.SubSearchNextCell, which returns the target in r_Row and r_Col.
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, r_Row, r_Col)
                        ShowEditor(r_Row, r_Col)

                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番上ならなにもしない
                        If m_curRow = 0 Then
                            ' Exit Try skips the move and leaves e.Handled False, so the editor
                            ' keeps its normal Up behaviour.
                            Exit Try
                        End If

                        e.Handled = True

                        HideEditor(True)

                        r_Row = m_curRow - 1
                        r_Col = m_curCol
                        ShowEditor(r_Row, r_Col)
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '一番下ならなにもしない
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            ' The last row is RowCount - 1; on a 10-row sheet that is row 9, so
                            ' Down does nothing there.
                            Exit Try
                        End If

                        e.Handled = True

                        HideEditor(True)

                        r_Row = m_curRow + 1
                        r_Col = m_curCol
                        ShowEditor(r_Row, r_Col)
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '左端ならなにもしない
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        ' Left only leaves the cell when the caret sits at position 0 with nothing
                        ' selected, so inside text it still moves the caret; for combos and other
                        ' senders there is no caret check.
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
                        End If

                        e.Handled = True

                        HideEditor(True)

                        r_Row = m_curRow
                        r_Col = m_curCol
                        ' Scans leftward for the nearest visible column; from column 5 with
                        ' columns 4 and 3 hidden it lands on 2, and with none visible r_Col stays
                        ' on the current column, reopening the same cell.
                        For ix As Integer = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(ix).Visible = True Then
                                r_Col = ix
                                Exit For
                            End If
                        Next

                        ShowEditor(r_Row, r_Col)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '右端ならなにもしない
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        If TypeOf sender Is GcTextBox Then
                            With DirectCast(sender, GcTextBox)
                                ' Right leaves the cell only with the caret after the last
                                ' character and no selection; with text "ABC" that means
                                ' SelectionStart = 3.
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
                        End If

                        e.Handled = True

                        HideEditor(True)

                        r_Row = m_curRow
                        r_Col = m_curCol
                        ' Scans rightward for the nearest visible column, using the same rule as
                        ' the leftward scan.
                        For ix As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(ix).Visible = True Then
                                r_Col = ix
                                Exit For
                            End If
                        Next
                        ShowEditor(r_Row, r_Col)
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '左端ならなにもしない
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
                        End If

                        e.Handled = True

                        HideEditor(True)

                        r_Row = m_curRow
                        ' Home opens the editor on column 1 of the same row, not column 0.
                        r_Col = 1

                        ShowEditor(r_Row, r_Col)
                    End If

                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '右端ならなにもしない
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
                        End If

                        e.Handled = True

                        HideEditor(True)

                        r_Row = m_curRow
                        ' End opens the editor on a fixed column index that does not depend on
                        ' ColumnCount.
                        r_Col = 90
                        ShowEditor(r_Row, r_Col)
                    End If

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            r_ErrPos = ex.Message & vbCrLf & vbCrLf & _
                       st.GetMethod.ReflectedType.ToString & vbCrLf & _
                       st.GetMethod.Name
        Finally
            If r_ErrPos <> "" Then
                MessageBox.Show(r_ErrPos, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Branches left by Exit Try return whatever e.Handled already held, normally False.
        Return e.Handled
    End Function

    ''' <summary>
    ''' Runs after a code is picked in the reference lookup opened from the grid's code editor, and
    ''' copies the lookup's name into the display column of the same row; which name field is used
    ''' depends on m_curCol.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) _
        Handles txtItiranMstCd.SansyoSelected
        '-----------------------------------------------------------------------
        '機能：参照を開いた後の処理
        '
        '引数：sender:呼出し元オブジェクト
        '　　：Cd　　:選択されたコード
        '
        '戻り値：なし
        '-----------------------------------------------------------------------
        Dim wk_sv As FarPoint.Win.Spread.SheetView

        wk_sv = spdMaster.ActiveSheet

        Select Case m_curCol
            Case enmCol.EigTntCd : wk_sv.Cells(m_curRow, enmCol.EigTntRm).Text = txtItiranMstCd.m_Rm
            Case enmCol.SirskBnrCd : wk_sv.Cells(m_curRow, enmCol.SirskBnrNm).Text = txtItiranMstCd.m_Rm
            ' The account column takes m_Nm1, while the other cases take m_Rm.
            Case enmCol.KozaCd : wk_sv.Cells(m_curRow, enmCol.KozaNm).Text = txtItiranMstCd.m_Nm1
            Case enmCol.SousaiTokskCd : wk_sv.Cells(m_curRow, enmCol.SousaiTokskCd).Text = txtItiranMstCd.m_Rm
        End Select

        wk_sv = Nothing

    End Sub
#Region "        一覧表示"

    ''' <summary>
    ''' 一覧を表示する
    ''' </summary>
    ''' <returns> 0:正常
    '''          それ以外：エラー</returns>
    Private Function FncShowItiran() As Integer
        ' Starts the list load and returns 0 once the background worker is running, not once rows
        ' are loaded; -255 means the user cancelled or starting failed.
        Dim r_ErrPos As String = ""
        Dim r_Ret As Integer = -255

        Try

            ' An enabled F5 button is the sign of unsaved edits, so the user must confirm
            ' discarding them first.
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？",
                                    "仕入先登録",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    ' On No, the editor reopens on the active cell, so the user can carry on
                    ' editing where they were.
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Return r_Ret
                End If
            End If

            FK01.FK01_WriteOpeLog("一覧表示", "事業所コード: " & cboItiranJigyou.Text)

            HideEditor(True)

            lblSetumei.Text = ""

            ' The form stays disabled with a wait cursor while the worker runs, so the filters
            ' cannot change under the search.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' Rows are removed before the search starts, so old rows never show beside new
            ' results.
            spdMaster.ActiveSheet.RowCount = 0
            lblCurrentName.Text = ""

            ' If the worker is still busy, RunWorkerAsync throws and the Catch below restores the
            ' form.
            bgWorkerHyoji.RunWorkerAsync()


            r_Ret = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            r_ErrPos = ex.Message & vbCrLf & vbCrLf & _
                       st.GetMethod.ReflectedType.ToString & vbCrLf & _
                       st.GetMethod.Name
            ' The worker never started, so the form is unlocked and the progress display stopped
            ' here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If r_ErrPos <> "" Then
                MessageBox.Show(r_ErrPos, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After a failure the screen is switched to the InitErr mode.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return r_Ret

    End Function


    ''' <summary>
    ''' Runs on the worker thread: it resets the supplier search conditions, fills them from the
    ''' office combo and the filter text box, then fetches matching suppliers into m_sirskData. The
    ''' status code goes to e.Result, which the worker hands on when the work completes.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgWorkerHyoji.DoWork
        '-----------------------------------------------------------------------
        '機能：一覧の取得処理
        '
        '引数：ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs
        '
        '戻値：なし
        '
        '備考：BackgroundWorkerを使った非同期処理
        '-----------------------------------------------------------------------
        Dim r_ErrPos As String = ""

        Try
            ' Set to -255 first, so an exception before the fetch still leaves an error code as
            ' the result.
            e.Result = -255
            Dim rs As Integer = -255

            With MDL_M42_Main.m_clsSirsk.m_Joken
                ' Initialize runs first so that conditions from the previous search do not carry
                ' over.
                Call .Initialize()

                ' A blank Tag leaves JigyouCd unset, so suppliers of every office are searched.
                If CStr(cboItiranJigyou.SelectedItem.Tag).Trim <> "" Then
                    .JigyouCd = CStr(cboItiranJigyou.SelectedItem.Tag)
                End If


                '検索キーの抽出
                Me.Invoke(New MethodInvoker(Sub() txtJoken.Text = Trim(txtJoken.Text)))
                ' Empty filter text adds no partial-match condition. Code and kana come from their
                ' radio buttons; every other case, including no button checked, searches by name.
                If txtJoken.Text <> "" Then
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If
                End If

            End With

            '表示する仕入先を抽出
            rs = MDL_M42_Main.m_clsSirsk.GetSirsk(m_sirskData, r_ErrPos)
            ' Whatever status GetSirsk returns, including any error code, becomes the worker's
            ' result.
            e.Result = rs

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            r_ErrPos = ex.Message & vbCrLf & vbCrLf & _
                       st.GetMethod.ReflectedType.ToString & vbCrLf & _
                       st.GetMethod.Name
        Finally
            If r_ErrPos <> "" Then
                MessageBox.Show(r_ErrPos, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, _
                                              e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bgWorkerHyoji.ProgressChanged
        '-----------------------------------------------------------------------
        '機能：プログレスバーの表示処理
        '
        '引数：ByVal sender As System.Object, _
        '      ByVal e As System.ComponentModel.ProgressChangedEventArgs
        '
        '戻値：なし
        '-----------------------------------------------------------------------

    End Sub


#End Region

End Class
