''' <summary>
''' Shows a gross-profit report by site. The user enters a period and optional customer, site and
''' staff codes, and a search loads one DataTable per group into the shared
''' ProfitReportData.ReportDataSet. Each table then appears on its own copy of the grid's first
''' sheet, which stays hidden as a template. The F10 handler prints the same data through an Excel
''' template report and a preview form, and the F11 handler writes it to a chosen .xlsx file and
''' then runs a macro over that file. Search, printing and export all share the progress window held
''' in MDL_LU71_Main.m_frmSyori, so each one creates it and closes it again in its Finally block.
''' Window placement, the preview choice and the last printer are read from the program's ini file
''' at construction and written back on closing.
''' </summary>
Public Class GenbaProfitForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Named cell styles registered on the grid by SetSpdDefine and applied to column ranges in
    ''' ShowData; the names only have to match between those two places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    ''' <summary>
    ''' Serves as the report sheet name in the template, the caption of every message box and the
    ''' preview title.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "現場別粗利表"
    Private Const C_DSN_START_ROW As Integer = 10    'デザインのスタート行
    Private Const C_DSN_COLS As Integer = 8    'デザインの列数
    Private Const C_DSN_PAGEROW As Integer = 40    'デザインのページ行
    Private Const C_DSN_MEI_CNT As Integer = 30    '1ページに出力する明細数

    ''' <summary>
    ''' Workbook and macro run by SubF11 after the .xlsx file is written; the file name is appended
    ''' to the template folder path.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Screen states handled by SubChangeMode: InitErr hides the input panel after a load failure,
    ''' Init shows it with every function key off, and Hyoji shows the grid and enables print and
    ''' Excel.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init
        Hyoji
    End Enum


    ''' <summary>
    ''' Grid column indexes used by ShowData. The style ranges there repeat the same positions as
    ''' literal numbers (0-1 text, 2-6 amounts, 7 ratio), so reordering this list means changing
    ''' those ranges too.
    ''' </summary>
    Private Enum enmCol
        TokskRm = 0
        GenbaNm
        UriKin
        SirKin
        UriGenka
        GenkaKei
        ArariKin
        ArariRitu
        ListEnd
    End Enum
    Private m_mode As MyMode


    ''' <summary>
    ''' Rows written on the current report page. PrintData resets it together with its local row
    ''' counter at each group start and page break, and PrintKeisen reads it to find which Excel row
    ''' gets borders.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Template workbook file name, built in the constructor and looked up under FK01.gstrXlsDirNm
    ''' by the print and export paths.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Report layout values copied from the C_DSN constants at the start of PrintCommon. They stay
    ''' zero until then, so PrintData, MakeNewPage, PrintKeisen and the macro arguments in SubF11
    ''' must all run after PrintCommon.
    ''' </summary>
    Dim m_Design_StartRow As Integer
    Dim m_Design_Cols As Integer
    Dim m_Design_PageRow As Integer
    Dim m_Design_MeiCnt As Integer
    Dim m_Design_ShtNm As String


#Region "画面初期処理"

    ''' <summary>
    ''' Builds the screen hidden, restores window placement and options from the ini file, then
    ''' prepares grid styles, default search values and the printer list. Any exception becomes a
    ''' message and sets DialogResult to Abort. If SetSpdDefine fails, the constructor returns early
    ''' and skips the defaults and printer setup; only SetSpdDefine's own message is shown.
    ''' </summary>
    Public Sub New()


        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim COMMENT As String = ""

        Dim WinState As String = ""
        Try
            Me.Text = Me.lblFrmTitle.Text
            '画面の初期表示モード(最初は見えない状態にする)
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill


            ' A setting counts only when the read returns 0 and the value is non-empty. Size and
            ' position are restored only for a saved normal state: a maximized state skips them,
            ' and a minimized state restores neither the state nor the size.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", WinState) = 0 And WinState <> "" Then
                'ウィンドウ位置復元.
                If WinState = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized

                ElseIf WinState <> CStr(FormWindowState.Minimized) Then

                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", WinState) = 0 And WinState <> "" Then
                        Me.Width = CInt(WinState)
                    End If

                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", WinState) = 0 And WinState <> "" Then
                        Me.Height = CInt(WinState)
                    End If

                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", WinState) = 0 And WinState <> "" Then
                        Me.Top = CInt(WinState)
                    End If

                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", WinState) = 0 And WinState <> "" Then
                        Me.Left = CInt(WinState)
                    End If
                End If
            End If

            'Preview
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", WinState) = 0 And WinState = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If


            ' The template name combines the running program's ID and name, as
            ' FkHb_ListFmt<ID>_<name>.xlsx. PrintCommon and the F10/F11 handlers check that this
            ' file exists before printing.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' In WinForms, the control furthest back docks first. Sending these three panels back
            ' in this order lets the title and footer panels take their edges before the filled
            ' panel takes the remaining space.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            Me._resultGrid.Visible = False

            Me._resultGrid.Dock = DockStyle.Fill

            ' A non-zero return means a style could not be registered; SetSpdDefine has already
            ' shown its message.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            MDL_LU71_Main.m_Joken.Initialize()
            ' The From field defaults to yyyyMM01 of the current month, using invariant digits;
            ' the To field passes the same month with day 99 through Com06_99toDD.
            Me.txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "01"
            Me.txtKikanTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "99")

            Me.txtTokskCd.Text = ""
            Me.txtTokskCd.CdCheck()

            Me.txtGenbaCd.Text = ""
            Me.txtGenbaCd.CdCheck()

            Me.txtTanCd.Text = ""
            Me.txtTanCd.CdCheck()

            ' Errors from InitPrinter come back through COMMENT and reach the Finally block, which
            ' aborts the form just as it does for an exception.
            Call InitPrinter(COMMENT)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                    sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                    sf.GetMethod().Name

        Finally
            If COMMENT <> "" Then
                'エラー時は画面を中止
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ''強制終了
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this form as the active program window, installs the shortcuts and enters Init
    ''' mode. If the registration returns a negative value, the method leaves without a mode change,
    ''' so the input panel stays hidden. If the registration also filled COMMENT, Finally shows the
    ''' message and applies InitErr.
    ''' </summary>
    Private Sub GenbaProfitForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim COMMENT As String = ""
        Try
            ''アクティブPG更新 
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, COMMENT) < 0 Then
                Exit Sub
            End If

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                    sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                    sf.GetMethod().Name

        Finally
            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' RestoreBounds is used when the window is maximized or minimized, so the stored size and
    ''' position are always the normal-window ones that the constructor restores. The printer is
    ''' saved only when one is selected; otherwise the previous ini value stays.
    ''' </summary>
    Private Sub GenbaProfitForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ''画面を閉じる時
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(rctBounds.Width, String))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(rctBounds.Height, String))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(rctBounds.Top, String))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(rctBounds.Left, String))
        If Me.cboPrinter.SelectedItem IsNot Nothing Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)
        End If

        'Preview
        If Me.chkPreview.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

    End Sub

    Private Sub GenbaProfitForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 runs the search, except while the focused custom control has its list dropped down or
        ' while the form is disabled during processing, so F1 cannot start a second run midway.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            If Me.Enabled = True Then
                Select Case e.KeyCode
                    Case Keys.F1
                        e.Handled = True
                        Me.btnSearch_Click(Nothing, Nothing)
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Registers the named cell styles that ShowData uses and sets grid-wide behaviour. Returns 0
    ''' on success, and -255 when a style helper returns non-zero or an exception occurs; any
    ''' collected message is shown.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim COMMENT As String = ""
        Dim RTN_INT As Integer = -255
        Try


            Me._resultGrid.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            SpdComm.SetFocusIndicator(Me._resultGrid)
            SpdComm.ChangeInputmap(Me._resultGrid)
            ' The four styles below are registered through the grid object rather than a single
            ' sheet, so sheets cloned in ShowData can refer to them by name. The amount style
            ' accepts values within plus or minus 99,999,999,999,999.
            With Me.spd1_Sheet1
                'デフォルトの列幅変更を許可する
                .Columns.Default.Resizable = True
                .Rows.Default.Resizable = False
                .RowHeader.Visible = False

                '2011/10/19 START 
                'スタイル追加(左よせ)
                If SpdComm.AddNamedStyle_Text(Me._resultGrid, C_STYLENAME_TEXT, COMMENT, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function

                'スタイル追加(右寄せ)
                If SpdComm.AddNamedStyle_Text(Me._resultGrid, C_STYLENAME_TEXT_RIGHT, COMMENT, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function

                'スタイル追加(中央)
                If SpdComm.AddNamedStyle_Text(Me._resultGrid, C_STYLENAME_TEXT_CENTER, COMMENT, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function
                'スタイル追加(金額用)
                If SpdComm.AddNamedStyle_Currency(Me._resultGrid, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, COMMENT, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function
                '2011/10/19 END

            End With

            RTN_INT = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                sf.GetMethod().Name
        Finally
            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            SetSpdDefine = RTN_INT
        End Try
    End Function
#End Region

#Region "各処理"

    ''' <summary>
    ''' 検索してデータを表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' Search flow: disable the form and the print/export keys, validate, load the data, build
        ' the sheets, then enter Hyoji mode. Print and export stay off after any failure, because
        ' only the successful path reaches SubChangeMode(Hyoji).
        Dim COMMENT As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            ' Disabled before validation, so results from an earlier search cannot be printed if
            ' this search fails.
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)       '印刷
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)       'エクセル

            ''入力内容のチェック
            If FncErrCheck() < 0 Then Exit Sub

            ' The grid stays hidden until ShowData finishes; Hyoji mode shows it again.
            _resultGrid.Visible = False
            ''処理中ウィンドウ
            MDL_LU71_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            ' The progress window created above carries two captions, one for fetching and one for
            ' displaying; ReadData and ShowData each set its bar.
            If ReadData() < 0 Then Exit Sub

            ' A DataSet with no tables is reported as zero results. COMMENT is set so that Finally
            ' shows the message and moves focus back to the From date.
            If ProfitReportData.ReportDataSet.Tables.Count = 0 Then
                COMMENT = "集計結果は０件でした。"
                Exit Sub
            End If

            If ShowData() < 0 Then Exit Sub

            ' Selecting column 1 and then column 0 of row 0, scrolling each into view, leaves the
            ' grid at its top-left corner with the first cell active.
            Me._resultGrid.ActiveSheet.SetActiveCell(0, 1)
            Me._resultGrid.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Me._resultGrid.ActiveSheet.SetActiveCell(0, 0)
            Me._resultGrid.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)
            FK01.FK01_FncToTopGamen(Me.Handle, COMMENT)
            ''処理中ウィンドウを閉じる
            MDL_LU71_Main.m_frmSyori.Close()
            MDL_LU71_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default


            'ボタンの制御

            Call SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                    sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                    sf.GetMethod().Name

        Finally
            ' The normal path has already closed the window and set the field to Nothing. Calling
            ' Close again then raises a NullReferenceException, which the empty Catch absorbs;
            ' after a failure, this is where the window actually closes.
            Try
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                ''処理中ウィンドウを閉じる
                MDL_LU71_Main.m_frmSyori.Close()
                MDL_LU71_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default


            ' Focus returns to the From date so the user can correct the period after any reported
            ' problem.
            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = Me.txtKikanFr
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 入力エラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>エラーが無い場合は、戻り値=0
    ''' エラーが有る場合は、-255を返す</remarks>
    Private Function FncErrCheck() As Integer
        ' Runs the code fields' own checks, then requires both dates and rejects a From date later
        ' than the To date. A missing date goes through ErrorExit, which re-enables the form,
        ' shows the message and clears COMMENT so Finally does not show it twice. A bad range
        ' jumps to NormalExit with COMMENT still set, so Finally shows it instead. Both cases
        ' return -255.
        Dim COMMENT As String = ""
        Dim RTN_INT As Integer = -255

        Try
            Me.txtTokskCd.CdCheck()
            Me.txtGenbaCd.CdCheck()
            Me.txtTanCd.CdCheck()
            If Me.txtKikanFr.Text.Trim = "" Then
                Me.ActiveControl = Me.txtKikanFr
                COMMENT = "対象期間(From)を入力してください"
                GoTo ErrorExit
            ElseIf Me.txtKikanTo.Text.Trim = "" Then
                Me.ActiveControl = Me.txtKikanTo
                COMMENT = "締切日範囲(To)を入力してください"
                GoTo ErrorExit
            End If

            'From,Toの大小チェック(両方入っているときのみ)
            If Me.txtKikanFr.Text.Trim <> "" AndAlso Me.txtKikanTo.Text.Trim <> "" AndAlso
                Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                ' The dates are compared character by character, which matches date order only
                ' when both hold the same number of digits in yyyyMMdd form.
                Me.ActiveControl = Me.txtKikanFr
                COMMENT = "対象期間の指定が不正です"
                GoTo NormalExit
            End If



            RTN_INT = 0
            GoTo NormalExit
ErrorExit:
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            COMMENT = ""
NormalExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                sf.GetMethod().Name
        Finally
            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            FncErrCheck = RTN_INT
        End Try
    End Function


    ''' <summary>
    ''' クラスにデータをセット
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadData() As Integer

        ' Copies the trimmed inputs into the shared criteria object, replaces the shared DataSet
        ' with a fresh one and lets ProfitReportData.GetData fill it. Returns 0 on success, or
        ' -255 when GetData returns a negative value or anything throws; any COMMENT is shown
        ' here.
        Dim COMMENT As String = ""
        Dim RTN_INT As Integer = -255

        Try


            ' A one-step bar, because this phase reports no finer progress.
            MDL_LU71_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'クラスに条件データをセット
            MDL_LU71_Main.m_Joken.Kikan_From = Me.txtKikanFr.Text.Trim
            MDL_LU71_Main.m_Joken.Kikan_To = Me.txtKikanTo.Text.Trim
            MDL_LU71_Main.m_Joken.TokskCd = Me.txtTokskCd.Text.Trim
            MDL_LU71_Main.m_Joken.GenbaCd = Me.txtGenbaCd.Text.Trim
            MDL_LU71_Main.m_Joken.EigTntCd = Me.txtTanCd.Text.Trim

            'データセットの初期化
            If Not (ProfitReportData.ReportDataSet Is Nothing) Then
                ' The old results are dropped before the fetch, so after a failed search
                ' ReportDataSet no longer holds the earlier data.
                ProfitReportData.ReportDataSet.Dispose()
                ProfitReportData.ReportDataSet = Nothing
            End If
            ProfitReportData.ReportDataSet = New DataSet



            'サーバーからデータを取得してデータセットを埋める
            If ProfitReportData.GetData(ProfitReportData.ReportDataSet, COMMENT) < 0 Then
                GoTo ErrorExit
            End If

            RTN_INT = 0
            GoTo NormalExit
ErrorExit:
NormalExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                sf.GetMethod().Name
        Finally
            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ReadData = RTN_INT
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the result sheets: every sheet after index 0 is removed, then one sheet is added
    ''' per DataTable and filled row by row. At the end, sheet 0, the template, is hidden and sheet
    ''' 1 becomes active. Returns -255 when cloning fails, the user cancels or an exception occurs;
    ''' sheets added before that point stay in place.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim COMMENT As String = ""
        Dim RTN_INT As Integer = -255

        Try
            ' The bar maximum is the table count; CountUp(1) below advances it once per finished
            ' sheet.
            MDL_LU71_Main.m_frmSyori.SetBarValue(ProfitReportData.ReportDataSet.Tables.Count, 0, 0)

            'シートの削除
            For index0 As Integer = Me._resultGrid.Sheets.Count - 1 To 1 Step -1
                ' Removing from the end keeps the remaining indexes valid; index 0 is never
                ' removed.
                Me._resultGrid.Sheets.RemoveAt(index0)
            Next

            ' Each table gets a sheet cloned from sheet 0 by writing it to XML and loading it
            ' back, which gives a separate SheetView with the template's layout.
            For index0 As Integer = 0 To ProfitReportData.ReportDataSet.Tables.Count - 1
                'シートの追加
                ''Sheetコピー変数
                Dim shtdst As FarPoint.Win.Spread.SheetView = Nothing
                'シートのコピー
                shtdst = FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView),
                FarPoint.Win.Serializer.GetObjectXml(Me._resultGrid.Sheets.Item(0), "CopySheet"), "CopySheet")
                ' A failed load yields Nothing, and the loop stops with the sheets built so far.
                If shtdst Is Nothing Then
                    COMMENT = "シートのコピーに失敗しました"
                    GoTo ErrorExit
                End If
                'シート名
                shtdst.SheetName = SpdComm.CheckSameSheetNm(Me._resultGrid, ProfitReportData.ReportDataSet.Tables(index0).TableName, False, 0)
                ' The table name, passed through SpdComm.CheckSameSheetNm, becomes the tab
                ' caption; PrintData uses the same table name on each group's first page.
                shtdst.Visible = True

                'シートを追加
                Me._resultGrid.Sheets.Add(shtdst)
                ' The new sheet is made active so that the With block below fills it.
                Me._resultGrid.ActiveSheet = Me._resultGrid.Sheets.Item(Me._resultGrid.Sheets.Count - 1)

                With Me._resultGrid.ActiveSheet
                    ' Setting the row count to zero first clears any rows inherited from the
                    ' template before sizing to the table.
                    .RowCount = 0
                    .RowCount = ProfitReportData.ReportDataSet.Tables(index0).Rows.Count

                    ' Columns 0-1 (customer, site) get left-aligned text, column 7 (ratio)
                    ' right-aligned text and columns 2-6 the amount style.
                    .Cells(0, 0, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, 2, .RowCount - 1, 6).StyleName = C_STYLENAME_CURRENCY

                    ' Example row: sales 1,000,000, purchases 600,000 and cost 150,000 give a cost
                    ' total of 750,000 and a gross profit of 250,000. The ratio 250,000 /
                    ' 1,000,000 = 0.25 shows as "25.0%" because the % format multiplies by 100.
                    For index1 As Integer = 0 To ProfitReportData.ReportDataSet.Tables(index0).Rows.Count - 1
                        Dim dr As DataRow = ProfitReportData.ReportDataSet.Tables(index0).Rows(index1)
                        ' Name and amount columns must be non-null, since CStr and CDec throw on
                        ' DBNull; that exception ends ShowData through its Catch with -255.
                        .Cells(index1, enmCol.TokskRm).Value = CStr(dr.Item("TOKSK_RM")).Trim
                        .Cells(index1, enmCol.GenbaNm).Value = CStr(dr.Item("GENBA_NM1")).Trim
                        '売上金額
                        .Cells(index1, enmCol.UriKin).Value = CDec(dr.Item("URI_ZEIOFF"))
                        '仕入金額
                        .Cells(index1, enmCol.SirKin).Value = CDec(dr.Item("SIR_ZEIOFF"))
                        '売上原価
                        .Cells(index1, enmCol.UriGenka).Value = CDec(dr.Item("GENKA"))
                        '原価計
                        .Cells(index1, enmCol.GenkaKei).Value = CDec(dr.Item("SIR_ZEIOFF")) + CDec(dr.Item("GENKA"))
                        '粗利金額
                        Dim dec_ArariKin As Decimal = CDec(dr.Item("URI_ZEIOFF")) -
                                (CDec(dr.Item("SIR_ZEIOFF")) + CDec(dr.Item("GENKA")))
                        .Cells(index1, enmCol.ArariKin).Value = dec_ArariKin

                        '粗利率
                        If CDec(dr.Item("URI_ZEIOFF")) <> 0 Then
                            '四捨五入
                            Dim decArariRitu As Decimal
                            ' The ratio is computed only when sales are non-zero, so rows with
                            ' zero sales leave the cell empty instead of dividing by zero. The
                            ' quotient goes through COM07_RoundDecimal with 3 places and UpDown
                            ' mode; a ratio of 0.254 then prints as "25.4%".
                            decArariRitu = CDec(Com07.COM07_RoundDecimal(dec_ArariKin / CDec(dr.Item("URI_ZEIOFF")), 3, Com07.Com07_RoundKbn.UpDown, False))
                            .Cells(index1, enmCol.ArariRitu).Value = decArariRitu.ToString("#,##0.0%")
                        End If

                        ' GOKEI_FL marks total rows: a value of 1 gets a lavender background with
                        ' blue text, a value above 1 takes the shared total colours from FK01, and
                        ' 0 leaves the row plain.
                        If CInt(dr.Item("GOKEI_FL")) = 1 Then
                            'Lavender
                            .Cells(index1, 0, index1, .ColumnCount - 1).BackColor = System.Drawing.Color.Lavender
                            .Cells(index1, 0, index1, .ColumnCount - 1).ForeColor = System.Drawing.Color.Blue
                        ElseIf CInt(dr.Item("GOKEI_FL")) > 1 Then
                            .Cells(index1, 0, index1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                            .Cells(index1, 0, index1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                        End If

                        ' The bottom rows are frozen so the totals stay visible while scrolling:
                        ' two on the last group's sheet, one on every other sheet.
                        If index0 = (ProfitReportData.ReportDataSet.Tables.Count - 1) Then
                            'フッターの固定行数
                            .FrozenTrailingRowCount = 2
                        Else
                            .FrozenTrailingRowCount = 1
                        End If
                    Next

                    ' Progress and cancellation are checked once per sheet; DoEvents lets the
                    ' progress window handle a cancel click.
                    MDL_LU71_Main.m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If MDL_LU71_Main.m_frmSyori.CancelClicked = True Then
                        COMMENT = "処理を中止しました。"
                        GoTo ErrorExit
                    End If
                End With
            Next


            ' Activating sheet 1 relies on at least one table having been added, which btnSearch
            ' checks before calling.
            Me._resultGrid.Sheets.Item(0).Visible = False
            Me._resultGrid.ActiveSheetIndex = 1

            Call SubChangeMode(MyMode.Hyoji)

            RTN_INT = 0
            GoTo NormalExit
ErrorExit:
NormalExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                sf.GetMethod().Name
        Finally
            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ShowData = RTN_INT
        End Try
    End Function

#End Region

#Region "モード制御"
    ''' <summary>
    ''' 画面項目の入力可不可の設定
    ''' </summary>
    ''' <remarks>画面の状況を表示するプロセス
    ''' </remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Applies a screen mode. F5-F9 are off in every mode, and F10 (print) and F11 (Excel) are
        ' usable only in Hyoji. InitErr hides the input panel, Init shows it and focuses the From
        ' date, and Hyoji shows and focuses the grid. An unknown value only produces a message,
        ' but m_mode is still set to it.
        Dim COMMENT As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    'エラーの場合はすべて使用不可にする
                    Me.pnl1.Visible = False

                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                      '印刷
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)                      'エクセル

                Case MyMode.Init
                    Me.pnl1.Visible = True

                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                      '印刷
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)                      'エクセル

                    Me.ActiveControl = Me.txtKikanFr                                       '初期フォーカス設定


                Case MyMode.Hyoji

                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)                       '印刷
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)                       'エクセル

                    Me._resultGrid.Visible = True
                    Me.ActiveControl = Me._resultGrid

                Case Else
                    COMMENT = "入力パラメータが不正です。" & vbCrLf &
                              "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                sf.GetMethod().Name
        Finally
            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "COM01処理"

    ''' <summary>
    ''' Empty; SubChangeMode keeps F5 through F9 disabled in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub
    ''' <summary>
    '''不要 F6ボタンなし
    ''' </summary>
    Protected Overrides Sub SubF6Syori()


    End Sub
    Protected Overrides Sub SubF7Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints the results. It requires rows on the active sheet and the template file, sets the
    ''' chosen printer as the default, builds the report through PrintCommon, and then shows a
    ''' preview dialog or prints directly depending on the Preview box. Finally restores
    ''' FK01.gstrDefaultPrinterNm as the default even after a failure, closes any leftover progress
    ''' window and re-enables the form.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim COMMENT As String = ""
        Dim PrinterNm As String = ""

        Try
            ' Only the active sheet's row count is checked, while PrintCommon builds the report
            ' from the whole DataSet.
            If _resultGrid.ActiveSheet.RowCount = 0 Then
                COMMENT = "出力するデータがありません"
                GoTo ErrorExit
            End If


            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '雛形ファイルがあるか確認
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm + "\" + m_ExcelTemplateNm, False) <> 0 Then
                COMMENT = "デザインファイルがありません" & vbCrLf &
                    "(" & FK01.gstrXlsDirNm + "\" + m_ExcelTemplateNm & ")"


                GoTo ErrorExit
            End If


            ' The selected printer becomes the system default for this run and is also passed to
            ' the preview form; Finally switches the default back.
            PrinterNm = Me.cboPrinter.SelectedItem.Text
            Call FK01.FK01_SetDefaultPrinter(PrinterNm)


            If PrintCommon(False, COMMENT) < 0 Then GoTo ErrorExit


            Dim frmPre As FRM_COM01_Preview = Nothing
            ' The preview form gets a path under the temp folder, and its document comes from the
            ' report sheet named C_XLS_SHEET_NM that PrintData has just filled.
            frmPre = New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\" & "現場別粗利表", PrinterNm, True)


            frmPre.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If Me.chkPreview.Checked = True Then
                'プレビュー
                frmPre.ShowDialog(Me)
            Else
                '直接印刷
                frmPre.PrintDirect()
            End If
            frmPre.Dispose()
            frmPre = Nothing


' Validation failures jump here with COMMENT set, and Finally shows the message.
ErrorExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                    sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                    sf.GetMethod().Name
        Finally
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                ''処理中ウィンドウを閉じる
                MDL_LU71_Main.m_frmSyori.Close()
                MDL_LU71_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports to Excel. It asks for a target path, checks the template, builds the report with
    ''' group names in the sheet-name markers, and writes the workbook through the preview form. It
    ''' then runs C_XLS_CONVERT_MACRONM from C_XLS_CONVERT_FILENM on that file and opens the result
    ''' with its associated application. The macro receives the file path, the page height in rows
    ''' and the detail start row from the m_Design fields that PrintCommon has just set, so the
    ''' macro call must stay after PrintCommon.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()


        Dim COMMENT As String = ""
        Dim xlsxFile As String = ""
        Try


            If _resultGrid.ActiveSheet.RowCount = 0 Then
                COMMENT = "出力するデータがありません"
                GoTo ErrorExit
            End If

            xlsxFile = ""
            ' A negative return from the file dialog helper ends the export, and any text it left
            ' in COMMENT is shown.
            If Com08.COM08_ShowOpenFileDialog("保存先のファイルを指定してください",
                                        "現場別粗利表.xlsx", FK01.gstrMyTmpDirNm, xlsxFile, COMMENT) < 0 Then
                GoTo ErrorExit
            End If


            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '雛形ファイルがあるか確認
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm + "\" + m_ExcelTemplateNm, False) <> 0 Then
                COMMENT = "デザインファイルがありません" & vbCrLf &
                    "(" & FK01.gstrXlsDirNm + "\" + m_ExcelTemplateNm & ")"


                GoTo ErrorExit
            End If


            ' True makes PrintData write each group name into the sheet-name marker cell on the
            ' first page of each group.
            If PrintCommon(True, COMMENT) < 0 Then GoTo ErrorExit

            Dim frmPre As FRM_COM01_Preview = Nothing
            frmPre = New FRM_COM01_Preview(C_XLS_SHEET_NM, xlsxFile, "", True)
            frmPre.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            '直接出力
            frmPre.ExcelOutDirect()
            frmPre.Dispose()

            FK01.FK01_FncToTopGamen(Me.Handle, "")

            ' A new progress window covers the macro run, because PrintCommon has already closed
            ' its own.
            MDL_LU71_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"エクセル編集中"})
            MDL_LU71_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'マクロの実行
            If Com08.COM08_RunMacro2(FK01.gstrXlsDirNm, C_XLS_CONVERT_FILENM, C_XLS_CONVERT_MACRONM, xlsxFile, COMMENT,
                                {xlsxFile, CStr(m_Design_PageRow), CStr(m_Design_StartRow)}) <> 0 Then
                GoTo ErrorExit
            End If

            MDL_LU71_Main.m_frmSyori.CountUp(0)


            FK01.FK01_FncToTopGamen(Me.Handle, COMMENT)

            ''処理中ウィンドウを閉じる
            MDL_LU71_Main.m_frmSyori.Close()
            MDL_LU71_Main.m_frmSyori = Nothing

            ' Process.Start on a file path opens the file through the shell's associated
            ' application.
            System.Diagnostics.Process.Start(xlsxFile)

ErrorExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                    sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                    sf.GetMethod().Name
        Finally
            Try
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                ''処理中ウィンドウを閉じる
                MDL_LU71_Main.m_frmSyori.Close()
                MDL_LU71_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer
        ' プリンターチェック処理
        ' 前回使ったプリンターを参照する
        Dim RtnInt As Integer = -255

        Try


            PO_PrinterNm = ""

            Dim OutPrinterNm As String = ""
            Dim ZenkaiPrinterNm As String = ""

            Dim falgNotFind As Boolean = False
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", ZenkaiPrinterNm)      '前回出力したプリンタ名

            Dim PrinterNm As String = ""
            PrinterNm = Com02.Com02_CheckWanPrinter(ZenkaiPrinterNm, OutPrinterNm, falgNotFind)

            If PrinterNm = "" Then
                PrinterNm = OutPrinterNm
                If Me.chkPreview.Checked = False And PrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    GoTo NormalExit
                End If
            End If

            PO_PrinterNm = PrinterNm

            RtnInt = 0
NormalExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                        sf.GetMethod().Name
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' 印刷する
    ''' </summary>
    ''' <param name="PI_ForExcel">
    ''' True:エクセル出力の事前処理
    ''' False:印刷の事前処理
    ''' </param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、0以外：失敗</returns>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean,
                                   ByRef PO_ErrMsg As String) As Integer
        ' Sets the layout fields, opens a progress window and runs PrintData. On success the
        ' window is closed here; on failure it is left for the caller's Finally. PrintData shows
        ' its own messages and leaves PO_ErrMsg empty, so the caller does not repeat them;
        ' exceptions raised here go into PO_ErrMsg.
        Dim RtnInt As Integer = -255

        Try

            PO_ErrMsg = ""

            '雛形ファイルがあるか確認
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm + "\" + m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf &
                    "(" & FK01.gstrXlsDirNm + "\" + m_ExcelTemplateNm & ")"
                GoTo ErrorExit
            End If


            MDL_LU71_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})

            ' These must be set before PrintData, which reads them for the page height, column
            ' count, start row and rows per page.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_MeiCnt = C_DSN_MEI_CNT


            If PrintData(PI_ForExcel) < 0 Then
                GoTo ErrorExit
            End If

            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            MDL_LU71_Main.m_frmSyori.Close()
            MDL_LU71_Main.m_frmSyori = Nothing

            RtnInt = 0
ErrorExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        End Try

        Return RtnInt
    End Function


    ''' <summary>
    ''' Fills the template report: one header per group, detail rows written at marker cells, a new
    ''' page once 30 details are on a page, borders on each row and shading on total rows. Page.End
    ''' and Report.End run on success and again in Finally, each inside its own empty Catch, so the
    ''' report is also closed after a failure or a cancel.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim COMMENT As String = ""
        Dim RtnInt As Integer = -255
        Dim int_row As Integer
        Try

            'レポート
            Dim rp As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1

            ' The bar maximum is the total row count across all tables; CountUp(0) below is called
            ' once per written row.
            Dim datRowCount As Integer = 0
            For index As Integer = 0 To ProfitReportData.ReportDataSet.Tables.Count - 1
                datRowCount = datRowCount + ProfitReportData.ReportDataSet.Tables(index).Rows.Count
            Next

            MDL_LU71_Main.m_frmSyori.SetBarValue(datRowCount, 0, 0)

            'レイアウト設定（エクセルファイル＆シート）
            rp.FileName = FK01.gstrXlsDirNm + "\" + m_ExcelTemplateNm


            ' Starts a speed-mode report on the sheet named C_XLS_SHEET_NM in the template set
            ' through FileName above.
            rp.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_XLS_SHEET_NM)
            rp.Report.File()


            Dim int_Page As Integer

            '最初の見出し
            int_Page = 1
            ' The first header reads the salesperson code and name from row 0 of table 0, so at
            ' least one table with at least one row is required.
            Call MakeNewPage(int_Page, ProfitReportData.ReportDataSet.Tables(0).Rows(0),
                                        ProfitReportData.ReportDataSet.Tables(0).TableName, PI_ForExcel)

            For index As Integer = 0 To ProfitReportData.ReportDataSet.Tables.Count - 1
                Dim dsTable As DataTable = ProfitReportData.ReportDataSet.Tables(index)

                ' Each later group starts on a new page whose header comes from that group's own
                ' first row.
                If index <> 0 Then
                    'グループごとの見出し
                    int_Page = int_Page + 1
                    Call MakeNewPage(int_Page, dsTable.Rows(0), dsTable.TableName, PI_ForExcel)
                End If

                ' Both counters restart at the top of each group's first page.
                int_row = 0
                m_xlsOutRowCount = 0

                For index1 As Integer = 0 To dsTable.Rows.Count - 1
                    ' Page-break rule, checked before each row is written: a group's first row and
                    ' its last row (the total) never trigger a break. With 30 rows per page, a
                    ' 32-row group puts rows 0-29 on page one, and row 30 starts page two with row
                    ' 31 after it. A 31-row group keeps all 31 rows, total included, on one page.
                    If index1 <> 0 And Not index1 = dsTable.Rows.Count - 1 Then
                        '最後の行（合計）を除いて
                        '改ページも区切り
                        If (int_row >= m_Design_MeiCnt) Then
                            int_Page = int_Page + 1
                            ' Continuation pages take their header code and name from the current
                            ' row and pass an empty group name, so their sheet-name marker is
                            ' written blank.
                            Call MakeNewPage(int_Page, dsTable.Rows(index1), "", PI_ForExcel)
                            int_row = 0
                            m_xlsOutRowCount = 0
                        End If
                    End If

                    With rp
                        ' Marker cells are written at row offset int_row on the current page. The
                        ' amount columns get the #,##0 format, so 1234567 shows as 1,234,567.
                        .Cell("**売上金額", 0, int_row).Attr.Format = "#,##0"
                        .Cell("**仕入金額", 0, int_row).Attr.Format = "#,##0"
                        .Cell("**売上原価", 0, int_row).Attr.Format = "#,##0"
                        .Cell("**原価計", 0, int_row).Attr.Format = "#,##0"
                        .Cell("**粗利金額", 0, int_row).Attr.Format = "#,##0"

                        .Cell("**得意先略名", 0, int_row).Value = CStr(dsTable.Rows(index1).Item("TOKSK_RM")).Trim                 '得意先名入力項目
                        .Cell("**現場名", 0, int_row).Value = CStr(dsTable.Rows(index1).Item("GENBA_NM1")).Trim                 '現場名入力項目
                        '売上金額
                        .Cell("**売上金額", 0, int_row).Value = dsTable.Rows(index1).Item("URI_ZEIOFF")       '項目
                        '仕入金額
                        .Cell("**仕入金額", 0, int_row).Value = dsTable.Rows(index1).Item("SIR_ZEIOFF")       '項目
                        '売上原価
                        .Cell("**売上原価", 0, int_row).Value = CDec(dsTable.Rows(index1).Item("GENKA"))       '項目
                        '原価計
                        .Cell("**原価計", 0, int_row).Value = CDec(dsTable.Rows(index1).Item("SIR_ZEIOFF")) + CDec(dsTable.Rows(index1).Item("GENKA"))       '項目
                        '粗利金額
                        Dim dec_ArariKin As Decimal = CDec(dsTable.Rows(index1).Item("URI_ZEIOFF")) -
                                                      (CDec(dsTable.Rows(index1).Item("SIR_ZEIOFF")) + CDec(dsTable.Rows(index1).Item("GENKA")))

                        .Cell("**粗利金額", 0, int_row).Value = dec_ArariKin       '項目
                        '粗利率
                        If CDec(dsTable.Rows(index1).Item("URI_ZEIOFF")) <> 0 Then
                            '四捨五入
                            Dim decArariRitu As Decimal
                            ' Uses the same formula and rounding as ShowData, so the grid and the
                            ' printout agree; rows with zero sales leave the ratio cell empty.
                            decArariRitu = CDec(Com07.COM07_RoundDecimal(dec_ArariKin / CDec(dsTable.Rows(index1).Item("URI_ZEIOFF")), 3, Com07.Com07_RoundKbn.UpDown, False))
                            .Cell("**粗利率", 0, int_row).Value = decArariRitu.ToString("#,##0.0%")       '項目

                        End If


                        ' Any row with GOKEI_FL above 0 is shaded across design columns 1 to
                        ' m_Design_Cols. The shaded row is m_Design_StartRow + int_row - 1, which
                        ' is 9 for the first row of a page; PrintKeisen borders the same row.
                        If CInt(dsTable.Rows(index1).Item("GOKEI_FL")) > 0 Then
                            'Gainsboro
                            .Pos(1, m_Design_StartRow + int_row - 1, m_Design_Cols, m_Design_StartRow + int_row - 1).Attr.BackColor = System.Drawing.Color.Gainsboro
                        End If

                    End With

                    ' Borders are drawn before the counters advance, because PrintKeisen computes
                    ' its row from m_xlsOutRowCount.
                    If PrintKeisen() < 0 Then GoTo ErrorExit

                    int_row = int_row + 1                               '出力行数更新
                    m_xlsOutRowCount += 1               '出力済みのエクセル行数をカウント

                    MDL_LU71_Main.m_frmSyori.CountUp(0)

                    ' DoEvents lets the progress window handle a cancel click. Cancelling leaves
                    ' through ErrorExit with a message and a -255 return.
                    System.Windows.Forms.Application.DoEvents()
                    If MDL_LU71_Main.m_frmSyori.CancelClicked = True Then


                        COMMENT = "処理を中止しました。"
                        GoTo ErrorExit

                    End If

                Next
            Next

            rp.Page.End()
            rp.Report.End()

            rp = Nothing

            RtnInt = 0
ErrorExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        Finally
            ' These end calls cover the failure path; the empty Catches absorb errors from ending
            ' a report that was already ended or never started.
            Try
                ' Page.Endは必ず入れてください
                Me.XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                Me.XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' Starts a report page: page 1 opens the design sheet, a later page advances with Page.Next,
    ''' and Page.Repeat receives the design's page height. The header markers get the company code
    ''' and short name, the salesperson code and name from PI_dr, and a creation stamp in yyyy/MM/dd
    ''' form. The sheet-name marker is written only when PI_ReplaceKaiSheetNm is True, which
    ''' PrintData passes as its Excel flag.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer,
                                 ByVal PI_dr As DataRow,
                                 ByVal PI_GroupRm As String,
                                 ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim RTN_BL As Boolean = False
        With Me.XlsxReport1
            If PI_PageNo = 1 Then
                .Page.Start(m_Design_ShtNm, "1")
            Else
                .Page.Next(True)
            End If

            .Page.Repeat(1, m_Design_PageRow)


            .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            .Cell("**グループコード", 0, 0).Value = CStr(PI_dr.Item("EIG_TNT_CD")).Trim
            .Cell("**グループ名", 0, 0).Value = CStr(PI_dr.Item("TAN_RM")).Trim
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            If PI_ReplaceKaiSheetNm = True Then
                .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
            End If

        End With
        Return RTN_BL
    End Function

    ''' <summary>
    ''' Draws thin black borders around the row just written, across design columns 1 to
    ''' m_Design_Cols (1 to 8). The row is m_Design_StartRow + m_xlsOutRowCount - 1, so this must be
    ''' called before m_xlsOutRowCount is incremented; the first row of a page gives 10 + 0 - 1 = 9.
    ''' Returns 0, or -255 after showing any exception.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim COMMENT As String = ""
        Dim RTN_INT As Integer = -255

        Try

            With Me.XlsxReport1
                Dim bsty As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim rowIndex As Integer = Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1
                .Pos(1, rowIndex, (1 + m_Design_Cols - 1), rowIndex).Attr.LineRight(bsty, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, rowIndex, (1 + m_Design_Cols - 1), rowIndex).Attr.LineTop(bsty, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, rowIndex, (1 + m_Design_Cols - 1), rowIndex).Attr.LineBottom(bsty, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, rowIndex, 1, rowIndex).Attr.LineLeft(bsty, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos((1 + m_Design_Cols - 1), rowIndex, (1 + m_Design_Cols - 1), rowIndex).Attr.LineRight(bsty, AdvanceSoftware.VBReport.xlColor.Black)
            End With

            RTN_INT = 0
            GoTo NormalExit
ErrorExit:
NormalExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            COMMENT = ex.Message + vbCrLf + vbCrLf +
                sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                sf.GetMethod().Name
        Finally
            If COMMENT <> "" Then
                MessageBox.Show(COMMENT, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            PrintKeisen = RTN_INT
        End Try
    End Function


    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors are passed to Com02_JudgeVBReportError together with the report object.
        Call Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#End Region

#Region "プリンタ処理"
    ''' <summary>
    ''' Fills the printer list and picks its first selection. The last-used printer from the ini is
    ''' chosen when Com02_CheckWanPrinter returns a non-empty name for it. Otherwise the name
    ''' FK04_GetPrinter reported through OutPrinter is chosen, or the first entry when still nothing
    ''' is selected. Returns 0, or -255 with the exception text in PO_ErrMsg, which makes the
    ''' constructor abort.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer = -255
        Dim ZenkaiPrinterNm As String = ""
        Try

            Dim InitPrinterName As String = ""
            Dim OutPrinter As String = ""

            '初期表示プリンター名の設定
            '起動時 前回出力したプリンタ
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", ZenkaiPrinterNm) = 0 And ZenkaiPrinterNm <> "" Then
                InitPrinterName = Trim(ZenkaiPrinterNm)
            End If


            '存在チェックして、見つからなければ＠初期値チェック
            Dim PrinterNm As String
            Dim falgNotFind As Boolean = False
            PrinterNm = Com02.Com02_CheckWanPrinter(InitPrinterName, "", falgNotFind)

            Dim ListPrinter() As String
            '設定されているプリンター名称をリストに追加する
            ListPrinter = FK04.FK04_GetPrinter(OutPrinter)
            ' The list is filled before the selection, so the selection helper can find the name
            ' among the items.
            For i As Integer = 0 To ListPrinter.Length - 1
                Me.cboPrinter.AddList(ListPrinter(i), ListPrinter(i))
            Next
            '初期表示の設定
            If PrinterNm <> "" Then
                FK04.FK04_GetComboSelectIndex(Me.cboPrinter, PrinterNm, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(Me.cboPrinter, OutPrinter, True, 0, 1)

                '選択されたプリンタ設定がなければ一番先頭を選択
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If


            RtnInt = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                        sf.GetMethod().Name
        End Try

        Return RtnInt
    End Function
#End Region

End Class
