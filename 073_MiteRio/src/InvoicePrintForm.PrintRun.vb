' Drives the invoice output runs of this form. One method prints invoices or saves them as PDFs.
' Another renders each invoice, or each payment group's combined invoice, to PDF and uploads it to
' WebReport inside a database transaction. A third finds the printers for the two print
' checkboxes. Both output loops walk m_dtPrintOn in sorted order, share the current row through
' _seqskRow, and use the Sumi column to mark rows already printed. When combined invoices are
' selected, they compare each row's NYUKIN_GRP_KBN with the previous and next rows to decide when
' a report starts and when it is ended and saved.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------------
    '  WebReportアップロード処理メイン
    '------------------------------------------------------------------------------------------------
    Protected Function Upload_WR_Denpyo(
            ByVal PI_WRTempDirectory As String,
            ByRef PO_UploadFl As Integer,
            ByRef PO_ErrMsg As String
            ) As Integer

        ' Returns 0 when the loop finishes, and also when an early check fails after its warning.
        ' Returns -255 after a jump to UPLOAD_WR_DENPYO_END or a caught exception, because the
        ' function value is preset to -255 and that label falls through to Finally. PO_UploadFl is
        ' only set, to 1, after a commit, so the caller's starting value stays when nothing is
        ' uploaded.
        Const THIS_METHOD_NAME As String = "Upload_WR_Denpyo"			'自メソッド名
        Const C_XLS_SHEET_NM_SEI As String = "請求書"

        Dim intRtn As Integer = -255
        Upload_WR_Denpyo = -255

        ' Holds the previous row's trimmed NYUKIN_GRP_KBN. Starting it empty means the first
        ' non-blank group always counts as new.
        Dim strZenkaiNmKm As String = ""
        Dim strTorihikisk As String = ""
        Dim strPDFFilePathNm As String = ""
        Dim intErrFlg As Integer = 0
        ' Comma-separated SEQSK_CD list for the current upload. The first row of a report resets
        ' it, later rows of the same group append (e.g. "A01,A02"), and it is passed to
        ' UpdateFl_SEIQ_FL_WRUpload after the commit.
        Dim strUpdSeqCd As String = ""

        ' The early exits set this to 1 so Finally does not end a page and report that were never
        ' started.
        Dim intPrtFileOn As Integer = 0

        ' In combined mode this is the amount used in the PDF name and upload record: the sum of
        ' URI_KIN over the group's unprinted rows, or the single row's URI_KIN when the group has
        ' one member or is blank.
        Dim decWRUploadGokeiKin As Decimal = 0

        Try
            PO_ErrMsg = ""
            ' Progress dialog sized to the number of selected rows. CountUp advances it, and its
            ' CancelClicked flag is polled after each printed row.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            ' Connection, contract and storage information must all be obtained before any row is
            ' processed. Each failure warns and returns 0 without uploading anything.
            intRtn = ConnectToWebReportDB(PO_ErrMsg)
            If intRtn <> 0 Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                intPrtFileOn = 1
                Return 0
            End If

            intRtn = GetWRKeiyakuInfo(PO_ErrMsg)
            If intRtn <> 0 Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                intPrtFileOn = 1
                Return 0
            End If

            intRtn = GetWRAzureInfo(PO_ErrMsg)
            If intRtn <> 0 Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                intPrtFileOn = 1
                Return 0
            End If

            ' Rows are in SEQSK_CD order, so the group boundary checks below, which look only at
            ' neighbouring rows, see a group as one run only when its codes sort together.
            Dim seqsyoKanriDr() As DataRow = m_dtPrintOn.Select("", "SEQSK_CD ASC")

            ' Pre-scan that stops at the first row whose WR_USER_NAME GetWRUser accepts, meaning a
            ' result neither 15 nor negative. If no row qualifies, the run ends before any report
            ' or transaction is opened.
            Dim intUploadOk As Integer = 0
            For i = 0 To seqsyoKanriDr.Length - 1
                intRtn = GetWRUser(CStr(seqsyoKanriDr(i).Item("WR_USER_NAME")), PO_ErrMsg)
                If intRtn <> 15 AndAlso intRtn >= 0 Then
                    intUploadOk = 1
                    Exit For
                End If
            Next
            If intUploadOk = 0 Then
                MessageBox.Show("電子帳簿アップロードの対象となる請求先が選択されていません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                intPrtFileOn = 1
                Return 0
            End If

            With XlsxReport1
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                Dim strDateTime As String = Str(System.DateTime.Now.Ticks)
                ' Fonts listed here are embedded when SavePdf writes each file.
                .Pdf.EmbedFonts = New String() {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}
                .OverFit = True

                ' True while a WebReport transaction is open for the current report. L2 checks it
                ' to decide on rollback, and later rows of the same group check it to skip
                ' themselves when the group's first row failed.
                Dim blnIsTran As Boolean = False

                For iIdx As Integer = 0 To seqsyoKanriDr.Length - 1
                    _seqskRow = seqsyoKanriDr(iIdx)
                    ' Each row is checked again; rows whose user is rejected go straight to L2
                    ' without printing or uploading.
                    intRtn = GetWRUser(CStr(seqsyoKanriDr(iIdx).Item("WR_USER_NAME")), PO_ErrMsg)
                    If intRtn <> 15 AndAlso intRtn >= 0 Then

                        ' A new report and transaction start for every row when combined invoices
                        ' are off, for every row with a blank group, and for the first row of each
                        ' group. Later rows of the same group take the Else branch and join the
                        ' open report.
                        If Not m_Joken.chkGokeiSeiqsyo OrElse CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim = "" OrElse
                            strZenkaiNmKm <> CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim Then

                            .Report.Start(, m_nowDocNm & CStr(_seqskRow("SEQSK_CD")))
                            .Report.File()

                            strUpdSeqCd = ""
                            strUpdSeqCd = CStr(_seqskRow("SEQSK_CD")).Trim

                            ' The transaction opens before the partner lookups so each failure
                            ' below can jump to L2 and be rolled back. If BeginTrans itself fails,
                            ' blnIsTran stays False and no rollback is attempted.
                            intRtn = gcnnWReport.BeginTrans()
                            If intRtn <> 0 Then
                                MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                intErrFlg = 1
                                GoTo UPLOAD_WR_DENPYO_L2
                            End If
                            blnIsTran = True

                            ' Cleared so one invoice's partner values do not carry into the next.
                            ' They are read into the upload record after printing and cleared
                            ' again after commit or rollback.
                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""

                            strTorihikisk = ""
                            ' Maps the invoice's SEQSK_CD to a WebReport partner name in
                            ' strTorihikisk. That name must then get exactly 0 from GetWRUser,
                            ' which is stricter than the row check above.
                            intRtn = GetWRNmFromFKToksk(CStr(_seqskRow("SEQSK_CD")), strTorihikisk, PO_ErrMsg)
                            '取引先の名寄せ失敗の場合は処理スキップ
                            If intRtn <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                                intErrFlg = 1
                                GoTo UPLOAD_WR_DENPYO_L2
                            End If

                            'WebReport取引先コード　読み込み
                            intRtn = GetWRUser(strTorihikisk, PO_ErrMsg)
                            If intRtn <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                                intErrFlg = 1
                                GoTo UPLOAD_WR_DENPYO_L2
                            End If

                            ' Uses the same keys as the upload record below: kind "tk", the
                            ' program ID, and data number "S" followed by the closing date. Any
                            ' nonzero result abandons this invoice.
                            intRtn = ChoboRecordCheck("tk",
                                                      strTorihikisk,
                                                      m_PgTableInfo.PG_ID,
                                                      "S" & m_Joken.SimeYmd,
                                                      m_PgTableInfo.PG_NM,
                                                      gstrInpMan,
                                                      PO_ErrMsg,
                                                      0)
                            If intRtn <> 0 Then
                                intErrFlg = 1
                                GoTo UPLOAD_WR_DENPYO_L2
                            End If

                        Else
                            ' Continuation row of a group. If the group's first row failed and was
                            ' rolled back, blnIsTran is False and this row is skipped too.
                            If Not blnIsTran Then GoTo UPLOAD_WR_DENPYO_L2
                            strUpdSeqCd = strUpdSeqCd & "," & CStr(_seqskRow("SEQSK_CD")).Trim
                        End If

                        ' Rows already marked Sumi skip printing but still reach L1, so the
                        ' group-end test still runs for them.
                        If CInt(_seqskRow("Sumi")) = 1 Then GoTo UPLOAD_WR_DENPYO_L1

                        ' Only the first row of a non-blank group enters here. It fetches every
                        ' unprinted row of that group, escaping the group value with Com06_ForSql
                        ' for the filter.
                        If m_Joken.chkGokeiSeiqsyo AndAlso CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim <> "" AndAlso
                            strZenkaiNmKm <> CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim Then

                            Dim seqsyoSetDr() As DataRow = m_dtPrintOn.Select("Sumi = 0 AND " &
                                                                            "NYUKIN_GRP_KBN ='" & Com06.Com06_ForSql(CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim, False) & "'",
                                                                            "SEQSK_CD ASC")
                            ' With two or more members the group is printed as one combined
                            ' invoice and this row jumps to L1. With one member it is printed
                            ' below like an ordinary invoice.
                            If seqsyoSetDr.Length > 1 Then
                                If m_Joken.chkGokeiSeiqsyo Then
                                    intRtn = Print_GokeiSeq(CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim, seqsyoSetDr)
                                    If intRtn < 0 Then
                                        GoTo UPLOAD_WR_DENPYO_END
                                    End If
                                End If
                                ' Example: members with URI_KIN 1000 and 2500 give 3500, which
                                ' appears in the PDF name and as GokeiKin.
                                decWRUploadGokeiKin = 0
                                For s = 0 To seqsyoSetDr.Length - 1
                                    decWRUploadGokeiKin += CDec(seqsyoSetDr(s).Item("URI_KIN"))
                                Next

                                GoTo UPLOAD_WR_DENPYO_L1
                            Else
                                decWRUploadGokeiKin = CDec(_seqskRow("URI_KIN"))
                            End If
                        End If

                        ' Prints the current row into the open report. A negative result abandons
                        ' the invoice and leads to rollback.
                        intRtn = Print_OneSeqsk()
                        If (intRtn < 0) Then
                            intErrFlg = 1
                            GoTo UPLOAD_WR_DENPYO_L2
                        End If

                        ' Marks the row done, so the Sumi = 0 group filter no longer returns it.
                        _seqskRow("Sumi") = 1
                        m_frmSyori.CountUp(0)
                        ' DoEvents lets the progress dialog repaint and register a Cancel click. A
                        ' cancel rolls back the current invoice at L2 and then ends the run.
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            intErrFlg = 1
                            GoTo UPLOAD_WR_DENPYO_L2
                        End If

UPLOAD_WR_DENPYO_L1:
                        ' Records this row's group for the next row's comparison.
                        strZenkaiNmKm = CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim

                        ' Finishes the report when combined mode is off, the group is blank, this
                        ' is the last row, or the next row is in another group. The last-row test
                        ' comes before the next-row lookup, so iIdx + 1 is not read past the end.
                        ' Example: A and B in group G1 followed by C with a blank group finish the
                        ' G1 report at B and upload it with strUpdSeqCd "A,B".
                        If m_Joken.chkGokeiSeiqsyo = False Or CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim = "" OrElse
                                        iIdx = seqsyoKanriDr.Length - 1 OrElse
                                        strZenkaiNmKm <> CStr(seqsyoKanriDr(iIdx + 1)("NYUKIN_GRP_KBN")).Trim Then

                            ' Company details come from the SeqInfo row matching the current
                            ' SEQSK_CD. Its KAISYA_NM is the last part of the PDF name.
                            Dim seqInfoDr() As DataRow = m_dsFK26_Seqsyo.Tables("SeqInfo").Select("SEQSK_CD ='" & CStr(_seqskRow("SEQSK_CD")) & "'", "")

                            .Report.End()

                            strPDFFilePathNm = ""
                            'Excel本体について　PDF生成＆アップロードする時
                            If Not m_Joken.chkGokeiSeiqsyo Then
                                ' Name parts are joined with double underscores: partner code,
                                ' program name, closing date, amount and company name. In this
                                ' branch the amount is the row's own URI_KIN.
                                strPDFFilePathNm = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim & "__" & m_PgTableInfo.PG_NM & "__" & m_Joken.SimeYmd & "__" & CStr(_seqskRow("URI_KIN")).Trim & "__" & CStr(seqInfoDr(0)("KAISYA_NM")).Trim() & ".pdf"
                            Else
                                'Excel本体について　PDF生成＆アップロードする時
                                If CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim = "" Then
                                    ' A blank group never ran the combined branch, so the amount
                                    ' is reset here to this row's URI_KIN instead of reusing a
                                    ' previous group's total.
                                    decWRUploadGokeiKin = CDec(_seqskRow("URI_KIN"))
                                End If
                                strPDFFilePathNm = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim & "__" & m_PgTableInfo.PG_NM & "__" & m_Joken.SimeYmd & "__" & CStr(decWRUploadGokeiKin).Trim & "__" & CStr(seqInfoDr(0)("KAISYA_NM")).Trim() & ".pdf"
                            End If

                            ' The PDF is written into the temporary directory, which is deleted
                            ' after the loop.
                            .Report.SavePdf(strPDFFilePathNm)

                            ' Upload record for the saved PDF. DenNo stays empty, and GokeiKin
                            ' follows the same rule as the amount in the file name.
                            Dim WRUploadDat As gtypWRUploadData = New gtypWRUploadData
                            WRUploadDat.initialize()

                            WRUploadDat.TKbn = "tk"
                            WRUploadDat.DataNo = "S" & m_Joken.SimeYmd
                            WRUploadDat.DenNo = "" '電票情報は必要なし
                            WRUploadDat.DenYmd = m_Joken.SimeYmd
                            WRUploadDat.TorihikiskCd = m_WRUploadTorihikiskCd.Trim
                            WRUploadDat.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim
                            WRUploadDat.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim
                            WRUploadDat.FilePath = strPDFFilePathNm
                            WRUploadDat.PgId = m_PgTableInfo.PG_ID
                            WRUploadDat.PgNm = m_PgTableInfo.PG_NM
                            If Not m_Joken.chkGokeiSeiqsyo Then
                                WRUploadDat.GokeiKin = CDec(_seqskRow("URI_KIN"))
                            Else
                                WRUploadDat.GokeiKin = decWRUploadGokeiKin
                            End If
                            WRUploadDat.Inpman = gstrInpMan

                            Dim intEvidPageNo As Integer = 0 'ファイルをアップロードしてから、値を格納する

                            '証憑ファイルをアップロード
                            intRtn = WRUploadProcess(WRUploadDat, 0, strTorihikisk, PO_ErrMsg, intEvidPageNo)
                            ' A nonzero upload result leaves the transaction open, so L2 rolls it
                            ' back.
                            If intRtn <> 0 Then
                                intErrFlg = 1
                                GoTo UPLOAD_WR_DENPYO_L2
                            End If

                            ' Commits only after the PDF is uploaded. From here the invoice counts
                            ' as uploaded and PO_UploadFl is set.
                            gcnnWReport.Commit()
                            blnIsTran = False

                            'サーバーへのアップロードに成功した場合
                            PO_UploadFl = 1

                            '既にアップロードされた取引先名称をクリア
                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""

                            ' Updates every SEQSK_CD collected in strUpdSeqCd. This runs after the
                            ' commit, so a negative result ends the run with -255 while the upload
                            ' stays committed.
                            intRtn = UpdateFl_SEIQ_FL_WRUpload(strUpdSeqCd, PO_ErrMsg)
                            If intRtn < 0 Then
                                GoTo UPLOAD_WR_DENPYO_END
                            End If
                        End If
                    End If

UPLOAD_WR_DENPYO_L2:
                    ' Rolls back only when a transaction is open and a step failed. intErrFlg is
                    ' cleared either way so the next row starts clean.
                    If blnIsTran = True And intErrFlg = 1 Then
                        gcnnWReport.RollBack()
                        blnIsTran = False
                        intErrFlg = 0

                        '既にアップロードされた取引先名称をクリア
                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""
                    End If
                    intErrFlg = 0
                    ' A cancel jumps to END, which skips deleting the temp directory and the
                    ' return to the top screen; the function then returns -255.
                    If m_frmSyori.CancelClicked Then GoTo UPLOAD_WR_DENPYO_END

                Next
            End With

            ' Removes the temporary directory together with every PDF written during the run.
            If Directory.Exists(PI_WRTempDirectory) = True Then
                Directory.Delete(PI_WRTempDirectory, True)
            End If

            Try
                ' Errors from returning to the top screen or closing the progress dialog are
                ' ignored, so a finished run still returns 0.
                intRtn = FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch ex As Exception
            End Try

            Return 0
UPLOAD_WR_DENPYO_END:

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            ' Ends any page and report left open after an error or jump. Each call is wrapped
            ' because there may be nothing open to end.
            If (intPrtFileOn = 0) Then
                Try
                    XlsxReport1.Page.End()
                Catch ex As Exception
                End Try
                Try
                    XlsxReport1.Report.End()
                Catch ex As Exception
                End Try
            End If

            'WebReport Closeする
            Try
                ' The WebReport connection is closed and disposed on every exit path, including
                ' the early returns.
                gcnnWReport.Close()
            Catch ex As Exception
            End Try

            'WebReport Disposeする
            Try
                gcnnWReport.Dispose()
            Catch ex As Exception
            End Try
        End Try

    End Function

    '---------------------------------------------------------------------------------------------
    '機能：プリンタ有無チェック
    '引数：ByRef PO_PrinterNm()	：プリンタ名称
    '　　：ByRef PO_ErrMsg			：エラーメッセージ
    '戻値：0    :  正常
    '　　：-255 :  エラー
    '---------------------------------------------------------------------------------------------
    Private Function CheckZenkaiPritner(
            ByRef PO_PrinterNm() As String,
            ByRef PO_ErrMsg As String
            ) As Integer

        ' Resolves printers for two print slots, indexes 0 and 1, so PO_PrinterNm, m_chkInsatuOn
        ' and m_iniKeyPrinterNm need at least two entries. Returns 0 when done, and -255 when a
        ' non-preview run has no usable printer or an exception occurs.
        Const THIS_PROCEDURE_NAME As String = "CheckZenkaiPritner"  '自プロシージャ名

        Dim intRtn As Integer = -255     '戻り値
        Dim strRtnPrinterNm As String       '関数戻り値データエリア

        Try
            For i = 0 To 1
                ' A slot whose checkbox is unchecked keeps an empty name.
                PO_PrinterNm(i) = ""
                Dim strWanPrinterNm As String = ""
                Dim strPrinterNm As String = ""
                If m_chkInsatuOn(i).Checked Then
                    Dim blnIsWanPrinter As Boolean = False
                    '印刷プリンタ取得
                    Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm(i), strPrinterNm)
                    ' Reads the saved printer name from the program INI file, using the form name
                    ' as section and this slot's key, and checks it with Com02_CheckWanPrinter. An
                    ' empty result means the name returned in strWanPrinterNm is used instead.
                    strRtnPrinterNm = Com02_CheckWanPrinter(strPrinterNm, strWanPrinterNm, blnIsWanPrinter)

                    '同じならOK
                    If strRtnPrinterNm = String.Empty Then
                        '同じならOK
                        strRtnPrinterNm = strWanPrinterNm
                        ' An empty name stops the run only when not previewing. The jump skips
                        ' intRtn = 0, so -255 is returned. In preview the empty name is stored.
                        If chkPreview.Checked = False And strRtnPrinterNm = String.Empty Then
                            'プレビューでないかつ、プリンタがない場合、印刷を中止する
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                                                "プリンタを設定してください", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK)
                            GoTo CheckZenkaiPritner_END
                        End If
                    End If
                    PO_PrinterNm(i) = strRtnPrinterNm
                End If
            Next

            '処理を終了する
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        End Try
        '戻り値を返す
