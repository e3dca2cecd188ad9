' Lets the user pick a date range, a customer code and a site code, then loads per-site stock
' in/out history into ResultDataSet and shows each site as its own spread sheet copied from a
' hidden template sheet 0. A search runs FncErrCheck, GetZanItiranData and ShowData in that order
' behind a progress form held in m_frmSyori. Each result table pairs with a same-named table of
' dates in m_ds_Kikan, and the k-th date row matches the row fields ymd_Upper_k and ymd_Lower_k.
' F10 prints through PrintCommon, which sets the page-design fields and then runs PrintData on an
' xlsx template, with KaiPage for page breaks and PrintKeisen for borders; F11 exports the visible
' spread instead. SubChangeMode decides which function keys are usable, and window size, position
' and the preview choice are saved to the program's ini file in FormClosing and read back in the
' constructor.
Imports AdvanceSoftware.VBReport

Public Class SiteInOutHistoryForm
    'FarPointのスタイル名称
    Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named spread styles, together with styText above, are registered on spdMain by SetSpdDefine
    ''' and assigned to cells by ShowData, so a name only has to match between those two places.
    ''' </summary>
    Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Const C_STYLENAME_SUR As String = "stySur"
    Const C_STYLENAME_INTEGER As String = "styInteger"
    ''' <summary>
    ''' Serves as the title of every message box, the name given to sheet 0, the report name passed
    ''' to Report.Start and GetDocument, and, through m_Design_ShtNm, the template sheet loaded by
    ''' Page.Start.
    ''' </summary>
    Const C_XLS_SHEET_NM As String = "現場別入出庫履歴"
    ''' <summary>
    ''' First detail row of a template page: KaiPage adds it to m_xlsOutRowCount for the overflow
    ''' test, and PrintKeisen subtracts one from that sum to get the top row of a border box.
    ''' </summary>
    Const C_DSN_START_ROW As Integer = 10
    ''' <summary>
    ''' Each data row takes two report rows, upper and lower, so m_xlsOutRowCount advances by this
    ''' value after every item.
    ''' </summary>
    Const C_DSN_ROWS As Integer = 2
    Const C_DSN_COLS_KOTEI As Integer = 2
    Const C_DSN_COLS As Integer = 13
    ''' <summary>
    ''' Page height used by Page.Repeat and by KaiPage's overflow test. With a start row of 10 and 2
    ''' rows per item, offsets 0, 2, … 30 fit and offset 32 reaches 42 and forces a new page, which
    ''' gives 16 items per page.
    ''' </summary>
    Const C_DSN_PAGEROW As Integer = 42
    ''' <summary>
    ''' Fixed leading columns of each result sheet. ListEnd is the index where ShowData inserts the
    ''' per-date columns, followed by the balance column.
    ''' </summary>
    Private Enum enmCol
        HinCdNm = 0         '商品コード＆商品名
        KanriNo = 1         '単品管理番号
        Kurikoshi = 2       '繰越 入出庫SUR
        ListEnd = 3
    End Enum
    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Screen states applied by SubChangeMode: InitErr is 0, and Init and Display follow as 1 and
    ''' 2.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init                    '初期処理済
        Display                 '表示中
    End Enum

    ''' <summary>
    ''' Last value passed to SubChangeMode. It is stored even for a value outside the enum, after
    ''' the error message has been built.
    ''' </summary>
    Private m_mode As MyMode    'フォーム処理モード

    'エクセル出力用に追加
    Dim m_outPageCount As Integer
    ''' <summary>
    ''' Row offset of the next item on the current report page, on every page and not only the
    ''' first. PrintData and ExcelData reset it to 0, each item adds m_Design_Rows, and KaiPage sets
    ''' it back to 0 whenever it starts a page.
    ''' </summary>
    Dim m_xlsOutRowCount As Integer                 '１ページ目の行数
    Dim m_spdRows As Integer                 'スプレッドの行数

    ''' <summary>
    ''' Template workbook name built in the constructor from gstrPgID and gstrPgNm. PrintCommon
    ''' checks that it exists under gstrXlsDirNm before PrintData or ExcelData loads it.
    ''' </summary>
    Public m_ExcelTemplateNm As String               '使用する帳票用テンプレートエクセルファイル名

    '帳票デザイン値

    ' 帳票デザインのオブジェクト位置を格納
    Dim m_Design_StartRow As Integer               '１ページ目のデータ開始行位置
    ''' <summary>
    ''' PrintCommon copies the C_DSN_* constants into these fields on every run, so PrintData,
    ''' ExcelData, KaiPage and PrintKeisen give correct positions only after PrintCommon has set
    ''' them.
    ''' </summary>
    Dim m_Design_Rows As Integer                   'データの行数
    Dim m_Design_Cols As Integer                   'データの列数
    Dim m_Design_PageRow As Integer                '1ページの行数
    Dim m_Design_ShtNm As String                   '設定するシート名

    ''' <summary>
    ''' Restores the saved window state and preview choice, prepares the spread template, defaults
    ''' the period to the current month and enters Init mode. Any exception is shown and sets
    ''' DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strValue As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '画面の状態・位置を復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strValue) = 0 And strValue <> "" Then
                If strValue = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf strValue <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue) = 0 And strValue <> "" Then
                        Me.Width = CInt(strValue)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValue) = 0 And strValue <> "" Then
                        Me.Height = CInt(strValue)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strValue) = 0 And strValue <> "" Then
                        Me.Top = CInt(strValue)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strValue) = 0 And strValue <> "" Then
                        Me.Left = CInt(strValue)
                    End If
                End If
            End If

            'プレビュー有無の復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strValue) = 0 And strValue = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' For example, a gstrPgID of X and a gstrPgNm of Y give SeldaFen_ListFmtX_Y.xlsx,
            ' looked up in gstrXlsDirNm by PrintCommon and PrintData.
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' Docking is resolved in reverse z-order, so sending pnl1, then pnlFoot, then pnlTitle
            ' to the back lets the panels sent back later take their docked space before the
            ' Fill-docked pnl1 and spdMain.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The spread stays hidden until a search finishes; btnSearch_Click and
            ' SubChangeMode(Display) make it visible.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' A non-zero result means SetSpdDefine has already shown its own message. Leaving the
            ' Try keeps strErrMsg empty, so the form opens without entering Init mode and without
            ' Abort.
            If SetSpdDefine() <> 0 Then Exit Try

            '期間の初期値（当月）
            txtKikanFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            ' Each code box is cleared and its CdCheck run, so both controls start from an empty,
            ' checked code.
            txtCd.Text = ""
            txtCd.CdCheck()
            txtGenbaCd.Text = ""
            txtGenbaCd.CdCheck()

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' Builds the message from the exception plus the declaring type and name of the
            ' current method, read from frame 0 of a new stack trace; every handler in the form
            ' builds its message this way.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the form as the active program, installs the shortcut keys and enters Init mode. A
    ''' failure shows its message and switches to InitErr, which hides pnl1 and disables F5 to F11.
    ''' </summary>
    Private Sub SiteInOutHistoryForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Try
            'アクティブＰＧ更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Try
            End If

            '*** ショートカットキーの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Init is applied again after the shortcuts are set, so pnl1 is visible and F5 to F11
            ' are disabled when loading ends.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Logs the close and saves the window state, normal bounds and preview flag under this form's
    ''' ini section, where the constructor reads them back on the next open.
    ''' </summary>
    Private Sub SiteInOutHistoryForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        FK01_WriteOpeLog("終了", "")

        ' When maximized or minimized, the normal size and position are saved.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", WindowState)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)
        ' Preview is saved as "1" or "0"; the constructor treats only "0" as off.
        If chkPreview.Checked = True Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

    End Sub

    ''' <summary>
    ''' F1 runs the search as if btnSearch were clicked, and Handled stops the key from going on to
    ''' the focused control. Nothing happens while a custom control's dropdown is open or while the
    ''' form is disabled, which the search and the F10 and F11 handlers do while they work.
    ''' </summary>
    Private Sub SiteInOutHistoryForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        '入力コントロールがDropDown表示中の場合は、関数を抜ける
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            '画面が使用不可の場合
        Else
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    btnSearch_Click(Nothing, Nothing)
            End Select
        End If
    End Sub

    '*********************************************************************************
    '内容　：　スプレッドの表示初期化
    '作成日  2010/07/01
    '更新日  2016/03/31 フォーカスインジケーター設定
    '*********************************************************************************
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""

        Try
            ' Returns -255 until every style has been created and 0 only on reaching the end. Each
            ' AddNamedStyle failure exits with its message in strErrMsg, which Finally shows.
            SetSpdDefine = -255

            ' Tabs at the top let the user switch between the per-site sheets that ShowData adds.
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SpdComm.SetFocusIndicator(spdMain)

            'キーマップの変更
            SpdComm.ChangeInputmap(spdMain)

            ' Sheet 0 set up here is the template that ShowData serializes and copies for every
            ' site, so its reference style, operation mode, hidden row header and note setting
            ' carry over to each result sheet.
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            '行ヘッダーを非表示
            spdMain.Sheets(0).RowHeader.Visible = False
            spdMain.Sheets(0).AllowNoteEdit = False

            '*** テキストスタイルの作成
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If

            '*** テキストスタイルの作成(右寄せ)
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If

            '*** 数量スタイルの作成
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            '*** 整数スタイルの作成
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            ' Sheet 0 is hidden with no rows, and its KanriNo header gets gstrKIKAKU_TITLE, so
            ' every copied sheet inherits that caption.
            With spdMain.Sheets(0)
                .Visible = False
                .RowCount = 0
                .ColumnHeader.Cells(0, enmCol.KanriNo).Text = gstrKIKAKU_TITLE
            End With

            SetSpdDefine = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
            End If
        End Try
    End Function

    '*********************************************************************************
    '機能：画面状態制御
    '
    '*********************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""        'エラーメッセージ

        Try

            ' InitErr and Init both disable F5 to F11 and differ only in whether pnl1 is shown.
            ' Display keeps F5 to F9 off, enables F10 and F11 (handled by SubF10Syori and
            ' SubF11Syori), shows spdMain and gives it focus.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Display
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    spdMain.Visible = True
                    Me.ActiveControl = spdMain
                ' For an out-of-range mode the message is built here, m_mode is still assigned
                ' below, and Finally shows the message.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Logs the conditions, validates them, clears old result sheets, loads the data, builds one
    ''' sheet per non-empty table and enters Display. Both Return and Exit Try pass through Finally,
    ''' which closes a leftover progress form, re-enables the form and shows any message.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim frm As Form
        Dim ret As IntPtr

        Try
            FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text.Trim & "～" & txtKikanTo.Text.Trim & ", 得意先コード: " & txtCd.Text.Trim & ",  現場コード: " & txtGenbaCd.Text.Trim)

            ' While Enabled is False the KeyDown handler ignores F1, so a second search cannot
            ' start during this one.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '一覧取得
            txtCd.CdCheck()
            ' Both code boxes are checked again before validation, so text typed since the last
            ' check is handled first.
            txtGenbaCd.CdCheck()

            ' On failure FncErrCheck has already shown its message, so Return leaves strErrMsg
            ' empty and Finally only restores the form.
            If FncErrCheck() < 0 Then Return
            spdMain.Visible = False

            '表示中のシートを一旦全部消す
            For j = 1 To spdMain.Sheets.Count - 1
                ' Removing index 1 Count − 1 times deletes every sheet from the previous search
                ' and keeps sheet 0, the template. With 4 sheets it removes 3 times and Count ends
                ' at 1, which is what lets ShowData reach each newly added sheet as
                ' Sheets(intShtCnt).
                spdMain.Sheets.RemoveAt(1)
            Next

            '処理中フォーム
            frm = Me
            ' The progress form gets two step captions, one for loading and one for display;
            ' ShowData later calls SetBarValue again with its own table count.
            m_frmSyori = New FRM_COM09_001(frm, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)            ' 処理バー初期化
            ' GetZanItiranData shows its own errors, so Return adds no message.
            If GetZanItiranData() < 0 Then Return
            ' A dataset with no tables is reported as zero results. Tables that exist but have no
            ' rows are skipped inside ShowData, so a result made only of empty tables still
            ' reaches Display with just the template sheet.
            If ResultDataSet.Tables.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            If ShowData() < 0 Then Return

            If spdMain.Sheets.Count > 1 Then
                ' Scrolling to cell (0,1) first and then setting (0,0) with Nearest leaves the
                ' view at the top-left of the first site sheet, with the active cell in column 0.
                spdMain.ActiveSheet = spdMain.Sheets(1)
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                ' When no sheet was added, the empty template sheet 0 is made visible so the
                ' spread is not blank; SubF11Syori then reports that there is no data.
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheet = spdMain.Sheets(0)
            End If
            spdMain.Visible = True

            ' Any message FK01_FncToTopGamen leaves in strErrMsg is shown by Finally after Display
            ' has been entered. The same handle call and progress close run again in Finally
            ' whenever m_frmSyori is still set, which covers every early exit.
            ret = Me.Handle()
            FK01_FncToTopGamen(ret, strErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            SubChangeMode(MyMode.Display)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Cleanup runs in its own Try, so an error while closing the progress form cannot
            ' replace the message in strErrMsg.
            Try
                If m_frmSyori IsNot Nothing Then
                    ret = Me.Handle()
                    Dim dummy As String = ""
                    FK01_FncToTopGamen(ret, dummy)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '*********************************************************************************
    '機能：詳細ボタン押下処理
    '
    '*********************************************************************************
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""        'エラーメッセージ
        Dim frm As FRM_LG08_002 = Nothing

        Try
            ' Opens FRM_LG08_002 modally and reruns the search only when it returns OK; Finally
            ' disposes the dialog on every path.
            frm = New FRM_LG08_002
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Try

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                Call System.Windows.Forms.MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Else
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    '*********************************************************************************
    '機能：入力エラーチェック
    '
    '
    '戻り値：int   　0:正常   0以外:エラー
    '       　      
    '*********************************************************************************
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""        'エラーメッセージ

        Try
            ' Checks run in a fixed order and stop at the first failure: From empty, To empty,
            ' customer code empty, then From later than To. The offending box gets focus, the form
            ' is re-enabled because btnSearch_Click disabled it, and the message is shown here.
            ' strErrMsg is then cleared so Finally does not show it twice. The result is 0 only
            ' when all checks pass and -255 otherwise.
            FncErrCheck = -255

            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strErrMsg = "期間Fromを指定してください"
            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strErrMsg = "期間Toを指定してください"
            ElseIf Trim(txtCd.Text) = "" Then
                Me.ActiveControl = txtCd
                strErrMsg = "得意先を指定してください"
            ElseIf (Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "") AndAlso
                    txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                strErrMsg = "期間の範囲指定が不正です"
            Else
                FncErrCheck = 0
                Exit Try
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrMsg = ""

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '*********************************************************************************
    '機能：集計データ取得
    '
    '
    '戻り値：int   　0:正常   0以外:エラー
    '       　      
    '備考　：
    '*********************************************************************************
    Private Function GetZanItiranData() As Integer
        Dim strErrMsg As String = ""         'エラーメッセージ

        Try
            GetZanItiranData = -255

            ' The trimmed inputs go into m_Joken, which PrintData, ExcelData and KaiPage later
            ' read for the header cells. Printing therefore reflects the last search and not the
            ' current contents of the text boxes.
            m_Joken.KikanFr = txtKikanFr.Text.Trim
            m_Joken.KikanTo = txtKikanTo.Text.Trim
            m_Joken.TokskCd = Trim(txtCd.Text)
            m_Joken.TokskRm = Trim(lblTokskRm.Text)
            m_Joken.GenbaCd = Trim(txtGenbaCd.Text)

            ' The previous dataset is disposed and replaced before loading. ShowData, PrintData
            ' and ExcelData then read whatever tables ResultDataSet holds after GetData, and each
            ' non-empty table becomes one sheet.
            If ResultDataSet IsNot Nothing Then
                ResultDataSet.Dispose()
                ResultDataSet = Nothing
            End If

            ResultDataSet = New DataSet

            ' A negative result from GetData leaves its message in strErrMsg for Finally, and the
            ' function keeps returning -255.
            If SiteHistoryData.GetData(strErrMsg) < 0 Then Exit Try


            GetZanItiranData = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '*********************************************************************************
    '機能：データ表示
    '
    '
    '戻り値：int   　0:正常   0以外:エラー
    '       　      
    '備考　：
    '*********************************************************************************
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""         'エラーメッセージ
        Dim intShtCnt As Integer
        Dim idx As Integer

        Try
            ' Builds one spread sheet per non-empty table, in table order. intShtCnt counts the
            ' sheets added so far; because sheet 0 is the template, it also equals the index of
            ' the newest sheet.
            ShowData = -255


            With spdMain.Sheets(0)

                .RowHeader.Visible = False
                .Visible = False
                .SheetName = C_XLS_SHEET_NM
                .ColumnHeader.Cells(0, enmCol.KanriNo).Text = gstrKIKAKU_TITLE

                ' スプレッド
                m_frmSyori.SetBarValue(ResultDataSet.Tables.Count - 1, 0, 0)
                For idx = 0 To ResultDataSet.Tables.Count - 1
                    If ResultDataSet.Tables(idx).Rows.Count <> 0 Then
                        Dim shtNm As String = ResultDataSet.Tables(idx).TableName

                        Dim dst As FarPoint.Win.Spread.SheetView
                        Dim colIdx As Integer
                        Dim rowIdx_Ue As Integer
                        Dim rowIdx_Sita As Integer
                        Dim dt As DataTable
                        Dim DstRow As Integer
                        Dim ymdColIdxStart As Integer

                        intShtCnt = intShtCnt + 1
                        dst = Nothing

                        'データ出力先シートの準備
                        '   テンプレートシートをコピーして名称を変更
                        dst = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                        If dst Is Nothing Then
                            strErrMsg = "シートのコピーに失敗しました"
                            Exit Try
                        End If
                        ' The sheet is named from GenbaNm of the table's first row, passed through
                        ' CheckSameSheetNm together with the spread before it is assigned.
                        dst.SheetName = SpdComm.CheckSameSheetNm(spdMain, CStr(ResultDataSet.Tables(idx).Rows(0)("GenbaNm")), False, 0)
                        dst.Visible = True
                        '   追加
                        spdMain.Sheets.Add(dst)
                        '   処理を行うシートを準備
                        dst = spdMain.Sheets(intShtCnt)
                        ymdColIdxStart = enmCol.ListEnd

                        ' Columns from ListEnd onward are removed and replaced by N date columns
                        ' plus one balance column, where N is the row count of the m_ds_Kikan
                        ' table that has the same name as this result table.
                        If dst.Columns.Count > enmCol.ListEnd Then
                            dst.Columns.Remove(enmCol.ListEnd, dst.Columns.Count - enmCol.ListEnd)
                        End If

                        If m_ds_Kikan.Tables(shtNm).Rows.Count > 0 Then
                            ' ymdColIdxStart becomes the balance column. With N = 5, columns 3 to
                            ' 7 hold dates and column 8 the balance; with N = 0 it stays 3 and
                            ' only the balance column is added.
                            ymdColIdxStart = enmCol.ListEnd + m_ds_Kikan.Tables(shtNm).Rows.Count
                        End If

                        dst.Columns.Add(enmCol.ListEnd, m_ds_Kikan.Tables(shtNm).Rows.Count + 1)
                        ' Width 65 is applied to the range from ListEnd through the balance
                        ' column.
                        dst.Columns(enmCol.ListEnd, ymdColIdxStart).Width = 65

                        If m_ds_Kikan.Tables(shtNm).Rows.Count > 0 Then
                            For idxKikan As Integer = 0 To m_ds_Kikan.Tables(shtNm).Rows.Count - 1
                                Dim drKikan As DataRow = m_ds_Kikan.Tables(shtNm).Rows(idxKikan)
                                ' Header row 1 shows each date as characters 3–4, 5–6 and 7–8 of
                                ' Ymd, joined by slashes.
                                dst.ColumnHeader.Cells(1, enmCol.ListEnd + idxKikan).Text = Mid(CStr(drKikan("Ymd")), 3, 2) & "/" & Mid(CStr(drKikan("Ymd")), 5, 2) & "/" & Mid(CStr(drKikan("Ymd")), 7, 2)
                            Next
                        End If
                        ' Header row 0 at the Kurikoshi column spans N + 2 columns, covering
                        ' Kurikoshi, the N dates and the balance; with N = 5 it spans columns 2 to
                        ' 8.
                        dst.ColumnHeader.Cells(0, enmCol.Kurikoshi).ColumnSpan = m_ds_Kikan.Tables(shtNm).Rows.Count + 2
                        '   残数
                        dst.ColumnHeader.Cells(1, ymdColIdxStart).Text = "残数"

                        'データ出力
                        dt = ResultDataSet.Tables(idx)
                        ' colIdx walks the rows of dt. Each row becomes two spread rows: the upper
                        ' holds the product code and KanriNo, the lower the product name and the
                        ' quantities.
                        For colIdx = 0 To dt.Rows.Count - 1
                            DstRow = 0
                            rowIdx_Ue = 0
                            rowIdx_Sita = 0
                            DstRow = dst.RowCount
                            rowIdx_Ue = DstRow
                            rowIdx_Sita = rowIdx_Ue + 1

                            '行数を追加
                            dst.AddRows(dst.RowCount, 2)

                            'スタイル設定（文字
                            dst.Cells(DstRow, 0, rowIdx_Sita, 1).StyleName = C_STYLENAME_TEXT
                            dst.Cells(DstRow, 2, rowIdx_Sita, ymdColIdxStart).StyleName = C_STYLENAME_SUR

                            '商品名の結合
                            dst.Cells(rowIdx_Sita, enmCol.HinCdNm).ColumnSpan = 2
                            '商品コード
                            dst.Cells(rowIdx_Ue, enmCol.HinCdNm).Text = dt.Rows(colIdx).Item("HinCd").ToString
                            '商品名
                            dst.Cells(rowIdx_Sita, enmCol.HinCdNm).Text = dt.Rows(colIdx).Item("HinNm").ToString
                            '単品管理番号
                            dst.Cells(rowIdx_Ue, enmCol.KanriNo).Text = dt.Rows(colIdx).Item("KanriNo").ToString

                            'SUR　繰越
                            dst.Cells(rowIdx_Sita, enmCol.Kurikoshi).Value = dt.Rows(colIdx).Item("Kurikoshi")
                            ' Kurikoshi gets the total colors only when it is non-zero. CDec on
                            ' DBNull or non-numeric text throws and ends in Catch.
                            If CDec(dt.Rows(colIdx).Item("Kurikoshi")) <> 0 Then
                                dst.Cells(rowIdx_Sita, enmCol.Kurikoshi).BackColor = gcolorGokeiBack
                                dst.Cells(rowIdx_Sita, enmCol.Kurikoshi).ForeColor = gcolorGokeiFore
                            End If

                            ' Date column c reads the fields ymd_Upper_(c−3) and ymd_Lower_(c−3),
                            ' so column 3 reads ymd_Upper_0. Empty text leaves the cell blank and
                            ' uncolored; an upper value gets background RGB 204,255,204, and a
                            ' lower value gets the total colors.
                            For ymdColIdx As Integer = 3 To ymdColIdxStart - 1
                                '上段
                                If CStr(dt.Rows(colIdx).Item("ymd_Upper_" & (ymdColIdx - 3))) = "" Then
                                    dst.Cells(rowIdx_Ue, ymdColIdx).Value = ""
                                Else
                                    dst.Cells(rowIdx_Ue, ymdColIdx).BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
                                    dst.Cells(rowIdx_Ue, ymdColIdx).Value = dt.Rows(colIdx).Item("ymd_Upper_" & (ymdColIdx - 3))
                                End If
                                '下段

                                If CStr(dt.Rows(colIdx).Item("ymd_Lower_" & (ymdColIdx - 3))) = "" Then
                                    dst.Cells(rowIdx_Sita, ymdColIdx).Value = ""
                                Else
                                    dst.Cells(rowIdx_Sita, ymdColIdx).BackColor = gcolorGokeiBack
                                    dst.Cells(rowIdx_Sita, ymdColIdx).ForeColor = gcolorGokeiFore
                                    dst.Cells(rowIdx_Sita, ymdColIdx).Value = dt.Rows(colIdx).Item("ymd_Lower_" & (ymdColIdx - 3))
                                End If
                            Next

                            'SUR　残数
                            dst.Cells(rowIdx_Sita, ymdColIdxStart).Value = CDec(dt.Rows(colIdx).Item("ZanSur"))
                            If CDec(dt.Rows(colIdx).Item("ZanSur")) <> 0 Then
                                dst.Cells(rowIdx_Sita, ymdColIdxStart).BackColor = gcolorGokeiBack
                                dst.Cells(rowIdx_Sita, ymdColIdxStart).ForeColor = gcolorGokeiFore
                            End If

                        Next


                        Dim cellRange As FarPoint.Win.Spread.Model.CellRange
                        Dim b As FarPoint.Win.IBorder
                        ' CellRange takes row, column, row count and column count, so this range
                        ' covers every row of column 0, which gets a thin gray left line as its
                        ' inside border.
                        cellRange = New FarPoint.Win.Spread.Model.CellRange(0, 0, dst.Rows.Count, 1)
                        b = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray), Nothing, Nothing, Nothing)
                        dst.SetInsideBorder(cellRange, b)

                        ' The loop variable steps 0, 2, 4 … over the upper rows. Each upper row
                        ' gets a black top outline across all columns, so a line separates one
                        ' item's row pair from the next.
                        For ymdColIdx As Integer = 0 To dst.Rows.Count - 1 Step 2
                            cellRange = New FarPoint.Win.Spread.Model.CellRange(ymdColIdx, 0, 1, dst.ColumnCount)
                            b = New FarPoint.Win.ComplexBorder(Nothing, New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Black), Nothing, Nothing)
                            dst.SetOutlineBorder(cellRange, b)
                        Next

                        dst = Nothing
                    End If
                    ' DoEvents lets the progress form process a cancel click. Cancelling ends
                    ' ShowData with a message and -255, and btnSearch_Click then stops before
                    ' Display.
                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End With

            ShowData = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '*********************************************************************************
    '機能：帳票出力処理
    '        
    '
    '戻り値：int   　0:正常   0以外:エラー
    '       　      
    '機能：帳票出力
    '
    '*********************************************************************************
    Private Function PrintData() As Integer
        Dim strErrMsg As String = ""         'エラーメッセージ
        Dim dtData As DataTable
        Dim dtKikan As DataTable
        Dim srcRowIdx As Integer
        Dim xlsRowIdx As Integer
        Dim lineColor As xlColor = xlColor.LineColor
        Dim OutCnt As Integer
        Dim OutCntStart As Integer
        Dim DayOfCount As Integer




        Try

            '返り値初期化
            PrintData = -255

            ' Writes every non-empty result table into the xlsx template, page by page. With no
            ' dates an item prints only Kurikoshi and the balance. With dates, the columns are
            ' split into horizontal chunks of at most 13, and each later chunk starts a new page
            ' and prints every item again, so a long period prints as several page sets.
            With XlsxReport1

                '進捗処理再設定
                m_frmSyori.SetBarValue(ResultDataSet.Tables.Count, 0, 0)

                ' **帳票開始**
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm       'テンプレートファイルフルパス&ファイル名入力
                ' The report is started, the template file loaded and its sheet begun before
                ' Page.Repeat makes rows 1 to m_Design_PageRow the repeated page unit. PrintCommon
                ' must already have set m_Design_ShtNm and m_Design_PageRow.
                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM)
                .Report.File()
                'ロードするシート名を指定して下さい
                .Page.Start(m_Design_ShtNm, "1")

                '**各ページ共通部分**'

                '繰り返し行数 1～1000行目を1ページあたりの行数で繰返し
                .Page.Repeat(1, m_Design_PageRow)

                '****以降に出力処理を記述****

                'エクセル用
                m_xlsOutRowCount = 0

                ' PrintCommon set m_outPageCount to 1, but it is reset here and used as a flag.
                ' The first non-empty table fills the header cells of the existing first page, and
                ' every later table forces a page through KaiPage.
                m_outPageCount = 0


                For idx As Integer = 0 To ResultDataSet.Tables.Count - 1
                    ' Both counters are reset per table. In the dated path OutCnt adds up the
                    ' dates already printed by earlier chunks.
                    OutCnt = 0
                    OutCntStart = 0
                    dtData = ResultDataSet.Tables(idx)
                    If dtData.Rows.Count <> 0 Then

                        If m_outPageCount = 0 Then
                            m_outPageCount = 1
                            .Cell("**期間", 0, 0).Value = Com06_DayFmt(m_Joken.KikanFr) & " ～ " & Com06_DayFmt(m_Joken.KikanTo)
                            .Cell("**得意先", 0, 0).Value = m_Joken.TokskCd & " " & m_Joken.TokskRm
                            .Cell("**現場", 0, 0).Value = CStr(dtData.Rows(0).Item("GenbaCd")) & " " & CStr(dtData.Rows(0).Item("GenbaNm"))
                            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo)
                            .Cell("**規格タイトル", 0, 0).Value = gstrKIKAKU_TITLE
                            .Cell("**Page", 0, 0).Value = "Page : " & m_outPageCount
                        Else
                            KaiPage(dtData.Rows(0).Item("GenbaCd"), dtData.Rows(0).Item("GenbaNm"), True)
                        End If

                        Dim shtNm As String = dtData.TableName
                        dtKikan = m_ds_Kikan.Tables(shtNm)

                        ' No-date layout: offset 0 of **数量下段 gets Kurikoshi with the heading "繰越"
                        ' in column 3, and offset 1 gets ZanSur with "残高" in column 4 (2 + 1 + 1).
                        ' PrintKeisen(4) then boxes columns 1 to 4.
                        If dtKikan.Rows.Count = 0 Then
                            OutCntStart = 0
                            ' 行単位ループ
                            For rowIdx As Integer = 0 To dtData.Rows.Count - 1
                                OutCnt = 0
                                ' With False, KaiPage breaks only when the item's two rows would
                                ' pass the page height. On a fresh page the offset is 0, so it
                                ' never breaks.
                                KaiPage(dtData.Rows(rowIdx).Item("GenbaCd"), dtData.Rows(rowIdx).Item("GenbaNm"), False)
                                srcRowIdx = rowIdx
                                xlsRowIdx = m_xlsOutRowCount

                                ' 行出力メイン処理
                                .Cell("**商品コード", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("HinCd")
                                .Cell("**商品名", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("HinNm")
                                ' Merges columns B and C on A1 row 11 + xlsRowIdx: B11:C11 for the
                                ' first item on a page and B13:C13 for the second, following the
                                ' 2-row step.
                                .Cell("B" & (11 + xlsRowIdx) & ":C" & (11 + xlsRowIdx)).Attr.MergeCells = True        '結合

                                .Cell("**単品管理番号", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("KanriNo")
                                ' The heading box spans rows 7 to 8 of column 3, with gray fill
                                ' RGB 217,217,217 and its text on row 8. It is written again for
                                ' each item, so every page that KaiPage starts gets it.
                                .Pos(3, 7, 3, 8).Attr.Box(BoxType.Box, AdvanceSoftware.VBReport.BorderStyle.Thin, lineColor)
                                .Pos(3, 7, 3, 8).Attr.BackColor = Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
                                .Pos(3, 8, 3, 8).Value = "繰越"

                                .Cell("**数量下段", 0, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                                .Cell("**数量下段", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("Kurikoshi")
                                OutCnt = OutCnt + 1
                                .Pos(2 + OutCnt + 1, 7, 2 + OutCnt + 1, 8).Attr.Box(BoxType.Box, AdvanceSoftware.VBReport.BorderStyle.Thin, lineColor)
                                .Pos(2 + OutCnt + 1, 7, 2 + OutCnt + 1, 8).Attr.BackColor = Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
                                .Pos(2 + OutCnt + 1, 8, 2 + OutCnt + 1, 8).Value = "残高"

                                .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                                .Cell("**数量下段", OutCnt, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("ZanSur")
                                OutCnt = OutCnt + 1

                                If PrintKeisen(2 + OutCnt) < 0 Then Exit Try

                                m_xlsOutRowCount += m_Design_Rows
                            Next

                        Else
                            ' Chunk count: the N + 2 columns (Kurikoshi, N dates, balance) are
                            ' split into groups of 13, rounding up. N = 11 gives 13 and 1 chunk, N
                            ' = 12 gives 14 and 2 chunks, and N = 30 gives 32 and 3 chunks.
                            DayOfCount = dtKikan.Rows.Count + 2

                            Do Until DayOfCount <= 0
                                DayOfCount = DayOfCount - 13
                                OutCntStart = OutCntStart + 1
                            Loop

                            For outCntCount As Integer = 1 To OutCntStart
                                Dim DayOfCountIns As Integer = 0
                                ' Dates per chunk: a single chunk takes all N. Otherwise the first
                                ' takes 12, because Kurikoshi uses its 13th column, middle chunks
                                ' take 13, and the last takes N − OutCnt. For N = 30 that is 12,
                                ' 13, then 30 − 25 = 5 plus the balance; for N = 12 the last chunk
                                ' gets 0 dates and prints only the balance.
                                If OutCntStart = 1 Then
                                    DayOfCountIns = dtKikan.Rows.Count
                                Else
                                    If outCntCount = 1 Then
                                        DayOfCountIns = 12
                                    Else
                                        If outCntCount = OutCntStart Then
                                            DayOfCountIns = dtKikan.Rows.Count - OutCnt
                                        Else
                                            DayOfCountIns = 13
                                        End If

                                        ' Every chunk after the first starts on a new page however
                                        ' much room is left; the first chunk continues on the page
                                        ' already chosen for the table.
                                        KaiPage(dtData.Rows(0).Item("GenbaCd"), dtData.Rows(0).Item("GenbaNm"), True)
                                    End If
                                End If

                                ' 行単位ループ
                                For rowIdx As Integer = 0 To dtData.Rows.Count - 1
                                    Dim dyOutPutCout As Integer = 0
                                    KaiPage(dtData.Rows(rowIdx).Item("GenbaCd"), dtData.Rows(rowIdx).Item("GenbaNm"), False)
                                    srcRowIdx = rowIdx
                                    xlsRowIdx = m_xlsOutRowCount

                                    ' 行出力メイン処理
                                    .Cell("**商品コード", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("HinCd")
                                    .Cell("**商品名", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("HinNm")
                                    .Cell("B" & (11 + xlsRowIdx) & ":C" & (11 + xlsRowIdx)).Attr.MergeCells = True        '結合

                                    .Cell("**単品管理番号", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("KanriNo")
                                    ' Only the first chunk carries Kurikoshi at offset 0.
                                    ' dyOutPutCout counts the value columns written for this item,
                                    ' and that count sets the balance offset and the border width.
                                    If outCntCount = 1 Then
                                        .Pos(3, 7, 3, 8).Attr.Box(BoxType.Box, AdvanceSoftware.VBReport.BorderStyle.Thin, lineColor)
                                        .Pos(3, 7, 3, 8).Attr.BackColor = Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
                                        .Pos(3, 8, 3, 8).Value = "繰越"

                                        .Cell("**数量下段", 0, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                                        .Cell("**数量下段", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("Kurikoshi")
                                        dyOutPutCout = dyOutPutCout + 1
                                    End If

                                    ' The date loop is skipped when there are no dates or the
                                    ' chunk was given 0 dates, as in the last chunk for N = 12.
                                    If dtKikan.Rows.Count <> 0 And DayOfCountIns <> 0 Then

                                        For outDtIns As Integer = 1 To DayOfCountIns
                                            Dim dr As DataRow
                                            Dim xlsR As Integer = 0
                                            Dim xlsC As Integer = 0
                                            ' The date is read from m_ds_Kikan row OutCnt +
                                            ' outDtIns − 1, the same index used as the ymd_Upper_
                                            ' and ymd_Lower_ suffix, so chunk 2 for N = 30 reads
                                            ' rows and fields 12 to 24.
                                            dr = dtKikan.Rows(OutCnt + outDtIns - 1)

                                            ' In the first chunk dates shift right by one to
                                            ' follow Kurikoshi, so date 1 goes to column 4 and
                                            ' value offset 1. Later chunks start at column 3 and
                                            ' offset 0.
                                            If outCntCount = 1 Then
                                                xlsC = 2 + outDtIns + 1
                                                xlsR = outDtIns
                                            Else
                                                xlsC = 2 + outDtIns
                                                xlsR = outDtIns - 1
                                            End If

                                            .Pos(xlsC, 7, xlsC, 8).Attr.Box(BoxType.Box, AdvanceSoftware.VBReport.BorderStyle.Thin, lineColor)
                                            .Pos(xlsC, 7, xlsC, 8).Attr.BackColor = Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
                                            .Pos(xlsC, 8, xlsC, 8).Value = Mid(CStr(dr("Ymd")), 3, 2) & "/" & Mid(CStr(dr("Ymd")), 5, 2) & "/" & Mid(CStr(dr("Ymd")), 7, 2)

                                            .Cell("**数量上段", xlsR, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                                            .Cell("**数量下段", xlsR, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp

                                            ' An empty field writes "" instead of a number. A
                                            ' non-empty one goes through CDec, which throws on
                                            ' non-numeric text.
                                            If CStr(dtData.Rows(srcRowIdx).Item("ymd_Upper_" & (OutCnt + outDtIns - 1))) <> "" Then
                                                .Cell("**数量上段", xlsR, xlsRowIdx).Value = CDec(dtData.Rows(srcRowIdx).Item("ymd_Upper_" & (OutCnt + outDtIns - 1)))
                                            Else
                                                .Cell("**数量上段", xlsR, xlsRowIdx).Value = ""
                                            End If
                                            If CStr(dtData.Rows(srcRowIdx).Item("ymd_Lower_" & (OutCnt + outDtIns - 1))) <> "" Then
                                                .Cell("**数量下段", xlsR, xlsRowIdx).Value = CDec(dtData.Rows(srcRowIdx).Item("ymd_Lower_" & (OutCnt + outDtIns - 1)))
                                            Else
                                                .Cell("**数量下段", xlsR, xlsRowIdx).Value = ""
                                            End If
                                            dyOutPutCout = dyOutPutCout + 1
                                        Next
                                    End If

                                    ' Only the last chunk adds the balance after its dates. In a
                                    ' single chunk with N = 5 the balance lands at offset 6 with
                                    ' its heading in column 9 (2 + 6 + 1), and PrintKeisen(2 + 7)
                                    ' boxes 9 columns.
                                    If outCntCount = OutCntStart Then
                                        .Pos(2 + dyOutPutCout + 1, 7, 2 + dyOutPutCout + 1, 8).Attr.Box(BoxType.Box, AdvanceSoftware.VBReport.BorderStyle.Thin, lineColor)
                                        .Pos(2 + dyOutPutCout + 1, 7, 2 + dyOutPutCout + 1, 8).Attr.BackColor = Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
                                        .Pos(2 + dyOutPutCout + 1, 8, 2 + dyOutPutCout + 1, 8).Value = "残高"

                                        .Cell("**数量下段", dyOutPutCout, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                                        .Cell("**数量下段", dyOutPutCout, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("ZanSur")
                                        dyOutPutCout = dyOutPutCout + 1
                                    End If

                                    If PrintKeisen(2 + dyOutPutCout) < 0 Then Exit Try

                                    m_xlsOutRowCount += m_Design_Rows
                                Next
                                ' OutCnt advances by this chunk's dates, which gives the next
                                ' chunk its starting index.
                                OutCnt = OutCnt + DayOfCountIns

                            Next
                        End If
                    End If

                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                ' **帳票終了**
                .Page.End()
                ' Ending the page and the report leaves XlsxReport1 ready for SubF10Syori to call
                ' GetDocument.
                .Report.End()
            End With

            PrintData = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                ' Finally ends the page and report again inside its own Try, so a failure midway
                ' still closes the report, and any exception from ending a second time after a
                ' normal finish is ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
            End If
        End Try
    End Function

    '*********************************************************************************
    '機能：エクセル出力処理
    '        
    '
    '戻り値：int   　0:正常   0以外:エラー
    '       　      
    '機能：エクセル出力
    '
    '*********************************************************************************
    Private Function ExcelData() As Integer
        Dim strErrMsg As String = ""         'エラーメッセージ
        Dim dtData As DataTable
        Dim dtKikan As DataTable
        Dim srcRowIdx As Integer
        Dim xlsRowIdx As Integer
        Dim lineColor As xlColor = xlColor.LineColor




        Try

            '返り値初期化
            ExcelData = -255

            ' Follows the same report flow as PrintData but puts all dates of an item on one row
            ' without chunking, sets alignment and font on each cell, and shows negative numbers
            ' in red. At every site change it passes True as PI_ReplaceKaiSheetNm, so the
            ' **エクセル出力時改シート名 cell gets that site's GenbaCd.
            With XlsxReport1

                '進捗処理再設定
                m_frmSyori.SetBarValue(ResultDataSet.Tables.Count, 0, 0)

                ' **帳票開始**
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm       'テンプレートファイルフルパス&ファイル名入力
                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM)
                .Report.File()
                'ロードするシート名を指定して下さい
                .Page.Start(m_Design_ShtNm, "1")

                '**各ページ共通部分**'

                '繰り返し行数 1～1000行目を1ページあたりの行数で繰返し
                .Page.Repeat(1, m_Design_PageRow)

                '****以降に出力処理を記述****

                'エクセル用
                m_xlsOutRowCount = 0

                m_outPageCount = 0


                For idx As Integer = 0 To ResultDataSet.Tables.Count - 1
                    dtData = ResultDataSet.Tables(idx)
                    If dtData.Rows.Count <> 0 Then

                        If m_outPageCount = 0 Then
                            m_outPageCount = 1
                            .Cell("**期間", 0, 0).Value = Com06_DayFmt(m_Joken.KikanFr) & " ～ " & Com06_DayFmt(m_Joken.KikanTo)
                            .Cell("**得意先", 0, 0).Value = m_Joken.TokskCd & " " & m_Joken.TokskRm
                            .Cell("**現場", 0, 0).Value = CStr(dtData.Rows(0).Item("GenbaCd")) & " " & CStr(dtData.Rows(0).Item("GenbaNm"))
                            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo)
                            .Cell("**規格タイトル", 0, 0).Value = gstrKIKAKU_TITLE
                            ' On the first page the sheet-name cell is filled here and **Page is
                            ' not written; KaiPage writes both on later pages.
                            .Cell("**エクセル出力時改シート名", 0, 0).Value = CStr(dtData.Rows(0).Item("GenbaCd"))
                        Else
                            KaiPage(dtData.Rows(0).Item("GenbaCd"), dtData.Rows(0).Item("GenbaNm"), True, True)
                        End If

                        Dim shtNm As String = dtData.TableName
                        dtKikan = m_ds_Kikan.Tables(shtNm)
                        ' 行単位ループ
                        For rowIdx As Integer = 0 To dtData.Rows.Count - 1
                            ' OutCnt starts at 0 for each item and counts value columns: 1 after
                            ' Kurikoshi, then one more per date, so date k goes to offset k + 1
                            ' and heading column k + 4.
                            Dim OutCnt As Integer = 0
                            KaiPage(dtData.Rows(rowIdx).Item("GenbaCd"), dtData.Rows(rowIdx).Item("GenbaNm"), False)
                            srcRowIdx = rowIdx
                            xlsRowIdx = m_xlsOutRowCount

                            ' 行出力メイン処理
                            .Cell("**商品コード", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("HinCd")
                            .Cell("**商品名", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("HinNm")
                            .Cell("B" & (11 + xlsRowIdx) & ":C" & (11 + xlsRowIdx)).Attr.MergeCells = True        '結合
                            .Cell("**単品管理番号", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("KanriNo")
                            .Pos(3, 7, 3, 8).Attr.Box(BoxType.Box, AdvanceSoftware.VBReport.BorderStyle.Thin, lineColor)
                            .Pos(3, 7, 3, 8).Attr.BackColor = Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
                            .Pos(3, 8, 3, 8).Value = "繰越"

                            .Cell("**数量下段", 0, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**数量下段", 0, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("Kurikoshi")
                            If CDec(dtData.Rows(srcRowIdx).Item("Kurikoshi")) <> 0 Then
                                .Cell("**数量下段", 0, xlsRowIdx).Attr.BackColor = gcolorGokeiBack
                                .Cell("**数量下段", 0, xlsRowIdx).Attr.ForeColor = gcolorGokeiFore
                            End If
                            OutCnt = OutCnt + 1


                            ' With no dates nothing is added, and the balance goes straight to
                            ' offset 1 with its heading in column 4.
                            If dtKikan.Rows.Count = 0 Then
                            Else
                                For outDtIns As Integer = 0 To dtKikan.Rows.Count - 1
                                    Dim dr As DataRow
                                    Dim xlsR As Integer = 0
                                    Dim xlsC As Integer = 0
                                    dr = dtKikan.Rows(outDtIns)
                                    xlsC = 2 + OutCnt + 1
                                    xlsR = OutCnt


                                    .Pos(xlsC, 7, xlsC, 8).Attr.Box(BoxType.Box, AdvanceSoftware.VBReport.BorderStyle.Thin, lineColor)
                                    .Pos(xlsC, 7, xlsC, 8).Attr.BackColor = Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
                                    .Pos(xlsC, 8, xlsC, 8).Value = Mid(CStr(dr("Ymd")), 3, 2) & "/" & Mid(CStr(dr("Ymd")), 5, 2) & "/" & Mid(CStr(dr("Ymd")), 7, 2)
                                    .Pos(xlsC, 8, xlsC, 8).Attr.VerticalAlignment = AdvanceSoftware.VBReport.VerticalAlignment.Center
                                    .Pos(xlsC, 8, xlsC, 8).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.TextRight
                                    .Pos(xlsC, 8, xlsC, 8).Attr.FontName = "ＭＳ ゴシップ"
                                    .Pos(xlsC, 8, xlsC, 8).Attr.FontPoint = 9


                                    .Cell("**数量上段", xlsR, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                                    .Cell("**数量上段", xlsR, xlsRowIdx).Attr.VerticalAlignment = AdvanceSoftware.VBReport.VerticalAlignment.Center
                                    .Cell("**数量上段", xlsR, xlsRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.TextLeft
                                    .Cell("**数量上段", xlsR, xlsRowIdx).Attr.FontName = "ＭＳ ゴシップ"
                                    .Cell("**数量上段", xlsR, xlsRowIdx).Attr.FontPoint = 10

                                    .Cell("**数量下段", xlsR, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                                    .Cell("**数量下段", xlsR, xlsRowIdx).Attr.VerticalAlignment = AdvanceSoftware.VBReport.VerticalAlignment.Center
                                    .Cell("**数量下段", xlsR, xlsRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.TextLeft
                                    .Cell("**数量下段", xlsR, xlsRowIdx).Attr.FontName = "ＭＳ ゴシップ"
                                    .Cell("**数量下段", xlsR, xlsRowIdx).Attr.FontPoint = 10
                                    ' A non-empty upper value gets background RGB 204,255,204 and
                                    ' a red font when negative. The lower value below gets the
                                    ' total colors, also with red when negative.
                                    If CStr(dtData.Rows(srcRowIdx).Item("ymd_Upper_" & outDtIns)) <> "" Then
                                        .Cell("**数量上段", xlsR, xlsRowIdx).Attr.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
                                        .Cell("**数量上段", xlsR, xlsRowIdx).Value = CDec(dtData.Rows(srcRowIdx).Item("ymd_Upper_" & outDtIns))
                                        If CDec(dtData.Rows(srcRowIdx).Item("ymd_Upper_" & outDtIns)) < 0 Then
                                            .Cell("**数量上段", xlsR, xlsRowIdx).Attr.FontColor = Color.FromArgb(255, 0, 0)
                                        End If
                                    Else
                                        .Cell("**数量上段", xlsR, xlsRowIdx).Value = ""
                                    End If


                                    If CStr(dtData.Rows(srcRowIdx).Item("ymd_Lower_" & outDtIns)) <> "" Then
                                        .Cell("**数量下段", xlsR, xlsRowIdx).Attr.BackColor = gcolorGokeiBack
                                        .Cell("**数量下段", xlsR, xlsRowIdx).Attr.ForeColor = gcolorGokeiFore

                                        .Cell("**数量下段", xlsR, xlsRowIdx).Value = CDec(dtData.Rows(srcRowIdx).Item("ymd_Lower_" & outDtIns))

                                        If CDec(dtData.Rows(srcRowIdx).Item("ymd_Lower_" & outDtIns)) < 0 Then
                                            .Cell("**数量下段", xlsR, xlsRowIdx).Attr.FontColor = Color.FromArgb(255, 0, 0)
                                        End If
                                    Else
                                        .Cell("**数量下段", xlsR, xlsRowIdx).Value = ""
                                    End If

                                    OutCnt = OutCnt + 1
                                Next
                            End If


                            ' The balance heading and value use the final OutCnt. With N = 5,
                            ' OutCnt is 6, so the heading is in column 9 and the value at offset
                            ' 6, and PrintKeisen(2 + 7) boxes columns 1 to 9.
                            .Pos(2 + OutCnt + 1, 7, 2 + OutCnt + 1, 8).Attr.Box(BoxType.Box, AdvanceSoftware.VBReport.BorderStyle.Thin, lineColor)
                            .Pos(2 + OutCnt + 1, 7, 2 + OutCnt + 1, 8).Attr.BackColor = Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
                            .Pos(2 + OutCnt + 1, 8, 2 + OutCnt + 1, 8).Value = "残高"
                            .Pos(2 + OutCnt + 1, 8, 2 + OutCnt + 1, 8).Attr.VerticalAlignment = AdvanceSoftware.VBReport.VerticalAlignment.Center
                            .Pos(2 + OutCnt + 1, 8, 2 + OutCnt + 1, 8).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.TextRight
                            .Pos(2 + OutCnt + 1, 8, 2 + OutCnt + 1, 8).Attr.FontName = "ＭＳ ゴシップ"
                            .Pos(2 + OutCnt + 1, 8, 2 + OutCnt + 1, 8).Attr.FontPoint = 9


                            .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.Format = gstrFmtSurSyosuDisp


                            .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.VerticalAlignment = AdvanceSoftware.VBReport.VerticalAlignment.Center       '上下中央寄せに設定
                            .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.TextLeft     '左寄せに設定
                            .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.FontName = "ＭＳ ゴシップ"      'フォントを設定
                            .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.FontPoint = 10
                            .Cell("**数量下段", OutCnt, xlsRowIdx).Value = dtData.Rows(srcRowIdx).Item("ZanSur")
                            ' The balance gets the total colors only when non-zero, and a red font
                            ' on top of that when it is negative.
                            If CDec(dtData.Rows(srcRowIdx).Item("ZanSur")) <> 0 Then
                                .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.BackColor = gcolorGokeiBack
                                .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.ForeColor = gcolorGokeiFore
                                If CDec(dtData.Rows(srcRowIdx).Item("ZanSur")) < 0 Then
                                    .Cell("**数量下段", OutCnt, xlsRowIdx).Attr.FontColor = Color.FromArgb(255, 0, 0)
                                End If
                            End If
                            OutCnt = OutCnt + 1

                            If PrintKeisen(2 + OutCnt) < 0 Then Exit Try

                            m_xlsOutRowCount += m_Design_Rows
                        Next
                    End If


                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                ' **帳票終了**
                .Page.End()
                .Report.End()
            End With

            ExcelData = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                ' Same closing as in PrintData: the page and report are ended again, and any
                ' exception from doing so is ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
            End If
        End Try
    End Function


    '改ページ処理 改ページを行った場合Trueを返す
    Private Function KaiPage(ByVal PI_GroupCd As String, PI_GroupRm As String, PI_MustKaiPage As Boolean, Optional PI_ReplaceKaiSheetNm As Boolean = False) As Boolean
        ' Starts a new page when forced, or when the item at m_xlsOutRowCount would not fit. It
        ' rewrites the header cells from m_Joken and the given site, increases m_outPageCount and
        ' resets m_xlsOutRowCount to 0, and returns True only when a page was started.
        Dim yoyuRow As Integer
        Dim fl As Boolean = False


        yoyuRow = m_xlsOutRowCount + m_Design_StartRow         '余裕を持っての確認

        With XlsxReport1
            '行あふれのチェック
            If PI_MustKaiPage Or yoyuRow >= m_Design_PageRow Or yoyuRow + (m_Design_Rows - 1) > m_Design_PageRow Then
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)
                m_outPageCount += 1
                .Cell("**期間", 0, 0).Value = Com06_DayFmt(m_Joken.KikanFr) & " ～ " & Com06_DayFmt(m_Joken.KikanTo)
                .Cell("**得意先", 0, 0).Value = m_Joken.TokskCd & " " & m_Joken.TokskRm
                .Cell("**現場", 0, 0).Value = PI_GroupCd & " " & PI_GroupRm
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo)
                .Cell("**規格タイトル", 0, 0).Value = gstrKIKAKU_TITLE
                .Cell("**Page", 0, 0).Value = "Page : " & m_outPageCount
                ' Only ExcelData passes True here, so the printed report never rewrites the
                ' sheet-name cell.
                If PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupCd
                End If
                m_xlsOutRowCount = 0
                fl = True
            End If
        End With

        Return fl
    End Function

    Private Function PrintKeisen(PI_colsCnt As Integer) As Integer
        Dim strErrMsg As String = ""

        Try
            ' Boxes the item just written at m_xlsOutRowCount, so callers must call it before
            ' adding m_Design_Rows. Offset 0 with 4 columns gives columns 1 to 4 and rows 9 to 10.
            ' LineRight is drawn over the whole block, then the top line on the first row, the
            ' bottom line on the second, and the left and right lines on the outer columns. It
            ' returns -255 and shows a message on an exception.
            PrintKeisen = -255

            With XlsxReport1
                Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim lineColor As xlColor = xlColor.LineColor
                Dim C1 As Integer = 1
                Dim R1 As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim C2 As Integer = C1 + PI_colsCnt - 1
                Dim R2 As Integer = R1 + (m_Design_Rows - 1)
                .Pos(C1, R1, C2, R2).Attr.LineRight(lineStyle, lineColor)
                .Pos(C1, R1, C2, R1).Attr.LineTop(lineStyle, lineColor)
                .Pos(C1, R2, C2, R2).Attr.LineBottom(lineStyle, lineColor)
                .Pos(C1, R1, C1, R2).Attr.LineLeft(lineStyle, lineColor)
                .Pos(C2, R1, C2, R2).Attr.LineRight(lineStyle, lineColor)
            End With

            PrintKeisen = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Passes every error event from the report component to Com02_JudgeVBReportError together
        ' with XlsxReport1.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
    '起動元PGの存在チェック

    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Looks in C14_ACTIVE_PG for a row with a non-zero HWND for the given program ID,
        ' gstrTanmatu and gstrKaiCd. It returns -255 on a blank ID, a read failure or an
        ' exception, 15 when ExecuteAdapter answers Com01Err.Inv, and 0 otherwise; messages go
        ' into PO_ErrMsg and are also shown here.
        Dim ds As DataSet = Nothing
        Dim cnErr As Com01Def.Com01Err
        Dim strSQL As String
        Try
            ReadPgHandle = -255

            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            'パラメーターチェック
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If


            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Each value has its single quotes doubled before it is placed inside an SQL literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "


            ds = New DataSet
            cnErr = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If cnErr < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try

            ElseIf cnErr = Com01Def.Com01Err.Inv Then
                ReadPgHandle = 15
                Exit Try
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Else
            End If
        End Try
    End Function
    '*********************************************************************************
    '（ファンクションF5）押下時処理　処理なし
    '
    '
    '*********************************************************************************
    Protected Overrides Sub SubF5Syori()
    End Sub

    '*********************************************************************************
    '（ファンクションF6）押下時処理　処理なし
    '
    '
    '*********************************************************************************
    Protected Overrides Sub SubF6Syori()
    End Sub

    '*********************************************************************************
    '（ファンクションF8）押下時処理　処理なし
    '
    '
    '*********************************************************************************
    Protected Overrides Sub SubF8Syori()
    End Sub

    '*********************************************************************************
    '（ファンクションF9）押下時処理　処理なし
    '
    '
    '*********************************************************************************
    Protected Overrides Sub SubF9Syori()
    End Sub

    '*********************************************************************************
    '印刷処理（ファンクションF10）押下時処理
    '
    '
    '*********************************************************************************
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""         'エラーメッセージ
        Dim frmPreview As FRM_COM01_Preview = Nothing

        Try
            ' Prints the last search result. It chooses a printer, makes it the default printer,
            ' builds the report through PrintCommon(False), and then previews or prints directly
            ' depending on chkPreview. Finally always sets the default printer back to
            ' gstrDefaultPrinterNm.
            FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text.Trim & "～" & txtKikanTo.Text.Trim & ", 得意先コード: " & txtCd.Text.Trim & ",  現場コード: " & txtGenbaCd.Text.Trim)
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            '使用するプリンタの選択=====================================================
            '１．前回選択したプリンタを取得し、選択するプリンタの候補とする
            Dim sZenkaiPrinter As String = ""
            Dim bWanPrinter As Boolean = False
            Dim sDefaultPrinter As String = ""
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", sZenkaiPrinter)
            'ワンポイントかもしれないプリンタ名を取得
            Dim sUsePrinter As String = ""

            ' The printer saved under ZenkaiPrinterName goes to Com02_CheckWanPrinter. When it
            ' returns an empty name, sDefaultPrinter as left after the call is used instead.
            sUsePrinter = Com02_CheckWanPrinter(sZenkaiPrinter, sDefaultPrinter, bWanPrinter)
            '使うプリンタの決定
            If sUsePrinter = "" Then
                'ワンポイントプリンタがない場合、指定のプリンタを取得する
                sUsePrinter = sDefaultPrinter
                'ワンポイントもデフォルトプリンタもない場合
                If chkPreview.Checked = False And sUsePrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If

            '指定のプリンタをデフォルトプリンタとする（印刷中以外はデフォルトプリンタを常に指定のプリンタにしておく）
            '使うプリンタをデフォルトにする
            FK01_SetDefaultPrinter(sUsePrinter)
            '===========================================================================

            If PrintCommon(False, strErrMsg) < 0 Then Exit Try

            '使用するプリンターをWANプリンターでも切り替えられるようにする
            frmPreview = New FRM_COM01_Preview(C_XLS_SHEET_NM,
                                                                      gstrMyTmpDirNm & "\" & "現場別入出庫履歴",
                                                                      sUsePrinter, True)
            ' GetDocument fetches the finished report by the same name that PrintData passed to
            ' Report.Start.
            frmPreview.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If chkPreview.Checked Then
                frmPreview.ShowDialog(Me)
            Else
                frmPreview.PrintDirect()
            End If
            frmPreview.Dispose()
            frmPreview = Nothing

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            'ネットワーク対応でデフォルトプリンタに対するスクリプトが使えない環境を考慮して
            'デフォルトプリンターへの復帰をアプリから行う
            'Ver1.57 印刷終了後は、必ずデフォルトプリンタに戻しておく
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            If frmPreview IsNot Nothing Then
                frmPreview.Dispose()
                frmPreview = Nothing
            End If
            Try
                ' The progress form is still set only when PrintCommon failed or an exception
                ' occurred.
                If m_frmSyori IsNot Nothing Then
                    Dim ret As IntPtr = Me.Handle()
                    Dim dummy As String = ""
                    FK01_FncToTopGamen(ret, dummy)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
            End If
        End Try
    End Sub


    '*********************************************************************************
    'エクセル変換処理（ファンクションF11）押下時処理
    '
    '
    '*********************************************************************************
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""         'エラーメッセージ

        Try
            ' Exports the active spread sheet, not the report. An active sheet with no rows stops
            ' with a message, which also covers the empty template sheet shown after a search that
            ' found only empty tables.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If
            FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text.Trim & "～" & txtKikanTo.Text.Trim & ", 得意先コード: " & txtCd.Text.Trim & ",  現場コード: " & txtGenbaCd.Text.Trim)
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'エクセルファイル出力
            Dim sb As New System.Text.StringBuilder
            sb.Length = 0
            ' Three header lines are built: the period formatted by Com06_DayFmt, the customer
            ' code with lblTokskRm, and the site code with Label11's text. They are read from the
            ' current controls, unlike the printed header, which uses m_Joken.
            sb.AppendLine("期間: " & Com06_DayFmt(txtKikanFr.Text) & "～" &
                Com06_DayFmt(txtKikanTo.Text) & " ")
            '得意先(C22)　得意先データの略名を表示　得意先（C22）
            sb.AppendLine("得意先: " & txtCd.Text & " " & lblTokskRm.Text)
            sb.AppendLine("現場: " & txtGenbaCd.Text & " " & Label11.Text)

            ' Excel出力する(複数ブックへの出力)
            SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, sb, strErrMsg)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                ' SubF11Syori opens no progress form itself, so this cleanup only acts if
                ' m_frmSyori is already set.
                If m_frmSyori IsNot Nothing Then
                    Dim ret As IntPtr = Me.Handle()
                    Dim dummy As String = ""
                    FK01_FncToTopGamen(ret, dummy)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Common entry for report output. It checks that the template exists, opens the progress form,
    ''' loads the C_DSN_* design values, then runs ExcelData when PI_ForExcel is True and PrintData
    ''' otherwise. It returns 0 on success and -255 on failure, shows no message of its own but
    ''' passes one back in PO_ErrMsg, and on failure leaves m_frmSyori open for the caller's Finally
    ''' to close.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim frm As Form


        PrintCommon = -255
        Try
            PO_ErrMsg = ""

            ' デザインファイルがあるかのチェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理中フォーム
            frm = Me
            m_frmSyori = New FRM_COM09_001(frm, True, {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)            ' 処理バー初期化

            '帳票デザイン値

            ' 帳票デザインのオブジェクト位置を格納
            m_outPageCount = 1
            ' 帳票デザインのオブジェクト位置を格納
            m_Design_StartRow = C_DSN_START_ROW          '１行目はヘッダー(行が多いほど、後ろに出力される)
            ' These values must be set before ExcelData or PrintData runs. The m_outPageCount of 1
            ' set above is reset to 0 by both of them.
            m_Design_Rows = C_DSN_ROWS              '明細1行は2行構成
            m_Design_PageRow = C_DSN_PAGEROW              '1ページ42行
            '設定するシート名
            m_Design_ShtNm = C_XLS_SHEET_NM

            If PI_ForExcel Then
                'エクセル出力処理
                If ExcelData() < 0 Then Exit Try
            Else
                '帳票印刷処理
                If PrintData() < 0 Then Exit Try
            End If

            '処理が終了したら常に行う作業************************************************
            Dim ret As IntPtr = Me.Handle()
            ' A message FK01_FncToTopGamen puts in PO_ErrMsg does not change the 0 result, and
            ' SubF10Syori still shows it in its Finally.
            FK01_FncToTopGamen(ret, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            '****************************************************************************
            PrintCommon = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

End Class
