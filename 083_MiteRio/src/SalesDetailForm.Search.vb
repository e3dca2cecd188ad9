' Drives the sales detail report's search and display. F1 or the search button first validates the
' inputs and copies them into the shared m_Joken conditions. It then loads a DataSet through
' CellDefinitions and renders it into one of three Spread sheets, chosen by the summary type. The
' form owns _dataSet: each fetch replaces it and closing the form disposes it. The search depends
' on the sheet references that SetSpdDefine caches, and the detail-settings dialog edits the same
' conditions and can re-run the search. Closing saves the window geometry, the preview flag, the
' column widths and the last condition name.
Option Explicit On
Option Infer Off
Imports MiteRio.CellDefinitions

Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Runs whenever the form closes. It frees the result set, logs the exit and saves the state
    ''' that is read back later. A disposal error is swallowed so that all the saving steps below
    ''' still run.
    ''' </summary>
    Private Sub FRM_LU01_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim strErrMsg As String = ""

        Try
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If

        Catch ex As Exception
        End Try

        Call FK01_WriteOpeLog("終了", "")

        ' Stores the selected condition name under "ZenkaiJokenNm". strErrMsg receives any message
        ' from the call, but it is not shown here.
        With cboJoken.SelectedItem
            Call FK01_WriteUnyoInfo("LU01", gstrInpMan, "ZenkaiJokenNm", .Text, strErrMsg, True, True, "", "", "", "")
        End With

        If spdMain.Visible Then
            '動きはいいとは言えないが、F6でのレイアウト切り替えで列幅も保存しておくことでの対応とする
            SaveColumnWidth()
        End If

        ' When the window is maximized or minimized, Bounds reports that state's rectangle, so
        ' RestoreBounds is saved instead to keep the normal-window size and position. WindowState
        ' itself is saved separately.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)
        ' The preview flag is stored as the text "1" or "0".
        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
    End Sub

    ''' <summary>
    ''' Select Case True takes the first case that is true. An open dropdown or a disabled form
    ''' matches an empty case and does nothing, so F1 searches only when the form is idle. Setting
    ''' e.Handled keeps F1 from reaching the focused control.
    ''' </summary>
    Private Sub FRM_LU01_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case True
            Case CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl)
            Case Me.Enabled = False
            Case Else
                Select Case e.KeyCode
                    Case Keys.F1
                        e.Handled = True
                        Call btnSearch_Click(Nothing, Nothing)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Configures the three sheets and registers the named cell styles used when rendering. Returns
    ''' 0 on success and -255 otherwise. Any message is shown here, so callers only test the result.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim ret As Integer = -255

        Try
            ' btnSearch_Click switches ActiveSheet to these cached references, so this method must
            ' run before any search.
            _detailSheet = spdMain.Sheets(enmSht.Hyo)
            m_shtSum = spdMain.Sheets(enmSht.Sum)
            m_shtSum_Zei = spdMain.Sheets(enmSht.SumZei)

            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            Call SetFocusIndicator(spdMain)
            Call ChangeInputmap(spdMain)

            ' All three sheets get the same base setup: R1C1 references, normal operation mode and
            ' no row header.
            spdMain.Sheets(enmSht.Hyo).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(enmSht.Sum).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(enmSht.SumZei).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            spdMain.Sheets(enmSht.Hyo).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(enmSht.Sum).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(enmSht.SumZei).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            spdMain.Sheets(enmSht.Hyo).RowHeader.Visible = False
            spdMain.Sheets(enmSht.Sum).RowHeader.Visible = False
            spdMain.Sheets(enmSht.SumZei).RowHeader.Visible = False

            ' On failure each AddNamedStyle call fills strErrMsg. Exit Try then skips the
            ' remaining setup, leaves ret at -255, and the Finally shows the message. The three
            ' text styles allow 255 characters and differ only in horizontal alignment.
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True,
                                  FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                  FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True,
                                  FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                  FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CNTER, strErrMsg, 255, True,
                                  FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                  FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If

            ' The amount style has 0 decimals and limits of ±99999999999999. The unit-price and
            ' quantity styles below take their decimals from gKetaTANKA_SYOSU_DISP and
            ' gKetaSUR_SYOSU_DISP and have narrower ranges.
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True,
                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                    FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, strErrMsg, True, True, True,
                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                    FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True,
                                     FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                    FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            ' Column 0 is hidden on every sheet. btnSearch_Click takes this into account when it
            ' positions the active cell.
            spdMain.Sheets(enmSht.Hyo).Columns(0).Visible = False
            spdMain.Sheets(enmSht.Sum).Columns(0).Visible = False
            ' On both summary sheets, columns 1 to 6 merge adjacent cells that hold equal values,
            ' so a repeated group value appears once across its rows.
            With spdMain.Sheets(enmSht.Sum)
                .SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(4, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(5, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(6, FarPoint.Win.Spread.Model.MergePolicy.Always)
            End With
            spdMain.Sheets(enmSht.SumZei).Columns(0).Visible = False
            With spdMain.Sheets(enmSht.SumZei)
                .SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(3, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(4, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(5, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(6, FarPoint.Win.Spread.Model.MergePolicy.Always)
            End With

            ret = 0

        Catch ex As Exception
            '   エラー時の処理
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim frm As FRM_LU01_002 = Nothing

        Try
            If spdMain.Visible Then
                '動きはいいとは言えないが、F6でのレイアウト切り替えで列幅も保存しておくことでの対応とする
                SaveColumnWidth()
            End If

            ' The screen values go into MDL_LU01_Main.m_Joken before the dialog opens, so the
            ' dialog starts from them. The sort keys are stored as the item Tag here, while
            ' btnSearch_Click stores the item Text.
            With MDL_LU01_Main.m_Joken
                .Key(1) = CType(cboKey1.SelectedItem.Tag, String)
                .Key(2) = CType(cboKey2.SelectedItem.Tag, String)
                .Key(3) = CType(cboKey3.SelectedItem.Tag, String)

                .TokskCdFr = txtTokskCdFr.Text
                .TokskCdTo = txtTokskCdTo.Text
                .HinCdFr = txtHinCdFr.Text
                .HinCdTo = txtHinCdTo.Text
                .JigyouCd = cboJigyou.SelectedItem.Tag
                .TanCd = txtTanCd.Text
            End With

            '詳細設定
            frm = New FRM_LU01_002(cboJoken.SelectedItem.Text)
            ' The dialog is modal, so the steps below run only after it closes, whatever result it
            ' returns.
            Dim ret As DialogResult = frm.ShowDialog(Me)
            ' The form is disabled while the combo and controls are rebuilt, and the Finally
            ' re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' After the dialog, the combo holds only the condition name now in m_Joken, and
            ' SetCtrlFromJoken refills the controls from m_Joken. The screen therefore shows the
            ' dialog's state even when the dialog was cancelled.
            cboJoken.Items.Clear()
            cboJoken.AddList(MDL_LU01_Main.m_Joken.JokenNm, "")
            cboJoken.SelectedIndex = 0

            '   抽出条件
            Call SetCtrlFromJoken()

            ' Only OK runs the search. btnSearch_Click sets the enabled state and cursor itself,
            ' and this Finally resets them once more afterward.
            If ret = DialogResult.OK Then
                Call btnSearch_Click(Nothing, Nothing)

            End If

        Catch ex As Exception
            '   エラー時の処理
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' frm is disposed in the Finally, so it is released on the error path too.
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The search runs in this order: log, validate, show progress, copy inputs into m_Joken,
    ''' fetch, check for cancel or an empty result, build the cell list, render, then switch to
    ''' display mode. Any failing step exits the Try. The Finally then closes the progress form,
    ''' re-enables the form and shows strErrMsg if it is set.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Dim frm As Form

        Try
            Call FK01_WriteOpeLog("集計", cboJoken.Text & ", 売上日: " & txtDenYmdFr.Text.Trim & " ～ " & txtDenYmdTo.Text.Trim _
                                                             & ", 得意先コード: " & txtTokskCdFr.Text.Trim & " ～ " & txtTokskCdTo.Text.Trim)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'チェック
            If FncErrCheck() < 0 Then Exit Try


            frm = Me
            ' The progress form has two stages, fetching and displaying.
            m_frmSyori = New FRM_COM09_001(frm, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The grid is hidden and emptied before the fetch. If the search then exits early
            ' through cancel, zero rows or an error, the grid stays hidden.
            spdMain.Visible = False
            spdMain.ActiveSheet.RowCount = 0

            With m_Joken
                Dim k As Integer

                ' The date flags of the three sort keys are cleared so a previous search's flags
                ' do not carry over. SetPreKey reads these flags to decide how to format a key
                ' name.
                For k = 1 To 3
                    .ColNm_KeyIsDate(k) = False
                Next

                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text

                .DenYmdFr = Trim(txtDenYmdFr.Text)
                .DenYmdTo = Trim(txtDenYmdTo.Text)
                .HinCdFr = txtHinCdFr.Text
                .HinCdTo = txtHinCdTo.Text
                .SimeYmdFr = Trim(txtSimeYmdFr.Text)
                .SimeYmdTo = Trim(txtSimeYmdTo.Text)
                .TokskCdFr = txtTokskCdFr.Text
                .TokskCdTo = txtTokskCdTo.Text
                .GenbaNm_Like = txtGenbaNm.Text
                .JigyouCd = cboJigyou.SelectedItem.Tag
                .TanCd = txtTanCd.Text
            End With

            'データ取得
            If GetUriData() < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process a click on its cancel button before
            ' CancelClicked is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The cancel and zero-row outcomes are reported through strErrMsg, which the Finally
            ' shows as a warning.
            If _dataSet.Tables(0).Rows.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            'プログレスバー進捗
            m_frmSyori.SetBarValue(_dataSet.Tables(0).Rows.Count, 0, 0)

            'セル定義を編集
            Dim i As Integer
            ' The cell definitions are all Hyoji_1 entries followed by all Hyoji_2 entries, in
            ' that order. The list is cleared first so the previous search's columns are not kept.
            m_cellList.Clear()
            For i = 0 To m_Joken.Hyoji_1.Count - 1
                m_cellList.Add(m_Joken.Hyoji_1(i))
            Next
            For i = 0 To m_Joken.Hyoji_2.Count - 1
                m_cellList.Add(m_Joken.Hyoji_2(i))
            Next

            '表示
            '----------------------
            Select Case m_Joken.SyukeiGokei
                Case SummaryType.Total
                    spdMain.ActiveSheet = m_shtSum
                    spdMain.Sheets(enmSht.Hyo).Visible = False
                    spdMain.Sheets(enmSht.Sum).Visible = True
                    spdMain.Sheets(enmSht.SumZei).Visible = False
                    If ShowDataGokei() < 0 Then Exit Try

                Case SummaryType.TotalWithTax
                    spdMain.ActiveSheet = m_shtSum_Zei
                    spdMain.Sheets(enmSht.Hyo).Visible = False
                    spdMain.Sheets(enmSht.Sum).Visible = False
                    spdMain.Sheets(enmSht.SumZei).Visible = True
                    If ShowDataGokei_Zei() < 0 Then Exit Try

                Case Else
                    spdMain.ActiveSheet = _detailSheet
                    spdMain.Sheets(enmSht.Hyo).Visible = True
                    spdMain.Sheets(enmSht.Sum).Visible = False
                    spdMain.Sheets(enmSht.SumZei).Visible = False
                    If ShowDataHyo() < 0 Then Exit Try

            End Select
            ' Column 0 is hidden, so column 1 is activated and shown at the top-left to scroll to
            ' the first visible column and top row. The active cell is then moved back to (0,0)
            ' using Nearest positioning.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' On success the progress form is closed here and the field is cleared, which keeps
            ' the Finally from closing it a second time.
            Call FK01_FncToTopGamen(Me.Handle, strErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)


        Catch ex As Exception
            '   エラー時の処理
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name

        Finally
            ' The error and early-exit paths leave the progress form open, so it is closed here.
            ' Any exception from closing is swallowed, so the form is still re-enabled and the
            ' message still shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new DataSet and fills it. Both summary types use GetGokeiData and every other type
    ''' uses GetData. Returns 0 or -255 and shows any error itself. The old set is disposed before
    ''' fetching, so after a failure _dataSet holds the new and possibly partial set, not the
    ''' previous results.
    ''' </summary>
    Private Function GetUriData() As Integer
        Dim strErrMsg As String = ""
        Dim ret As Integer = -255

        Try
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            _dataSet = New System.Data.DataSet

            Select Case m_Joken.SyukeiGokei
                Case SummaryType.Total
                    If CellDefinitions.GetGokeiData(_dataSet, strErrMsg) < 0 Then Exit Try
                Case SummaryType.TotalWithTax
                    If CellDefinitions.GetGokeiData(_dataSet, strErrMsg) < 0 Then Exit Try
                Case Else
                    If CellDefinitions.GetData(_dataSet, strErrMsg) < 0 Then Exit Try
            End Select

            ret = 0

        Catch ex As Exception
            '   エラー時の処理
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Handles both From date boxes. When the trimmed To text sorts before the trimmed From text,
    ''' the To box takes the From value. An empty To sorts before any non-empty From, so it gets
    ''' filled, while an empty From changes nothing.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated, txtSimeYmdFr.Validated
        Dim from As Ctl_GcColorDate
        Dim [to] As Ctl_GcColorDate

        If sender Is txtDenYmdFr Then
            from = txtDenYmdFr
            [to] = txtDenYmdTo
        ElseIf sender Is txtSimeYmdFr Then
            from = txtSimeYmdFr
            [to] = txtSimeYmdTo
        Else
            Exit Sub
        End If

        If Trim([to].Text) < Trim(from.Text) Then
            [to].Text = from.Text
        End If
    End Sub

    ''' <summary>
    ''' Validates the inputs before a search and returns 0 when every check passes, else -255. The
    ''' cases are tested in order and only the first failure is reported. Focus moves to the
    ''' offending control, the form is re-enabled because the caller disabled it, and the message is
    ''' shown. The message is then cleared so the Finally does not show it twice.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""
        Dim ret As Integer = -255

        Try
            Call txtHinCdFr.CdCheck()
            Call txtHinCdTo.CdCheck()
            Call txtTokskCdFr.CdCheck()
            Call txtTokskCdTo.CdCheck()

            Select Case True
                ' Key 2 is compared with key 1 at its index minus one, so its list is key 1's list
                ' shifted by one, with index 0 meaning no key. For example, key 1 at index 2 and
                ' key 2 at index 3 pick the same item and are reported as a duplicate.
                Case cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1
                    Me.ActiveControl = cboKey2
                    strErrMsg = "並べ替えの選択が重複しています"
                ' And binds tighter than Or. The test therefore reads as: key 1 duplicates key 3,
                ' or key 2 is set and equals key 3. Two unset keys, both at index 0, are not a
                ' duplicate.
                Case cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 _
                        Or cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex
                    Me.ActiveControl = cboKey3
                    strErrMsg = "並べ替えの選択が重複しています"
                ' A third key needs a second, so key 2 at index 0 with key 3 set is rejected.
                Case cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0
                    Me.ActiveControl = cboKey2
                    strErrMsg = "並べ替え３を指定する場合は並べ替え２を指定してください"

                ' A range is checked only when both ends are filled. The order test compares the
                ' untrimmed text as strings.
                Case Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" _
                        AndAlso txtDenYmdFr.Text > txtDenYmdTo.Text
                    Me.ActiveControl = txtDenYmdTo
                    strErrMsg = "売上日の範囲指定が不正です"

                Case Trim(txtSimeYmdFr.Text) <> "" And Trim(txtSimeYmdTo.Text) <> "" _
                        AndAlso txtSimeYmdFr.Text > txtSimeYmdTo.Text
                    Me.ActiveControl = txtSimeYmdTo
                    strErrMsg = "請求締日の範囲指定が不正です"
                ' Product codes are compared as strings, without trimming.
                Case txtHinCdFr.Text <> "" And txtHinCdTo.Text <> "" _
                        AndAlso txtHinCdFr.Text > txtHinCdTo.Text
                    Me.ActiveControl = txtHinCdTo
                    strErrMsg = "商品の範囲指定が不正です"

                Case Else
                    ' Return inside the Try still runs the Finally, which shows nothing because
                    ' strErrMsg is empty.
                    Return 0
            End Select

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrMsg = ""

        Catch ex As Exception
            '   エラー時の処理
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上明細表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Fills m_preKey and m_keyNm from one data row for key levels PI_StartKeyNo down to
    ''' PI_EndKeyNo. The loop steps by -1, so when the start is below the end nothing is filled and
    ''' 0 is returned. Errors come back through PO_ErrMsg with -255 and are not displayed here.
    ''' </summary>
    Private Function SetPreKey(ByRef PI_Row As System.Data.DataRow, ByRef PO_ErrMsg As String,
                               ByVal PI_StartKeyNo As Integer, ByVal PI_EndKeyNo As Integer) As Integer
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            For i As Integer = PI_StartKeyNo To PI_EndKeyNo Step -1
                ' A level with no key column gets an empty key; otherwise the key is the trimmed
                ' column value. A value that cannot convert to String, such as DBNull, lands in
                ' the Catch.
                If m_Joken.ColNm_Key(i) = "" Then
                    m_preKey(i) = ""
                Else
                    m_preKey(i) = Trim(PI_Row(m_Joken.ColNm_Key(i)))
                End If
                If m_Joken.ColNm_KeyRm(i) = "" Then
                    m_keyNm(i) = ""
                Else
                    ' For a date-flagged key, a 6-character value is split into its first four and
                    ' next two characters, so "yyyyMM" becomes "yyyy年MM月". Any other length goes
                    ' through Com06_99toDD and then Com06_DayFmt, and a key without the flag uses
                    ' the text as is.
                    If m_Joken.ColNm_KeyIsDate(i) Then
                        If CType(PI_Row(m_Joken.ColNm_KeyRm(i)), String).Length = 6 Then
                            m_keyNm(i) = CType(PI_Row(m_Joken.ColNm_KeyRm(i)), String).Substring(0, 4) & "年" & CType(PI_Row(m_Joken.ColNm_KeyRm(i)), String).Substring(4, 2) & "月"
                        Else
                            m_keyNm(i) = Com06_DayFmt(Com06_99toDD(CType(PI_Row(m_Joken.ColNm_KeyRm(i)), String)))
                        End If
                    Else
                        m_keyNm(i) = CType(PI_Row(m_Joken.ColNm_KeyRm(i)), String)
                    End If
                End If
            Next

            ret = 0

        Catch ex As Exception
            '   エラー時の処理
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try

        Return ret
    End Function

#Region "Designer記載"
#End Region

End Class
