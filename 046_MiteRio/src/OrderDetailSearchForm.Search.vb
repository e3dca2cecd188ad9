' Validates the search conditions on the order-detail search screen, runs the query on a
' BackgroundWorker, fills spd1_Main with the results and passes the rows the user picks back
' through OrderDetailSearch.m_SansyoInfo. SearchData drives a search: ErrCheck_Joken copies the
' inputs into m_JokenFk03JyuMei2, MakeSqlRead_FK03JyuMei2 builds m_sSql, then a fresh _dataSet is
' created and SearchWorker is started. DoWork fills _dataSet away from the UI thread and reports
' failure through e.Result and m_sBgErrMsg, and RunWorkerCompleted copies table 0 into the grid
' row by row. The form stays disabled from the start of SearchData until RunWorkerCompleted, or
' SearchData's own failure path, enables it again. SelectData relies on grid row N matching
' _dataSet.Tables(0) row N.
Option Strict On

Partial Class OrderDetailSearchForm
    Inherits System.Windows.Forms.Form

    '//============================================================================
    '// 機能      : 検索キー項目のエラーチェック
    '//             検索条件のフィールド値をm_JokenFk03JyuMei2に格納する
    '// 返り値    : 0       ： 正常
    '//             -255    ： エラー
    '//============================================================================
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Starts as the failure code, so every early Exit Function and the exception path return
        ' -255. Only reaching the end of the Try sets 0.
        ErrCheck_Joken = -255

        Try
            ' Both outputs are reset first, so on success the caller gets Nothing and an empty
            ' message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            'トリム
            txtTokskCd.Text = txtTokskCd.Text.Trim
            ' The text boxes are trimmed in place, so the user also sees the trimmed values, and
            ' the checks and copies below work on them.
            txtGenbaCd.Text = txtGenbaCd.Text.Trim
            txtGenbaNm_Like.Text = txtGenbaNm_Like.Text.Trim
            txtJyuNo.Text = txtJyuNo.Text.Trim
            txtSirskCd.Text = txtSirskCd.Text.Trim
            txtHinCd.Text = txtHinCd.Text.Trim
            txtHinNm_Like.Text = txtHinNm_Like.Text.Trim
            txtKanriNo_Like.Text = txtKanriNo_Like.Text.Trim
            txtBukaCd.Text = txtBukaCd.Text.Trim
            txtTanCd.Text = txtTanCd.Text.Trim
            txtTekiNm_Like.Text = txtTekiNm_Like.Text.Trim
            txtTokskTno.Text = txtTokskTno.Text.Trim
            txtKenmei_Like.Text = txtKenmei_Like.Text.Trim
            txtBikou_Like.Text = txtBikou_Like.Text.Trim
            txtInpmanCd.Text = txtInpmanCd.Text.Trim

            '日付範囲.未入力時なし 受注日
            If Trim(txtJyuYmd_Fr.Text) <> "" AndAlso Trim(txtJyuYmd_To.Text) <> "" Then
                ' A range is checked only when both ends are non-blank, so an open-ended range
                ' passes. The > is an ordinal string comparison, so it orders values correctly
                ' only when both boxes hold the same fixed-width format: as strings, "9" > "10" is
                ' true. On failure the focus goes to the To box.
                If txtJyuYmd_Fr.Text > txtJyuYmd_To.Text Then
                    PO_ErrMsg = "受注日の範囲指定が不正です。"
                    PO_FocusCtl = txtJyuYmd_To
                    Exit Function
                End If
            End If

            If Trim(txtJyuYmd_Fr.Text) <> "" AndAlso Trim(txtJyuYmd_To.Text) <> "" Then
                If txtJyuYmd_Fr.Text > txtJyuYmd_To.Text Then
                    PO_ErrMsg = "受注日の範囲指定が不正です。"
                    PO_FocusCtl = txtJyuYmd_To
                    Exit Function
                End If
            End If

            '日付範囲.未入力時なし 開始
            If Trim(txtStartYmd_Fr.Text) <> "" AndAlso Trim(txtStartYmd_To.Text) <> "" Then
                If txtStartYmd_Fr.Text > txtStartYmd_To.Text Then
                    PO_ErrMsg = "開始の範囲指定が不正です。"
                    PO_FocusCtl = txtStartYmd_To
                    Exit Function
                End If
            End If

            '日付範囲.未入力時なし 配達日
            If Trim(txtHaitYmd_Fr.Text) <> "" AndAlso Trim(txtHaitYmd_To.Text) <> "" Then
                If txtHaitYmd_Fr.Text > txtHaitYmd_To.Text Then
                    PO_ErrMsg = "配達日の範囲指定が不正です。"
                    PO_FocusCtl = txtHaitYmd_To
                    Exit Function
                End If
            End If

            'エラーがないならメンバー構造にフィールド値を移動
            m_JokenFk03JyuMei2.Initialize()
            ' The fields guarded by a combo index below are written only when a real item is
            ' chosen. Otherwise they keep whatever Initialize leaves in them.
            With m_JokenFk03JyuMei2
                '受注№
                .OrderNoFilter = txtJyuNo.Text
                '受注日
                .DEN_YMD_from = txtJyuYmd_Fr.Text                 'Trim不要(EmptyではなくnullとのCompareをしたい為)
                .SlipDateTo = txtJyuYmd_To.Text
                '得意先CD
                .TOKSK_CD = Trim(txtTokskCd.Text)
                '現場CD
                .GENBA_CD = Trim(txtGenbaCd.Text)
                '現場名
                .GENBA_NM_like = Trim(txtGenbaNm_Like.Text)
                '最終更新
                .LastChgYmd_from = txtLastChgYmd_Fr.Text

                '開始
                .START_YMD_from = txtStartYmd_Fr.Text
                .START_YMD_to = txtStartYmd_To.Text
                '配達日
                .HAIT_YMD_from = txtHaitYmd_Fr.Text
                .HAIT_YMD_to = txtHaitYmd_To.Text
                ' Index 0 of each combo means no filter. Only index 1 and up copies the chosen
                ' item's Tag, trimmed, into the condition.
                If cboHaitKbn.SelectedIndex > 0 Then
                    .HAIT_KBN = Trim(CType(cboHaitKbn.SelectedItem.Tag, String))
                End If

                'エリア選択
                If cboJigyou.SelectedIndex > 0 Then
                    '事業区分
                    .BusinessCodeFilter = Trim(CType(cboJigyou.SelectedItem.Tag, String))
                End If

                '部課CD
                .BUKA_CD = Trim(txtBukaCd.Text)
                '担当CD
                .TAN_CD = Trim(txtTanCd.Text)
                '摘要
                .TEKI_NM_like = Trim(txtTekiNm_Like.Text)
                '取手名 部分一致
                .TOKSK_TNO = Trim(txtTokskTno.Text)
                '件名
                .KENMEI_like = Trim(txtKenmei_Like.Text)

                '出荷有無
                .ShipmentPartialFlag = radSyukkaFl_Mi.Checked
                ' The radio states are stored as separate booleans. If neither button is checked,
                ' both are False.
                .SYUKKA_FL_all = radSyukkaFl_All.Checked

                '協力会社CD
                .SIRSK_CD = Trim(txtSirskCd.Text)
                '品名CD
                .ProductCodeFilter = Trim(txtHinCd.Text)
                '品名1
                .HIN_NM1_like = Trim(txtHinNm_Like.Text)
                '規格
                .KIKAKU_like = Trim(txtKanriNo_Like.Text)
                '備考
                .BIKOU_like = Trim(txtBikou_Like.Text)
                '品種
                If cboHinSyu.SelectedIndex > 0 Then
                    .ProductTypeCodeFilter = Trim(CType(cboHinSyu.SelectedItem.Tag, String))
                End If
                '配達区分
                If cboHaitKbn.SelectedIndex > 0 Then
                    .HAIT_KBN = Trim(CType(cboHaitKbn.SelectedItem.Tag, String))
                End If
                'マーク
                .MARK_on = chkMarkAri.Checked
                ' The two check boxes are copied independently, so both or neither may be True.
                .MARK_off = chkMarkNasi.Checked

                '入力者cd
                .INPMAN = Trim(txtInpmanCd.Text)

                '車両あり
                .chkOnlyCar = chkOnlyCar.Checked
                '全件抽出
                .Top100Only = chkTop100.Checked

                'ソート
                If radSortField_DenYmd.Checked Then
                    ' The DenYmd radio maps to the HAIT_YMD sort key and the MntYmd radio to
                    ' CHG_YMD. With neither checked, the sort falls back to JYU_NO.
                    .SortField = genmFK03JyuMei2Sort.HAIT_YMD
                ElseIf radSortField_MntYmd.Checked Then
                    .SortField = genmFK03JyuMei2Sort.CHG_YMD
                Else
                    .SortField = genmFK03JyuMei2Sort.JYU_NO
                End If
                ' The sort is ascending unless the Desc radio is checked.
                If radSortOrder_Desc.Checked Then
                    .SortAsc = False
                Else
                    .SortAsc = True
                End If
            End With

            ErrCheck_Joken = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message holds the exception text plus
            ' this class and method name. The return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    '//============================================================================
    '// 機能      : SQL作成,DB読込,Spd1表示
    '//             
    '//============================================================================
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)

        ' sSql holds no SQL here. It receives the error message from ErrCheck_Joken and
        ' MakeSqlRead_FK03JyuMei2, and Finally shows it when it is non-empty.
        Dim sSql As String = ""
        Dim focusCtl As Control = Nothing
        Dim bIsSuccess As Boolean = False

        Try
            ' The form stays disabled until RunWorkerCompleted enables it, which blocks input
            ' while the worker runs. When the worker never starts, the failure path in Finally
            ' enables it instead.
            Me.Enabled = False

            'Spd1をクリア
            m_RefreshOnly_On_Knsk = PI_RefreshOnly
            ' The flag is kept in a field because RunWorkerCompleted reads it later to choose
            ' which row to select.
            spd1_Main.RowCount = 0

            '更新以外なら,Sql作成
            If Not m_RefreshOnly_On_Knsk Then
                ' A refresh skips validation and SQL building and reruns the m_sSql kept from the
                ' last search. An Exit Sub here leaves bIsSuccess False, so Finally takes the
                ' failure path and shows the message.
                If ErrCheck_Joken(focusCtl, sSql) <> 0 Then Exit Sub

                If MakeSqlRead_FK03JyuMei2(m_sSql, sSql) <> 0 Then Exit Sub
            End If

            'DB読込(非同期)
            If _dataSet IsNot Nothing Then
                ' The previous results are disposed and replaced, so nothing may read the old
                ' table after this point.
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            _dataSet = New DataSet
            ' This call returns at once, and DoWork and RunWorkerCompleted finish the search.
            ' Finally then sees bIsSuccess True and leaves the form disabled for the worker to
            ' handle.
            SearchWorker.RunWorkerAsync()

            bIsSuccess = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sSql = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' On failure the grid, results and stored SQL are cleared and the Select button is
            ' disabled. Each step sits in its own Try, so one error does not stop the rest.
            If Not bIsSuccess Then
                Try
                    spd1_Main.RowCount = 0
                    _dataSet = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                Catch ex As Exception
                End Try
                Me.Enabled = True
                Try
                    If focusCtl IsNot Nothing Then
                        ' If the control to fix sits on a panel whose name starts with pnlJoken2
                        ' and that panel is hidden, DispJoken2(True) shows it before the control
                        ' is focused. Substring throws when the parent name has fewer than 9
                        ' characters. The empty Catch then skips the focusing.
                        If focusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" AndAlso Not m_IsDispJoken2 Then
                            DispJoken2(True)
                        End If
                        If focusCtl.Enabled Then focusCtl.Focus()
                    End If
                    focusCtl = Nothing
                Catch ex As Exception
                End Try
                If sSql <> "" Then
                    MessageBox.Show(sSql, C_GAMEN_NAME, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                End If
            End If
        End Try
    End Sub

    '//============================================================================
    '// 機能      : Spd1 Sheet_Mainの全行選択/非選択
    '//             
    '//============================================================================
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)

        Dim sErrMsg As String = ""

        Try
            With spd1_Main
                If PI_Select Then
                    .Models.Selection.ClearSelection()
                    If .RowCount > 0 Then
                        ' Adds one range from cell (0,0) that spans every row and column. With an
                        ' empty grid, only the clear above runs.
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '//============================================================================
    '// 機能      : Spd1 選択行を m_SansyoInfo.SelData に設定して前のフォームに戻る
    '//            
    '//============================================================================
    Private Sub SelectData()

        Dim sErrMsg As String = ""

        Try
            ' The list is cleared first, so no rows from an earlier pick remain.
            OrderDetailSearch.m_SansyoInfo.SelData.Clear()

            Dim cr() As FarPoint.Win.Spread.Model.CellRange
            cr = spd1_Main.GetSelections()
            ' With nothing selected, the method returns here without setting IsSelected or closing
            ' the form.
            If cr.Length = 0 Then Exit Sub

            Dim crStr As FarPoint.Win.Spread.Model.CellRange
            For ixCr As Integer = 0 To cr.Length - 1
                crStr = cr(ixCr)
                For ixRow As Integer = 0 To crStr.RowCount - 1
                    ' The grid row index is used directly as the _dataSet.Tables(0) row index.
                    ' This matches because RunWorkerCompleted writes grid row ixR from table row
                    ' ixR. A row covered by two overlapping ranges is added once for each range.
                    Dim ixD As Integer = crStr.Row + ixRow

                    'm_SansyoInfo.SelData に設定
                    Dim typSel As New OrderDetailRow
                    SetToStruct(_dataSet.Tables(0).Rows(ixD), typSel)
                    OrderDetailSearch.m_SansyoInfo.SelData.Add(typSel)
                Next
            Next

            'フォームクローズ
            OrderDetailSearch.m_SansyoInfo.IsSelected = True
            ' IsSelected is set only after every selected row has been converted. An exception in
            ' SetToStruct skips it and leaves the form open with the message.
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SearchWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles SearchWorker.DoWork
        Try
            ' This runs on the worker thread, so it touches only m_sSql, _dataSet and m_sBgErrMsg,
            ' never controls. e.Result starts as Err, and only Ok and Inv replace it. Any other
            ' return keeps Err and sets a read-failure message.
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""
            Select Case gcnnMain.ExecuteAdapter(m_sSql, _dataSet, "")
                Case Com01Def.Com01Err.Ok : e.Result = Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv : e.Result = Com01Def.Com01Err.Inv
                Case Else : m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            ' Exceptions are caught here, so RunWorkerCompleted finds the details in m_sBgErrMsg
            ' rather than in e.Error.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Sub

    Private Sub SearchWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles SearchWorker.ProgressChanged

    End Sub

    Private Sub SearchWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles SearchWorker.RunWorkerCompleted
        Dim sErrMsg As String = ""
        Dim bIsSuccess As Boolean = False

        Try
            ' Only a result of -255 counts as failure; Ok, Inv or any other value goes on to fill
            ' the grid. The Exit Sub runs Finally with bIsSuccess False, which clears the grid and
            ' m_sSql.
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    sErrMsg = m_sBgErrMsg
                Else
                    sErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

            'Spd1Clear
            spd1_Main.RowCount = 0

            '_dataSet出力
            spd1_Main.RowCount = _dataSet.Tables(0).Rows.Count

            ' Columns 0 to 13 take fixed fields of each row, in table order. CStr throws on a
            ' DBNull value, and the Catch then takes the failure path.
            For ixR As Integer = 0 To _dataSet.Tables(0).Rows.Count - 1
                Dim row As DataRow = _dataSet.Tables(0).Rows(ixR)
                spd1_Main.Cells(ixR, 0).Value = _
                                            CStr(row("MIT_NO"))
                spd1_Main.Cells(ixR, 1).Value = _
                                            CStr(row("JYU_NO"))
                spd1_Main.Cells(ixR, 2).Value = _
                                            CStr(row("LINE_NO"))
                spd1_Main.Cells(ixR, 3).Value = _
                                            CStr(row("HIN_CD"))
                spd1_Main.Cells(ixR, 4).Value = _
                                            CStr(row("HIN_NM1"))
                spd1_Main.Cells(ixR, 5).Value = _
                                            CStr(row("KIKAKU"))
                spd1_Main.Cells(ixR, 6).Value = _
                                            CStr(row("TOKSK_NM1"))
                spd1_Main.Cells(ixR, 7).Value = _
                                            CStr(row("TOKSK_NM2"))
                spd1_Main.Cells(ixR, 8).Value = _
                                            CStr(row("GENBA_NM1"))
                spd1_Main.Cells(ixR, 9).Value = _
                                            CStr(row("SIRSK_RM"))
                spd1_Main.Cells(ixR, 10).Value = _
                                            CStr(row("TAN_RM"))
                spd1_Main.Cells(ixR, 11).Value = _
                                            CStr(row("TOKSK_TNO"))
                spd1_Main.Cells(ixR, 12).Value = _
                                            CStr(row("INPMAN_RM"))
                spd1_Main.Cells(ixR, 13).Value = _
                                            CStr(row("CHG_YMD"))
            Next

            With spd1_Main
                If .RowCount > 0 Then
                    ' A new search, or a refresh with no stored row (m_nSelectRowIdx below 0),
                    ' selects row 0. A refresh otherwise keeps the stored row, so index 5 stays 5.
                    If Not m_RefreshOnly_On_Knsk OrElse m_nSelectRowIdx < 0 Then
                        'Sql変更/初回表示なら0行目選択
                        m_nSelectRowIdx = 0
                    End If
                    .SetActiveCell(m_nSelectRowIdx, 0)
                    ResultSpread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                                FarPoint.Win.Spread.HorizontalPosition.Nearest)
                    .SetActiveCell(m_nSelectRowIdx, 0)
                    m_bIsSetFocusToSpd_After_Search = True
                End If
            End With
            ' The Select button is enabled only while the grid has rows.
            btnSelect.Enabled = (spd1_Main.RowCount > 0)

            bIsSuccess = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If Not bIsSuccess Then
                    spd1_Main.RowCount = 0
                    _dataSet = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                End If
            Catch ex As Exception
            End Try
            ' This runs on every outcome and undoes the Me.Enabled = False set in SearchData.
            Me.Enabled = True
            Me.Show()

            Try
                ' Focus goes to the grid when rows are shown. Otherwise SelectNextControl moves to
                ' the next tab-stop control after pnlJoken1, searching nested controls and
                ' wrapping around.
                If m_bIsSetFocusToSpd_After_Search AndAlso _
                   spd1_Main.RowCount > 0 Then
                    ResultSpread.Focus()
                Else
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the key fields of one result row into an OrderDetailRow after Initialize, trimming
    ''' each string. CInt and CStr throw on a DBNull value, which surfaces in SelectData's Catch.
    ''' JDATA_NO, JMEI_SEQ, HENK_YMD and several other fields do not appear in the grid and come
    ''' only from _dataSet.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_dr As System.Data.DataRow, ByRef PO_Struct As OrderDetailRow)
        PO_Struct.Initialize()

        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))

        PO_Struct.OrderNo = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.JMEI_SEQ = CInt(PI_dr("JMEI_SEQ"))
        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))

        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.GENBA_CD = CStr(PI_dr("GENBA_CD")).Trim

        PO_Struct.START_YMD = CStr(PI_dr("START_YMD")).Trim

        PO_Struct.ProductCode = CStr(PI_dr("HIN_CD")).Trim
        PO_Struct.Spec = CStr(PI_dr("KIKAKU")).Trim
        PO_Struct.HENK_YMD = CStr(PI_dr("HENK_YMD")).Trim

        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim

    End Sub

    Private Sub txtTokskCd_TextChanged(sender As Object, e As EventArgs) Handles txtTokskCd.TextChanged
        '得意先CDを変更したら、リセットする
        If txtTokskCd.Text = "" AndAlso txtGenbaCd.Text <> "" Then
            ' Only clearing the customer code clears the site code and its name label. Changing it
            ' to another non-empty value leaves the site code as it is.
            txtGenbaCd.Text = ""
            lblGenbaRm.Text = ""
        End If
    End Sub
End Class
