' Function-key handlers turn the rows selected in the spreadsheet list into invoice output. F7
' passes a cleared temporary folder to the upload step. F9 opens a preview form. F10 prints the
' original and copy sheets, and F11 writes them to a folder the user picks. Each handler first
' rebuilds m_dtPrintOn from the selected rows of gdtFK26_Seqsk. F7, F10 and F11 then check that
' the Excel template exists, show a progress form, call CheckSimeGoKousin and GetData_Seiqsyo in
' that order, log the operation and close the progress form before output, while every error ends
' up in one message string that Finally shows after re-enabling the form.
Imports System.IO
Imports MiteRio.FrmCom01
Imports MiteRio.BillingPrintModule
Imports MiteRio.MDL_DL18_Main

Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

    '*****************************************************************************
    '**  機能 : 郵便請求書発行
    '**
    '**  備考 : Visual Basic .Net (Windows Form)
    '**
    '**  修正履歴:2021/09/09  Ver.22120
    '**
    '*****************************************************************************

    '-------------------------------------------------------------------------------
    '　機能：処理実行
    '　引数：ARG1 - 
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()

        ' Any non-empty text left here at exit is shown as a warning by the Finally block, so each
        ' validation failure just sets it and leaves.
        Dim WW_MsgID As String = ""
        ' The upload path handles only the original invoice sheet, so this array has a single
        ' slot.
        Dim WW_Sheet(0) As String : WW_Sheet(0) = C_XLS_SHEET_NM_SEI

        Dim WW_RetCD As Integer = 0

        Dim WW_SpRange() As FarPoint.Win.Spread.Model.CellRange

        Dim WW_DocDirNm As String
        Dim WW_File() As String

        Try

            '選択状態か
            WW_SpRange = spdBody_Sheet1.GetSelections()

            ' An empty selection leaves before the form is disabled, but Finally still runs and
            ' shows the message.
            If WW_SpRange.Length = 0 Then
                WW_MsgID = "出力対象データが選択されていません" &
                           "　一覧からアップロードしたいデータを選択してください"
                Exit Sub
            End If

            ' The form stays disabled until Finally, so the user cannot start a second run while
            ' files are being prepared.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' A non-zero result means the template workbook was not found under the configured
            ' Excel folder, so output stops before any temporary files are touched.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                WW_MsgID = "デザインファイルがありません" & vbCrLf & _
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If


            ' WRUploadTempファイルに請求書（正）、請求書（控）を入れる

            WW_DocDirNm = FK01.gstrMyTmpDirNm & "\WRUploadTemp"
            ' Existing files in the upload folder are deleted so that only documents from this run
            ' are uploaded. Subfolders are left as they are.
            If Directory.Exists(WW_DocDirNm) Then
                WW_File = Directory.GetFiles(WW_DocDirNm)
                For Each wrfile As String In WW_File
                    File.Delete(wrfile)
                Next

            Else
                Directory.CreateDirectory(WW_DocDirNm)
            End If


            ' Clone copies only the table schema, so the print table starts empty and receives
            ' just the selected rows. The spreadsheet row index is used directly as the index into
            ' gdtFK26_Seqsk. A range with Row 3 and RowCount 2 imports rows 3 and 4.
            m_dtPrintOn = gdtFK26_Seqsk.Clone
            For i As Integer = 0 To WW_SpRange.Length - 1
                For ii As Integer = 0 To WW_SpRange(i).RowCount - 1
                    Dim WW_RowCnt As Integer = WW_SpRange(i).Row + ii
                    m_dtPrintOn.ImportRow(gdtFK26_Seqsk.Rows(WW_RowCnt))
                Next
            Next
            ' Sumi is added after the import, so the imported rows start with it null until it is
            ' zeroed before output.
            m_dtPrintOn.Columns.Add("Sumi", Type.GetType("System.Int32"))

            'プログレスバー表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中"})

            ' CheckSimeGoKousin runs before GetData_Seiqsyo. A negative return from either stops
            ' the run with the message it wrote into WW_MsgID.
            If CheckSimeGoKousin(WW_MsgID) < 0 Then
                Exit Sub
            End If

            'データ取得
            If GetData_Seiqsyo(WW_MsgID) < 0 Then
                Exit Sub
            End If

            ' The log reads Rows(0), so it relies on the selection having supplied at least one
            ' row.
            FK01.FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "締切日: " & Me.txtSimeDate.Text & ", 1行目の請求先コード: " & CStr(m_dtPrintOn.Rows(0)("SEQSK_CD")) & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

            '画面右上の処理中がされる対応 2021/02/14------ START
            Try
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                ' The progress form is closed once data is loaded. Setting it to Nothing keeps
                ' Finally from closing it again, and any exception here is swallowed so it cannot
                ' abort the upload.
                m_frmSyori.Close() 'Dispose
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            '画面右上の処理中がされる 2021/02/14------ END

            m_nowDocNm = WW_Sheet(0)
            ' Every row's Sumi value is set to 0 right before output.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                m_dtPrintOn.Rows(i)("Sumi") = 0
            Next
            '　データ出力
            If Upload_WR_Denpyo(WW_DocDirNm, WW_RetCD, WW_MsgID) <> 0 Then
                Exit Sub
            End If

            ' Only a result code of 1 produces the success notice. Any other code finishes without
            ' one.
            If WW_RetCD = 1 Then
                MessageBox.Show("電子帳簿「請求書（正）」をアップロードしました", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception

            ' Frame 0 of a fresh stack trace is this method, so the message names the form type
            ' and the handler where the exception was caught.
            Dim st As New StackTrace(False)
            Dim sf As StackFrame = st.GetFrame(0)
            WW_MsgID = ex.Message & ControlChars.NewLine & _
                       ControlChars.NewLine & _
                       sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine & _
                       sf.GetMethod.Name

        Finally
            '画面右上の処理中がされる対応 2021/02/07------ START
            Try
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                ' The progress form is still open here only when the run left before the normal
                ' close, for example after a failed data check.
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            '画面右上の処理中がされる対応 2021/02/07------ END
            Me.Enabled = True
            ' Restoring the form and cursor in Finally covers every exit path, including early
            ' exits that never disabled it.
            Me.Cursor = Cursors.Default

            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Exit Sub


    End Sub

    '-------------------------------------------------------------------------------
    '　機能：処理実行
    '　引数：ARG1 - 
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()

    End Sub

    '-------------------------------------------------------------------------------
    '　機能：プレビュー表示
    '　引数：ARG1 - 
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()

        '■初期処理

        Dim WW_ERR_SW As String = ""

        ' This handler calls no data checks itself. It only collects the selected rows and hands
        ' them to the preview form.
        Try

            '■処理実行
            '選択状態か
            Dim WW_SpRange() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()

            ' With no selection there is nothing to preview, and the message is shown from
            ' Finally.
            If WW_SpRange.Length = 0 Then
                WW_ERR_SW = "出力対象データが選択されていません" &
                            "　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            ' This is the same selection-to-table copy as the other handlers, but no Sumi column
            ' is added for preview.
            m_dtPrintOn = gdtFK26_Seqsk.Clone
            For i As Integer = 0 To WW_SpRange.Length - 1
                For ii As Integer = 0 To WW_SpRange(i).RowCount - 1
                    Dim WW_RowCnt As Integer = WW_SpRange(i).Row + ii
                    m_dtPrintOn.ImportRow(gdtFK26_Seqsk.Rows(WW_RowCnt))
                Next
            Next

            'プレビュー
            Dim prevFrm As New FRM_FK31_001(FRM_FK31_001.genmFK31_target.Seiqsyo) With {
                .m_FK31_dt = m_dtPrintOn,
                .m_FK31_SimeYmd = m_Joken.SimeYmd
            }

            ' The preview form is modal, so Finally runs only after the user closes it.
            prevFrm.ShowDialog(Me)

        Catch ex As Exception

            Dim st As New StackTrace(False)
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERR_SW = ex.Message & ControlChars.NewLine & _
                       ControlChars.NewLine & _
                       sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine & _
                       sf.GetMethod.Name

        Finally
            '画面右上の処理中がされる対応 2021/02/07------ START

            Try
                ' This handler never opens the progress form, so the close here only acts on one
                ' left in the shared field.
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try
            '画面右上の処理中がされる対応 2021/02/07------ END
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' WW_ERR_SW plays the same role as WW_MsgID in the other handlers: non-empty means
            ' show a warning.
            If WW_ERR_SW <> "" Then
                MessageBox.Show(WW_ERR_SW, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　機能：印刷実行
    '　引数：ARG1 - 
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        ' The constant is an upper bound, so the arrays below have two slots: index 0 for the
        ' original sheet and index 1 for the copy.
        Const WW_sheet_Cnt As Integer = 1
        Dim WW_MsgID As String = ""
        Dim WW_Sheet(WW_sheet_Cnt) As String : WW_Sheet(0) = C_XLS_SHEET_NM_SEI : WW_Sheet(1) = C_DOCUMENT_TITLE_HIKAE
        ' Printer names start empty and are passed to CheckZenkaiPritner. A sheet whose slot is
        ' still empty afterward is skipped in the print loop.
        Dim WW_PrinterNm(WW_sheet_Cnt) As String : WW_PrinterNm(0) = "" : WW_PrinterNm(1) = ""
        Dim WW_SpRange() As FarPoint.Win.Spread.Model.CellRange
        Try

            WW_SpRange = spdBody_Sheet1.GetSelections()
            If WW_SpRange.Length = 0 Then
                WW_MsgID = "出力対象データが選択されていません" &
                           "　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            ' At least one of the original and copy checkboxes must be on before anything is
            ' prepared.
            If Me.m_chkInsatuOn(0).Checked = False AndAlso Me.m_chkInsatuOn(1).Checked = False Then
                WW_MsgID = "出力で「正」か「控」のどちらかをチェックONにしてください"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The template check runs before the printer check, so a missing workbook is reported
            ' first.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                WW_MsgID = "デザインファイルがありません" & vbCrLf & _
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            '------------------------------------------
            '　起動時に設定されているプリンター名と
            '　前回出力したプリンターリセットする為の
            '　処理
            '------------------------------------------
            If CheckZenkaiPritner(WW_PrinterNm, WW_MsgID) < 0 Then
                Exit Sub
            End If

            m_dtPrintOn = gdtFK26_Seqsk.Clone
            For i As Integer = 0 To WW_SpRange.Length - 1
                For ii As Integer = 0 To WW_SpRange(i).RowCount - 1
                    Dim WW_RowCnt As Integer = WW_SpRange(i).Row + ii
                    m_dtPrintOn.ImportRow(gdtFK26_Seqsk.Rows(WW_RowCnt))
                Next
            Next
            ' As in the upload handler, Sumi is added after the import and is zeroed at the start
            ' of each sheet pass.
            m_dtPrintOn.Columns.Add("Sumi", Type.GetType("System.Int32"))


            'プログレスバー表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中"})


            ' Both data steps must succeed before anything is printed. A failure leaves with their
            ' message and the printer is reset in Finally.
            If CheckSimeGoKousin(WW_MsgID) < 0 Then
                Exit Sub
            End If

            'データ取得
            If GetData_Seiqsyo(WW_MsgID) < 0 Then
                Exit Sub
            End If

            ' The customer code is trimmed here before logging, and the count is the number of
            ' selected rows.
            FK01.FK01_WriteOpeLog("発行", "締切日: " & Me.txtSimeDate.Text & ", 1行目の請求先コード: " & CStr(m_dtPrintOn.Rows(0)("SEQSK_CD")).Trim & ", 指定請求先件数: " & m_dtPrintOn.Rows.Count)

            '画面右上の処理中がされる対応 2021/02/14------ START
            Try
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                ' The progress form is closed before printing so it does not sit over the preview
                ' or print dialogs.
                m_frmSyori.Close() 'Dispose
                m_frmSyori = Nothing

            Catch ex As Exception

            End Try
            '画面右上の処理中がされる対応 2021/02/14------ END

            For iii As Integer = 0 To WW_sheet_Cnt
                ' Sumi is reset at the start of each sheet pass, so the copy starts from the same
                ' state as the original.
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    m_dtPrintOn.Rows(i)("Sumi") = 0
                Next

                ' 請求書(正)の場合、送り状請求印刷(値札)の場合のみ、初期値ありのプリンタを選択していもらう
                If WW_PrinterNm(iii) <> "" Then

                    '前回の帳票名
                    m_nowDocNm = WW_Sheet(iii)

                    'プリンター選択
                    '★修正　2011/05/19 Start
                    FK01.FK01_SetDefaultPrinter(WW_PrinterNm(iii)) '印刷前にプリンタを設定する

                    '------------------------------------------
                    '　印刷処理
                    '------------------------------------------
                    If PrintData(WW_MsgID, "") < 0 Then
                        ' A failed print stops both sheets. The default printer is still restored
                        ' in Finally.
                        Exit Sub
                    End If

                    'プレビュー
                    Dim prevFrm As New FRM_COM01_Preview(m_nowDocNm, FK01.gstrMyTmpDirNm + "\" + m_nowDocNm, WW_PrinterNm(iii), False)
                    ' The document is fetched by the sheet name that PrintData was just run for,
                    ' and the same printer name is handed to the preview form.
                    prevFrm.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))

                    ' With preview checked the user sees the document in a modal window. Otherwise
                    ' it is sent straight to the printer.
                    If chkPreview.Checked Then
                        prevFrm.ShowDialog(Me)
                    Else
                        prevFrm.PrintDirect()
                    End If
                    ' The preview form is disposed on each pass, so the copy sheet gets a fresh
                    ' one.
                    prevFrm.Dispose()
                    prevFrm = Nothing

                    ' The SEIQ flag update follows only the original sheet at index 0. A run that
                    ' prints only the copy leaves the flag untouched.
                    If iii = 0 Then
                        If UpdateFl_SEIQ_FL(WW_MsgID) < 0 Then
                            Exit Sub
                        End If
                    End If

                End If
            Next

        Catch ex As Exception

            Dim st As New StackTrace(False)
            Dim sf As StackFrame = st.GetFrame(0)
            WW_MsgID = ex.Message & ControlChars.NewLine & _
                       ControlChars.NewLine & _
                       sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine & _
                       sf.GetMethod.Name

        Finally
            '★修正　2011/06/23 Start
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            '★修正　2011/06/23 End
            '画面右上の処理中がされる対応 2021/02/07------ START
            Try
                ' The default printer was just set back to the startup printer, which undoes the
                ' per-sheet change on every exit path. Clean-up of the progress form follows as in
                ' the other handlers.
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try
            '画面右上の処理中がされる対応 2021/02/07------ END
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Any message from validation, a data step, printing or the exception handler is shown
            ' once, after the form is usable again.
            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Sub

    '-------------------------------------------------------------------------------
    '　機能：PDF保存
    '　引数：ARG1 - 
    '　戻値：なし
    ' 2021/11/04 PDF生成を追加
    '-------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
        ' The two sheet slots match the print handler, but no printer names are needed because
        ' output goes to files.
        Const WW_sheet_Cnt As Integer = 1
        Dim WW_MsgID As String = ""
        Dim WW_Sheet(WW_sheet_Cnt) As String : WW_Sheet(0) = C_XLS_SHEET_NM_SEI : WW_Sheet(1) = C_DOCUMENT_TITLE_HIKAE
        Dim WW_SpRange() As FarPoint.Win.Spread.Model.CellRange

        Dim WW_DirNm As String = ""

        Try

            WW_SpRange = spdBody_Sheet1.GetSelections()
            If WW_SpRange.Length = 0 Then
                WW_MsgID = "出力対象データが選択されていません" &
                           "　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            ' The form is disabled before the folder dialog. Cancelling the dialog exits through
            ' Finally, which re-enables the form.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                WW_MsgID = "デザインファイルがありません" & vbCrLf & _
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            FolderBrowser.Description = "保存先を指定してください。"
            FolderBrowser.RootFolder = Environment.SpecialFolder.Desktop

            Dim cvPath As String = ""
            ' The last chosen folder is read from the program ini file under this form's name. A
            ' zero return with a non-empty value seeds the dialog, otherwise it opens with no
            ' preset path.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "PDFPath", cvPath) = 0 And cvPath <> "" Then
                FolderBrowser.SelectedPath = cvPath
            Else
                FolderBrowser.SelectedPath = ""
            End If

            FolderBrowser.ShowNewFolderButton = True
            ' Cancelling the dialog exits without a message, because WW_MsgID is still empty.
            If FolderBrowser.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            ' The folder is saved before any output, so it is remembered even if later steps fail.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "PDFPath", FolderBrowser.SelectedPath)

            m_dtPrintOn = gdtFK26_Seqsk.Clone
            For i As Integer = 0 To WW_SpRange.Length - 1
                For ii As Integer = 0 To WW_SpRange(i).RowCount - 1
                    Dim WW_RowCnt As Integer = WW_SpRange(i).Row + ii
                    m_dtPrintOn.ImportRow(gdtFK26_Seqsk.Rows(WW_RowCnt))
                Next
            Next
            ' Sumi is added to the freshly imported rows and is zeroed at the start of each sheet
            ' pass below.
            m_dtPrintOn.Columns.Add("Sumi", Type.GetType("System.Int32"))



            'プログレスバー表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中"})


            If CheckSimeGoKousin(WW_MsgID) < 0 Then
                Exit Sub
            End If

            'データ取得
            If GetData_Seiqsyo(WW_MsgID) < 0 Then
                Exit Sub
            End If

            ' As in the other handlers, the log reads the first selected row and the total row
            ' count.
            FK01.FK01_WriteOpeLog("PDF発行", "締切日: " & Me.txtSimeDate.Text & ", 1行目の請求先コード: " & CStr(m_dtPrintOn.Rows(0)("SEQSK_CD")) & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

            '画面右上の処理中がされる対応 2021/02/14------ START
            Try
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                m_frmSyori.Close() 'Dispose
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            '画面右上の処理中がされる対応 2021/02/14------ END

            For iii As Integer = 0 To WW_sheet_Cnt
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    m_dtPrintOn.Rows(i)("Sumi") = 0
                Next


                ' The empty Then branch skips a sheet whose checkbox is off: index 0 follows
                ' m_chkInsatuOn(0) and index 1 follows m_chkInsatuOn(1).
                If (m_chkInsatuOn(0).Checked = False And iii = 0) OrElse
                    (m_chkInsatuOn(1).Checked = False And iii = 1) Then
                Else

                    ' PrintData gets the chosen folder as its second argument here, where the
                    ' print handler passes an empty string.
                    m_nowDocNm = WW_Sheet(iii)
                    '------------------------------------------
                    '　印刷処理
                    '------------------------------------------
                    If PrintData(WW_MsgID, FolderBrowser.SelectedPath) < 0 Then
                        Exit Sub
                    End If

                    ' As in printing, only output of the original sheet is followed by the SEIQ
                    ' flag update. A failure there stops the copy from being written.
                    If iii = 0 Then
                        If UpdateFl_SEIQ_FL(WW_MsgID) < 0 Then
                            Exit Sub
                        End If
                    End If
                End If
            Next

        Catch ex As Exception

            Dim st As New StackTrace(False)
            Dim sf As StackFrame = st.GetFrame(0)
            WW_MsgID = ex.Message & ControlChars.NewLine & _
                       ControlChars.NewLine & _
                       sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine & _
                       sf.GetMethod.Name

        Finally
            '画面右上の処理中がされる対応 2021/02/07------ START
            Try
                ' The progress form is closed here only if an early exit left it open after data
                ' loading began.
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try
            '画面右上の処理中がされる対応 2021/02/07------ END
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


End Class
