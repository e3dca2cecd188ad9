' Loads category master records into a FarPoint Spread sheet after background workers finish, then
' manages one floating input control laid over the active cell. The completion handlers check the
' worker result and the three permission flags, pick a column layout from m_curTaisyo (8 columns
' for most targets, 9 for BillingDetailCategory, 13 for Gotantou), write the rows, apply styles
' and cell locks, and land on row 0. After that, grid events drive ShowEditor, HideEditor and
' ResizeEditor, which share m_curRow, m_curCol and m_curEditor. They rely on the m_*Col index
' fields written by the completion handlers, so a layout must be set before any cell is edited.
Imports MiteRio.BillingDetailCategoryStore
Imports FarPoint.Win.Spread

Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

#Region "定数"
    ' スプレッドのセルにセットするスタイル名
    ' ※ マスタサンプル画面 で指定されているものと合わせる

#End Region

#Region "メンバー変数"

    ' データ格納用リスト
    ' 処理対象（画面表示項目の変更に関わる）

    ' Spread 関連

#End Region

#Region "その他イベント"

    ''' <summary>
    ''' Runs on the UI thread after the display worker finishes. It turns the worker's e.Result into
    ''' either the error mode or a filled grid in Init mode.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
         Handles bgWorkerHyoji.RunWorkerCompleted

        ' ==========================================================================
        ' 機能：表示スレッド スレッドの終了
        ' 引数：sender ：
        '       e  ............. e.result
        '            <0 ：ｴﾗｰ（DoWork 引数 e.result と同値）
        '             0 ：正常
        ' 備考：
        ' ==========================================================================

        ' バックグラウンドで処理終了 + スレッド終了イベント
        Dim strMSG As String = ""
        ' Every Exit Sub inside this Try still runs the Finally block, so the form is re-enabled
        ' and the progress display ends on every path.
        Try
            ' ------------------------------------------------------------
            ' 終了パラメータチェック
            ' ------------------------------------------------------------
            If CInt(e.Result) < 0 Then
                ' 初期時エラーの為、画面を終了

                Call SubChangeMode(MyMode.InitErr)

                ' strMSG is still empty here, so the Finally block shows no extra message on this
                ' path.
                FK01_FncToTopGamenEx(Me.Handle, strMSG)

                Exit Sub

            End If


            ' ------------------------------------------------------------
            ' 後処理
            ' ------------------------------------------------------------
            pnl1.Visible = True


            ' 権限チェック
            ' ---------------------------------------------------------------------
            If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                ' With none of view, edit or delete permission, the data columns are neither laid
                ' out nor filled.
                MessageBox.Show("権限がないのでデータを表示できません", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Skip2 lies after SpdAddRow, so this path adds no last row. The Gotantou handler
                ' jumps to a label before it instead.
                GoTo Skip2
            End If

            '請求名番帳以外の処理
            If m_curTaisyo = enmTaisyo.BillingDetailCategory Then
                ' BillingDetailCategory has its own 9-column layout and data list, so it bypasses
                ' the Select below.
                Dim ret As Integer = Me.ShowItiran_SeiqMeiBnr()
                ' A failure exits before SubChangeMode(Init). The callee has already shown its own
                ' message.
                If ret < 0 Then Exit Sub
                ' The jump also skips SpdAddRow, so this layout gets no appended last row here.
                GoTo Skip2
            End If

            ' 取得したデータをスプレッドに表示
            ' ------------------------------------------------------------------
            Select Case m_curTaisyo
                ' Every case below uses the same column indices (change 0, delete 1, code 2, name
                ' 3, registered date 4, counter 7) and 8 columns. Only the MaxLength of the two
                ' shared text boxes differs.
                Case enmTaisyo.CustomerCategory
                    txtItiranCd.MaxLength = 4
                    txtItiranNm.MaxLength = 10
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
                Case enmTaisyo.ShiiresakiCategory
                    txtItiranCd.MaxLength = 4
                    txtItiranNm.MaxLength = 10
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
                Case enmTaisyo.ItemCategory1, enmTaisyo.ItemCategory2, enmTaisyo.ItemCategory3
                    txtItiranCd.MaxLength = 4
                    txtItiranNm.MaxLength = 40
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
                Case enmTaisyo.SeibiBnr
                    txtItiranCd.MaxLength = 4
                    txtItiranNm.MaxLength = 40
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
                Case enmTaisyo.Haitatu, enmTaisyo.ReturnType
                    txtItiranCd.MaxLength = 4
                    txtItiranNm.MaxLength = 4
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
                Case enmTaisyo.EstimateRemark
                    txtItiranCd.MaxLength = 3
                    txtItiranNm.MaxLength = 32
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
                Case enmTaisyo.Remark
                    txtItiranCd.MaxLength = 7
                    txtItiranNm.MaxLength = 40
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
                Case enmTaisyo.Tani
                    txtItiranCd.MaxLength = 3
                    txtItiranNm.MaxLength = 4
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
                Case enmTaisyo.Keisyo
                    txtItiranCd.MaxLength = 3
                    txtItiranNm.MaxLength = 4
                    Me.m_chgCol = 0
                    Me.m_delCol = 1
                    Me.m_cdCol = 2
                    Me.m_nmCol = 3
                    Me.m_trkCol = 4
                    Me.m_cntCol = 7
                    _sheet.ColumnCount = 8
            End Select

            ' Rows match the loaded list exactly. With an empty list the style and fill block is
            ' skipped and only SpdAddRow adds a row.
            _sheet.RowCount = m_bnrData.Count

            '名称の幅
            Select Case m_curTaisyo
                ' Sets the name column width per target: 55 for Tani and Keisyo, 310 for the item,
                ' SeibiBnr and Remark targets, 230 for EstimateRemark, and 95 for any other
                ' target.
                Case enmTaisyo.Tani, enmTaisyo.Keisyo
                    _sheet.Columns(m_nmCol).Width = 55
                Case enmTaisyo.ItemCategory1, enmTaisyo.ItemCategory2, enmTaisyo.ItemCategory3
                    _sheet.Columns(m_nmCol).Width = 310
                Case enmTaisyo.SeibiBnr
                    _sheet.Columns(m_nmCol).Width = 310
                Case enmTaisyo.EstimateRemark
                    _sheet.Columns(m_nmCol).Width = 230
                Case enmTaisyo.Remark
                    _sheet.Columns(m_nmCol).Width = 310
                Case Else
                    _sheet.Columns(m_nmCol).Width = 95
            End Select

            ' スプレッドにデータ表示
            If _sheet.RowCount <> 0 Then
                ' スタイル設定

                ' 削除チェック列
                _sheet.Cells(0, m_delCol, _sheet.RowCount - 1, m_delCol).StyleName = C_STYLENAME_DELCHK

                ' その他すべての列
                _sheet.Cells(0, m_delCol + 1, _sheet.RowCount - 1, _sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT


                ' 登録順列
                _sheet.Cells(0, m_cntCol, _sheet.RowCount - 1, m_cntCol).StyleName = C_STYLENAME_INTEGER

                ' The styles above are applied in order: the TEXT range also covers the counter
                ' column, so the INTEGER style must come after it to win. The loop then writes
                ' fixed indices 2 to 7, which match m_cdCol, m_nmCol, m_trkCol and m_cntCol for
                ' these layouts. Column 0 stays empty until a cell edit marks the row.
                For i As Integer = 0 To m_bnrData.Count - 1
                    _sheet.SetValue(i, 2, m_bnrData(i).CD)
                    _sheet.SetValue(i, 3, m_bnrData(i).NM)

                    ' ShowEditor and SetEditor treat rows whose column 4 text is empty as new
                    ' rows, so a loaded row must carry its TRK_YMD here.
                    _sheet.SetValue(i, 4, m_bnrData(i).TRK_YMD)
                    _sheet.SetValue(i, 5, m_bnrData(i).MNT_YMD)
                    _sheet.SetValue(i, 6, m_bnrData(i).INPMAN_RM)
                    _sheet.SetValue(i, 7, m_bnrData(i).CNTER)

                Next


                ' セルロック方式を変える（セル属性方式）
                If SetSpdCellLock(0, _sheet.RowCount - 1, strMSG) < 0 Then
                    ' セル制御エラー
                    Exit Sub
                End If

            End If

            ' 最後の行を追加
            If SpdAddRow() < 0 Then
                ' A failed row append leaves the screen out of Init mode. The Finally block still
                ' re-enables the form.
                Exit Sub
            End If

' Reached normally, after a permission failure, or after the BillingDetailCategory layout has been
' filled.
Skip2:

            ' Row 0 is selected only if the grid has at least one row.
            If _sheet.RowCount > 0 Then

                ' 最初のアクティブセルを設定
                _sheet.SetActiveCell(0, Me.m_nmCol)
                ' Moving to the name column first with Top/Left scrolls the sheet to its top-left
                ' corner before the focus settles on the delete column.
                Me.spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                ' Column 1 is the delete checkbox. SetEditor gives it no editor, so focus stays on
                ' the grid itself.
                _sheet.SetActiveCell(0, Me.m_delCol)
                Me.spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                ' ShowEditor updates m_curRow and m_curCol to (0, delete column), which later grid
                ' events rely on.
                ShowEditor(0, Me.m_delCol)

                ' 説明表示
                ShowSetumei(0, m_delCol)    ' メッセージ表示
            End If

            ' モード変更（初期画面）
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception

            ' Frame 0 of a fresh StackTrace is this handler itself, so the message names this
            ' method rather than where the exception was thrown.
            Dim objTrace As StackFrame = (New StackTrace()).GetFrame(0)
            strMSG = ex.Message & vbNewLine & vbNewLine & _
                 objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                 objTrace.GetMethod.Name

            ' After an exception the mode is not changed to Init. The message is shown by the
            ' Finally block.
            Exit Sub
        Finally
            ' Undoes the busy state on every exit path, both success and error.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Ani_ProgressRev1.EndDsp()

            ' One dialog covers both the exception text and any message filled in by
            ' SetSpdCellLock.
            If strMSG <> "" Then MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the grid with BillingDetailCategory rows. It returns 0 on success and keeps -255 on
    ''' any failure, which the caller treats as a reason to stop.
    ''' </summary>
    Private Function ShowItiran_SeiqMeiBnr() As Integer

        ' ==========================================================================
        ' 機能：一覧表示（請求名番帳）
        ' 引数：
        ' 戻値：0 ：正常
        '      <0 ：ｴﾗｰ
        ' 備考：
        ' ==========================================================================

        ShowItiran_SeiqMeiBnr = -255


        ' Local to this function, so its message is shown here once and never repeated by the
        ' caller's Finally block.
        Dim strMSG As String = ""
        ' txtItiranCd.MaxLength is not set here and keeps whatever value was last assigned.
        Try

            ' 取得したデータをスプレッドに表示
            ' ------------------------------------------------------------------
            txtItiranNm.MaxLength = 10
            ' This layout puts a rental-aggregation checkbox in column 4. That shifts the
            ' registered date to 5 and the counter to 8, giving 9 columns.
            Me.m_chgCol = 0
            Me.m_delCol = 1
            Me.m_cdCol = 2
            Me.m_nmCol = 3
            Me.m_trkCol = 5
            Me.m_cntCol = 8
            ' The name column width is not set in this path.
            _sheet.ColumnCount = 9


            ' Sized from m_Data_SeiqMeiBnrData, not m_bnrData.
            _sheet.RowCount = m_Data_SeiqMeiBnrData.Count


            ' スプレッドにデータ表示
            If _sheet.RowCount <> 0 Then
                ' スタイル設定

                ' 削除チェック列
                _sheet.Cells(0, m_delCol, _sheet.RowCount - 1, m_delCol).StyleName = C_STYLENAME_DELCHK

                ' その他すべての列
                _sheet.Cells(0, m_delCol + 1, _sheet.RowCount - 1, _sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                ' 登録順列
                _sheet.Cells(0, m_cntCol, _sheet.RowCount - 1, m_cntCol).StyleName = C_STYLENAME_INTEGER

                ' レンタル集計
                _sheet.Cells(0, 4, _sheet.RowCount - 1, 4).StyleName = C_STYLENAME_DELCHK


                ' Before this loop, column 4 gets the checkbox style after the broad TEXT range,
                ' so that style overrides TEXT there, just as INTEGER does for the counter.
                For i As Integer = 0 To m_Data_SeiqMeiBnrData.Count - 1
                    _sheet.SetValue(i, 2, m_Data_SeiqMeiBnrData(i).CategoryNo)
                    _sheet.SetValue(i, 3, m_Data_SeiqMeiBnrData(i).CategoryName)
                    ' Only a flag of exactly 1 shows as checked. Any other value, including 0,
                    ' shows as unchecked.
                    If m_Data_SeiqMeiBnrData(i).RENT_SYUKEI_FL = 1 Then
                        _sheet.SetValue(i, 4, True)
                    Else
                        _sheet.SetValue(i, 4, False)
                    End If

                    ' Column 5 is m_trkCol in this layout, so an empty RegisteredDate makes
                    ' ShowEditor treat the row as new.
                    _sheet.SetValue(i, 5, m_Data_SeiqMeiBnrData(i).RegisteredDate)
                    _sheet.SetValue(i, 6, m_Data_SeiqMeiBnrData(i).UpdatedDate)
                    _sheet.SetValue(i, 7, m_Data_SeiqMeiBnrData(i).INPMAN_RM)
                    _sheet.SetValue(i, 8, m_Data_SeiqMeiBnrData(i).CNTER)
                Next


                ' セルロック方式を変える（セル属性方式）
                If SetSpdCellLock(0, _sheet.RowCount - 1, strMSG) < 0 Then
                    ' セル制御エラー
                    GoTo EndSub
                End If
            End If

            ' The success code is set only after every row is written and the cell lock has
            ' succeeded.
            ShowItiran_SeiqMeiBnr = 0

            ' The Finally block still runs, so the form is re-enabled here as well as in the
            ' caller's Finally.
            Exit Function

        Catch ex As Exception
            ' Frame 0 is this function, so the message names ShowItiran_SeiqMeiBnr.
            Dim objTrace As StackFrame = (New StackTrace()).GetFrame(0)
            strMSG = ex.Message & vbNewLine & vbNewLine & _
                 objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                 objTrace.GetMethod.Name
            ' Leaving through the label keeps the return value at -255. The Finally block runs
            ' before the jump completes.
            GoTo EndSub

        Finally
            ' The caller's Finally repeats these same steps after this function returns.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Me.Ani_ProgressRev1.EndDsp()

            If strMSG <> "" Then MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

' Reached only on a failure, with the return value still -255.
EndSub:

        Exit Function

    End Function


    ''' <summary>
    ''' Runs on a worker thread and loads the Gotantou rows into m_gotantouData. The grid is filled
    ''' later by the completion handler on the UI thread.
    ''' </summary>
    Private Sub bgWorkerHyoji_Gotantou_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgWorkerHyoji_Gotantou.DoWork
        ' ==========================================================================
        ' 機能：表示スレッド
        ' 備考：
        '      スレッド処理の重い部分を実行、UI スレッドにするとストレスとなる処理を
        '      ここで実行します（DB 以外でも良いが）
        '      終了後の手続きは RunWorkerCompleted イベントで行う
        ' ==========================================================================

        Dim strMSG As String = ""

        ' Starting at -255 means any early exit or exception reaches the completion handler as a
        ' failure, which switches to InitErr.
        Try

            ' 処理対象で分岐
            ' --------------------------------------------------------------------------
            e.Result = -255   ' エラーで初期化（これでセット後リターンすればエラー）


            ' Control properties must be read on the thread that owns the form, so the text box is
            ' read through Me.Invoke rather than directly.
            Dim strTokskCd As String = CStr(Me.Invoke(New Func(Of String)(Function() txtTokskCd.Text)))
            ' A negative result leaves e.Result at -255 and m_gotantouData as GetGotantou left it.
            If m_clsGotantou.GetGotantou(strTokskCd, m_gotantouData, strMSG) < 0 Then
                ' ｴﾗｰメッセージは呼び出し側でセットされている
                Exit Sub
            End If

            '正常終了
            e.Result = 0

        Catch ex As Exception

            ' The exception is caught here, so the completion handler always receives a readable
            ' e.Result.
            Dim objTrace As StackFrame = (New StackTrace()).GetFrame(0)
            strMSG = ex.Message & vbNewLine & vbNewLine & _
                 objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                 objTrace.GetMethod.Name

        Finally

            ' This dialog is raised from the worker thread, not the UI thread.
            If strMSG <> "" Then MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Progress is not reported, so this handler is empty.
    ''' </summary>
    Private Sub bgWorkerHyoji_Gotantou_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bgWorkerHyoji_Gotantou.ProgressChanged
        ' ==========================================================================
        ' 機能：表示スレッド 経過表示
        ' 備考：必要なければ処理しません
        ' ==========================================================================
    End Sub

    ''' <summary>
    ''' Builds the 13-column Gotantou grid from m_gotantouData once the worker has finished.
    ''' </summary>
    Private Sub bgWorkerHyoji_Gotantou_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
         Handles bgWorkerHyoji_Gotantou.RunWorkerCompleted

        ' ==========================================================================
        ' 機能：表示スレッド スレッドの終了
        ' 引数：sender ：
        '       e  ............. e.result
        '            <0 ：ｴﾗｰ（DoWork 引数 e.result と同値）
        '             0 ：正常
        ' 備考：
        ' ==========================================================================

        ' バックグラウンドで処理終了 + スレッド終了イベント
        Dim strMSG As String = ""
        ' Exit Sub inside the Try still runs the Finally block, which re-enables the form and ends
        ' the progress display.
        Try
            ' ------------------------------------------------------------
            ' 終了パラメータチェック
            ' ------------------------------------------------------------
            If CInt(e.Result) < 0 Then
                ' 初期時エラーの為、画面を終了

                Call SubChangeMode(MyMode.InitErr)

                ' As in the other completion handler, strMSG is empty here, so no dialog follows.
                FK01_FncToTopGamenEx(Me.Handle, strMSG)

                Exit Sub

            End If


            ' ------------------------------------------------------------
            ' 後処理
            ' ------------------------------------------------------------
            pnl1.Visible = True


            ' 権限チェック
            ' ---------------------------------------------------------------------
            If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                ' Here the data columns are skipped, but the jump target comes before SpdAddRow,
                ' so a last row is still added.
                MessageBox.Show("権限がないのでデータを表示できません", "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The column index fields are not updated on this path and keep their previous
                ' values.
                GoTo AddRow
            End If

            ' 取得したデータをスプレッドに表示
            ' ------------------------------------------------------------------
            txtItiranCd.MaxLength = 4
            ' SetEditor_Gotantou resets this length for each column, so 20 only holds until the
            ' first editor is chosen.
            txtItiranNm.MaxLength = 20
            ' Layout: 2 and 3 hold the customer code and name, 4 to 8 the Gotantou code, name,
            ' kana, phone and mail, then 9 registered date, 10 maintained date, 11 input person,
            ' 12 counter.
            Me.m_chgCol = 0
            Me.m_delCol = 1
            ' Because m_cdCol is 4, ShowEditor keeps the Gotantou code column locked on
            ' already-registered rows.
            Me.m_cdCol = 4
            Me.m_nmCol = 5
            ' An empty column 9 marks a new row for ShowEditor and SetEditor_Gotantou.
            Me.m_trkCol = 9
            Me.m_cntCol = 12
            _sheet.ColumnCount = 13


            ' The style and fill block below runs only when at least one row was loaded.
            _sheet.RowCount = m_gotantouData.Count

            ' スプレッドにデータ表示
            If _sheet.RowCount <> 0 Then
                ' スタイル設定

                ' 削除チェック列
                _sheet.Cells(0, m_delCol, _sheet.RowCount - 1, m_delCol).StyleName = C_STYLENAME_DELCHK

                ' その他すべての列
                _sheet.Cells(0, m_delCol + 1, _sheet.RowCount - 1, _sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT


                ' 登録順列
                _sheet.Cells(0, m_cntCol, _sheet.RowCount - 1, m_cntCol).StyleName = C_STYLENAME_INTEGER

                ' Before this loop, the counter column is restyled after the TEXT range so its
                ' INTEGER style wins. Column indices in the loop are literal, matching the fields
                ' set above.
                For i As Integer = 0 To m_gotantouData.Count - 1
                    _sheet.SetValue(i, 2, m_gotantouData(i).TOKSK_CD)
                    _sheet.SetValue(i, 3, m_gotantouData(i).TOKSK_NM1)

                    _sheet.SetValue(i, 4, m_gotantouData(i).GOTANTOU_CD)
                    _sheet.SetValue(i, 5, m_gotantouData(i).GOTANTOU_NM)
                    _sheet.SetValue(i, 6, m_gotantouData(i).GOTANTOU_KM)
                    _sheet.SetValue(i, 7, m_gotantouData(i).TEL)
                    _sheet.SetValue(i, 8, m_gotantouData(i).MAIL)

                    _sheet.SetValue(i, 9, m_gotantouData(i).TRK_YMD)
                    _sheet.SetValue(i, 10, m_gotantouData(i).MNT_YMD)
                    _sheet.SetValue(i, 11, m_gotantouData(i).INPMAN_RM)
                    _sheet.SetValue(i, 12, m_gotantouData(i).CNTER)
                Next


                ' セルロック方式を変える（セル属性方式）
                If SetSpdCellLock_Gotantou(0, _sheet.RowCount - 1, strMSG) < 0 Then
                    ' セル制御エラー
                    Exit Sub
                End If

            End If

' Reached both after filling the rows and after a permission failure.
AddRow:

            ' 最後の行を追加
            If SpdAddRow() < 0 Then
                ' On failure the selection and the Init mode change are skipped.
                Exit Sub
            End If


            ' Same landing sequence as the other handler: first scroll to the top-left, then
            ' settle on the delete column of row 0.
            If _sheet.RowCount > 0 Then

                ' 最初のアクティブセルを設定
                _sheet.SetActiveCell(0, Me.m_nmCol)
                Me.spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                _sheet.SetActiveCell(0, Me.m_delCol)
                Me.spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                ShowEditor(0, Me.m_delCol)

                ' 説明表示
                ShowSetumei(0, m_delCol)    ' メッセージ表示
            End If

            ' モード変更（初期画面）
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception

            ' Frame 0 names this handler, not the frame where the exception was raised.
            Dim objTrace As StackFrame = (New StackTrace()).GetFrame(0)
            strMSG = ex.Message & vbNewLine & vbNewLine & _
                 objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                 objTrace.GetMethod.Name

            Exit Sub
        Finally
            ' Runs on every exit path, including the early Exit Sub statements above.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Ani_ProgressRev1.EndDsp()

            ' Shows either the exception text or a message filled in by SetSpdCellLock_Gotantou.
            If strMSG <> "" Then MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region "スプレッドイベント"
    ''' <summary>
    ''' Raised when a cell button such as a checkbox is clicked. Every click ends in Changed mode.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked

        ' 表示行の色指定
        If m_curTaisyo = enmTaisyo.Gotantou Then
            ' For Gotantou, any button column only triggers the row recolouring.
            Call SetLineBackColor_Gotantou()
        Else
            ' The delete checkbox recolours rows according to their delete state.
            If e.Column = Me.m_delCol Then
                ' 削除に応じた表示設定
                Call SetLineBackColor()
            Else
                ' 内容変更チェック
                Dim intRow As Integer
                ' Any other button column, such as the rental-aggregation checkbox, marks the row
                ' as changed.
                intRow = _sheet.ActiveRowIndex
                ' The header colour uses the active row index, while the change flag below uses
                ' m_curRow. ShowEditor normally keeps both on the same row.
                _sheet.RowHeader.Rows(intRow).BackColor = FK01.gcolorChangeRow
                ' Column 0 holds "1" for changed rows.
                _sheet.Cells(m_curRow, Me.m_chgCol).Value = "1"
            End If
        End If

        ' モード変更（データ変更あり）
        Call SubChangeMode(MyMode.Changed)

    End Sub


    ''' <summary>
    ''' Resizing a column moves the cell, so the overlaid editor must follow it.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' Same for row height. If the cell has no editor yet, ResizeEditor may create one through
    ''' ShowEditor.
    ''' </summary>
    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' Focus arriving by keyboard is forwarded to the visible, enabled editor so typing goes
    ''' straight into it.
    ''' </summary>
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        ' m_SpdMouseDownFlg is set by MouseDown and suppresses the forwarding for mouse-driven
        ' focus.
        If (m_SpdMouseDownFlg = False) AndAlso _
            (m_curEditor IsNot Nothing) AndAlso _
            (m_curEditor.Visible = True) AndAlso (m_curEditor.Enabled) Then
            Me.ActiveControl = m_curEditor
        End If
        ' The flag is cleared here and in EnterCell and LeaveCell, so it only affects the next
        ' focus change.
        m_SpdMouseDownFlg = False

        ' 説明
        ShowSetumei(m_curRow, m_curCol)     'メッセージ表示

    End Sub

    ''' <summary>
    ''' Each cell change passes through ShowEditor, which decides whether an editor appears.
    ''' </summary>
    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ' Called after LeaveCell has already hidden the previous cell's editor.
        ShowEditor(e.Row, e.Column)
    End Sub

    ''' <summary>
    ''' Key handling is delegated to FncItiranKeyDown.
    ''' </summary>
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Hiding the editor also writes its text back into the cell being left, through
    ''' CellUpdateFromEditor.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        ' The default argument returns focus to the grid.
        HideEditor()
    End Sub

    ''' <summary>
    ''' Horizontal scroll event. Only the editor position needs refreshing.
    ''' </summary>
    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange

        If Me.m_curEditor Is Nothing Then Exit Sub

        ' Frozen columns do not move when the sheet scrolls sideways, so their editor stays put.
        If m_curCol < _sheet.FrozenColumnCount Then Exit Sub

        ResizeEditor()

    End Sub

    ''' <summary>
    ''' Marks a mouse-driven focus change for the Enter handler.
    ''' </summary>
    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Vertical scroll event, handled like LeftChange.
    ''' </summary>
    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange

        If Me.m_curEditor Is Nothing Then Exit Sub

        ' Frozen rows stay in place during vertical scrolling.
        If m_curRow < _sheet.FrozenRowCount Then Exit Sub

        ResizeEditor()

    End Sub
#End Region

#Region "セル制御関連"


    ''' <summary>
    ''' Positions the input on a cell: it records the position, checks permissions, asks SetEditor
    ''' or SetEditor_Gotantou for a control, copies the cell text into it and overlays it. Leaves
    ''' m_curEditor Nothing when the cell is not editable.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' ==========================================================================
        ' 機能：エディタの表示（その列のエディタをセットしたうえで表示する）
        ' 引数：PI_Row、PI_Col：表示位置
        ' 注意：GridMasterSample005 にあるロジックを参考にしている
        ' 備考：取消や移動など、現在のエディタを隠す必要のあるメソッドは HideEditor() を
        '       呼び出さねばならない
        '       通常、ShowEditor() なだけであれば、HideEditor() は呼び出さなくてよい
        ' ==========================================================================
        Dim strMSG As String = ""

        ' Every Exit Sub below still passes through the Finally block, which sets focus.
        Try
            ' 該当行データなし
            If PI_Row < 0 Or _
               Me._sheet.RowCount <= PI_Row Or _
               PI_Col < 0 Or _
               Me._sheet.ColumnCount <= PI_Col _
            Then
                ' Out-of-range positions return before m_curEditor is cleared, so the Finally
                ' block focuses whatever editor is still current.
                Exit Sub
            End If

            ' 表示位置が、現在位置と異なる場合は、編集位置更新
            If (m_curCol <> PI_Col) Or _
               (m_curRow <> PI_Row) _
            Then
                ' The description text is refreshed only when the position actually changes.
                m_curCol = PI_Col
                m_curRow = PI_Row

                ' 説明表示処理
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' 現在のエディタ退避（基本、セルロックにする箇所はnothingを返す）
            m_curEditor = Nothing

            ' Scrolls just far enough to make the cell visible. GetCellRectangle later needs the
            ' cell on screen.
            _sheet.SetActiveCell(PI_Row, PI_Col)
            Me.spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '新規登録時
            If _sheet.Cells(PI_Row, Me.m_trkCol).Text = "" Then
                ' An empty registered-date cell means an unsaved row, so add permission applies
                ' instead of edit permission.
                If MDL_M21_Main.m_kengenAdd = False Then Exit Sub
            Else
                '変更時
                If MDL_M21_Main.m_kengenEdt = False Then Exit Sub
                ' On saved rows the code column is never editable, since the code identifies the
                ' record.
                If PI_Col = m_cdCol Then Exit Sub
            End If

            ' Only the Gotantou layout uses the 13-column editor mapping.
            If m_curTaisyo = enmTaisyo.Gotantou Then
                SetEditor_Gotantou()
            Else
                SetEditor()
            End If

            ' 描画
            If m_curEditor Is Nothing Then
                'エディタがセルロック（無効）の場合

                ' エディタ無効の場合、コントロールリサイズ処理は実行しない
                Exit Sub
            End If

            ' Combo boxes are not given the cell text.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox = False Then
                ' セル上の値をエディタにも入れる（文字入れ）
                ' ---------------------------------------------------------------------
                m_curEditor.Text = _sheet.Cells(PI_Row, PI_Col).Text
            End If

            ' ｾﾙのサイズ等々により、エディタの再設定
            Dim cRC As System.Drawing.Rectangle
            ' The control is inset 2 pixels on each side to keep the cell border visible. For
            ' example, a cell at (100, 40) sized 95 by 20 gives an editor at (102, 42) sized 91 by
            ' 16.
            cRC = SpdComm.GetCellRectangle(spdMaster, Me._sheet, PI_Row, PI_Col)
            m_curEditor.Top = cRC.Top + 2
            m_curEditor.Left = cRC.Left + 2
            m_curEditor.Width = cRC.Width - 4       ' 枠線分を除く
            m_curEditor.Height = cRC.Height - 4     ' 枠線分を除く

            'エディタを最前面に
            m_curEditor.BringToFront()
            ' BringToFront keeps the control above the grid, which would otherwise cover it.
            m_curEditor.Show()

            ' エディタにフォーカスを設定
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            ' The message names ShowEditor via frame 0 of a new stack trace.
            Dim objTrace As StackFrame = (New StackTrace()).GetFrame(0)
            strMSG = ex.Message & vbNewLine & vbNewLine & _
                 objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                 objTrace.GetMethod.Name

        Finally

            If strMSG <> "" Then MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Focus ends on the editor if one was chosen, otherwise on the grid, so keyboard input
            ' always has a target.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Repositions the current editor over m_curRow and m_curCol after a scroll or size change,
    ''' hiding it when the cell is off screen.
    ''' </summary>
    Private Sub ResizeEditor()
        ' ==========================================================================
        ' 機能：エディタ表示
        ' 備考：スプレッドのスクロール、セルのサイズ変更などが生じた場合に呼び出し
        '       対象セルの位置を計算し、エディタを移動する
        ' ==========================================================================
        Dim cRC As System.Drawing.Rectangle     ' 枠を含むサイズ

        ' 現在の（行,列）位置で、セルのサイズ、スプレッド上の位置（Pixel）
        ' ------------------------------------------------------------------------
        ' 画面外であると、rect.Empty となる（非表示部は画面外となる）
        cRC = SpdComm.GetCellRectangle(spdMaster, Me._sheet, m_curRow, m_curCol)

        ' 相対位置指定であるから、Empty の場合の入力者への導き方としては
        ' 左上位置で現在のセル値が見えるスクロール位置にした上で、解放するしかない
        If cRC.Left <= 0 Or _
           cRC.Top <= 0 _
        Then
            ' 非表示
            Call HideEditor()
            ' A rectangle with Left or Top at 0 or less, including an empty one, hides the editor
            ' and writes its value back. A cell drawn exactly at pixel 0 is treated the same way.
            Exit Sub
        End If

        ' With no editor, ResizeEditor tries a full ShowEditor instead, which may create one if
        ' the cell allows editing.
        If m_curEditor Is Nothing Then
            ' コントロールがない場合は表示
            Call ShowEditor(m_curRow, m_curCol)
            ' ShowEditor has already positioned the editor, so nothing more is needed here.
            Exit Sub
        End If

        ' 配置を行う
        ' （セルの領域内に設定、高さは ImeMode 入力用に枠を除いた高さ）
        ' ------------------------------------------------------------------------
        m_curEditor.Top = cRC.Top + 2
        ' Same 2-pixel inset as in ShowEditor.
        m_curEditor.Left = cRC.Left + 2
        m_curEditor.Width = cRC.Width - 4   ' 枠線分を除く
        m_curEditor.Height = cRC.Height - 4     ' 枠線分を除く

    End Sub

    ''' <summary>
    ''' Chooses the input control for the 8- and 9-column layouts by the literal column numbers 2
    ''' and 3. These equal m_cdCol and m_nmCol in those layouts.
    ''' </summary>
    Private Sub SetEditor()
        ' ==========================================================================
        ' 機能：エディタの出力
        ' 備考：GridMasterSample005 のロジックを基にしている
        '       Rws： 現在の行
        '       Col： 現在の列
        '       を与え、
        '       ・編集できない位置 → エディタはなし
        '       ・列 → エリア内に合わせたコントロールの調整は、ResizeEditor で行う
        ' ==========================================================================

        If SpdComm.GetCellState_Editable(_sheet, m_curRow, m_curCol) = False Then
            ' セルロック扱い
            ' --------------------------------------------------------------------------
            m_curEditor = Nothing
            Exit Sub
        End If

        ' セルの内容はロックされていないと判断（列単位で設定とする）
        ' -------------------------------------------------------------------------
        Select Case Me.m_curCol
            ' The code box is offered only on unsaved rows, where the registered-date column is
            ' still empty.
            Case 2
                If _sheet.Cells(m_curRow, Me.m_trkCol).Text = "" Then
                    Me.m_curEditor = Me.txtItiranCd
                Else
                    m_curEditor = Nothing
                End If

            ' Turns Japanese input to Hiragana before the name box takes focus.
            Case 3
                Me.txtItiranNm.ImeMode = ImeMode.Hiragana
                m_curEditor = Me.txtItiranNm

            ' Checkbox and date columns get no overlay control and are handled by their own cell
            ' types.
            Case Else
                ' その他の場合は、エディタを使用せず、各セルタイプに応じて適切な方法で入力を促す
                m_curEditor = Nothing

        End Select
    End Sub

    ''' <summary>
    ''' Chooses the input control for the 13-column Gotantou layout. txtItiranNm is shared across
    ''' columns 5 to 8, so its ImeMode and MaxLength are reset every time it is chosen.
    ''' </summary>
    Private Sub SetEditor_Gotantou()
        ' ==========================================================================
        ' 機能：エディタの出力
        ' 備考：GridMasterSample005 のロジックを基にしている
        '       Rws： 現在の行
        '       Col： 現在の列
        '       を与え、
        '       ・編集できない位置 → エディタはなし
        '       ・列 → エリア内に合わせたコントロールの調整は、ResizeEditor で行う
        ' ==========================================================================

        If SpdComm.GetCellState_Editable(_sheet, m_curRow, m_curCol) = False Then
            ' セルロック扱い
            ' --------------------------------------------------------------------------
            m_curEditor = Nothing
            Exit Sub
        End If

        ' セルの内容はロックされていないと判断（列単位で設定とする）
        ' -------------------------------------------------------------------------
        Select Case Me.m_curCol
            ' Customer code, only on unsaved rows.
            Case 2
                If _sheet.Cells(m_curRow, Me.m_trkCol).Text = "" Then
                    ' Points the shared code box at the Toksk master before it is used.
                    txtItiranTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    Me.m_curEditor = Me.txtItiranTanCd
                Else
                    m_curEditor = Nothing
                End If
            ' Gotantou code, also only on unsaved rows.
            Case 4
                If _sheet.Cells(m_curRow, Me.m_trkCol).Text = "" Then
                    Me.m_curEditor = Me.txtItiranCd
                    Me.txtItiranNm.MaxLength = 4
                Else
                    m_curEditor = Nothing
                End If
            ' Name column: Hiragana input, limited to 20 characters.
            Case 5
                Me.txtItiranNm.ImeMode = ImeMode.Hiragana
                txtItiranNm.MaxLength = 20
                Me.m_curEditor = Me.txtItiranNm

                txtItiranKm.Text = ""
                ' Clears the kana box, then routes the IME reading of the typed name into
                ' txtItiranKm as Hiragana.
                ImeComp.SetReadingStringOutput(txtItiranNm, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Hiragana))
            ' Kana column: Katakana input, limited to 20 characters.
            Case 6
                Me.txtItiranNm.ImeMode = ImeMode.Katakana
                txtItiranNm.MaxLength = 20
                Me.m_curEditor = Me.txtItiranNm
            ' Phone column: IME off, limited to 15 characters.
            Case 7
                Me.txtItiranNm.ImeMode = ImeMode.Off
                txtItiranNm.MaxLength = 15
                Me.m_curEditor = Me.txtItiranNm
            ' Mail column: IME off, limited to 50 characters.
            Case 8
                Me.txtItiranNm.ImeMode = ImeMode.Off
                txtItiranNm.MaxLength = 50
                Me.m_curEditor = Me.txtItiranNm
            Case Else
                ' その他の場合は、エディタを使用せず、各セルタイプに応じて適切な方法で入力を促す
                m_curEditor = Nothing

        End Select
    End Sub

    ''' <summary>
    ''' Writes the editor's value back into the cell and hides the overlay. m_curEditor is set to
    ''' Nothing, so later calls see that no editor is shown.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' ==========================================================================
        ' 機能：エディタの非表示
        ' 引数：PI_SpdFocus .... True ：スプレッドへフォーカス遷移
        ' 備考：移動や編集状態（Edit mode）の解除のため、スプレッドへのフォーカス遷移
        '       が行われる
        '       Sample005 では引数なし（マルチレコード ⇒ シングルレコードのサンプル）
        '       フォーカス遷移を行わない場合は、フォーカス設定により UI 制御が必要
        '       （または行移動などの後、直接キー入力がされる可能性があるのであれば、
        '         スプレッドへのフォーカス遷移を行う事)
        ' ==========================================================================

        Dim strMSG As String = ""

        ' Any exception is shown in one dialog from the Finally block.
        Try
            ' Nothing to write back or hide when the current cell has no editor.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If


            ' Editor から値をセルにセット
            ' -------------------------------------------------------------------
            CellUpdateFromEditor()

            ' この状態で たとえばコンボボックスで選択リストが表示されている場合は、
            ' 一旦 スプレッドへ通知し、処理を完了させないとならない
            ' （この後、Editor を非表示とし、完了が戻ってこないと、
            '   リスト処理中の状態のまま 残ってしまう）

            Me.ActiveControl = spdMaster


            ' 編集位置を隠す
            ' --------------------------------------------------------------------------
            m_curEditor.Hide()

            ' スプレッドアクティブ
            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster
            End If
            ' Clearing the field makes ResizeEditor call ShowEditor again, and makes LeftChange
            ' and TopChange skip repositioning.
            m_curEditor = Nothing

        Catch ex As Exception
            ' Frame 0 names HideEditor in the message.
            Dim objTrace As StackFrame = (New StackTrace()).GetFrame(0)
            strMSG = ex.Message & vbNewLine & vbNewLine & _
                 objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                 objTrace.GetMethod.Name

        Finally

            ' Reached on every path, including the early exit when there is no editor.
            If strMSG <> "" Then MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

#End Region

End Class
