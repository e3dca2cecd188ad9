' Keeps the running totals for a customer ledger report, switches the screen's function keys
' between modes, and runs the F10 print and F11 Excel output. CalcAddDenKei adds one data row into
' the per-slip totals in m_denKei, and CalcAddTokKei then rolls m_denKei into the customer totals
' in m_tokKei. For printing, SubF10Syori picks a printer and calls PrintCommon, which chooses the
' template layout and hands off to PrintData_T or PrintData_S. PrintCommon stores its progress
' form in MDL_LU31_Main.m_frmSyori, and the callers' Finally blocks close that form if it is still
' open. SubF11Syori exports the grid directly and does not use PrintCommon.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_LU31_001
    Inherits MiteRio.FRM_COM01_001

#Region "コンスト&オブジェクト"

#End Region

#Region "共通処理"

    ''' <summary>
    ''' Adds one row into m_denKei. Each amount column is read with CType, so a DBNull in any column
    ''' this method reads throws, and the caller sees that exception.
    ''' </summary>
    Private Sub CalcAddDenKei(ByRef PI_Row As DataRow)

        ' Rows with GENKAKE_FL = 1 go into the Uri* totals, signed by URIK_FUGO. Every other row
        ' goes into the Gen* totals and is always added, with no sign handling.
        If CInt(PI_Row("GENKAKE_FL")) = 1 Then

            ' Only the values 1 and -1 are handled. A row with any other URIK_FUGO adds nothing to
            ' the Uri* totals but still updates the clearing dates below.
            If CInt(PI_Row("URIK_FUGO")) = 1 Then
                m_denKei.UriKin += CType(PI_Row("URI_KIN"), Decimal)
                m_denKei.UriZeiOff += CType(PI_Row("URI_ZEIOFF"), Decimal)
                ' With DenUti, URI_KIN is taken as the amount including tax. Otherwise the
                ' tax-included total is built as URI_ZEIOFF plus the tax column that ZeiSyutuHou
                ' selects.
                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.UriZei += CType(PI_Row("URI_ZEI"), Decimal)
                    m_denKei.UriZeikomi += CType(PI_Row("URI_KIN"), Decimal)
                Else
                    ' Denpyou uses the bulk tax column URI_IKKATUZEI; any other setting uses the
                    ' row tax URI_ZEI. For example, URI_ZEIOFF 1000 and URI_IKKATUZEI 100 add 1100
                    ' to UriZeikomi.
                    If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyou Then
                        m_denKei.UriZei += CType(PI_Row("URI_IKKATUZEI"), Decimal)
                        m_denKei.UriZeikomi += CType(PI_Row("URI_ZEIOFF"), Decimal) _
                                             + CType(PI_Row("URI_IKKATUZEI"), Decimal)
                    Else
                        m_denKei.UriZei += CType(PI_Row("URI_ZEI"), Decimal)
                        m_denKei.UriZeikomi += CType(PI_Row("URI_ZEIOFF"), Decimal) _
                                             + CType(PI_Row("URI_ZEI"), Decimal)
                    End If
                End If

                ' Adds the part not yet cleared. For example, KESI_TAISYO 5000 and KESI_KIN 3000
                ' add 2000 to MiKesiKin.
                m_denKei.MiKesiKin += CType(PI_Row("KESI_TAISYO"), Decimal) - CType(PI_Row("KESI_KIN"), Decimal)

                m_denKei.UriNykKin += CType(PI_Row("NYK_KIN"), Decimal)
            ElseIf CInt(PI_Row("URIK_FUGO")) = -1 Then

                ' Mirror of the branch above with every amount subtracted, so a row with URIK_FUGO
                ' -1 cancels a matching row with +1.
                m_denKei.UriKin -= CType(PI_Row("URI_KIN"), Decimal)
                m_denKei.UriZeiOff -= CType(PI_Row("URI_ZEIOFF"), Decimal)
                If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    m_denKei.UriZei -= CType(PI_Row("URI_ZEI"), Decimal)
                    m_denKei.UriZeikomi -= CType(PI_Row("URI_KIN"), Decimal)
                Else
                    ' Reads the condition through MDL_LU31_Main.m_Joken, whereas the other two
                    ' branches read m_Joken.
                    If MDL_LU31_Main.m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyou Then
                        m_denKei.UriZei -= CType(PI_Row("URI_IKKATUZEI"), Decimal)
                        ' The compound operator subtracts the whole sum. URI_ZEIOFF 1000 and
                        ' URI_IKKATUZEI 100 lower UriZeikomi by 1100.
                        m_denKei.UriZeikomi -= CType(PI_Row("URI_ZEIOFF"), Decimal) _
                                             + CType(PI_Row("URI_IKKATUZEI"), Decimal)
                    Else
                        m_denKei.UriZei -= CType(PI_Row("URI_ZEI"), Decimal)
                        m_denKei.UriZeikomi -= CType(PI_Row("URI_ZEIOFF"), Decimal) _
                                             + CType(PI_Row("URI_ZEI"), Decimal)
                    End If
                End If

                ' Subtracts the difference as a whole. A target of 5000 with 3000 cleared lowers
                ' MiKesiKin by 2000.
                m_denKei.MiKesiKin -= CType(PI_Row("KESI_TAISYO"), Decimal) - CType(PI_Row("KESI_KIN"), Decimal)

                m_denKei.UriNykKin -= CType(PI_Row("NYK_KIN"), Decimal)
            End If
        Else
            ' Gen* totals follow the same tax rules as the Uri* branch. No clearing amount or
            ' received amount is gathered for these rows.
            m_denKei.GenKin += CType(PI_Row("URI_KIN"), Decimal)
            m_denKei.GenZeiOff += CType(PI_Row("URI_ZEIOFF"), Decimal)
            If m_denKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                m_denKei.GenZei += CType(PI_Row("URI_ZEI"), Decimal)
                m_denKei.GenZeikomi += CType(PI_Row("URI_KIN"), Decimal)
            Else
                If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyou Then
                    m_denKei.GenZei += CType(PI_Row("URI_IKKATUZEI"), Decimal)
                    m_denKei.GenZeikomi += CType(PI_Row("URI_ZEIOFF"), Decimal) _
                                         + CType(PI_Row("URI_IKKATUZEI"), Decimal)
                Else
                    m_denKei.GenZei += CType(PI_Row("URI_ZEI"), Decimal)
                    m_denKei.GenZeikomi += CType(PI_Row("URI_ZEIOFF"), Decimal) _
                                         + CType(PI_Row("URI_ZEI"), Decimal)
                End If
            End If
        End If

        ' Dates are compared as strings, so KesiYmd keeps the greatest MAX_KESI_YMD seen so far
        ' for the slip.
        If CType(PI_Row("MAX_KESI_YMD"), String) > m_denKei.KesiYmd Then
            m_denKei.KesiYmd = CType(PI_Row("MAX_KESI_YMD"), String)
        End If

        ' Runs after KesiYmd has been raised, so the comparison is against the running maximum. If
        ' a row's earliest clearing date differs from that maximum, the flag is set. Nothing here
        ' ever sets the flag back to False.
        If CType(PI_Row("MIN_KESI_YMD"), String).Trim <> "" Then
            If m_denKei.KesiYmd.Trim <> CType(PI_Row("MIN_KESI_YMD"), String).Trim Then
                m_denKei.ExistOtherKesiYmd = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Adds the current m_denKei into m_tokKei. m_denKei is not cleared here, so calling this twice
    ''' for the same slip counts its amounts twice.
    ''' </summary>
    Private Sub CalcAddTokKei()
        m_tokKei.UriZei += m_denKei.UriZei
        m_tokKei.UriKin += m_denKei.UriKin
        m_tokKei.UriZeiOff += m_denKei.UriZeiOff
        m_tokKei.UriZeikomi += m_denKei.UriZeikomi
        m_tokKei.MiKesiKin += m_denKei.MiKesiKin
        m_tokKei.UriNykKin += m_denKei.UriNykKin
        m_tokKei.GenZei += m_denKei.GenZei
        m_tokKei.GenKin += m_denKei.GenKin
        m_tokKei.GenZeiOff += m_denKei.GenZeiOff
        m_tokKei.GenZeikomi += m_denKei.GenZeikomi
        ' The balance is rebuilt from the running totals, not incremented. Start 10000,
        ' tax-included 5000 and received 2000 give 17000. Received amounts are added with their
        ' stored sign.
        m_tokKei.UriCurrentZan = m_tokKei.UriStartZan + m_tokKei.UriZeikomi + m_tokKei.UriNykKin
    End Sub


    ''' <summary>
    ''' モード切り替え
    ''' </summary>
    ''' <param name="PI_Mode">遷移モード</param>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Any message placed here is shown once by the Finally block, whether it came from a bad
        ' mode or from an exception.
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                ' Error at start-up: hides pnl1 and disables F5 through F11. Keys outside that
                ' range keep their state.
                Case MyMode.InitErr                      '初期処理終了モード(初期処理エラーあり)
                    pnl1.Visible = False '初期ビュー表示
                    '画面初期化
                    '----------------------------------------------------
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    '----------------------------------------------------

                Case MyMode.Init                         '初期モード
                    ' Same keys as InitErr, but pnl1 stays visible.
                    pnl1.Visible = True '初期ビュー表示
                    '画面初期化

                    '----------------------------------------------------
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    '----------------------------------------------------


                Case MyMode.Hyoji                           '表示中モード
                    '----------------------------------------------------
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' Only print (F10) and Excel (F11) are enabled. The grid is shown and given
                    ' focus.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    '----------------------------------------------------
                    '遷移後の処理
                    '----------------------------------------------------
                    Me.spdMain.Visible = True
                    '----------------------------------------------------
                    Me.ActiveControl = spdMain


                ' For an unknown mode, the message is built but m_mode is still set to PI_Mode
                ' after the Select.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbNewLine &
                                "PI_Mode = " & PI_Mode &
                                "  SubChangeModeプロシージャ"
            End Select

            'モード更新
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


