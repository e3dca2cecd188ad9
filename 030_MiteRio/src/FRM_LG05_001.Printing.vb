' Builds the lending-list screen's print, Excel export and order-entry launch logic on top of the
' common form base. SubChangeMode switches which function keys and panels are usable. F10 resolves
' a printer, then calls PrintCommon, which sets the shared layout fields and creates the progress
' dialog before PrintData fills XlsxReport1 row by row through KaiPage and PrintKeisen. The result
' goes to a preview form or straight to the printer. F11 sends the grid to Excel instead. The
' progress dialog m_frmSyori, the condition text m_prtJoken and the row counter m_xlsOutRowCount
' are shared, so each caller's Finally closes a dialog left open by a failed run.
Imports MiteRio.FK01
Imports MiteRio.Com01Def
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread.CellType
Imports System.IO
Imports System.Runtime.InteropServices
Imports OfficeOpenXml
Imports System.Reflection
Partial Public Class FRM_LG05_001
    Inherits FRM_COM01_001

    '' デザイン変更情報

    '読込むデザインファイルに関するプロパティ

    ''' <summary>
    ''' 画面モードの設定
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Collects either an invalid-mode message or exception text; the Finally block shows it
        ' only when it is non-empty.
        Dim strMsg As String

        strMsg = ""
        Try
            ' InitErr hides pnl1; Init shows it and focuses txtTokskCd. Both disable F5 to F11.
            ' Hyoji enables only F10 (print) and F11 (Excel) and shows the grid.
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' ** 子画面
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    ' ** 子画面
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' フォーカス設定
                    Me.ActiveControl = txtTokskCd

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    '-----------------
                    spdMain.Visible = True


                    ' スプレッドでのフォーカス
                    Me.ActiveControl = spdMain

                ' An unknown mode only sets a message here, so the assignment to m_mode below
                ' still runs with that value.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                ''共通クラスに切り出しMessageBox表示処理の置き換え
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles _
            txtKikanYmdFr.Validated, txtHenkYoteiYmdFr.Validated
        ' Shared Validated handler for the two From date boxes; it picks the To box that belongs
        ' to the one that raised the event.
        Dim txtFr As Ctl_GcColorDate
        Dim txtTo As Ctl_GcColorDate
        If sender Is txtKikanYmdFr Then
            txtFr = txtKikanYmdFr
            txtTo = txtKikanYmdTo
        Else
            txtFr = txtHenkYoteiYmdFr
            txtTo = txtHenkYoteiYmdTo
        End If
        ' This compares trimmed text as strings, not dates. An empty To is always less than a
        ' non-empty From, so it gets filled in; an empty From changes nothing.
        If Trim(txtTo.Text) < Trim(txtFr.Text) Then
            txtTo.Text = txtFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Launches the order-entry program for the slip number in column 0 of the double-clicked row,
    ''' then waits for it to register its window.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim pid As IntPtr = Nothing
        Dim strMsg As String = ""
        Try

            Dim nChk As Integer
            Dim strOptionInfoTemp As String
            Dim strPostId_Temp As String
            Dim strPostNm_Temp As String
            Dim exeName As String
            Dim pgId As String
            Dim strBusiKey1 As String

            ' The executable path and program ID for order entry come from form-level fields.
            exeName = m_exePath_Jyu
            pgId = C_JYU_PGID

            '----- 権限チェック
            If FK01_Kengen_CanUse(m_nKyokaKbn_Jyu) = False Then
                ' Without permission the handler quits silently, before the form is disabled.
                Exit Sub
            End If

            '＊選択された行の伝票NO1を取得
            strBusiKey1 = spdMain.ActiveSheet.Cells(e.Row, 0).Text.Trim
            ' Rows whose column 0 is empty or "0" start nothing.
            If strBusiKey1 = "" Or strBusiKey1 = "0" Then
                Exit Sub
            End If

            ''一覧の内容は変更できない！！　
            ''下層画面起動時は、一覧を操作させない
            Me.Enabled = False
            '砂時計茶表示
            Me.Cursor = Cursors.WaitCursor

            '受注入力：起動パラメータを編集
            strOptionInfoTemp = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 即時修正 " & strBusiKey1

            ''受注入力 メニューは起動中？　起動中なら取り出す
            nChk = FK01_FncCheckHyojiPG(pgId, pid, strMsg)
            ' Negative means the check failed, and strMsg is shown in Finally. Inv means order
            ' entry is already on screen. Any other result registers a new launch through
            ' FK01_FncEntry_PGID.
            If nChk < 0 Then
                Exit Sub
            ElseIf nChk = Com01Def.Com01Err.Inv Then
                MessageBox.Show("受注入力は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                '受注入力が起動中でない場合は起動記録セット
                strPostId_Temp = ""
                strPostNm_Temp = ""
                nChk = FK01.FK01_FncEntry_PGID(pgId, strPostId_Temp, strPostNm_Temp, strMsg, False)
                ' A positive result means another terminal holds the program, and the message
                ' names it using strPostNm_Temp. A negative result keeps whatever text the call
                ' put in strMsg.
                If nChk <> 0 Then
                    If nChk > 0 Then
                        strMsg = "他の端末で 『" & strPostNm_Temp & "』 が起動されているため、" & vbCrLf & _
                                 "この端末で 『受注入力』 を起動することはできません。"
                    End If

                    Exit Sub
                End If
            End If


            ''受注入力起動 編集した起動パラメータを設定
            If Process.Start(exeName, strOptionInfoTemp) Is Nothing Then
                ' Process.Start returns Nothing when no new process resource was started, which is
                ' treated as a launch failure.
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If
            ''pid から Handleを取り出す
            Dim lngWaitCnt As Integer = 0
            ' Polls every 100 ms. A 0 result ends the wait. Inv counts one retry, and giving up
            ' after more than 50 retries is about five seconds. Any other result clears strMsg,
            ' because ReadPgHandle has already shown its own message box.
            Do
                System.Threading.Thread.Sleep(100) '0.1秒処理を止める

                nChk = ReadPgHandle(pgId, strMsg)
                Select Case nChk
                    Case 0
                        Exit Do
                    Case Com01Def.Com01Err.Inv
                        lngWaitCnt += 1
                        If lngWaitCnt > 50 Then
                            Exit Do
                        Else
                            'なにもしない
                        End If
                    Case Else
                        strMsg = ""
                        Exit Sub
                End Select

            Loop

            ' Leaving from inside Try still runs Finally, which re-enables the form and resets the
            ' cursor on every path.
            Exit Sub


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                ''共通クラスに切り出しMessageBox表示処理の置き換え
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks C14_ACTIVE_PG for a row with a non-zero HWND for this program, terminal and company.
    ''' Returns 0 when the read succeeds, Com01Err.Inv when ExecuteAdapter reports it, and -255 on
    ''' error. Any error text is shown here.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim readDs As DataSet = Nothing
        Dim ErrCd As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed before use; an empty ID gives a message and a result of -255.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            ''起動PGテーブル読込み
            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Each value has single quotes doubled so it stays inside its SQL string literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            readDs = New DataSet
            ' Negative results are read failures. Inv is returned without a message, and the
            ' polling caller treats it as "keep waiting".
            Select Case gcnnMain.ExecuteAdapter(strSQL, readDs)
                Case Is < 0
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    ErrCd = Com01Err.Inv
                    Exit Try
            End Select

            ' Any other ExecuteAdapter result counts as success.
            ErrCd = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Errors are displayed here, so callers such as spdMain_CellDoubleClick clear their
            ' own text instead of showing it again.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return ErrCd
    End Function

    ''' <summary>
    ''' F5ファンクション処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F6ファンクション処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub


    ''' <summary>
    ''' F8ファンクション処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' F9ファンクション処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' F10ファンクション処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' Logs the print operation with the search inputs, then resolves a printer, builds the
        ' report and previews or prints it.
        Dim strMsg As String

        strMsg = ""
        Try
            FK01_WriteOpeLog("印刷", "得意先コード: " & txtTokskCd.Text.Trim & " ,現場名: " & txtGenbaNm.Text.Trim & " ,商品コード: " & txtHinCd.Text.Trim)
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Dim strWinPrinterName As String
            Dim strPrinterName As String
            Dim blnWanFlg As Boolean
            strWinPrinterName = ""
            blnWanFlg = False
            Dim strErrMsg As String
            strErrMsg = ""
            ' The last used printer name is read from the program ini, in the section named after
            ' this form.
            Call Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strWinPrinterName)
            strPrinterName = ""
            strPrinterName = Com02.Com02_CheckWanPrinter(strWinPrinterName, strErrMsg, blnWanFlg)


            ' When the check returns no name, whatever text it left in strErrMsg becomes the
            ' printer name. Printing stops only if that is also empty and preview is off, so a
            ' preview can still open.
            If strPrinterName = "" Then
                strPrinterName = strErrMsg
                If chkPreview.Checked = False And strPrinterName = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The default printer is switched only for this run; Finally restores
            ' gstrDefaultPrinterNm on every path.
            FK01_SetDefaultPrinter(strPrinterName)
            ' PrintCommon fills XlsxReport1. On failure its message is already in strMsg, or it is
            ' empty because PrintData has shown its own.
            If PrintCommon(False, strMsg) < 0 Then Exit Sub
            ''Preview画面へ処理を移譲
            Dim pre As New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\" & "貸出一覧表", strPrinterName, True)
            ' The preview form takes the finished document from XlsxReport1 by sheet name, then
            ' either shows it modally or prints it directly depending on chkPreview.
            pre.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If chkPreview.Checked = True Then
                pre.ShowDialog(Me)
            Else
                pre.PrintDirect()
            End If
            pre.Dispose()
            pre = Nothing

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            ' A non-Nothing m_frmSyori here means PrintCommon stopped before closing its progress
            ' dialog. Errors in this cleanup are swallowed so the form is still re-enabled.
            Try
                ' EXCELファイルオープン中のダイアログを閉じる
                If m_frmSyori IsNot Nothing Then
                    Dim win32 As IntPtr = Me.Handle
                    Dim msg As String = ""
                    FK01_FncToTopGamen(win32, msg)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then

                ''MessageBox表示処理の置き換え
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11ファンクション処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        Dim strMsg As String

        strMsg = ""
        Try
            ' An empty grid gives a message and skips the export, and the form is never disabled.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If

            FK01_WriteOpeLog("エクセル", "得意先コード: " & txtTokskCd.Text.Trim & " ,現場名: " & txtGenbaNm.Text.Trim & " ,商品コード: " & txtHinCd.Text.Trim)
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ''出力する印字条件
            m_prtJoken.Length = 0
            ' Here each condition goes on its own line with AppendLine, unlike PrintCommon, which
            ' joins them on one line with Append.
            m_prtJoken.AppendLine("得意先: " & txtTokskCd.Text & " " & lblTokskRm.Text & " ")
            m_prtJoken.AppendLine("商品: " & txtHinCd.Text & " " & lblHinRm.Text & " ")
            m_prtJoken.AppendLine("開始日:" & Com06.Com06_DayFmt(m_Joken.KikanYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanYmdTo) & " ")
            If m_Joken.chkMiHenk = True Then
                m_prtJoken.AppendLine("返却残ありのみ ")
            End If

            ' The grid itself, with the condition text, is handed to the shared Excel output
            ' routine, which reports problems through strMsg.
            Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strMsg)                ''印刷Common処理の呼び出し

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Same cleanup as F10, since m_frmSyori is a shared field that may still hold a
            ' dialog.
            Try
                ' EXCELファイルオープン中のダイアログを閉じる
                If m_frmSyori IsNot Nothing Then
                    Dim win32 As IntPtr = Me.Handle
                    Dim msg As String = ""
                    FK01_FncToTopGamen(win32, msg)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                ''MessageBox表示処理の置き換え
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''印刷処理
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 unless every step completes, and 0 on success. There is no Finally, so a
        ' dialog left open on failure is closed by the calling F-key handler.
        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            ''デザインファイル有無チェック
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ''Template Fileが存在しない
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                ' Missing template: the message names the full path that was checked.
                Exit Try
            End If

            ''進行状況ダイアログのインスタンスを生成
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            ' The progress dialog is created before PrintData, which needs it for the bar,
            ' counting and cancel checks.
            m_frmSyori.SetBarValue(1, 0, 0)
            ''出力する印字条件
            m_prtJoken.Length = 0
            ' Builds the single-line condition text that PrintData and KaiPage write into the
            ' "**条件" cell on every page.
            m_prtJoken.Append("得意先: " & txtTokskCd.Text & " " & lblTokskRm.Text & " ")
            m_prtJoken.Append("商品: " & txtHinCd.Text & " " & lblHinRm.Text & " ")
            m_prtJoken.Append("開始日:" & Com06.Com06_DayFmt(m_Joken.KikanYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanYmdTo) & " ")
            If m_Joken.chkMiHenk = True Then
                m_prtJoken.Append("返却残ありのみ ")
            End If


            '' デザイン情報編集
            m_Design_StartRow = 9
            ' Layout fields read by PrintData and KaiPage: detail rows start at sheet row 9, each
            ' record takes 1 row, and a page holds rows up to C_DSN_PAGEROW.
            m_Design_Rows = 1
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS

            ''印刷データの編集
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            ' EXCELファイルオープン中のダイアログを閉じる
            Dim win32 As IntPtr = Me.Handle
            ' Reached only when PrintData returned 0; this form is brought to the top before the
            ' progress dialog closes.
            FK01_FncToTopGamen(win32, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ''正常終了
            PrintCommon = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Returns -255 on error or cancel, and 0 once the report is ended. Error text is shown
        ' here, so PrintCommon passes back an empty message.
        PrintData = -255
        Dim strErrMsg As String = ""
        Try
            ' r is just another reference to XlsxReport1, so both names drive the same report.
            Dim r As CellReport = XlsxReport1
            Dim nKeiCnt As Integer

            ''進行状況バーの件数設定
            m_frmSyori.SetBarValue(m_dtHyoji.Rows.Count, 0, 0)

            ''Templateファイル名セット
            ''ファイルPathは標準出力フォルダーPATH
            ''ファイル名はプログラムID ※CSVの時は Excelテンプレートは空白としてCall
            r.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

            ''リポート定義開始
            r.Report.Start(ReportMode.Speed, C_XLS_SHEET_NM)

            ' Report, file and page definitions have to be started in this order before any cell
            ' is written.
            r.Report.File()

            ''ページ定義開始
            r.Page.Start(m_Design_ShtNm, "1")

            ''出力ページ設定
            r.Page.Repeat(1, m_Design_PageRow)

            ''ヘッダ部出力
            r.Cell("**会社コード").Value = gstrKaiCd & "　" & gstrKaiRyk
            ' The header cells are written once here for page 1; KaiPage rewrites them after each
            ' page break.
            r.Cell("**条件").Value = m_prtJoken.ToString()
            r.Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            'Decision Cntを０に初期化
            m_xlsOutRowCount = 0
            ' Each m_dtHyoji row becomes one output row, since m_Design_Rows is 1. That row can be
            ' a customer header, a site header, a product line or a detail line, or several of
            ' these at once.
            For i As Integer = 0 To m_dtHyoji.Rows.Count - 1

                ' Breaks the page if needed before anything is written, which may reset
                ' m_xlsOutRowCount to 0.
                Call KaiPage(False)

                '計算詳細区分印字行出力（行計算）
                nKeiCnt = m_xlsOutRowCount

                ' Worked example: for the first row on a page, 9 + (0 - 1) gives 8; with two rows
                ' already out it gives 10. These positions drive the merge and background calls
                ' below.
                Dim intZenRow As Integer = m_Design_StartRow + (m_xlsOutRowCount - 1)


                ''m_dtHyoji の1行目からデータを出力
                Dim drDetail As DataRow = m_dtHyoji.Rows(i)
                ' Customer row: code, short name and site name are written, with the site name
                ' going into the product-code column. Columns 3 to 10 are merged and the whole row
                ' is shaded.
                If drDetail("TOKSK_CD").ToString.Trim <> "" Then
                    Call KaiPage(False)
                    r.Cell("**得意先コード", 0, nKeiCnt).Value = drDetail("TOKSK_CD").ToString.Trim
                    r.Cell("**得意先略名", 0, nKeiCnt).Value = drDetail("TOKSK_RM").ToString.Trim
                    r.Cell("**商品コード", 0, nKeiCnt).Value = drDetail("GENBA_NM1_2").ToString.Trim

                    r.Pos(3, intZenRow, 10, intZenRow).Attr.MergeCells = True
                    r.Pos(1, intZenRow, C_DSN_COLS, intZenRow).Attr.BackColor = Color.Gainsboro

                ElseIf drDetail("GENBA_NM1_2").ToString.Trim <> "" Then
                    ' Site-only row: only the site name is written, and the shading starts at
                    ' column 3 rather than column 1.
                    Call KaiPage(False)
                    r.Cell("**商品コード", 0, nKeiCnt).Value = drDetail("GENBA_NM1_2").ToString.Trim

                    r.Pos(3, intZenRow, 10, intZenRow).Attr.MergeCells = True

                    r.Pos(3, intZenRow, C_DSN_COLS, intZenRow).Attr.BackColor = Color.Gainsboro
                End If


                ' When a product code is present it overwrites the product-code cell that a
                ' customer or site row just filled with the site name.
                If drDetail("HIN_CD").ToString.Trim <> "" Then


                    Call KaiPage(False)

                    ' Each number format is set on the cell before its value is written.
                    r.Cell("**返却残数", 0, nKeiCnt).Attr.Format = gstrFmtSurSyosuDisp

                    r.Cell("**商品コード", 0, nKeiCnt).Value = drDetail("HIN_CD").ToString.Trim
                    r.Cell("**商品略名", 0, nKeiCnt).Value = drDetail("HIN_NM1").ToString.Trim
                    r.Cell("**返却残数", 0, nKeiCnt).Value = drDetail("SUM_HENK_ZAN")
                End If

                ' Shipment details are written only when START_YMD formats to a non-empty day.
                If Com06.Com06_DayFmt(drDetail("START_YMD")).Trim <> "" Then
                    r.Cell("**出荷数", 0, nKeiCnt).Attr.Format = gstrFmtSurSyosuDisp
                    r.Cell("**出荷単位＿返却残", 0, nKeiCnt).Attr.Format = gstrFmtSurSyosuDisp
                    r.Cell("**単価", 0, nKeiCnt).Attr.Format = gstrFmtTankaSyosuDisp
                    r.Cell("**リース料", 0, nKeiCnt).Attr.Format = "#,##0"

                    r.Cell("**開始日", 0, nKeiCnt).Value = Com06.Com06_DayFmt(drDetail("START_YMD"))
                    r.Cell("**出荷数", 0, nKeiCnt).Value = drDetail("SYUKKA_SUR")
                    r.Cell("**出荷単位＿返却残", 0, nKeiCnt).Value = drDetail("SYUKKA_HENKZAN")
                    r.Cell("**種別", 0, nKeiCnt).Value = drDetail("HIN_SYU_RM").ToString()
                    r.Cell("**倉庫", 0, nKeiCnt).Value = drDetail("SOUKO_RM").ToString()
                    r.Cell("**単価", 0, nKeiCnt).Value = drDetail("TANKA")
                    r.Cell("**リース料", 0, nKeiCnt).Value = drDetail("URI_ZEIOFF")
                    r.Cell("**返却予定日", 0, nKeiCnt).Value = Com06.Com06_DayFmt(drDetail("HENK_YOTEI_YMD"))

                    r.Cell("**受注No", 0, nKeiCnt).Value = drDetail("JYU_NO").ToString()
                End If

                ' Inspection and return details are written only when KENSYU_YMD formats to a
                ' non-empty day.
                If Com06.Com06_DayFmt(drDetail("KENSYU_YMD")).Trim <> "" Then
                    r.Cell("**返却数", 0, nKeiCnt).Attr.Format = gstrFmtSurSyosuDisp
                    r.Cell("**滅失/全損数", 0, nKeiCnt).Attr.Format = gstrFmtSurSyosuDisp

                    r.Cell("**検収日", 0, nKeiCnt).Value = Com06.Com06_DayFmt(drDetail("KENSYU_YMD"))
                    r.Cell("**リース止日", 0, nKeiCnt).Value = Com06.Com06_DayFmt(drDetail("END_YMD"))

                    r.Cell("**返却数", 0, nKeiCnt).Value = drDetail("HENK_SUR")
                    r.Cell("**滅失/全損数", 0, nKeiCnt).Value = CDec(drDetail("MESSON_SUR"))
                    r.Cell("**検収No", 0, nKeiCnt).Value = drDetail("KENSYU_NO").ToString()
                End If


                ' Draws the row's ruled lines; a failure ends the loop with -255.
                If PrintKeisen(False) < 0 Then
                    Exit Try
                End If

                'Decision Cnt += 行数分
                m_xlsOutRowCount += m_Design_Rows

                'Progress Up 
                m_frmSyori.CountUp(0)
                ' DoEvents lets the dialog repaint and register a Cancel click between rows.
                System.Windows.Forms.Application.DoEvents()        '再描画 

                ' CancelButton Clicked
                If m_frmSyori.CancelClicked Then
                    ' Cancel stops output with a message, and Finally still ends the report
                    ' definition.
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            'Progress Up キャンセルボタンを押せるようにする
            m_frmSyori.CountUp(0)
            ' A final step and check after the loop, so a Cancel click on the last row is also
            ' noticed.
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '' 最終ページの出力を終了させる
            r.Page.End()
            ' Ends the last page and the report; PrintData returns 0 only after both calls.
            r.Report.End()

            r = Nothing

            PrintData = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ''End 処理
            Try
                ' Page and report are ended again in a swallowed Try, so error and cancel paths
                ' also close the definition.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            ' The message is shown here rather than returned, so a failure reaches the F10 caller
            ' only as -255.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function


    ''' <summary>
    '''Excel出力の場合は、常に１データにつき１行の出力がまず行われるため計算方法１を使うか計算なしを使うことになる
    ''' </summary>
    ''' <param name="PI_MustKaiPage">empty:全て行う / True:改ページを必ず行う</param>
    ''' <remarks></remarks>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean) As Boolean

        ' Returns True only when it started a new page; PrintData ignores the result and relies on
        ' the counter it resets.
        KaiPage = False

        ' nNext is the sheet row the next record would start on. For example, 9 + 5 gives 14 when
        ' five rows are already on the page.
        Dim nNext As Integer

        ''次の行のシート上行位置を計算
        nNext = m_xlsOutRowCount + m_Design_StartRow

        ' Breaks when forced, when nNext reaches m_Design_PageRow, or when the record's
        ' m_Design_Rows rows would run past it. With one row per record the last test is covered
        ' by the second.
        With XlsxReport1
            ''改ページチェック
            If PI_MustKaiPage = True Or _
               nNext >= m_Design_PageRow Or _
               nNext + (m_Design_Rows - 1) > m_Design_PageRow _
               Then
                ''改ページ
                .Page.Next(True)

                ''ページタイトル再表示
                .Page.Repeat(1, m_Design_PageRow)

                ''ヘッダ情報の再表示
                .Cell("**会社コード").Value = gstrKaiCd & "　" & gstrKaiRyk

                ''印刷条件
                .Cell("**条件").Value = m_prtJoken.ToString()
                ' After a break the page layout is repeated and the header, condition and date
                ' cells are rewritten. The counter is then reset to 0, so the next record goes on
                ' row m_Design_StartRow of the new page.
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ''出力行カウンタのクリア
                m_xlsOutRowCount = 0

                ''改ページを行ったことをセット
                KaiPage = True
            End If
        End With

    End Function

End Class
