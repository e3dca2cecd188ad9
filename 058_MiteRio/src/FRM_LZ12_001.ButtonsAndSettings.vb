' Runs the search, print and Excel export for a product ledger screen, switches the function keys
' between modes, and saves or loads the search options in the program INI file. A search validates
' the input, clears the grid, then fetches and shows data behind a progress window; on success it
' moves to display mode, which enables F10 and F11. F10 takes a printer name from the INI file,
' makes it the Windows default, fills an Excel template through PrintCommon and PrintData, then
' previews or prints and restores the default printer. F11 builds a condition text and sends the
' grid to an Excel output routine. The handlers share m_frmSyori (progress window), m_prtJoken
' (condition text) and m_Joken (conditions), and each collects error text that its Finally block
' shows once.
Imports GrapeCity.Win.Editors
Imports System
Imports System.Text
Partial Public Class FRM_LZ12_001
    Inherits FRM_COM01_001

#Region "ボタン押下時イベント"
    ''' <summary>
    ''' 検索ボタンが押下された時の処理
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Finally shows Wk_ErrMsg only when it is non-empty, so an Exit Sub that leaves it empty
        ' ends without a message box.
        Dim Wk_ErrMsg As String = ""
        Try
            '-------------------------------------------------------------------------------
            ' 初期処理
            '-------------------------------------------------------------------------------
            '全体を使用不可にする
            Me.Enabled = False
            ' Every Exit Sub below still runs Finally, which re-enables the form and restores the
            ' cursor.
            Me.Cursor = Cursors.WaitCursor
            '************************************************
            ' 入力チェック
            '************************************************
            If FncErrCheck() < 0 Then
                ' Nothing has been cleared at this point, so on a validation failure the previous
                ' result stays on screen and the mode is unchanged.
                Exit Sub
            End If
            ' The log records the conditions as currently typed, before any data is read.
            FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 商品コード: " & txtHinCd.Text)

            Dim i As Integer
            lblCase.Visible = False
            ' The grid stays hidden until SubChangeMode(Hyoji) makes it visible again, so a failed
            ' fetch or display leaves it hidden.
            spdMain.Visible = False
            spdMain.Sheets(0).RowCount = 0
            ' The upper bound is evaluated once, and each pass removes index 1, so with 4 sheets
            ' the loop runs 3 times and leaves only sheet 0.
            For i = 1 To spdMain.Sheets.Count - 1
                spdMain.Sheets.RemoveAt(1)
            Next

            ' The progress window is kept in m_frmSyori so that Finally can close it if a later
            ' step fails or throws.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            '************************************************
            ' データ取得
            '************************************************
            If GetDaityoData() < 0 Then
                ' On this failure and the one below, the mode is not switched to display, so F10
                ' and F11 keep their previous state.
                Exit Sub
            End If
            '************************************************
            ' データ表示
            '************************************************
            If ShowData() < 0 Then
                Exit Sub
            End If
            ' When the active sheet is not the first and has rows, the view first scrolls to cell
            ' (0,1) at top-left, then the cursor goes to (0,0) with the nearest scroll, so the
            ' sheet opens at its home position.
            If spdMain.ActiveSheetIndex > 0 AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                '各シートのホームポジションを設定
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                ' Otherwise sheet 0 is shown and selected again, so an empty result still leaves a
                ' visible sheet.
                spdMain.Sheets(0).Visible = True    '表示に戻す
                spdMain.ActiveSheetIndex = 0        '最初のシートに戻す
            End If

            ' The progress window is closed here on success and m_frmSyori is set to Nothing, so
            ' the Finally block skips its own close.
            FK01_FncToTopGamen(Me.Handle, Wk_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            '-------------------------------------------------------------------------------
            ' 表示モードへ
            '-------------------------------------------------------------------------------
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this handler
            ' and not the method that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Wk_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                ' Closing is wrapped in its own Try, so an error here cannot replace the message
                ' or stop the form from being re-enabled.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If Wk_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(Wk_ErrMsg, "商品台帳", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Picking a code from the lookup refills cboKanriNo for that code. The Validated handler below
    ''' does the same when a code is typed and focus leaves, so both ways of entering a code keep
    ''' the combo in step.
    ''' </summary>
    Private Sub txtHinCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinCd.SansyoSelected
        Dim Wk_ErrMsg As String = ""
        Try
            FK04_SetCombo_KanriNo(txtHinCd.Text, "", cboKanriNo, Nothing)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Wk_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If Wk_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(Wk_ErrMsg, "商品台帳", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Private Sub txtHinCd_Validated(sender As Object, e As EventArgs) Handles txtHinCd.Validated
        Dim Wk_ErrMsg As String = ""
        Try
            FK04_SetCombo_KanriNo(txtHinCd.Text, "", cboKanriNo, Nothing)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Wk_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If Wk_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(Wk_ErrMsg, "商品台帳", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "ファンクションキー押下時イベント"
    ''' <summary>
    ''' F5, F6, F8 and F9 are overridden with empty bodies, and SubChangeMode marks them out of use
    ''' in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub
    ''' <summary>
    ''' F8:ページプレビューが押された時の処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
    End Sub
    ''' <summary>
    ''' F9:ページ印刷が押された時の処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub
    ''' <summary>
    ''' F10:印刷が押された時の処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim Wk_ErrMsg As String = ""
        Try
            ' Both parts must hold to count as "no data": with extra sheets present, printing goes
            ' ahead even if sheet 0 is empty.
            If spdMain.Sheets.Count = 1 And spdMain.Sheets(0).RowCount = 0 Then
                Wk_ErrMsg = "出力するデータはありません"
                ' This exit still runs Finally, which sets the default printer back to
                ' gstrDefaultPrinterNm even though it has not been changed yet.
                Exit Sub
            End If

            '全体を使用不可にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 商品コード: " & txtHinCd.Text)

            ' WstrPrinter receives the last used printer, stored under the key ZenkaiPrinterName
            ' in the INI section named after this form.
            Dim WstrPrinter As String = ""
            Dim wlngHaveWanPrinter As Boolean = False
            Dim WstrWanPrinter As String = ""

            'プログラム毎に設定してあるプリンタを取得
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", WstrPrinter)

            Dim Rtn As String = ""
            'NAS上のプリンタをチェック
            Rtn = Com02_CheckWanPrinter(WstrPrinter, WstrWanPrinter, wlngHaveWanPrinter)

            'UNCパスの指定が無い場合、パス追加
            If Rtn = "" Then
                ' A non-empty result from the check is used as the printer name directly; an empty
                ' one falls back to WstrWanPrinter. With preview checked, an empty name is still
                ' allowed through.
                Rtn = WstrWanPrinter

                If chkPreview.Checked = False And Rtn = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください", "商品台帳", MessageBoxButtons.OK)
                    ' The message box is shown here and Wk_ErrMsg stays empty, so Finally adds no
                    ' second message.
                    Exit Sub
                End If
            End If
            'デフォルトプリンタを変更する
            FK01_SetDefaultPrinter(Rtn)

            ' PrintCommon fills XlsxReport1 from the template. If it fails, it can leave the
            ' progress window open, and this method's Finally closes it.
            If PrintCommon(False, Wk_ErrMsg) < 0 Then
                Exit Sub
            End If

            ' The preview form gets the title, a base path in the temp folder and the printer name
            ' chosen above.
            Dim frmPrv As New FRM_COM01_Preview("商品台帳", gstrMyTmpDirNm & "\商品台帳", Rtn, True)
            Try
                frmPrv.SetDocument(XlsxReport1.GetDocument("商品台帳"))
                If chkPreview.Checked Then
                    frmPrv.ShowDialog(Me)
                Else
                    frmPrv.PrintDirect()
                End If
            Finally
                ' Dispose sits in an inner Finally, so the preview form is released even if
                ' ShowDialog or PrintDirect throws.
                frmPrv.Dispose()
            End Try
            frmPrv = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Wk_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' The default printer is restored on every path through this method, including early
            ' exits and exceptions.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True   '使用可能に
            Me.Cursor = Cursors.Default  'カーソルを元に戻す
            If Wk_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(Wk_ErrMsg, "商品台帳", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11 exports the grid to Excel directly and needs neither a template nor a printer.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim Wk_ErrMsg As String = ""
        Try
            If spdMain.Sheets.Count = 1 And spdMain.Sheets(0).RowCount = 0 Then
                Wk_ErrMsg = "出力するデータはありません"
                Exit Sub
            End If

            '全体を使用不可にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 商品コード: " & txtHinCd.Text)

            '---------------------------------------------------------------
            '印字条件を文字列にする
            '---------------------------------------------------------------
            m_prtJoken.Length = 0
            ' Unlike PrintCommon, which uses Append, each condition goes on its own line. Period
            ' and stock mode come from m_Joken, while warehouse, product and the kanri number come
            ' from the current controls.
            m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & _
                                        "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            If m_Joken.ZaikoHyoji = MDL_LZ12_001.ZaikoHyouji.EigyoZaiko Then
                m_prtJoken.AppendLine("在庫表示: 営業在庫 ")
            Else
                m_prtJoken.AppendLine("在庫表示: 帳簿在庫 ")
            End If
            m_prtJoken.AppendLine("倉庫: " & txtSoukoCd.Text & " " & lblSoukoNm.Text & " ")
            m_prtJoken.AppendLine("商品: " & txtHinCd.Text & " " & lblHinRm.Text & " ")
            m_prtJoken.AppendLine(gstrKIKAKU_TITLE & ": " & cboKanriNo.Text)

            ' Whatever text Wk_ErrMsg holds after this call is shown by Finally.
            Com08.SetExceDirectOut(Me, "商品台帳", spdMain, m_prtJoken, Wk_ErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Wk_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If Wk_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(Wk_ErrMsg, "商品台帳", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : プレビュー/印刷のための集計処理
    '             
    ' 返り値    : 0:正常
    '           : マイナス：エラー
    '-------------------------------------------------------------------------------
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' rtn stays -255 unless PrintData succeeds, so a missing template and an exception both
        ' return -255.
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""
            'ＥＸＣＥＬテンプレート存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                ' This jump happens before the progress window is created, so nothing needs
                ' closing on this path.
                GoTo PrintCommon_Exit
            End If

            ' The window is closed below only on success. If PrintData fails or an exception
            ' occurs, it stays open for the caller's Finally to close.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            '---------------------------------------------------------------
            '印字条件を文字列にする
            '---------------------------------------------------------------
            m_prtJoken.Length = 0
            ' The text is one line with items split by trailing spaces, e.g. "期間: A～B 在庫表示: 帳簿在庫
            ' 倉庫: ..." where A and B are the formatted period dates.
            m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & _
                                        "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            If m_Joken.ZaikoHyoji = MDL_LZ12_001.ZaikoHyouji.EigyoZaiko Then
                m_prtJoken.Append("在庫表示: 営業在庫 ")
            Else
                m_prtJoken.Append("在庫表示: 帳簿在庫 ")
            End If
            m_prtJoken.Append("倉庫: " & txtSoukoCd.Text & " " & lblSoukoNm.Text & " ")
            m_prtJoken.Append("商品: " & txtHinCd.Text & " " & lblHinRm.Text & " ")
            m_prtJoken.Append(gstrKIKAKU_TITLE & ": " & cboKanriNo.Text)

            ' Layout for PrintData: data starts at template row 9 with one row per record, and
            ' page length comes from C_DSN_PAGEROW. The column count and sheet name follow the
            ' stock display mode, so each mode prints on its own template sheet.
            m_Design_StartRow = 9
            m_Design_Rows = 1
            m_Design_PageRow = C_DSN_PAGEROW
            If m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                m_Design_Cols = C_DSN_COLS_EIGYO
                m_Design_ShtNm = C_XLS_SHEET_NM_EIGYO
            Else
                m_Design_Cols = C_DSN_COLS_TYOBO
                m_Design_ShtNm = C_XLS_SHEET_NM_TYOBO
            End If

            '---------------------------------------------------------------
            ' データ印刷処理
            '---------------------------------------------------------------
            If PrintData(PI_ForExcel) < 0 Then
                ' PrintData receives no message argument, so PO_ErrMsg is still empty on this path
                ' and the caller shows no message for this failure.
                GoTo PrintCommon_Exit
            End If

            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            '---------------------------------------------------------------
            ' 戻り値セット(正常終了)
            '---------------------------------------------------------------
            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

' The label is reached by both GoTo jumps and by normal fall-through; after a Catch, rtn is still
' -255.
PrintCommon_Exit:
        Return rtn

    End Function

#End Region

#Region "プロシージャー"
    ''************************************************************************************************
    ' 機能      : モード変更処理
    '
    ' 返り値    : なし
    ''************************************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim Wk_ErrMsg As String = ""
        Try
            Select Case PI_Mode
                ' The search panel is hidden, so no new search can be entered; F5 to F11 are all
                ' out of use.
                Case MyMode.InitErr　'Init異常終了
                    pnl1.Visible = False　'検索条件用のパネルは非表示にする
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init　'検索前
                    pnl1.Visible = True　'検索条件用のパネル表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' pnl1 is left as it was. Only F10 and F11 become usable, and the grid is shown
                ' and given focus.
                Case MyMode.Hyoji　'検索後の画面
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                ' An unlisted mode only produces a message; the assignment to m_mode below still
                ' runs.
                Case Else
                    Wk_ErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Wk_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If Wk_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(Wk_ErrMsg, "商品台帳", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Function ReadIni() As Integer
        Dim ErrMessage As String = ""
        ' Wk_iniValue$ is reused for every key, but each test also needs a return of 0, so a
        ' failed read cannot act on the previous key's value.
        Dim Wk_iniValue$ = ""
        Dim rtn As Integer = -255
        Try
            ' NskData is False only when the read succeeds and returns "0"; a missing key or any
            ' other value gives True.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "NskData", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "0") Then
                m_Joken.NskData = False
            Else
                m_Joken.NskData = True
            End If
            ' The Jogai flags are on only for an explicit "1", so a missing key turns them off.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "1") Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "1") Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "1") Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If
            ' ZaikoHyoji is EigyoZaiko only for "1"; any other result, including a failed read,
            ' gives CyoboZaiko.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZaikoHyoji", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "1") Then
                m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko
            Else
                m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko
            End If
            ' The SoukoKbn flags follow the NskData rule: on unless the value is exactly "0".
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "0") Then
                m_Joken.SoukoKbn_Jisya = False
            Else
                m_Joken.SoukoKbn_Jisya = True
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "0") Then
                m_Joken.SoukoKbn_ZaikoNotNeed = False
            Else
                m_Joken.SoukoKbn_ZaikoNotNeed = True
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "0") Then
                m_Joken.SoukoKbn_Azuke = False
            Else
                m_Joken.SoukoKbn_Azuke = True
            End If
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "0") Then
                m_Joken.SoukoKbn_Azukari = False
            Else
                m_Joken.SoukoKbn_Azukari = True
            End If
            ' ZaikoYou_All is on only for "1", so it defaults to off.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", Wk_iniValue$) = 0) _
                    And (Wk_iniValue$ = "1") Then
                m_Joken.ZaikoYou_All = True
            Else
                m_Joken.ZaikoYou_All = False
            End If
            ' rtn becomes 0 once all keys have been read without an exception; a missing key is
            ' not treated as an error.
            rtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                System.Windows.Forms.MessageBox.Show(ErrMessage, "商品台帳", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Each option is written as "1" or "0", matching ReadIni's tests, so a write followed by a
    ''' read gives the same values. Any ZaikoHyoji other than EigyoZaiko is written as "0" and read
    ''' back as CyoboZaiko.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim ErrMessage As String = ""
        Dim rtn As Integer = -255
        Try
            If m_Joken.NskData = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NskData", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NskData", "0")
            End If
            If m_Joken.Jogai_Hassei0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            If m_Joken.Jogai_EndZan0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If
            If m_Joken.Jogai_All0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If
            If m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoHyoji", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoHyoji", "0")
            End If
            If m_Joken.SoukoKbn_Jisya = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", "0")
            End If
            If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", "0")
            End If
            If m_Joken.SoukoKbn_Azuke = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", "0")
            End If
            If m_Joken.SoukoKbn_Azukari = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", "0")
            End If
            If m_Joken.ZaikoYou_All = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", "0")
            End If
            ' rtn reflects only whether an exception occurred; the results of Com05_IniSet are not
            ' inspected.
            rtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                System.Windows.Forms.MessageBox.Show(ErrMessage, "商品台帳", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

#End Region


End Class