CheckZenkaiPritner_END:
        Return intRtn
    End Function

    '---------------------------------------------------------------------------------------------
    '機能：レポートデータ出力
    '引数：Optional ByVal PI_PDFSavePath	：PDF保存先フォルダ
    '　　：ByRef PO_ErrMsg		：エラーメッセージ
	'戻値：0 	:  正常
	'　　:-255 	:  エラー
	'---------------------------------------------------------------------------------------------
	Protected Function PrintData(
            ByRef PO_ErrMsg As String,
            Optional ByVal PI_PDFSavePath As String = ""
            ) As Integer

		' With no PI_PDFSavePath, every invoice goes into one report that is started before the
		' loop and ended after it. With a path, each invoice or combined group gets its own
		' report, saved as a PDF in that folder. Returns 0 on success and -255 on a print failure,
		' cancel or exception.
		Const THIS_PROCEDURE_NAME	As String = "PrintData"  '自プロシージャ名

		Dim intRtn 					As Integer = -255		'戻り値

        Dim strZenkaiNmKm As String = ""

        Try
            PO_ErrMsg = ""
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            With XlsxReport1
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                If PI_PDFSavePath = "" Then
                    .Report.Start(, m_nowDocNm)
                    .Report.File()
                End If
                .Pdf.EmbedFonts = New String() {"メイリオ", "ＭＳ 明朝", "ＭＳ Ｐゴシック"}
                Dim seqsyoKanriDr() As DataRow
                ' Sorted by code, or by SEQSK_KM then code. The previous/next group comparisons
                ' below depend on this order.
                If m_Joken.Sort = enmFk26Sort.SeqskCd Then
                    seqsyoKanriDr = m_dtPrintOn.Select("", "SEQSK_CD ASC")
                Else
                    seqsyoKanriDr = m_dtPrintOn.Select("", "SEQSK_KM ASC, SEQSK_CD ASC")
                End If

                For iIdx As Integer = 0 To seqsyoKanriDr.Length - 1
                    ' _seqskRow is shared with the print helpers. Rows already marked Sumi then
                    ' jump to L1 without starting a report or printing.
                    _seqskRow = seqsyoKanriDr(iIdx)

                    '済みデータはスキップする
                    If CInt(_seqskRow("Sumi")) = 1 Then GoTo PRITN_DATA_L1

                    ' In PDF mode a new report starts for every row when combined mode is off or
                    ' the group is blank, and otherwise only at the first row of each group.
                    If PI_PDFSavePath <> "" Then
                        If m_Joken.chkGokeiSeiqsyo Then
                            If CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim = "" Then
                                .Report.Start(, m_nowDocNm & CStr(_seqskRow("SEQSK_CD")))
                                .Report.File()
                            ElseIf CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim <> strZenkaiNmKm Then
                                .Report.Start(, m_nowDocNm & CStr(_seqskRow("SEQSK_CD")))
                                .Report.File()
                            End If
                        Else
                            .Report.Start(, m_nowDocNm & CStr(_seqskRow("SEQSK_CD")))
                            .Report.File()
                        End If
                    End If

                    ' Same combined-invoice test as the upload run: the first row of a non-blank
                    ' group with two or more unprinted members prints them together and skips
                    ' Print_OneSeqsk.
                    If m_Joken.chkGokeiSeiqsyo AndAlso CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim <> "" AndAlso
                            strZenkaiNmKm <> CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim Then

                        Dim seqsyoSetDr() As DataRow = m_dtPrintOn.Select("Sumi = 0 AND " &
                                                                            "NYUKIN_GRP_KBN ='" & Com06.Com06_ForSql(CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim, False) & "'",
                                                                            "SEQSK_CD ASC")
                        If seqsyoSetDr.Length > 1 Then
                            If Print_GokeiSeq(CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim, seqsyoSetDr) < 0 Then
                                GoTo PRINT_DATA_END
                            End If
                            GoTo PRITN_DATA_L1
                        End If
                    End If

                    ' A print failure or cancel jumps to PRINT_DATA_END, leaving intRtn at -255.
                    If (Print_OneSeqsk() < 0) Then
                        GoTo PRINT_DATA_END
                    End If

                    _seqskRow("Sumi") = 1
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo PRINT_DATA_END
                    End If
