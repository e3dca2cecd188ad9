' Prepares and fills a FarPoint Spread list: it sets up the sheets and named cell styles, checks
' the date-range inputs, gathers the search conditions into m_Joken, builds m_ds through four
' retrieval steps, and writes m_dtHyoji into the sheet as grouped rows. btnSearch_Click drives the
' flow in the order FncErrCheck, GetHenkItiranData, ShowData. ShowData calls SetRowStyle before
' writing cells and SpdWriteKeisen after. btnSyosai_Click runs the same search once its condition
' dialog returns OK. m_frmSyori holds a progress form that btnSearch_Click creates, the helpers
' advance and poll for cancellation, and the caller closes. Each function shows its own errors in
' a message box and returns 0 on success or -255 otherwise, so callers only test for a negative
' result.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_LG05_001
    Inherits FRM_COM01_001

    '汎用文字列


#Region "画面初期化*******************************************************************************"

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="PI_Container">対象コントロール</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' The method is ParamArray, so the recursive call below can pass a single child container.
        ' Only the direct Controls of each given container are checked here; deeper levels are
        ' reached only through the Panel and GroupBox branch.
        For iIdx As Integer = 0 To PI_Container.Length - 1
            For Each _con As Control In PI_Container(iIdx).Controls
                Select Case True
                    ' Drop is allowed on the dropdown only when the first side button exists and
                    ' is not NotShown. A control with no side buttons is skipped, and its
                    ' SideButtons(0) is never touched.
                    Case TypeOf _con Is Ctl_GcColorText
                        If DirectCast(_con, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If DirectCast(_con, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                DirectCast(_con, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    ' Both container types recurse with the same rules. Other container kinds,
                    ' such as a TabPage, are not descended into, so their editors keep their
                    ' current AllowDrop setting.
                    Case TypeOf _con Is Panel, TypeOf _con Is GroupBox

                        'パネル・グループボックスの子コントロールも同等の取扱い
                        If _con.HasChildren Then
                            InitChildCtrlAllowDrop(_con)
                        End If

                End Select

            Next
        Next

    End Sub

    ''' <summary>
    ''' 初期処理(Spread関連)
    ''' </summary>
    ''' <returns>0=OK, 0以外=NG</returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        ' The status stays -255 unless every step completes. A style failure jumps to EXITPROC
        ' with RtnSts still -255.
        Dim RtnSts As Integer = -255
        Const FUNCTION_NAME As String = "Private Function SetSpdDefine() As Integer"

        Dim sErrInf As String = ""

        Try
            'シートタブ常時表示
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            'シートタブ位置:上
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            'フォーカス未セット時に表示する枠
            SpdComm.SetFocusIndicator(spdMain)

            'キーマッピング設定(Spread)
            SpdComm.ChangeInputmap(spdMain)

            'シート共通
            For iIdx As Integer = 0 To spdMain.Sheets.Count - 1
                ' Every sheet gets the same R1C1 reference style, Normal operation mode and hidden
                ' row header. This runs before the sheet-0-only settings below.
                spdMain.Sheets(iIdx).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                spdMain.Sheets(iIdx).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                spdMain.Sheets(iIdx).RowHeader.Visible = False
            Next

            'スタイル定義
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, sErrInf, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo EXITPROC
            ' Each AddNamedStyle call receives sErrInf. A nonzero result skips the remaining
            ' styles, and whatever text sErrInf then holds is shown by the Finally block.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, sErrInf, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo EXITPROC
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, sErrInf, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo EXITPROC
            ' The unit-price style's range is ±999999999. Its third argument comes from
            ' FK01.gKetaTANKA_SYOSU_DISP, while the amount style below passes 0 and the quantity
            ' style passes FK01.gKetaSUR_SYOSU_DISP.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, sErrInf, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then GoTo EXITPROC
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, sErrInf, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then GoTo EXITPROC
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, sErrInf, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then GoTo EXITPROC

            '非表示列設定
            spdMain.Sheets(0).Columns.Get(0).Visible = False '伝票番号
            ' Columns 0 to 2 receive JDATA_NO, JMEI_SEQ and SYUKKA_DATA_NO in ShowData, so these
            ' key values stay in the row without being shown. ShowData never writes column 3.
            spdMain.Sheets(0).Columns.Get(1).Visible = False '明細番号
            spdMain.Sheets(0).Columns.Get(2).Visible = False '出荷伝票№
            spdMain.Sheets(0).Columns.Get(3).Visible = False

            ' RtnSts is set only after all six styles and the hidden columns succeed.
            RtnSts = 0
EXITPROC:
            '関数名とエラー内容を付加
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            ' A new StackTrace built inside the Catch has the current method at frame 0. The
            ' message therefore ends with this class name and method name under the exception
            ' text.
            sErrInf = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            '終了処理
            If sErrInf <> "" Then
                ' An error is reported here, inside the method, so callers only check the return
                ' value and show nothing more.
                MessageBox.Show(sErrInf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnSts
    End Function

#End Region

#Region "検索処理*********************************************************************************"
    ''' <summary>
    ''' 詳細ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Const FUNCTION_NAME As String = "Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click"
        Dim sErrInf As String = ""

        Dim _frm As FRM_LG05_002 = Nothing

        Try

            ' The dialog is created per click and disposed in Finally. A form shown with
            ' ShowDialog is not disposed by closing it, and Exit Sub still passes through Finally.
            _frm = New FRM_LG05_002

            '検索条件画面起動
            Dim rtn = _frm.ShowDialog(Me)
            ' Cancel or any result other than OK leaves the list unchanged. Only OK starts a
            ' search.
            If rtn <> DialogResult.OK Then Exit Sub

            ' The search handler is called directly with Nothing arguments; btnSearch_Click never
            ' reads sender or e.
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sErrInf = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
            ' The form is re-enabled here in case the exception came from inside the search
            ' handler after it disabled the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            '終了処理
            If sErrInf <> "" Then
                MessageBox.Show(sErrInf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' _frm is Nothing only when the constructor itself failed, so the check prevents a
            ' NullReferenceException in Finally.
            If Not _frm Is Nothing Then
                _frm.Dispose()
                _frm = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 検索ボタン押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Const FUNCTION_NAME As String = "Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click"
        Dim sErrInf As String = ""

        Try

            '操作ログ出力
            FK01_WriteOpeLog("集計", "得意先コード: " + txtTokskCd.Text.Trim + " ,現場名: " + txtGenbaNm.Text.Trim + " ,商品コード: " + txtHinCd.Text.Trim)

            ' The form is disabled before validation. Every Exit Sub below still reaches Finally,
            ' which re-enables it and restores the cursor.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck has already shown its own message, so sErrInf stays empty and no second
            ' box appears.
            If FncErrCheck() < 0 Then Exit Sub

            ' The sheet is hidden while it is rebuilt and shown again only when the data has been
            ' displayed fully.
            spdMain.Visible = False

            ' The three captions name the fetch, edit and display phases. GetHenkItiranData
            ' advances index 0, ShowData advances index 2 for each row, and this method advances
            ' index 1 after the display.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ編集中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' A negative result means GetHenkItiranData already reported the error or
            ' cancellation, so the method leaves with sErrInf empty.
            If GetHenkItiranData() < 0 Then Exit Sub

            ' Only the first table of m_ds is checked for rows, while ShowData renders m_dtHyoji.
            ' An empty first table ends the search with an information message and leaves the
            ' sheet hidden.
            If m_ds.Tables(0).Rows.Count = 0 Then
                sErrInf = "集計結果は０件でした。"
                Exit Sub
            End If

            If m_ds.Tables(0).Rows.Count <> 0 Then
                m_frmSyori.SetBarValue(1, 0, 0)

                '集計結果表示
                If ShowData() < 0 Then Exit Sub
            End If

            spdMain.Visible = True

            ' Application.DoEvents lets the progress form process a click on its cancel button
            ' before CancelClicked is read.
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            '処理中断クリック時
            If m_frmSyori.CancelClicked = True Then
                sErrInf = "処理を中止しました。"
                Exit Sub
            End If

            'アクティブセルまでスクロール
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            ' After SetActiveCell(0, 0) this scrolls the view so the first row and column sit at
            ' the top left.
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            '先頭画面フォーカス設定
            FK01_FncToTopGamen(Me.Handle, sErrInf)

            '進捗バークローズ
            m_frmSyori.Close()
            ' m_frmSyori is set to Nothing on the normal path, so the Finally block does not close
            ' it a second time.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '画面項目のモード設定
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sErrInf = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try
                ' m_frmSyori is still set only when an Exit Sub or an exception left the form
                ' open. The inner Try ignores any failure while closing it, so the form is always
                ' re-enabled below.
                If m_frmSyori IsNot Nothing Then
                    '先頭画面フォーカス設定
                    FK01_FncToTopGamen(Me.Handle, "")

                    '進捗バークローズ
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' The form is re-enabled on every path, including validation failure, an empty result,
            ' cancellation and exceptions.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '終了処理
            If sErrInf <> "" Then
                MessageBox.Show(sErrInf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' チェック処理
    ''' </summary>
    ''' <returns>0=OK, 0以外=NG</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        ' The result stays -255 for a range error or an exception, and becomes 0 only when both
        ' range checks pass.
        Dim RtnSts As Integer = -255
        Const FUNCTION_NAME As String = "Private Function FncErrCheck() As Integer"

        Dim sErrInf As String = ""

        Dim MsgErrInfo As String = ""

        Try
            txtJyuNo.Text = Trim(txtJyuNo.Text)
            ' The format string becomes "{0, 9}", which right-aligns the trimmed number to width
            ' 9. For example, "123" becomes six spaces followed by "123". Text of 9 or more
            ' characters is left unchanged. GetHenkItiranData copies this padded text into
            ' m_Joken.JyuNo without trimming it.
            txtJyuNo.Text = String.Format("{0, " & 9 & "}", txtJyuNo.Text)

            '返却予定日範囲・開始日範囲

            If Trim(txtHenkYoteiYmdFr.Text) <> "" And _
                Trim(txtHenkYoteiYmdTo.Text) <> "" Then
                ' This is a string comparison, so the order follows the characters of the two
                ' texts. A range is checked only when both ends are filled in; one empty end
                ' passes.
                If txtHenkYoteiYmdFr.Text > txtHenkYoteiYmdTo.Text Then
                    ' Focus moves to the To field so the user can correct the upper bound.
                    Me.ActiveControl = txtHenkYoteiYmdTo
                    MsgErrInfo = "返却予定日の範囲指定が不正です"
                    GoTo MsgExit
                End If
            End If

            If Trim(txtKikanYmdFr.Text) <> "" And _
                Trim(txtKikanYmdTo.Text) <> "" Then
                ' The same rule applies to the start-date range: it is compared only when both
                ' ends are non-blank.
                If txtKikanYmdFr.Text > txtKikanYmdTo.Text Then
                    Me.ActiveControl = txtKikanYmdTo
                    MsgErrInfo = "開始日の範囲指定が不正です"
                    GoTo MsgExit
                End If
            End If


            RtnSts = 0
            ' Exit Try skips the MsgExit block, so a valid input shows no message.
            Exit Try

' This is reached only by GoTo from a failed range check. It restores the form and cursor itself
' because btnSearch_Click leaves right after the negative result.
MsgExit:
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(MsgErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' sErrInf is cleared so the Finally block does not show a second message box.
            sErrInf = ""
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sErrInf = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            '終了処理
            If sErrInf <> "" Then
                MessageBox.Show(sErrInf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Callers treat any value below 0 as failure.
        Return RtnSts

    End Function

    ''' <summary>
    ''' データセット取得
    ''' </summary>
    ''' <returns>0=OK, 0以外=NG</returns>
    ''' <remarks></remarks>
    Private Function GetHenkItiranData() As Integer

        ' The result is -255 on an exception, on cancellation, or when any of the four steps
        ' returns a negative value.
        Dim RtnSts As Integer = -255
        Const FUNCTION_NAME As String = "Private Function GetHenkItiranData() As Integer"
        Dim sErrInf As String = ""

        Try
            ' CdCheck runs on the three code boxes before their Text is read into the conditions.
            txtHinCd.CdCheck() '品名コード
            txtTokskCd.CdCheck()
            txtGenbaCd.CdCheck()
            '検索条件作成
            m_Joken.KikanYmdFr = Trim(txtKikanYmdFr.Text)
            m_Joken.KikanYmdTo = Trim(txtKikanYmdTo.Text)
            ' The order number is taken untrimmed so it keeps the width-9 padding that FncErrCheck
            ' applied. The other texts are trimmed.
            m_Joken.JyuNo = txtJyuNo.Text
            m_Joken.TokskCd = Trim(txtTokskCd.Text)
            m_Joken.GenbaCd = Trim(txtGenbaCd.Text)
            m_Joken.HinCd = Trim(txtHinCd.Text)
            m_Joken.GenbaNm_Like = Trim(txtGenbaNm.Text)
            m_Joken.HenkYoteiYmdFr = Trim(txtHenkYoteiYmdFr.Text)
            m_Joken.HenkYoteiYmdTo = Trim(txtHenkYoteiYmdTo.Text)
            ' This throws if no item is selected in cboJigyou. The exception is caught below and
            ' shown as an error.
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim
            m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
            m_Joken.SirskCd = Trim(txtSirskCd.Text)
            m_Joken.chkMiHenk = chkMiHenk.Checked

            ' The 3 matches the three CountUp(0) calls that follow the first three retrieval
            ' steps.
            m_frmSyori.SetBarValue(3, 0, 0)

            ' The previous result set is disposed before a new one is built, so m_ds always holds
            ' only the current search.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' The same DataSet is passed to all four steps in a fixed order: the shipment summary,
            ' shipment slips, returns, and then MakeSumData. Each later step runs only if the
            ' earlier ones returned 0 or more.
            m_ds = New DataSet

            '出荷集計
            If GetSumData_Syukka(m_ds, sErrInf) < 0 Then GoTo EXITPROC

            m_frmSyori.CountUp(0)
            Application.DoEvents()

            '処理中断クリック時
            If m_frmSyori.CancelClicked = True Then
                ' Cancellation sets a message and jumps to EXITPROC with the result still -255.
                ' The Finally block shows the text, and btnSearch_Click closes the progress form.
                sErrInf = "処理を中止しました。"
                GoTo EXITPROC
            End If

            '出荷伝票データ作成
            If GetData_Syukka(m_ds, sErrInf) < 0 Then GoTo EXITPROC

            m_frmSyori.CountUp(0)
            Application.DoEvents()

            '処理中断クリック時
            If m_frmSyori.CancelClicked = True Then
                sErrInf = "処理を中止しました。"
                GoTo EXITPROC
            End If

            '返品データ作成
            If GetData_Henk(m_ds, sErrInf) < 0 Then GoTo EXITPROC

            m_frmSyori.CountUp(0)
            Application.DoEvents()

            '処理中断クリック時
            If m_frmSyori.CancelClicked = True Then
                sErrInf = "処理を中止しました。"
                GoTo EXITPROC
            End If

            '集計データ作成
            If MakeSumData(m_ds, sErrInf) < 0 Then GoTo EXITPROC


            ' Success is reached only after MakeSumData returns without a negative result.
            RtnSts = 0
EXITPROC:
            '関数名とエラー内容を付加
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sErrInf = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            '終了処理
            If sErrInf <> "" Then
                MessageBox.Show(sErrInf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnSts

    End Function

    ''' <summary>
    ''' 一覧表示
    ''' </summary>
    ''' <returns>0=OK, 0以外=NG</returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer

        Dim RtnSts As Integer = -255
        Const FUNCTION_NAME As String = "Private Function ShowData() As Integer"
        Dim sErrInf As String = ""

        Try
            'シート編集
            Dim sheetIndex As Integer = 0

            ' Sheet 0 is made visible and active and all other sheets are hidden, so only the
            ' result sheet shows a tab.
            spdMain.Sheets.Get(sheetIndex).Visible = True
            spdMain.ActiveSheetIndex = sheetIndex

            For idx As Integer = 0 To spdMain.Sheets.Count - 1
                If idx <> sheetIndex Then
                    spdMain.Sheets.Get(idx).Visible = False
                End If
            Next

            Dim sheet As FarPoint.Win.Spread.SheetView

            ' The progress maximum equals the number of display rows, because CountUp(2) runs once
            ' for each row.
            m_frmSyori.SetBarValue(m_dtHyoji.Rows.Count, 0, 0)

            sheet = spdMain.ActiveSheet

            ' The row count is reset to 0 before being set to the new count, so no cells from an
            ' earlier search remain.
            sheet.RowCount = 0
            sheet.RowCount = m_dtHyoji.Rows.Count

            ' Styles are applied to all rows before any cell is written. With zero rows the range
            ' is 0 to -1.
            Call SetRowStyle(0, sheet.RowCount - 1)

            ' pRow always equals j, because it advances once for each source row and no row is
            ' skipped.
            Dim pRow As Integer = 0

            With sheet
                For j As Integer = 0 To m_dtHyoji.Rows.Count - 1
                    Dim rowItem As DataRow = m_dtHyoji.Rows(j)

                    ' A row with a customer code is a customer header: the code, the name and the
                    ' site name go to columns 4, 5 and 6, the site name spans 8 columns, and the
                    ' whole row turns lavender with blue text.
                    If rowItem("TOKSK_CD").ToString.Trim <> "" Then
                        .Cells(pRow, 4).Text = rowItem("TOKSK_CD").ToString.Trim
                        .Cells(pRow, 5).Text = rowItem("TOKSK_RM").ToString.Trim
                        .Cells(pRow, 6).Text = rowItem("GENBA_NM1_2").ToString.Trim
                        .Cells(pRow, 6).ColumnSpan = 8
                        .Rows(pRow).BackColor = Color.Lavender
                        .Rows(pRow).ForeColor = Color.Blue
                    ElseIf rowItem("GENBA_NM1_2").ToString.Trim <> "" Then
                        .Cells(pRow, 6).Text = rowItem("GENBA_NM1_2").ToString.Trim
                        .Cells(pRow, 6).ColumnSpan = 8
                        .Cells(pRow, 6, pRow, .ColumnCount - 1).BackColor = Color.Lavender
                        .Cells(pRow, 6, pRow, .ColumnCount - 1).ForeColor = Color.Blue
                    End If

                    ' An item row writes the product code into column 6, so it replaces any site
                    ' name written above. Columns 7 and 8 get the product name and the remaining
                    ' return total.
                    If rowItem("HIN_CD").ToString.Trim <> "" Then
                        .Cells(pRow, 6).Text = rowItem("HIN_CD").ToString.Trim
                        .Cells(pRow, 7).Text = rowItem("HIN_NM1").ToString.Trim
                        .Cells(pRow, 8).Text = rowItem("SUM_HENK_ZAN").ToString
                    End If

                    ' The hidden key columns 0 to 2 are written for every row, headers included.
                    .Cells(pRow, 0).Text = rowItem("JDATA_NO").ToString
                    .Cells(pRow, 1).Text = rowItem("JMEI_SEQ").ToString
                    .Cells(pRow, 2).Text = rowItem("SYUKKA_DATA_NO").ToString

                    ' Shipment detail in columns 9 to 17 is written only when START_YMD formats to
                    ' non-blank text.
                    If Com06_DayFmt(rowItem("START_YMD")).Trim <> "" Then
                        .Cells(pRow, 9).Text = Com06_DayFmt(rowItem("START_YMD"))
                        .Cells(pRow, 10).Text = rowItem("SYUKKA_SUR").ToString
                        .Cells(pRow, 11).Text = rowItem("SYUKKA_HENKZAN").ToString
                        .Cells(pRow, 12).Text = rowItem("HIN_SYU_RM").ToString
                        .Cells(pRow, 13).Text = rowItem("SOUKO_RM").ToString
                        .Cells(pRow, 14).Text = rowItem("TANKA").ToString
                        .Cells(pRow, 15).Text = rowItem("URI_ZEIOFF").ToString
                        .Cells(pRow, 16).Text = Com06_DayFmt(rowItem("HENK_YOTEI_YMD"))
                        .Cells(pRow, 17).Text = rowItem("JYU_NO").ToString
                    End If

                    ' Return detail in columns 18 to 22 is written only when KENSYU_YMD formats to
                    ' non-blank text.
                    If Com06_DayFmt(rowItem("KENSYU_YMD")).Trim <> "" Then
                        .Cells(pRow, 18).Text = Com06_DayFmt(rowItem("KENSYU_YMD"))
                        .Cells(pRow, 19).Text = Com06_DayFmt(rowItem("END_YMD"))
                        .Cells(pRow, 20).Text = rowItem("HENK_SUR").ToString
                        ' Unlike the other cells, column 21 gets a Decimal value. A value that
                        ' cannot convert raises an exception, and the Catch reports it.
                        .Cells(pRow, 21).Value = CType(rowItem("MESSON_SUR"), Decimal)
                        .Cells(pRow, 22).Text = rowItem("KENSYU_NO").ToString

                    End If

                    pRow += 1

                    ' Progress advances and cancellation is checked after every row, so a cancel
                    ' request leaves the sheet partly filled.
                    m_frmSyori.CountUp(2)
                    Application.DoEvents()

                    '処理中断クリック時
                    If m_frmSyori.CancelClicked = True Then
                        sErrInf = "処理を中止しました。"
                        GoTo EXITPROC
                    End If

                Next j

                '下罫線
                If SpdWriteKeisen() < 0 Then
                    ' SpdWriteKeisen shows its own message, so EXITPROC is reached with sErrInf
                    ' empty and RtnSts still -255.
                    GoTo EXITPROC
                End If

            End With

            '画面項目のモード設定
            SubChangeMode(MyMode.Hyoji)

            RtnSts = 0
EXITPROC:
            '関数名とエラー内容を付加
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sErrInf = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            '終了処理
            If sErrInf <> "" Then
                MessageBox.Show(sErrInf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnSts

    End Function

    ''' <summary>
    ''' 行スタイル設定
    ''' row 1 ～ row2に行スタイルを設定する
    ''' </summary>
    ''' <param name="PI_row1">開始行</param>
    ''' <param name="PI_row2">終了行</param>
    ''' <remarks></remarks>
    Private Sub SetRowStyle(ByVal PI_row1 As Integer, ByVal PI_row2 As Integer)

        ' The styles rely on the names registered in SetSpdDefine, which must run before this
        ' method.
        Const FUNCTION_NAME As String = "Private Sub SetRowStyle(ByVal PI_row1 As Integer, ByVal PI_row2 As Integer)"
        Dim sErrInf As String = ""

        Try
            '列によって処理を分ける
            With spdMain.ActiveSheet
                '  全て文字列
                .Cells(PI_row1, 0, PI_row2, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Every column first gets the plain text style, and the lines below override
                ' single columns. A later assignment to the same column replaces an earlier one,
                ' so this blanket line must stay first.
                .Cells(PI_row1, 17, PI_row2, 17).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(PI_row1, 22, PI_row2, 22).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(PI_row1, 12, PI_row2, 12).StyleName = C_STYLENAME_TEXT_CENTER
                ' Column 8 holds the return total that ShowData writes, so it uses the quantity
                ' style.
                .Cells(PI_row1, 8, PI_row2, 8).StyleName = C_STYLENAME_SUR
                .Cells(PI_row1, 10, PI_row2, 10).StyleName = C_STYLENAME_SUR
                .Cells(PI_row1, C_COL_TANKA, PI_row2, C_COL_TANKA).StyleName = C_STYLENAME_SUR
                .Cells(PI_row1, 20, PI_row2, 20).StyleName = C_STYLENAME_SUR
                .Cells(PI_row1, 21, PI_row2, 21).StyleName = C_STYLENAME_SUR
                ' Column 14 gets the unit-price style and column 15 the amount style, matching the
                ' TANKA and URI_ZEIOFF values that ShowData writes there.
                .Cells(PI_row1, 14, PI_row2, 14).StyleName = C_STYLENAME_TANKA
                .Cells(PI_row1, 15, PI_row2, 15).StyleName = C_STYLENAME_KIN
            End With
            ' Exit Sub leaves on success without setting sErrInf, so Finally shows nothing.
            Exit Sub
            '関数名とエラー内容を付加
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sErrInf = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            '終了処理
            If sErrInf <> "" Then
                MessageBox.Show(sErrInf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 罫線印字
    ''' </summary>
    ''' <returns>0=OK, 0以外=NG</returns>
    ''' <remarks></remarks>
    Private Function SpdWriteKeisen() As Integer

        Dim RtnSts As Integer = -255
        Const FUNCTION_NAME As String = "Private Function SpdWriteKeisen() As Integer"
        Dim sErrInf As String = ""

        Try

            Dim C_KEISEN_MI As FarPoint.Win.ComplexBorderSide = Nothing
            Dim C_KEISEN_HUTOI As FarPoint.Win.ComplexBorderSide = Nothing
            Dim C_KEISEN_BETU As FarPoint.Win.ComplexBorderSide = Nothing
            Dim C_KEISEN_NASI As FarPoint.Win.ComplexBorderSide = Nothing

            With spdMain.ActiveSheet
                ' The range starts at row 0 and column 8 and covers every row of that single
                ' column.
                Dim rang As New FarPoint.Win.Spread.Model.CellRange(0, 8, .RowCount, 1)
                ' Only this side object is created; the other three sides passed below remain
                ' Nothing.
                C_KEISEN_BETU = New FarPoint.Win.ComplexBorderSide(C_COL_TANKA, Color.Blue)
                ' SetOutlineBorder draws the border around the outside of the whole range, not
                ' around each cell.
                .SetOutlineBorder(rang, New FarPoint.Win.ComplexBorder(C_KEISEN_HUTOI, C_KEISEN_MI, C_KEISEN_BETU, C_KEISEN_NASI))
            End With

            ' The status becomes 0 once the border has been applied without an exception.
            RtnSts = 0
EXITPROC:
            '関数名とエラー内容を付加
        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sErrInf = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            '終了処理
            If sErrInf <> "" Then
                MessageBox.Show(sErrInf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnSts

    End Function

#End Region

End Class
