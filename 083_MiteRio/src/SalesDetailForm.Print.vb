' Builds the sales detail report from the search results held by this form. F10 renders an Excel
' template through VBReport and then previews or prints it, while F11 sends the grid straight to
' Excel. On the F10 path, SubF10Syori chooses a printer and calls PrintCommon, which builds the
' condition text in m_prtJoken, opens a progress form in MDL_LU01_Main.m_frmSyori and hands off to
' PrintDataGokei or PrintDataHyo according to the summary type. PrintDataHyo walks the result rows
' and compares m_preKey with m_curKey to detect group breaks and emit subtotals from
' _subtotalGroups. KaiPageHyo opens a new sheet when rows run out. Each entry point collects one
' error string and shows it once in its Finally block.
Imports AdvanceSoftware.VBReport
Imports System.Text

Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Order of steps: log the request, refuse an empty grid, resolve a printer, render through
    ''' PrintCommon, then preview or print directly. A Return inside the Try still runs Finally, so
    ''' a message set before an early return is still displayed.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim ErrMsg As String = ""
        Try
            ' The log is written before the empty-grid check, so attempts that find no data are
            ' logged as well.
            FK01.FK01_WriteOpeLog("印刷",
                                   "" _
                                   & cboJoken.Text _
                                   & ", 売上日: " _
                                   & txtDenYmdFr.Text.Trim() _
                                   & " ～ " _
                                   & txtDenYmdTo.Text.Trim() _
                                   & ", 得意先コード: " _
                                   & txtTokskCdFr.Text.Trim() _
                                   & " ～ " _
                                   & txtTokskCdTo.Text.Trim() _
                                   & "")
            ' The test uses the grid's active sheet, not the dataset. The message set here is
            ' shown by the Finally block.
            If spdMain.ActiveSheet.RowCount = 0 Then
                ErrMsg = "印刷するデータがありません"
                Return
            End If
            ' The Finally block re-enables the form and restores the cursor on every path,
            ' including the early returns.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim ZenkaiPrinter As String = ""
            Dim Status As Boolean = False
            Dim KariPrinter As String = ""
            ' The previously used printer name comes from the program ini file, in a section named
            ' after this form's Name.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", ZenkaiPrinter)
            Dim PrtNm As String = ""
            PrtNm = Com02.Com02_CheckWanPrinter(ZenkaiPrinter, KariPrinter, Status)
            ' An empty result from the printer check falls back to KariPrinter.
            If PrtNm = "" Then
                PrtNm = KariPrinter
                ' A missing printer only stops direct printing; with preview checked, processing
                ' continues even with an empty printer name. This Return leaves ErrMsg empty, so
                ' no second dialog follows.
                If chkPreview.Checked = False And PrtNm = "" Then
                    Dim rc As DialogResult = MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" &
                                            vbCrLf &
                                            "プリンタを設定してください",
                                            "売上明細表",
                                            MessageBoxButtons.OK)
                    Return
                End If

            End If
            ' The Windows default printer is switched for rendering. Finally resets it to
            ' gstrDefaultPrinterNm on every path.
            FK01.FK01_SetDefaultPrinter(PrtNm)
            ' PrintCommon returns its message through a ByRef argument, so on failure Finally
            ' shows that text. PrintDataHyo shows its own errors, and in that case ErrMsg stays
            ' empty.
            If PrintCommon(False, ErrMsg) < 0 Then
                Return
            End If
            ' The document name "売上明細表" must match the name given to Report.Start in PrintDataHyo.
            Dim preview As FRM_COM01_Preview = New FRM_COM01_Preview("売上明細表", FK01.gstrMyTmpDirNm + "\売上明細表", PrtNm, True)
            preview.SetDocument(XlsxReport1.GetDocument("売上明細表"))
            If chkPreview.Checked Then
                preview.ShowDialog(Me)
            Else
                preview.PrintDirect()
            End If
            preview.Dispose()
            preview = Nothing
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' handler, not the method that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            '発生箇所の取得
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                ' The progress form may still be open if PrintCommon stopped early. Closing it
                ' here and clearing the shared field keeps a stale form from surviving into the
                ' next run. Failures while closing are swallowed so that the form is always
                ' re-enabled.
                If MDL_LU01_Main.m_frmSyori IsNot Nothing Then
                    Dim RetMsg As String = ""
                    Dim LngHwnd As IntPtr = Me.Handle
                    FK01.FK01_FncToTopGamen(LngHwnd, RetMsg)
                    MDL_LU01_Main.m_frmSyori.Close()
                    MDL_LU01_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If ErrMsg <> "" Then
                Dim rc As DialogResult = MessageBox.Show(ErrMsg,
                                        "売上明細表",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Excel export: sends the grid itself straight to Excel through Com08.SetExceDirectOut. It
    ''' uses no template, no printer and no PrintCommon.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim ErrMsg As String = ""
        Try
            FK01.FK01_WriteOpeLog("エクセル",
                                   "" _
                                   & cboJoken.Text _
                                   & ", 売上日: " _
                                   & txtDenYmdFr.Text.Trim() _
                                   & " ～ " _
                                   & txtDenYmdTo.Text.Trim() _
                                   & ", 得意先コード: " _
                                   & txtTokskCdFr.Text.Trim() _
                                   & " ～ " _
                                   & txtTokskCdTo.Text.Trim() _
                                   & "")
            If spdMain.ActiveSheet.RowCount = 0 Then
                ErrMsg = "出力するデータがありません"
                Return
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' m_prtJoken is shared with PrintCommon and must be cleared before reuse. Here each
            ' condition goes on its own line via AppendLine, whereas PrintCommon writes them all
            ' on one line.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("売上日: " & Com06.Com06_DayFmt(MDL_LU01_Main.m_Joken.DenYmdFr) _
                                      & "～" & Com06.Com06_DayFmt(MDL_LU01_Main.m_Joken.DenYmdTo) & " ")
            Dim strTmp As String = ""
            ' Example: with keys "得意先" and "商品" and a blank third key, the second line becomes
            ' "得意先、商品順".
            If Trim(MDL_LU01_Main.m_Joken.Key(1)) <> "" Then
                strTmp = (MDL_LU01_Main.m_Joken.Key(1))
            End If
            If Trim(MDL_LU01_Main.m_Joken.Key(2)) <> "" Then
                strTmp = strTmp & "、" & MDL_LU01_Main.m_Joken.Key(2)
            End If
            If Trim(MDL_LU01_Main.m_Joken.Key(3)) <> "" Then
                strTmp = strTmp & "、" & MDL_LU01_Main.m_Joken.Key(3)
            End If
            m_prtJoken.AppendLine(strTmp & "順")
            ' The export receives the report title JokenNm, the grid and the condition text built
            ' above.
            Com08.SetExceDirectOut(Me,
                                   MDL_LU01_Main.m_Joken.JokenNm,
                                   spdMain,
                                   m_prtJoken,
                                   ErrMsg)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            '発生箇所の取得
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If MDL_LU01_Main.m_frmSyori IsNot Nothing Then
                    Dim RetMsg As String = ""
                    Dim LngHwnd As IntPtr = Me.Handle
                    FK01.FK01_FncToTopGamen(LngHwnd, RetMsg)
                    MDL_LU01_Main.m_frmSyori.Close()
                    MDL_LU01_Main.m_frmSyori = Nothing
                End If

            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If ErrMsg <> "" Then
                Dim rc As DialogResult = MessageBox.Show(ErrMsg,
                                        "売上明細表",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Returns 0 on success and -255 otherwise. PI_ForExcel only matters to the detail layout in
    ''' PrintDataHyo.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        PrintCommon = -255
        Try
            PO_ErrMsg = ""

            'デザインファイルがあるかチェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & MDL_LU01_Main.m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf _
                            & "(" & FK01.gstrXlsDirNm & "\" & MDL_LU01_Main.m_ExcelTemplateNm & ")"
                Exit Function
            End If
            ' Example result on one line: "売上日: <from>～<to> 請求締日: <from>～<to> 得意先順 ", where each
            ' sort key that is set adds "<key>順 ".
            m_prtJoken.Length = 0
            m_prtJoken.Append("売上日: " & Com06.Com06_DayFmt(MDL_LU01_Main.m_Joken.DenYmdFr) _
                                         & "～" & Com06.Com06_DayFmt(MDL_LU01_Main.m_Joken.DenYmdTo) & " ")

            m_prtJoken.Append("請求締日: " & Com06.Com06_DayFmt(MDL_LU01_Main.m_Joken.SimeYmdFr) _
                                         & "～" & Com06.Com06_DayFmt(MDL_LU01_Main.m_Joken.SimeYmdTo) & " ")

            If Trim(MDL_LU01_Main.m_Joken.Key(1)) <> "" Then
                m_prtJoken.Append(MDL_LU01_Main.m_Joken.Key(1) & "順 ")
            End If
            If Trim(MDL_LU01_Main.m_Joken.Key(2)) <> "" Then
                m_prtJoken.Append(MDL_LU01_Main.m_Joken.Key(2) & "順 ")
            End If
            If Trim(MDL_LU01_Main.m_Joken.Key(3)) <> "" Then
                m_prtJoken.Append(MDL_LU01_Main.m_Joken.Key(3) & "順 ")

            End If
            ' The progress form lives in a shared module field, so the callers' Finally blocks can
            ' close it when rendering stops partway.
            MDL_LU01_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            MDL_LU01_Main.m_frmSyori.SetBarValue(1, 0, 0)
            ' Total and TotalWithTax both use the totals layout, and every other summary type uses
            ' the detail layout. Only the detail layout receives PI_ForExcel.
            Select Case MDL_LU01_Main.m_Joken.SyukeiGokei
                Case CellDefinitions.SummaryType.Total
                    If PrintDataGokei() < 0 Then
                        Exit Function
                    End If
                Case CellDefinitions.SummaryType.TotalWithTax

                    If PrintDataGokei() < 0 Then
                        Exit Function
                    End If
                Case Else
                    If PrintDataHyo(PI_ForExcel) < 0 Then
                        Exit Function
                    End If
            End Select
            ' On success the progress form is closed and cleared here, so the callers' Finally
            ' blocks find Nothing.
            Dim LngHwnd As IntPtr = Me.Handle
            FK01.FK01_FncToTopGamen(LngHwnd, PO_ErrMsg)
            MDL_LU01_Main.m_frmSyori.Close()
            MDL_LU01_Main.m_frmSyori = Nothing
            PrintCommon = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            '発生箇所の取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function
    ''' <summary>
    ''' Renders the detail table with control breaks on up to three sort keys. Returns 0 or -255. It
    ''' shows its own error dialog rather than returning the text, so PrintCommon's PO_ErrMsg stays
    ''' empty for these failures.
    ''' </summary>
    Private Function PrintDataHyo(ByVal PI_ForExcel As Boolean) As Integer
        ' These default levels are passed to SetPreKey. They are recomputed at each group break.
        Dim KeiOutLevel As Integer = 3
        Dim KeiStartLevel As Integer = 1

        Dim rtnCd As Integer = -255
        Dim ErrMsg As String = ""
        Try
            Dim OutBreak As Boolean = False
            ' Four accumulators, indexes 0 to 3. Levels 1 to 3 are reset at breaks, while level 0
            ' is reset only here and is printed once, after the last row.
            _subtotalGroups(0).Initialize()
            _subtotalGroups(1).Initialize()
            _subtotalGroups(2).Initialize()
            _subtotalGroups(3).Initialize()
            Dim dt As DataTable = _dataSet.Tables(0)
            ' The callers check that the grid is not empty first. If the table had no rows,
            ' Rows(0) would throw, and the Catch would report it.
            If SetPreKey(dt.Rows(0), ErrMsg, KeiOutLevel, KeiStartLevel) < 0 Then
                Return (-255)
            End If

            Dim xlr As CellReport = XlsxReport1
            With xlr
                MDL_LU01_Main.m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

                .FileName = FK01.gstrXlsDirNm & "\" & MDL_LU01_Main.m_ExcelTemplateNm
                ' Starts the report under the name that SubF10Syori later uses in GetDocument, on
                ' the design sheet chosen in the conditions.
                .Report.Start(ReportMode.AUTO, "売上明細表")  '帳票開始
                .Report.File()                      '帳票生成開始
                .Page.Start(MDL_LU01_Main.m_Joken.DesignSheetNm, "1")
                .Page.Repeat(1, MDL_LU01_Main.m_Joken.PageRowCount)

                'ヘッダー部印字
                .Cell("**会社コード").Value = FK01.gstrKaiCd
                .Cell("**会社略名").Value = FK01.gstrKaiRyk
                ' Group code and name appear in the header only when a new page is started for
                ' each group.
                If MDL_LU01_Main.m_Joken.KaiPage = True Then
                    '改頁をする場合
                    .Cell("**グループコード").Value = m_preKey(1)
                    .Cell("**グループ名").Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル").Value = MDL_LU01_Main.m_Joken.JokenNm
                .Cell("**条件").Value = m_prtJoken.ToString
                ' InvariantInfo keeps "/" as the date separator whatever the machine's culture.
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                'エクセル出力時のみシート名設定
                If MDL_LU01_Main.m_Joken.KaiPage And PI_ForExcel Then
                    .Cell("**エクセル出力時改シート名").Value = m_preKey(1) & "_" & m_keyNm(1)
                End If
                Dim i As Integer
                ' Each m_cellList entry is placed at offset pt.X, pt.Y from the "**項目タイトル" anchor
                ' and given a medium black border and a light gray fill. KaiPageHyo repeats this
                ' block, so the two must stay in sync.
                For i = 0 To m_cellList.Count - 1 Step 1
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Value = m_cellList(i).JpnNm
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.LineTop(BorderStyle.Medium, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.LineLeft(BorderStyle.Medium, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.LineBottom(BorderStyle.Medium, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.LineRight(BorderStyle.Medium, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.BackColor = Color.LightGray
                Next i

                '各明細行印字

                m_xlsOutRowCount = 0
                For rowIdx As Integer = 0 To dt.Rows.Count - 1
                    ' The keys for the first row are already set before the loop, so no break test
                    ' is made, and the row prints with OutBreak False.
                    If rowIdx = 0 Then
                        '前キー設定済
                        If PrintRowHyo_Meisai(dt.Rows(0), False, PI_ForExcel) < 0 Then
                            GoTo EXT
                        End If
                        '前行データ有；ブレーク判定
                    Else
                        ' Only configured key columns are read; a key with no column keeps its
                        ' previous value.
                        For KeyNo As Integer = 1 To 3
                            If MDL_LU01_Main.m_Joken.ColNm_Key(KeyNo) <> "" Then
                                m_curKey(KeyNo) = Trim(dt.Rows(rowIdx)(MDL_LU01_Main.m_Joken.ColNm_Key(KeyNo)))
                            End If
                        Next


                        ' A row counts as the same group only when key 1 matches and keys 2 and 3
                        ' are both configured and match. Example: if only key 1 is configured, the
                        ' blank ColNm_Key(2) makes the test false, so every later row with the
                        ' same key 1 goes to the ElseIf branch and prints levels 3 and 2.
                        If Not (m_preKey(1) = m_curKey(1) _
                           And (MDL_LU01_Main.m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) _
                           And (MDL_LU01_Main.m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3))) Then
                            'ブレーク発生によるレベル計算
                            If m_preKey(1) = m_curKey(1) And (MDL_LU01_Main.m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) Then
                                KeiOutLevel = 3
                                KeiStartLevel = 3
                            ElseIf m_preKey(1) = m_curKey(1) Then
                                KeiOutLevel = 3
                                KeiStartLevel = 2
                            Else
                                KeiOutLevel = 3
                                KeiStartLevel = 1
                            End If
                            For levelNo As Integer = KeiOutLevel To KeiStartLevel Step -1
                                If PrintRowHyo_Kei(levelNo, ErrMsg) < 0 Then
                                    GoTo EXT
                                End If
                                ' Resetting right after printing makes the next group's subtotal
                                ' start from zero.
                                _subtotalGroups(levelNo).Initialize()

                            Next
                        End If
                        '改頁時にはグループヘッダー項目を再印字
                        If m_preKey(1) <> m_curKey(1) Then
                            OutBreak = True
                        Else
                            OutBreak = False
                        End If
                        '次行のための前キー設定
                        If SetPreKey(dt.Rows(rowIdx), ErrMsg, KeiOutLevel, KeiStartLevel) < 0 Then
                            GoTo EXT
                        End If
                        If PrintRowHyo_Meisai(dt.Rows(rowIdx), OutBreak, PI_ForExcel) < 0 Then
                            GoTo EXT
                        End If

                    End If
                    ' DoEvents lets the progress form's cancel button be clicked mid-loop. A
                    ' cancel sets the message and jumps to EXT with rtnCd still -255.
                    MDL_LU01_Main.m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()
                    If MDL_LU01_Main.m_frmSyori.CancelClicked Then
                        ErrMsg = "処理を中止しました。"
                        GoTo EXT
                    End If
                Next

                '最終行出力後の小計出力
                For levelNo As Integer = 3 To 0 Step -1
                    If PrintRowHyo_Kei(levelNo, ErrMsg) < 0 Then
                        GoTo EXT
                    End If
                Next
                ' On the normal path the page and report end here. Finally ends them again inside
                ' a Try whose errors are ignored. After a GoTo EXT or an exception, only the
                ' Finally block ends them.
                .Page.End()
                .Report.End()
            End With
            rtnCd = 0
' Jumping to this label skips rtnCd = 0, so the function reports failure.
EXT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            '発生箇所の取得
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            ' The error is shown here, not passed back to PrintCommon.
            If ErrMsg <> "" Then
                Dim rc As DialogResult = MessageBox.Show(ErrMsg,
                                                         "売上明細表",
                                                         MessageBoxButtons.OK,
                                                         MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtnCd
    End Function
    ''' <summary>
    ''' Starts a new sheet when forced or when the next record would not fit, and returns True only
    ''' if it did. Example: DataStartLine 5, m_xlsOutRowCount 40, LineCount 6, PageRowCount 50 gives
    ''' newRowNo 45, and 45 + 6 = 51 &gt; 50, so a new sheet starts.
    ''' </summary>
    Private Function KaiPageHyo(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim rtn As Boolean = False

        ' newRowNo is the sheet row where the next record would begin.
        Dim newRowNo As Integer = m_xlsOutRowCount + MDL_LU01_Main.m_Joken.DataStartLine
        Dim xlr As CellReport = XlsxReport1
        With xlr
            If PI_MustKaiPage Or newRowNo >= MDL_LU01_Main.m_Joken.PageRowCount Or newRowNo + MDL_LU01_Main.m_Joken.LineCount > MDL_LU01_Main.m_Joken.PageRowCount Then
                '新シート設定
                .Page.Next(True)
                .Page.Repeat(1, MDL_LU01_Main.m_Joken.PageRowCount)

                'ヘッダー項目印字
                .Cell("**会社コード").Value = FK01.gstrKaiCd
                .Cell("**会社略名").Value = FK01.gstrKaiRyk
                If MDL_LU01_Main.m_Joken.KaiPage = True Then
                    '改頁をする場合
                    .Cell("**グループコード").Value = m_preKey(1)
                    .Cell("**グループ名").Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル").Value = MDL_LU01_Main.m_Joken.JokenNm
                .Cell("**条件").Value = m_prtJoken.ToString
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '明細項目印字
                For i As Integer = 0 To m_cellList.Count - 1 Step 1
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Value = m_cellList(i).JpnNm
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.LineTop(BorderStyle.Medium, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.LineLeft(BorderStyle.Medium, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.LineBottom(BorderStyle.Medium, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.LineRight(BorderStyle.Medium, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).pt.X, m_cellList(i).pt.Y).Attr.BackColor = Color.LightGray
                Next
                'エクセル出力時のみシート名設定
                If PI_MustKaiPage = True And PI_ReplaceKaiSheetNm = True Then
                    .Cell("**エクセル出力時改シート名").Value = m_preKey(1) & "_" & m_keyNm(1)
                End If
                ' Resetting the counter places the next record at DataStartLine on the new sheet.
                m_xlsOutRowCount = 0
                rtn = True
            End If

        End With
        Return rtn
    End Function
End Class