PRITN_DATA_L1:
                    ' Updated before the save checks, so they compare this row's group with the
                    ' next row's.
                    strZenkaiNmKm = CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim
                    If PI_PDFSavePath <> "" Then

                        ' Blank group or combined mode off gives one file per invoice. It is named
                        ' by document name, closing date, SEQSK_CD with the SEQSK_RM of
                        ' m_SeiqNow.SeqskCd's SeqInfo row, and the amount, joined with single
                        ' underscores.
                        If m_Joken.chkGokeiSeiqsyo = False Or CStr(_seqskRow("NYUKIN_GRP_KBN")).Trim = "" Then

                            Dim seqInfoDr() As DataRow = m_dsFK26_Seqsyo.Tables("SeqInfo").Select("SEQSK_CD ='" & m_SeiqNow.SeqskCd & "'", "")

                            .Report.End()
                            .Report.SavePdf(PI_PDFSavePath & "\" & m_nowDocNm & "_" & m_Joken.SimeYmd & "_" & CStr(_seqskRow("SEQSK_CD")).Trim & CStr(seqInfoDr(0)("SEQSK_RM")).Trim & "_" & CStr(_seqskRow("URI_KIN")).Trim & ".pdf")

                        ElseIf iIdx = seqsyoKanriDr.Length - 1 Then
                            ' Last row of a group run: the file name uses the group value in place
                            ' of the remark and amount.
                            Dim seqInfoDr() As DataRow = m_dsFK26_Seqsyo.Tables("SeqInfo").Select("SEQSK_CD ='" & m_SeiqNow.SeqskCd & "'", "")

                            .Report.End()
                            .Report.SavePdf(PI_PDFSavePath & "\" & m_nowDocNm & "_" & m_Joken.SimeYmd & "_" & CStr(_seqskRow("SEQSK_CD")).Trim & strZenkaiNmKm.Trim & ".pdf")
                        Else
                            ' Otherwise the group's report is finished only when the next row
                            ' starts a different group. Reading iIdx + 1 is safe here because the
                            ' last row was handled above.
                            Dim drNext As DataRow = seqsyoKanriDr(iIdx + 1)
                            If strZenkaiNmKm <> CStr(drNext("NYUKIN_GRP_KBN")).Trim Then
                                Dim seqInfoDr() As DataRow = m_dsFK26_Seqsyo.Tables("SeqInfo").Select("SEQSK_CD ='" & m_SeiqNow.SeqskCd & "'", "")

                                .Report.End()
                                .Report.SavePdf(PI_PDFSavePath & "\" & m_nowDocNm & "_" & m_Joken.SimeYmd & "_" & CStr(_seqskRow("SEQSK_CD")).Trim & strZenkaiNmKm.Trim & ".pdf")
                            End If
                        End If
                    End If
                Next

                ' Ends the single report used when not saving PDFs.
                If PI_PDFSavePath = "" Then
                    .Report.End()
                End If
            End With

            Try
                FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch ex As Exception
            End Try

            intRtn = 0

PRINT_DATA_END:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            ' Page.End and Report.End run on every exit. Each is wrapped so that a report already
            ' ended or never started does not raise from Finally.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try

Sub_Exit:
        Return intRtn
	End Function
End Class
