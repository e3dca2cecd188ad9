' Writes the rows of a ledger report into the XlsxReport1 cell report: detail rows from DataRows,
' total rows and carry-forward rows. Each row is a block of m_Design_Rows template rows, placed at
' m_xlsOutRowCount. The detail and total writers call KaiPage before writing, so a block that
' would pass m_Design_PageRow starts a new page, refills the header and resets the counter to 0.
' After writing, PrintKeisen borders the block and the counter advances by one block height.
' Balances are not accumulated here; they are derived from the running totals held in m_tanpinKei
' and m_hinKei.
Imports AdvanceSoftware

Partial Public Class FRM_LZ12_001
        Inherits FRM_COM01_001


    ''' <summary>
    ''' Writes one detail row from PI_row and returns C_OK. On an exception it returns C_ERROR with
    ''' PO_ErrMsg filled. When PrintKeisen fails it returns C_ERROR with PO_ErrMsg left empty,
    ''' because PrintKeisen has already shown its own warning. PI_IsPrintYmd and PI_IsPrintDenNo
    ''' switch the date and slip-number columns on or off.
    ''' </summary>
    Private Function PrintRowMeisai(ByRef PI_row As DataRow,
                                  ByVal PI_IsPrintZan As Boolean,
                                  ByVal PI_IsPrintYmd As Boolean,
                                  ByVal PI_IsPrintDenNo As Boolean,
                                  ByRef PO_ErrMsg As String) As Integer

        Dim stRtn As Integer = C_ERROR

        Try
            PO_ErrMsg = ""
            With XlsxReport1
                '1行追加
                Call Me.KaiPage(False, False)

                ' Read after KaiPage, because a page break resets m_xlsOutRowCount to 0 and the
                ' row must then land at the top of the new page.
                Dim RowNo As Integer = m_xlsOutRowCount

                If PI_IsPrintYmd Then .Cell("**日付", 0, RowNo).Value = Com06_DayFmt(CStr(PI_row("YMD")))

                ' With a blank second name the first name is written untrimmed; otherwise both are
                ' trimmed and joined as name(name2), so "A " and " B" become "A(B)".
                If CStr(PI_row("SAKI_NM2")).Trim = "" Then
                    .Cell("**入出庫先", 0, RowNo).Value = CStr(PI_row("SAKI_NM"))

                Else
                    .Cell("**入出庫先", 0, RowNo).Value = CStr(PI_row("SAKI_NM")).Trim & "(" & CStr(PI_row("SAKI_NM2")).Trim & ")"

                End If

                ' KaisiZaiko and Jokyaku rows leave the slip column empty, Kasi rows show "受 "
                ' plus the trimmed JYU_NO, and every other type shows DEN_NO unchanged.
                If PI_IsPrintDenNo Then
                    Select Case CType(PI_row("DENPYO_TYPE"), denTypeNo)
                        Case denTypeNo.KaisiZaiko, denTypeNo.Jokyaku
                            '開始残、剰余品は伝票Noは出力無し

                        Case denTypeNo.Kasi
                            .Cell("**伝票No", 0, RowNo).Value = "受 " & CStr(PI_row("JYU_NO")).Trim
                        Case Else
                            .Cell("**伝票No", 0, RowNo).Value = PI_row("DEN_NO")

                    End Select

                End If

                .Cell("**伝区", 0, RowNo).Value = CStr(PI_row("DENKU_RM"))
                .Cell("**種別", 0, RowNo).Value = CStr(PI_row("HIN_SYU_RM"))

                .Cell("**単品管理番号", 0, RowNo).Value = CStr(PI_row("KANRI_NO"))

                ' Only the quantity columns that belong to the row's slip type are filled and the
                ' rest stay blank; a type not listed here fills no quantity column.
                Select Case CType(PI_row("DENPYO_TYPE"), denTypeNo)
                    Case denTypeNo.Kasi
                        .Cell("**単価", 0, RowNo).Attr.Format = gstrFmtTankaSyosuDisp
                        .Cell("**単価", 0, RowNo).Value = PI_row("TANKA")
                        .Cell("**貸出数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**貸出数量", 0, RowNo).Value = PI_row("KASI_SUR")

                    Case denTypeNo.Uri

                        .Cell("**単価", 0, RowNo).Attr.Format = gstrFmtTankaSyosuDisp
                        .Cell("**単価", 0, RowNo).Value = PI_row("TANKA")
                        .Cell("**売上数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**売上数量", 0, RowNo).Value = PI_row("URI_SUR")

                    Case denTypeNo.Kensyu
                        .Cell("**検収引取数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**検収引取数量", 0, RowNo).Value = PI_row("KEN_SUR")
                        .Cell("**滅失全損数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**滅失全損数量", 0, RowNo).Value = PI_row("MESSON_SUR")
                        .Cell("**検収整備数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**検収整備数量", 0, RowNo).Value = PI_row("KEN_SEB_SUR")

                    Case denTypeNo.KensyuChobo
                        .Cell("**入出庫数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        ' When NYU_SUR is 0 the SYU_SUR value is shown instead, so NYU_SUR 0 and
                        ' SYU_SUR 3 prints 3. A DBNull value makes CDec throw, which the Catch
                        ' below turns into PO_ErrMsg.
                        If CDec(PI_row("NYU_SUR")) = 0 Then
                            .Cell("**入出庫数量", 0, RowNo).Value = PI_row("SYU_SUR")
                        Else
                            .Cell("**入出庫数量", 0, RowNo).Value = PI_row("NYU_SUR")
                        End If

                    Case denTypeNo.SeibiEnd
                        .Cell("**整備完了数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**整備完了数量", 0, RowNo).Value = PI_row("SEB_SUR")

                    Case denTypeNo.SeibiEndChobo
                        .Cell("**入出庫数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        If CDec(PI_row("NYU_SUR")) = 0 Then
                            .Cell("**入出庫数量", 0, RowNo).Value = PI_row("SYU_SUR")
                        Else
                            .Cell("**入出庫数量", 0, RowNo).Value = PI_row("NYU_SUR")
                        End If

                    Case denTypeNo.Sir
                        .Cell("**単価", 0, RowNo).Attr.Format = gstrFmtTankaSyosuDisp
                        .Cell("**単価", 0, RowNo).Value = PI_row("TANKA")
                        .Cell("**仕入数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**仕入数量", 0, RowNo).Value = PI_row("SIR_SUR")

                    Case denTypeNo.KaisiZaiko, denTypeNo.Nyuko
                        .Cell("**入出庫数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**入出庫数量", 0, RowNo).Value = PI_row("NYU_SUR")

                    Case denTypeNo.Syukko, denTypeNo.Jokyaku
                        .Cell("**入出庫数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                        .Cell("**入出庫数量", 0, RowNo).Value = PI_row("SYU_SUR")

                End Select

                ' The totals come from m_tanpinKei for the CdTanpin report and from m_hinKei
                ' otherwise. The row shows those totals as they stand at call time, because this
                ' method never adds the row's own quantities into them.
                Dim wKei As KeiStruct = IIf(m_Joken.Tyohyo = TyohyoSyu.CdTanpin, m_tanpinKei, m_hinKei)

                Dim wZan As Decimal = 0
                Dim wMisei As Decimal = 0


                ' StartZan minus KasiSur, UriSur and MessonSur, plus KenSur, SirSur and NyuSyuSur.
                ' For example 10 - 3 - 1 + 2 - 0 + 5 + (-1) gives 12.
                wZan = wKei.StartZan - wKei.KasiSur - wKei.UriSur + wKei.KenSur - wKei.MessonSur + wKei.SirSur + wKei.NyuSyuSur
                .Cell("**残高数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**残高数量", 0, RowNo).Value = wZan

                ' MiseibiSur plus KenSebSur minus SebSur, for example 4 + 2 - 1 = 5. The lendable
                ' cell is the balance minus this, so 12 - 5 = 7.
                wMisei = wKei.MiseibiSur + wKei.KenSebSur - wKei.SebSur
                .Cell("**未整備数", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**未整備数", 0, RowNo).Value = wMisei

                .Cell("**貸出可能数", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**貸出可能数", 0, RowNo).Value = wZan - wMisei

                ' Mid keeps 8 characters starting at the third character of the formatted start
                ' date; a blank START_YMD leaves the period cell empty.
                If Trim(CStr(PI_row("START_YMD"))) <> "" Then
                    .Cell("**期間", 0, RowNo).Value = Mid(Com06_DayFmt(CStr(PI_row("START_YMD"))), 3, 8)
                End If

                .Cell("**備考", 0, RowNo).Value = CStr(PI_row("BIKOU"))


            End With

            ' Borders are drawn at the position before the advance. The counter moves on only
            ' after they succeed, so a failure leaves the next row at the same place.
            If Me.PrintKeisen() < C_OK Then GoTo Exit_
            m_xlsOutRowCount += m_Design_Rows


            stRtn = C_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that creates it, so the message names this
            ' type and method.
            Dim objStackTrace As System.Diagnostics.StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try
Exit_:
        Return stRtn
    End Function


    ''' <summary>
    ''' Writes the bold total line for one group. PI_IsTanpin picks which totals are printed, but
    ''' the label is chosen by m_Joken.Tyohyo. Return values and PO_ErrMsg behave as in
    ''' PrintRowMeisai.
    ''' </summary>
    Private Function PrintRowKei(ByVal PI_IsTanpin As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim stRtn As Integer = C_ERROR
        Dim wZan As Decimal = 0
        Dim wMisei As Decimal = 0

        Try
            PO_ErrMsg = ""

            With XlsxReport1

                '1行追加
                Call Me.KaiPage(False, False)

                Dim RowNo As Integer = m_xlsOutRowCount

                Dim wKei As KeiStruct = IIf(PI_IsTanpin, m_tanpinKei, m_hinKei)
                Dim p_r As Integer

                If m_Joken.Tyohyo = TyohyoSyu.CdTanpin Then
                    .Cell("**入出庫先", 0, RowNo).Value = "＊　" & wKei.KanriNo & "計　＊"
                Else
                    .Cell("**入出庫先", 0, RowNo).Value = "＊　" & wKei.HinRm & "計　＊"
                End If

                .Cell("**貸出数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**貸出数量", 0, RowNo).Value = wKei.KasiSur
                .Cell("**売上数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**売上数量", 0, RowNo).Value = wKei.UriSur
                .Cell("**検収引取数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**検収引取数量", 0, RowNo).Value = wKei.KenSur
                .Cell("**滅失全損数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**滅失全損数量", 0, RowNo).Value = wKei.MessonSur

                .Cell("**検収整備数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**検収整備数量", 0, RowNo).Value = wKei.KenSebSur

                .Cell("**整備完了数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**整備完了数量", 0, RowNo).Value = wKei.SebSur

                .Cell("**仕入数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**仕入数量", 0, RowNo).Value = wKei.SirSur

                .Cell("**入出庫数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**入出庫数量", 0, RowNo).Value = wKei.NyuSyuSur

                ' Same balance formula as the detail row. Every component column is also printed,
                ' so the balance can be checked against them on the page.
                wZan = wKei.StartZan - wKei.KasiSur - wKei.UriSur + wKei.KenSur - wKei.MessonSur + wKei.SirSur + wKei.NyuSyuSur
                .Cell("**残高数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**残高数量", 0, RowNo).Value = wZan

                wMisei = wKei.MiseibiSur + wKei.KenSebSur - wKei.SebSur
                .Cell("**未整備数", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**未整備数", 0, RowNo).Value = wMisei

                ' Recomputes the same value as above; the lendable cell is the balance minus it.
                wMisei = wKei.MiseibiSur + wKei.KenSebSur - wKei.SebSur
                .Cell("**貸出可能数", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**貸出可能数", 0, RowNo).Value = wZan - wMisei

                ' Same top-row formula as PrintKeisen, so the bold range covers exactly this
                ' block: columns 1 to m_Design_Cols across m_Design_Rows rows.
                p_r = m_Design_StartRow + m_xlsOutRowCount - 1
                .Pos(1, p_r, m_Design_Cols, p_r + (m_Design_Rows - 1)).Attr.FontStyle = VBReport.FontStyle.Bold


            End With

            If Me.PrintKeisen() < C_OK Then GoTo Exit_

            m_xlsOutRowCount += m_Design_Rows

            stRtn = C_OK

        Catch ex As Exception
            Dim objStackTrace As System.Diagnostics.StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try
Exit_:
        Return stRtn
    End Function

    ''' <summary>
    ''' Writes a carry-forward line with only the opening balance, the opening MiseibiSur and their
    ''' difference; StartZan 10 with MiseibiSur 4 gives a lendable 6. It does not call KaiPage, so
    ''' no page check is made in this method.
    ''' </summary>
    Private Function PrintRowKurikosi(ByVal PI_IsTanpin As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim stRtn As Integer = C_ERROR

        Try
            PO_ErrMsg = ""

            With XlsxReport1

                ' At item level an empty bordered block is emitted first, separating the new
                ' item's section from the rows above it.
                If PI_IsTanpin Then
                    If Me.PrintKeisen() < C_OK Then GoTo Exit_
                    m_xlsOutRowCount += m_Design_Rows
                End If
                Dim RowNo As Integer = m_xlsOutRowCount
                If PI_IsTanpin Then
                    .Cell("**入出庫先", 0, RowNo).Value = "【繰越 " & m_tanpinKei.KanriNo & "】"
                    .Cell("**残高数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**残高数量", 0, RowNo).Value = m_tanpinKei.StartZan
                    .Cell("**未整備数", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**未整備数", 0, RowNo).Value = m_tanpinKei.MiseibiSur
                    .Cell("**貸出可能数", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**貸出可能数", 0, RowNo).Value = m_tanpinKei.StartZan - m_tanpinKei.MiseibiSur
                Else
                    .Cell("**入出庫先", 0, RowNo).Value = "【繰越】"
                    .Cell("**残高数量", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**残高数量", 0, RowNo).Value = m_hinKei.StartZan
                    .Cell("**未整備数", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**未整備数", 0, RowNo).Value = m_hinKei.MiseibiSur
                    .Cell("**貸出可能数", 0, RowNo).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**貸出可能数", 0, RowNo).Value = m_hinKei.StartZan - m_hinKei.MiseibiSur
                End If

            End With

            ' Borders the carry-forward block and advances the counter; with PI_IsTanpin the
            ' method therefore advances two blocks in total.
            If Me.PrintKeisen() < C_OK Then GoTo Exit_
            m_xlsOutRowCount += m_Design_Rows


            stRtn = C_OK

        Catch ex As Exception
            Dim objStackTrace As System.Diagnostics.StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try
Exit_:
        Return stRtn
    End Function
    ''' <summary>
    ''' Starts a page when PI_MustKaiPage is set or when the next block would not fit, then fills
    ''' the header cells and resets m_xlsOutRowCount to 0. It returns True only when this happened;
    ''' the callers in this file discard the result.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, _
                             ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim pRtn As Boolean = False
        ' The sheet row on which the next block would start.
        Dim RowNo As Integer = m_xlsOutRowCount + m_Design_StartRow
        With XlsxReport1
            ' With m_Design_StartRow 5, m_Design_PageRow 40 and m_Design_Rows 2, a count of 34
            ' gives rows 39 to 40, which fit; a count of 35 gives row 40 and breaks. For one-row
            ' blocks the first test alone keeps a block off row m_Design_PageRow.
            If PI_MustKaiPage Or RowNo >= m_Design_PageRow Or RowNo + (m_Design_Rows - 1) > m_Design_PageRow Then

                ' While the counter is 0 nothing has been written since the last reset, so no page
                ' is added and only the header is filled. Later breaks move to the next page and
                ' repeat design rows 1 to m_Design_PageRow.
                If m_xlsOutRowCount <> 0 Then
                    .Page.Next(True)
                    .Page.Repeat(1, m_Design_PageRow)

                End If


                ' Header values are taken from m_hinKei, so it must already hold the group being
                ' printed when a break occurs.
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk

                .Cell("**倉庫コード", 0, 0).Value = m_hinKei.SoukoCd
                .Cell("**倉庫略名", 0, 0).Value = m_hinKei.SoukoRm

                .Cell("**条件", 0, 0).Value = m_prtJoken
                ' The invariant culture keeps the slashes in "yyyy/MM/dd" whatever the machine's
                ' regional date separator is.
                .Cell("**作成日", 0, 0).Value = Now().ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**商品コード", 0, 0).Value = m_hinKei.HinCd
                .Cell("**商品名", 0, 0).Value = m_hinKei.HinNm
                .Cell("**商品カナ", 0, 0).Value = m_hinKei.HinKm


                .Cell("**単品管理番号タイトル", 0, 0).Value = gstrKIKAKU_TITLE

                ' On request the sheet-name cell gets SoukoRm and HinRm joined by "_".
                If PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_hinKei.SoukoRm & "_" & m_hinKei.HinRm

                End If
                Me.m_xlsOutRowCount = 0

                pRtn = True
            End If
        End With
        Return pRtn
    End Function
    ''' <summary>
    ''' Draws thin black borders around the block at the current counter. Every cell gets a right
    ''' edge, the first row a top edge, the last row a bottom edge and the first column a left edge.
    ''' On an exception it shows its own warning and returns C_ERROR, which callers pass on without
    ''' a message.
    ''' </summary>
    Private Overloads Function PrintKeisen() As Integer
        Dim stRtn As Integer = C_ERROR
        Dim objXls As VBReport.CellReport
        Dim Msg As String = ""
        Dim BDR_Kei As VBReport.BorderStyle = VBReport.BorderStyle.Thin
        Dim BDRColor_Kei As VBReport.xlColor = VBReport.xlColor.Black
        Dim StartCol As Integer
        Dim EndCol As Integer
        Dim StartRow As Integer
        Dim EndRow As Integer

        Try
            objXls = XlsxReport1
            StartCol = 1
            ' One less than the row KaiPage tests; StartRow 5 with a count of 0 gives row 4, which
            ' is also the first row bolded by PrintRowKei.
            StartRow = (m_Design_StartRow + m_xlsOutRowCount) - 1
            ' 12 design columns, for example, give columns 1 to 12.
            EndCol = (StartCol + m_Design_Cols + -1)
            EndRow = StartRow + (m_Design_Rows - 1)

            '外枠の実線
            objXls.Pos(StartCol, StartRow, EndCol, EndRow).Attr.LineRight(BDR_Kei, BDRColor_Kei)
            objXls.Pos(StartCol, StartRow, EndCol, StartRow).Attr.LineTop(BDR_Kei, BDRColor_Kei)
            objXls.Pos(StartCol, EndRow, EndCol, EndRow).Attr.LineBottom(BDR_Kei, BDRColor_Kei)
            objXls.Pos(StartCol, StartRow, StartCol, EndRow).Attr.LineLeft(BDR_Kei, BDRColor_Kei)

            objXls.Pos(EndCol, StartRow, EndCol, EndRow).Attr.LineRight(BDR_Kei, BDRColor_Kei)

            stRtn = C_OK

        Catch ex As Exception
            Dim objStackTrace As System.Diagnostics.StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally
            If Msg <> "" Then MessageBox.Show(Msg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
Exit_:
        PrintKeisen = stRtn
    End Function


    ''' <summary>
    ''' Passes every error event raised by the report component to the shared
    ''' Com02_JudgeVBReportError handler.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
    ''' <summary>
    ''' Checks that both period boxes are filled and that the start is not after the end. On failure
    ''' it focuses the offending box, warns and returns C_ERROR; otherwise it returns C_OK without
    ''' any message.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim stRtn As Integer = C_ERROR
        Dim Msg As String = ""
        Dim ErrObj As Object = Nothing
        Try
            If Trim(Me.txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr : Msg = "期間を指定してください"

            ElseIf Trim(Me.txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo : Msg = "期間を指定してください"

            ElseIf Trim(Me.txtKikanFr.Text) <> "" And Trim(Me.txtKikanTo.Text) <> "" AndAlso Me.txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo : Msg = "期間の範囲指定が不正です"
            Else
                stRtn = C_OK
                GoTo Exit_
            End If

            ' Restored here so the form is usable after the warning whatever state the caller left
            ' it in.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(Msg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Cleared so that the Finally block does not show the same warning a second time.
            Msg = ""

        Catch ex As Exception
            Dim objStackTrace As System.Diagnostics.StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally
            If Msg <> "" Then MessageBox.Show(Msg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
Exit_:
        Return stRtn

    End Function

    ''' <summary>
    ''' F1 runs the same search as the search button. The key is ignored while a custom control's
    ''' drop-down is open or while the form is disabled.
    ''' </summary>
    Private Sub FRM_LZ12_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub '無応答なら終了

        Select Case e.KeyCode
            Case Keys.F1

                e.Handled = True
                Me.btnSearch_Click(Nothing, Nothing)


        End Select
    End Sub

    ''' <summary>
    ''' Shows FRM_LZ12_002 modally and reruns the search only when the dialog closes with OK.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim Msg As String = ""
        Dim frm As FRM_LZ12_002 = Nothing
        Dim retDialog As DialogResult
        Try
            frm = New FRM_LZ12_002
            retDialog = frm.ShowDialog(Me)
            ' Exit Sub still runs the Finally block, so the dialog is disposed on every path.
            If retDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Call Me.btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objStackTrace As System.Diagnostics.StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If Msg <> "" Then MessageBox.Show(Msg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub
End Class