#Region "各ボタン押下時の処理"

    ''' <summary>
    ''' Empty override, so pressing F5 does nothing on this screen.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub


    ''' <summary>
    ''' Empty override for F6.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub


    ''' <summary>
    ''' Empty override for F8.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub


    ''' <summary>
    ''' Empty override for F9.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

    End Sub


    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""

        Try

            ' The form is disabled for the whole print. The outer Finally re-enables it on every
            ' path, including the early Exit Sub statements.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            Dim strPrinter As String = ""
            Dim blnErr As Boolean = False
            Dim strChkErrMsg As String = ""

            ' Reads the previously used printer name, keyed by the form name, from this program's
            ' ini file.
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrinter)

            Dim strDefaultPrinter As String = ""
            strDefaultPrinter = Com02.Com02_CheckWanPrinter(strPrinter, strChkErrMsg, blnErr)
            ' If the check returns no printer name, strChkErrMsg is used instead. Printing stops
            ' only when that value is also empty and preview is off, so a preview can still open
            ' without a printer.
            If strDefaultPrinter = "" Then
                strDefaultPrinter = strChkErrMsg
                If chkPreview.Checked = False And strDefaultPrinter = "" Then
                    System.Windows.Forms.MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & "プリンタを設定してください", C_MSGBOX_TITLE, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' Changes the default printer for the print. The Finally block sets it back to
            ' FK01.gstrDefaultPrinterNm.
            Call FK01.FK01_SetDefaultPrinter(strDefaultPrinter)

            ' A negative return means the message is already in strErrMsg, and the Finally block
            ' displays it.
            If PrintCommon(False, strErrMsg) < 0 Then
                Exit Sub
            End If

            Dim frmPre As New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\得意先元帳", strDefaultPrinter, True)

            Try
                ' The finished document is always taken from the sheet C_XLS_SHEET_NM, whichever
                ' design sheet PrintCommon chose.
                frmPre.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

                If chkPreview.Checked = True Then
                    frmPre.ShowDialog(Me)
                Else
                    frmPre.PrintDirect()
                End If

            Finally
                ' Disposes the preview form even when showing or printing it throws.
                frmPre.Dispose()
            End Try
            frmPre = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod.Name

        Finally
            Call FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                ' PrintCommon leaves the progress form open when it exits early. It is closed
                ' here, and errors while closing are ignored so the form is still re-enabled.
                If MDL_LU31_Main.m_frmSyori IsNot Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LU31_Main.m_frmSyori.Close()
                    MDL_LU31_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    Protected Overrides Sub SubF11Syori()

        Dim strErrMsg As String = ""

        Try

            ' Exit Sub inside Try still runs Finally, which shows this message and restores the
            ' form.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            ' Clears the condition text and rebuilds it with one condition per line. PrintCommon
            ' builds the same text on a single line.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.AppendLine("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text & " ")
            m_prtJoken.AppendLine("売上_集計方法: " & If(m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd, "伝票日付", "請求締切日") & " ")
            m_prtJoken.AppendLine("入金_集計方法: " & If(m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd, "伝票日付", "請求締切日") & " ")
            m_prtJoken.AppendLine("税表示: " & If(m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou, "調整税", "一括税") & " ")

            ' Writes the grid contents straight to Excel. The report template path through
            ' PrintCommon is not used.
            Call SetExceDirectOut(Me, C_XLS_SHEET_NM, Me.spdMain, m_prtJoken, strErrMsg)
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' Same progress-form cleanup as F10, although nothing in this method opens one.
                If MDL_LU31_Main.m_frmSyori IsNot Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LU31_Main.m_frmSyori.Close()
                    MDL_LU31_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns -255 unless every step succeeds, in which case it returns 0. On failure PO_ErrMsg
    ''' holds the reason, or it is empty when PrintData_T or PrintData_S failed without an
    ''' exception.
    ''' </summary>
    Protected Function PrintCommon(PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        PrintCommon = -255

        Try

            PO_ErrMsg = ""

            ' A nonzero result means the template file was not found. Exit Try leaves the -255
            ' result and skips creating the progress form.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            Dim frm As Form = Me

            MDL_LU31_Main.m_frmSyori = New FRM_COM09_001(frm, True, "データ出力中")
            MDL_LU31_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' Reset before each output, so pages from a previous print are not counted.
            m_outPageCount = 0

            'ジャーナル印字項目
            m_prtJoken.Length = 0
            m_prtJoken.Append("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.Append("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text & " ")
            m_prtJoken.Append("売上_集計方法: " & If(m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd, "伝票日付", "請求締切日") & " ")
            m_prtJoken.Append("入金_集計方法: " & If(m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd, "伝票日付", "請求締切日") & " ")
            m_prtJoken.Append("税表示: " & If(m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou, "調整税", "一括税") & " ")

            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS

            ' Two flags pick one of four layouts, and each layout sets its own page-row,
            ' sheet-name and column constants together. For example, chkKesikomi False with
            ' chkToksk_Out True uses the KESI_ZANNASI set.
            If MDL_LU31_Main.m_Joken.chkKesikomi = True Then
                If MDL_LU31_Main.m_Joken.chkToksk_Out = True Then
                    m_Design_PageRow = C_DSN_PAGEROW_ZANNASI
                    m_Design_ShtNm = C_XLS_SHEET_NM_ZANNASI
                    m_Design_Cols = C_DSN_COLS_ZANNASI
                Else
                    m_Design_PageRow = C_DSN_PAGEROW
                    m_Design_ShtNm = C_XLS_SHEET_NM
                    m_Design_Cols = C_DSN_COLS
                End If
            Else
                If MDL_LU31_Main.m_Joken.chkToksk_Out = True Then
                    m_Design_PageRow = C_DSN_PAGEROW_KESI_ZANNASI
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESI_ZANNASI
                    m_Design_Cols = C_DSN_COLS_KESI_ZANNASI
                Else
                    m_Design_PageRow = C_DSN_PAGEROW_KESINASI
                    m_Design_ShtNm = C_XLS_SHEET_NM_KESINASI
                    m_Design_Cols = C_DSN_COLS_KESINASI
                End If
            End If

            ' The same flag that chose the layout also chooses the output routine, so the two must
            ' stay in step.
            If MDL_LU31_Main.m_Joken.chkToksk_Out = True Then
                If PrintData_T(PI_ForExcel) < 0 Then
                    Exit Try
                End If
            Else
                If PrintData_S(PI_ForExcel) < 0 Then
                    Exit Try
                End If
            End If

            ' Runs only on success, returning focus to this form before the progress form is
            ' closed.
            Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            MDL_LU31_Main.m_frmSyori.Close()
            MDL_LU31_Main.m_frmSyori = Nothing

            PrintCommon = 0


        Catch ex As Exception
            ' An exception leaves the progress form open for the caller's Finally block to close.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Raises the upper customer code to the lower one when it is smaller, and copies the name with
    ''' it. The comparison is done on text, so "9" is greater than "10".
    ''' </summary>
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated

        If txtSeqskCdTo.Text < Me.txtSeqskCdFr.Text Then
            Me.txtSeqskCdTo.Text = Me.txtSeqskCdFr.Text
            Me.lblSeqskRmTo.Text = Me.lblSeqskRmFr.Text
        End If
    End Sub

#End Region

#Region "内部処理"

    ''' <summary>
    ''' Returns 0 when the inputs pass and -255 otherwise. Checks run in order, and only the first
    ''' failure is reported, with focus moved to the field at fault.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strWkErrMsg As String = ""
        FncErrCheck = -255
        Try
            If Trim(Me.txtKikanFr.Text) = "" Then

                Me.ActiveControl = txtKikanFr
                strWkErrMsg = "期間を指定してください"
            ElseIf Trim(Me.txtKikanTo.Text) = "" Then

                Me.ActiveControl = txtKikanTo
                strWkErrMsg = "期間を指定してください"
            ElseIf Trim(Me.txtKikanFr.Text) <> "" And Trim(Me.txtKikanTo.Text) <> "" AndAlso Me.txtKikanFr.Text > Me.txtKikanTo.Text Then

                Me.ActiveControl = txtKikanTo
                strWkErrMsg = "期間の範囲指定が不正です"

            ElseIf Trim(Me.txtSeqskCdFr.Text) <> "" And Trim(Me.txtSeqskCdTo.Text) <> "" AndAlso Me.txtSeqskCdFr.Text > Me.txtSeqskCdTo.Text Then

                Me.ActiveControl = txtSeqskCdFr
                strWkErrMsg = "請求先の範囲指定が不正です"

            Else
                FncErrCheck = 0
                Exit Function
            End If
            ' Re-enables the form before showing the message, because callers may have disabled
            ' it.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(strWkErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Cleared so the Finally block does not show the same message a second time.
            strWkErrMsg = ""
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strWkErrMsg = ex.Message & vbNewLine & vbNewLine &
                          stFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                          stFrame.GetMethod.Name
        Finally
            If strWkErrMsg <> "" Then
                MessageBox.Show(strWkErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

#End Region

End Class
