' Shows a supplier-grouped list of order lines with their carried-over quantity, each return
' (date, quantity, inspection number) and the quantity still outstanding, built from the m_dtJyu
' and m_dtHenk tables after the search criteria on screen are copied into m_Joken. The search flow
' runs FncErrCheck, GetHinYoteiData and ShowData in that order, under a progress dialog held in
' the shared m_frmSyori. SubChangeMode switches the panels and function keys, and only the listing
' mode enables F10 (print through the VBReport Excel template via PrintCommon, PrintData, KaiPage
' and PrintKeisen) and F11 (direct Excel export of the grid). Double-clicking a detail row
' launches the order-entry program for that row's data number and waits for its window to
' register. Window bounds and the preview checkbox persist in the program ini file between the
' constructor and FormClosing.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win

Public Class FRM_LG04_001

#Region "定数定義 （コントロール名 + 使用の適当タイミング）"
    ''' <summary>
    ''' Named cell styles registered once in SetSpdDefine and applied to every new grid row by
    ''' SetCellStyle_OneLine; the names must match in both places or the style lookup finds nothing.
    ''' </summary>
    Private Const C_STYLENAME_TEXT = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER = "styTextCenter"
    Private Const C_STYLENAME_SUR = "stySur"

    ''' <summary>
    ''' Program ID of order entry, used for the permission lookup in the constructor, for the
    ''' already-running checks and for the window-handle polling after launch in
    ''' spdMain_CellDoubleClick.
    ''' </summary>
    Private Const C_JYU_PGID As String = "D06"                              '受注入力PGID
    Private Const C_JYU_EXENAME As String = "FkHb_D06.exe"

    ''' <summary>
    ''' Used both as the template sheet name for printing and as the sheet title passed to the
    ''' direct Excel export.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "仕入先別貸出一覧表"

    ''' <summary>
    ''' Print layout: one template row per grid row, details start at template row 9, and a page
    ''' holds 30 template rows, so KaiPage breaks after 21 records (offsets 0 to 20 land on template
    ''' rows 9 to 29).
    ''' </summary>
    Private Const C_DSN_ROWS = 1                                            '帳票設計一行に必要な行数
    Private Const C_DSN_START_ROW = 9                                       '帳票設計の開始行
    Private Const C_DSN_PAGEROW = 30                                        '帳票設計の 1PGのページ行数    
    ''' <summary>
    ''' Equals enmCol.ZanSur (12), so it is both the last column styled per row and the
    ''' remaining-quantity column written by ShowData and PrintData, and the right edge of the
    ''' printed borders.
    ''' </summary>
    Private Const C_DSN_COLS = 12
    Private Const C_COL_HIN_CD = 2              '商品コードの列No

#End Region

#Region "ワーク変数"

    Private m_mode As MyMode '画面モード

    ''' <summary>
    ''' Current screen state; only Hyoji enables the print and Excel keys.
    ''' </summary>
    Private Enum MyMode                                                     '画面モード
        InitErr = 0                                                         '初期処理エラー
        Init = 1                                                            '初期処理終了、条件入力中
        Hyoji = 2                                                           '一覧表示中
    End Enum

    ''' <summary>
    ''' Grid column indexes in display order; ZanSur is 12 and ListEnd is 13, the column count.
    ''' </summary>
    Private Enum enmCol                                                     'スプレッドの列
        DataNo = 0
        HinCd
        HinNm1
        JyuNo
        TokskCd
        TokskRm
        GenbaNm
        StartYmd
        KurikosiSur
        HenkYmd
        HenkSur
        KensyuNo
        ZanSur
        ListEnd
    End Enum

    ''' <summary>
    ''' Permission level for order entry, filled by FK01_GetKengen in the constructor and tested by
    ''' FK01_Kengen_CanUse before a double-click launches that program.
    ''' </summary>
    Private m_nKyokaKbn_Jyu As Integer                                      '許可区分（受注入力）

    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"  'エクセル変換マクロブック名
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"          '変換マクロ名

    ''' <summary>
    ''' Row offset within the current printed page; PrintData advances it by m_Design_Rows per
    ''' record and KaiPage resets it to 0 on a page break.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Set to the active sheet in SetSpdDefine before any other method touches the grid, so
    ''' everything after construction depends on that call succeeding.
    ''' </summary>
    Private m_shtMain As FarPoint.Win.Spread.SheetView

    Private m_colorMitumori As Color = Color.Aqua
    Private m_colorJyuYoyaku As Color = Color.SandyBrown
    Private m_colorJyuZan As Color = Color.Pink
    Private m_colorJyuSumi As Color = Color.Gold
    Private m_colorJyuHenSumi As Color = Color.LightBlue
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Condition text for print and export headers, rebuilt from m_Joken (the last searched period)
    ''' each time, not from the current text boxes.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder

    ''' <summary>
    ''' Copied from the C_DSN_ constants in PrintCommon and read by PrintData, KaiPage and
    ''' PrintKeisen, so those three give valid positions only after PrintCommon has run.
    ''' </summary>
    Private m_Design_StartRow As Integer                                    'デザインの開始行
    Private m_Design_Rows As Integer                                        'デザイン行数
    Private m_Design_Cols As Integer                                        'デザイン列数
    Private m_Design_PageRow As Integer                                     'デザインの 1PGの行数
    Private m_Design_ShtNm As String                                        'デザインのシート名

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Builds the screen: restores window geometry and preview choice from the ini file, sets up
    ''' the grid, loads order-entry permission, fills default criteria and enters Init mode.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim EditLine As String = ""
        Try

            ' Window caption follows the title label shown in the form.
            Me.Text = Me.lblFrmTitle.Text

            '背景色設定
            Me.pnl1.Visible = False
            ' pnl1 fills the client area but stays hidden until SubChangeMode(Init) shows it at
            ' the end of the constructor.
            Me.pnl1.Dock = DockStyle.Fill
            InitChildCtrlAllowDrop(Me.Panel1)

            '位置復元 
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", EditLine) = 0 And EditLine <> "" Then
                ' FormClosing stores WindowState as its number, so this compares the text back to
                ' the enum; a saved Minimized state restores nothing, and only a Normal state
                ' restores size and position.
                If EditLine = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf EditLine <> FormWindowState.Minimized Then

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", EditLine) = 0 And EditLine <> "" Then
                        Me.Width = EditLine
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", EditLine) = 0 And EditLine <> "" Then
                        Me.Height = EditLine
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", EditLine) = 0 And EditLine <> "" Then
                        Me.Top = EditLine
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", EditLine) = 0 And EditLine <> "" Then
                        Me.Left = EditLine
                    End If
                End If
            End If

            ' Preview stays on unless the ini holds exactly "0", so a missing key or a read
            ' failure defaults to preview.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", EditLine) = 0 And EditLine = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            ' Template name is built from the running program's ID and name, and PrintCommon looks
            ' for it under gstrXlsDirNm.
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"
            m_Joken.Initialize()

            ReadIni()

            ' Sends the panels back in this order so docking lays them out against the title and
            ' footer panels.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' スプレッド初期処理
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine shows its own message and leaves strErrMsg empty, so this early
                ' exit does not set Abort below and the mode stays unset.
                Exit Sub
            End If

            '権限設定処理
            If FK01_GetKengen(C_JYU_PGID, gstrInpMan, m_nKyokaKbn_Jyu, strErrMsg) <> 0 Then
                ' A failed permission lookup leaves strErrMsg set, so the Finally shows it and
                ' sets DialogResult to Abort.
                Exit Sub
            End If

            '初期表示
            Me.txtKikanFr.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Default period runs from today to one month later, as eight-digit yyyyMMdd text with
            ' invariant digits, which is the form FncErrCheck compares as strings.
            Me.txtKikanTo.Text = Now.AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Me.lblHinBnr1Title.Text = gstrHIN_BNR1
            Me.txtHinBnrCd1.Text = ""
            Me.lblHinBnrNm1.Text = ""

            FK04_SetCombo_Jigyou(True, strErrMsg, Me.cboDenJigyou)
            ' After m_Joken.Initialize, the business combo selects the item matching
            ' m_Joken.denJigyouCd, with -1 and 0 as the fallback arguments when no tag matches.
            Call FK04_GetComboSelectIndex(Me.cboDenJigyou, m_Joken.denJigyouCd, True, -1, 0)

            ' Each code box is cleared and then CdCheck is run, so any name shown beside it is
            ' refreshed for the empty code.
            Me.txtSirskCd.Text = "" : Me.txtSirskCd.CdCheck()
            Me.txtHinCd.Text = "" : Me.txtHinCd.CdCheck()
            Me.txtJyuNo.Text = ""
            Me.txtTokskCd.Text = "" : Me.txtTokskCd.CdCheck()
            Me.txtGenbaNm.Text = ""

            ' Init mode shows the criteria panel, hides the result panel and disables F10/F11
            ' until a search succeeds.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class name and the method name; the same pattern is used in every Catch here.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "画面イベント ＥＴＣ"

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     Form Load Event</summary>
    ''' <param name="sender">Event Source</param>
    ''' <param name="e">Event Argument</param>
    '''--------------------------------------------------------------------
    Private Sub FRM_LG04_001_Load(sender As Object, e As EventArgs) _
                                            Handles MyBase.Load

        Dim strErrmsg As String = ""
        Try
            ' Registers this program and its window handle as active; a negative result skips
            ' shortcut setup without a message unless strErrmsg was filled.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrmsg) < 0 Then Exit Sub

            'ショートカットキー登録
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any load failure puts the form in InitErr mode, which hides the criteria panel
                ' and disables every function key.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     Form Closing Envent</summary>
    ''' <param name="sender">Event Source</param>
    ''' <param name="e">Event Argument</param>
    '''--------------------------------------------------------------------
    Private Sub FRM_LG04_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
                                            Handles MyBase.FormClosing

        FK01_WriteOpeLog("終了", "")

        '位置保存
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' When the window is maximized or minimized, Bounds would describe that state, so
        ' RestoreBounds is saved instead; a maximized window stores "2" plus its earlier normal
        ' size, which the constructor restores if the user later leaves the maximized state.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", "" & Me.WindowState)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", "" & rctBounds.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", "" & rctBounds.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", "" & rctBounds.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", "" & rctBounds.Left)

        If Me.chkPreview.Checked = True Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '任意項目をiniファイルに書き込む
        '通常は「プロジェクト名.ini」に記録します
        WriteIni()

    End Sub

    Private Sub FRM_LG04_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Keys are ignored while a custom control's dropdown is open or while a long operation has
        ' disabled the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled = False Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                ' F1 runs the same search as the button.
                Call btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub

#End Region

#Region "spd define"

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     spd 表示初期処理</summary>
    ''' <returns>
    '''     正:0  誤：負</returns>
    ''' <remarks>
    ''' </remarks>
    '''--------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim nRet As Integer = -255

        Try

            ' Everything below works on this sheet; later code reaches the grid through m_shtMain.
            m_shtMain = Me.spdMain.ActiveSheet

            '共通設定
            Me.spdMain.SetCursor(FarPoint.Win.Spread.CursorType.LockedCell, Cursors.Default)

            ' Fixed 17-pixel rows for every row added later.
            m_shtMain.Rows.Default.Height = 17

            Me.spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            Call SpdComm.SetFocusIndicator(Me.spdMain)

            '入力キー設定：ENTERキーを、Excelの動きと合わせる：下へ移動→改行、最終行の場合->最終列の次列の先頭へ移動
            Call SpdComm.ChangeInputmap(Me.spdMain)

            ' R1C1 referencing with cell-level selection and Normal operation mode.
            m_shtMain.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            m_shtMain.Models.Selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

            m_shtMain.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            m_shtMain.RowHeader.Visible = False                                                 '行ヘッダの設定：非表示

            ' Three text styles (left, right, center) with a 255-character limit; each helper
            ' returns nonzero on failure, and GoTo ExitPath skips setting nRet so the function
            ' returns -255.
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                GoTo ExitPath
            End If
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                GoTo ExitPath
            End If
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                GoTo ExitPath
            End If
            ' Quantity style allows -9999999 to 9999999 with gKetaSUR_SYOSU_DISP decimal places;
            ' it is used for the carried-over, returned and remaining columns.
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                GoTo ExitPath
            End If

            ' The data number column opens order entry and spots heading rows. It is never shown.
            m_shtMain.Columns(enmCol.DataNo).Visible = False            'デフォルトで非表示の列(列No列)

            ' nRet becomes 0 only when every style was created; ExitPath sits inside the Try so
            ' the GoTo never leaves it.
            nRet = 0
ExitPath:
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet

    End Function

#End Region

#Region "明細カラーサンプル"

    ''' <summary>
    ''' Opens FRM_LG04_002 modally and reruns the search only when it closes with OK; the dialog is
    ''' disposed in the Finally either way.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""

        Dim frm As FRM_LG04_002 = Nothing
        Try
            frm = New FRM_LG04_002()
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '再表示
            Call btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

#End Region

#Region "検索処理"

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     検索処理</summary>
    ''' <param name="sender">Event Source</param>
    ''' <param name="e">Event Argument</param>
    '''--------------------------------------------------------------------
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click

        Dim strErrMsg As String = ""

        Try
            ' The form stays disabled with a wait cursor for the whole search; the Finally
            ' re-enables it on every exit path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' エラーチェック
            If Me.FncErrCheck() < 0 Then
                Exit Sub
            End If

            '画面のクリア
            Me.pnl2.Visible = False
            ' Clears the previous result view and disables F10/F11, so a failed or empty search
            ' cannot print old rows.
            SubChangeMode(MyMode.Init)

            'ログ出力
            FK01_WriteOpeLog("検索", "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim)

            ' Progress dialog with two stages (fetching, displaying); it is stored in m_frmSyori
            ' so GetHinYoteiData and ShowData can advance it and check for cancel.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' データの取得
            If GetHinYoteiData() < 0 Then
                Exit Sub
            End If

            ' An empty result exits with a message and leaves the form in Init mode, so printing
            ' stays disabled.
            If m_dtJyu.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            ' Sizes the display stage to the number of fetched rows, matching one CountUp per row
            ' in ShowData.
            m_frmSyori.SetBarValue(m_dtJyu.Rows.Count, 0, 0)

            If ShowData() < 0 Then
                Exit Sub
            End If

            ' The result panel remains hidden here; SubChangeMode(Hyoji) shows it at the end.
            pnl2.Visible = False

            m_frmSyori.CountUp(1)
            Call Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Sub
            End If

            ' First scrolls so row 0 is at the top-left, then makes (0,0) active with Nearest
            ' positioning so no further scroll happens.
            Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
            Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
            Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Call FK01_FncToTopGamen(Me.Handle, strErrMsg)

            ' On success the dialog is closed here and set to Nothing, so the Finally does not
            ' close it twice.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Only reached after a full display without cancel, which is what enables print and
            ' Excel output.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' Every early Exit Sub lands here, so an open progress dialog is closed and errors
            ' from closing it are ignored.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索時の入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""
        Dim nRet As Integer = -255
        Try

            ' Range is checked only when both dates are filled; an open-ended period passes.
            If Trim(Me.txtKikanFr.Text) <> "" And Trim(Me.txtKikanTo.Text) <> "" Then
                ' Eight-digit yyyyMMdd strings compare the same way as the dates they hold, so a
                ' plain string comparison finds a start after the end.
                If Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                    Me.ActiveControl = Me.txtKikanTo
                    strErrMsg = "期間の範囲指定が不正です"
                    ' Re-enables the form before the message box because the search disabled it.
                    Enabled = True
                    Cursor = System.Windows.Forms.Cursors.Default
                    MessageBox.Show(strErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Cleared after showing so the Finally does not show it again, while nRet
                    ' stays -255 and the search stops.
                    strErrMsg = ""
                    Exit Try
                End If
            End If

            '---- 正常終了 ----
            nRet = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet

    End Function

    ''' <summary>
    ''' データを取得する
    ''' </summary>
    ''' <returns></returns>
    Private Function GetHinYoteiData() As Integer

        Dim strErrmsg As String = ""
        Dim nRet As Integer = -255

        Try

            ' Copies the screen criteria into the shared m_Joken before GetData, which receives no
            ' other input here.
            m_Joken.SetKikanFr(Me.txtKikanFr.Text)
            m_Joken.SetKikanTo(Trim(Me.txtKikanTo.Text))

            m_Joken.HinBnrCd1 = Trim(Me.txtHinBnrCd1.Text)

            ' If no business item is selected, SelectedItem is Nothing and the Tag access throws,
            ' which the Catch turns into a message and -255.
            m_Joken.denJigyouCd = Me.cboDenJigyou.SelectedItem.Tag

            m_Joken.SirskCd = Trim(Me.txtSirskCd.Text)

            m_Joken.HinCd = Trim(Me.txtHinCd.Text)
            Me.txtJyuNo.Text = Trim(Me.txtJyuNo.Text)
            ' Right-aligns the order number to width 9 with leading spaces, e.g. "123" becomes six
            ' spaces then "123"; an empty box becomes nine spaces. The padded text is written back
            ' so the box shows what was searched.
            Me.txtJyuNo.Text = String.Format("{0, " & 9 & "}", Me.txtJyuNo.Text)
            m_Joken.JyuNo = Me.txtJyuNo.Text
            m_Joken.TokskCd = Trim(Me.txtTokskCd.Text)
            m_Joken.GenbaNm_Like = Trim(Me.txtGenbaNm.Text)

            m_frmSyori.SetBarValue(1, 0, 0)

            ' データの取得
            If GetData(strErrmsg) < 0 Then
                Exit Try
            End If

            ' Advances the fetch stage once the data is loaded, then lets the dialog paint and
            ' report a cancel click.
            m_frmSyori.CountUp(0)
            Call Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrmsg = "処理を中止しました。"
                Exit Try
            End If

            nRet = 0

        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet

    End Function

    ''' <summary>
    ''' データを画面に反映する
    ''' </summary>
    ''' <returns></returns>
    Private Function ShowData() As Integer

        Dim strErrmsg As String = ""
        Dim nRet As Integer = -255

        Try
            ' Clears all rows before rebuilding, so repeated searches never append.
            m_shtMain.RowCount = 0
            m_shtMain.RowHeader.Visible = False

            ' 明細データの読込・表示
            Dim i As Integer
            Dim r As Integer

            Dim decZanSur As Decimal

            Dim wkJyu As DataRow
            Dim arrJyu As DataRow()

            Dim strSort As String
            ' Every sort starts with supplier code so the supplier heading rows below group
            ' correctly; the radio buttons only choose the order inside a supplier.
            strSort = "SIRSK_CD ASC, "

            Select Case True
                Case radSort_HinCd.Checked
                    strSort = strSort & "HIN_CD ASC, HAIT_YMD ASC, HAIT_TIME ASC, JYU_NO ASC, JLINE_NO ASC"

                Case radSort_Toksk.Checked
                    strSort = strSort & "TOKSK_CD ASC, GENBA_CD ASC, JYU_NO ASC, HAIT_YMD ASC, HAIT_TIME ASC, JLINE_NO ASC"

                Case radSort_JyuNo.Checked
                    strSort = strSort & "JYU_NO ASC, HAIT_YMD ASC, HAIT_TIME ASC, JLINE_NO ASC"

                Case Else
                    strSort = strSort & "HAIT_YMD ASC, HAIT_TIME ASC, JYU_NO ASC, JLINE_NO ASC"

            End Select

            ' Empty filter returns every row of m_dtJyu in the sort order.
            arrJyu = m_dtJyu.Select("", strSort)

            For i = 0 To arrJyu.Length - 1
                wkJyu = arrJyu(i)

                ' OrElse keeps arrJyu(i - 1) from being read when i is 0; a heading row is added
                ' before the first row and whenever the supplier code differs from the previous
                ' row.
                If i = 0 OrElse CStr(arrJyu(i - 1).Item("SIRSK_CD")) <> CStr(arrJyu(i).Item("SIRSK_CD")) Then

                    r = m_shtMain.RowCount
                    m_shtMain.AddRows(m_shtMain.RowCount, 1)
                    Call SetCellStyle_OneLine(r)
                    m_shtMain.Rows(r).BackColor = Color.Khaki

                    ' Heading rows span six columns (HinCd through GenbaNm) and carry the supplier
                    ' code and short name; their DataNo cell stays empty.
                    m_shtMain.Cells(r, enmCol.HinCd).ColumnSpan = 6
                    m_shtMain.Cells(r, enmCol.HinCd).Text = CStr(wkJyu.Item("SIRSK_CD")) & " " & CStr(wkJyu.Item("SIRSK_RM"))
                End If

                r = m_shtMain.RowCount
                m_shtMain.AddRows(m_shtMain.RowCount, 1)
                Call SetCellStyle_OneLine(r)

                m_shtMain.Cells(r, enmCol.DataNo).Text = wkJyu.Item("DATA_NO")         'データNo --> 列のハッシュテーブルに利用
                m_shtMain.Cells(r, enmCol.HinCd).Text = wkJyu.Item("HIN_CD")
                m_shtMain.Cells(r, enmCol.HinNm1).Text = wkJyu.Item("HIN_NM1")
                m_shtMain.Cells(r, enmCol.JyuNo).Text = wkJyu.Item("JYU_NO")
                m_shtMain.Cells(r, enmCol.TokskCd).Text = CStr(wkJyu.Item("TOKSK_CD")).Trim
                m_shtMain.Cells(r, enmCol.TokskRm).Text = wkJyu.Item("TOKSK_RM")
                ' The two site-name parts are trimmed and joined with one space.
                m_shtMain.Cells(r, enmCol.GenbaNm).Text = CStr(wkJyu.Item("GENBA_NM1")).Trim & " " & CStr(wkJyu.Item("GENBA_NM2")).Trim
                ' START_YMD is shown through the shared day formatter.
                m_shtMain.Cells(r, enmCol.StartYmd).Text = Com06_DayFmt(wkJyu.Item("START_YMD"))
                m_shtMain.Cells(r, enmCol.KurikosiSur).Value = CDec(wkJyu.Item("KURIKOSI_SUR"))

                ' Remaining quantity starts at the carried-over quantity and ShowData_Henk
                ' subtracts each return, e.g. 10 carried over with returns of 3 and 2 leaves 5.
                decZanSur = wkJyu.Item("KURIKOSI_SUR")
                '返却明細リスト
                If CInt(wkJyu.Item("SYUKKA_DATA_NO")) <> 0 Then
                    ' A zero shipment data number means there are no returns to look up, so the
                    ' remaining quantity equals the carried-over quantity. A failure exits the Try
                    ' with ShowData_Henk's message in strErrmsg, which the Finally shows.
                    If ShowData_Henk(wkJyu.Item("SYUKKA_DATA_NO"), decZanSur, strErrmsg) < 0 Then Exit Try
                End If

                ' Written on the order line's own row r, not on any extra return rows added below
                ' it.
                m_shtMain.Cells(r, C_DSN_COLS).Value = decZanSur

                m_frmSyori.CountUp(1)                                                       '←１行進んだことを明示
                Call Application.DoEvents()                                                 '←表示の更新
                If m_frmSyori.CancelClicked() Then                                          '←中止ボタンが押されたら...
                    strErrmsg = "処理を中止しました。"
                    Exit Try                                                                '←エラーフラグをたてて、ループ脱出(キャンセル)
                End If

            Next

            '---- 正常終了 ----
            nRet = 0

        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet

    End Function

    ''' <summary>
    ''' Applies left text to columns 0 through 12, then overrides the order-number and
    ''' inspection-number columns to right-aligned and the three quantity columns to the quantity
    ''' style.
    ''' </summary>
    Private Sub SetCellStyle_OneLine(PI_SpdRow As Integer)
        m_shtMain.Cells(PI_SpdRow, 0, PI_SpdRow, C_DSN_COLS).StyleName = C_STYLENAME_TEXT
        m_shtMain.Cells(PI_SpdRow, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT
        m_shtMain.Cells(PI_SpdRow, enmCol.KensyuNo).StyleName = C_STYLENAME_TEXT_RIGHT
        m_shtMain.Cells(PI_SpdRow, enmCol.KurikosiSur).StyleName = C_STYLENAME_SUR
        m_shtMain.Cells(PI_SpdRow, enmCol.HenkSur).StyleName = C_STYLENAME_SUR
        m_shtMain.Cells(PI_SpdRow, enmCol.ZanSur).StyleName = C_STYLENAME_SUR
    End Sub
    ''' <summary>
    ''' Lists the returns for one shipment beside the order line just added and lowers PO_ZanSur by
    ''' each returned quantity. The first return fills the existing last row, and each further
    ''' return adds a row holding only return columns.
    ''' </summary>
    Private Function ShowData_Henk(ByVal PI_SyukkaDataNo As Integer _
                                   , ByRef PO_ZanSur As Decimal _
                                   , ByRef PO_ErrMsg As String _
                                   ) As Integer

        Dim nRet As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim i As Integer
            Dim r As Integer

            Dim wkHenk As DataRow
            Dim arrHenk As DataRow()


            ' Filters m_dtHenk by shipment data number and orders by return date then inspection
            ' data number.
            arrHenk = m_dtHenk.Select("SYUKKA_DATA_NO = " & PI_SyukkaDataNo, "HENK_YMD, KENSYU_DATA_NO")
            ' Starts on the last row, the order line ShowData has just added.
            r = m_shtMain.RowCount - 1

            For i = 0 To arrHenk.Length - 1
                wkHenk = arrHenk(i)

                ' Only the second and later returns need a new row; with no returns nothing is
                ' written and PO_ZanSur is unchanged.
                If i <> 0 Then
                    m_shtMain.AddRows(m_shtMain.RowCount, 1)
                    r = r + 1
                    Call SetCellStyle_OneLine(r)
                End If

                m_shtMain.Cells(r, enmCol.HenkYmd).Text = Com06_DayFmt(wkHenk.Item("HENK_YMD"))
                m_shtMain.Cells(r, enmCol.HenkSur).Value = CDec(wkHenk.Item("HENK_SUR"))
                m_shtMain.Cells(r, enmCol.KensyuNo).Text = wkHenk.Item("KENSYU_NO")

                ' PO_ZanSur is ByRef, so ShowData sees the reduced value after the call.
                PO_ZanSur = PO_ZanSur - CDec(wkHenk.Item("HENK_SUR"))

            Next

            '---- 正常終了 ----
            nRet = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        End Try

        Return nRet

    End Function

#End Region

#Region "スーパークラス overrides "

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     画面モード変更</summary>
    ''' <param name="PI_Mode">Mymode:change to </param>
    ''' <remarks> for overrides </remarks>
    '''--------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrmsg As String = ""

        Try
            ' In every mode F5 to F9 are disabled; only Hyoji enables F10 (print) and F11 (Excel).
            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' Init shows criteria, hides results and moves focus to the supplier code box.
                Case MyMode.Init
                    Me.pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    Me.ActiveControl = Me.txtSirskCd

                    Me.pnl2.Visible = False

                ' Hyoji shows the results and focuses the grid without changing the criteria
                ' panel.
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    Me.pnl2.Visible = True
                    Me.ActiveControl = Me.spdMain


                Case Else
                    strErrmsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"

            End Select

            ' The mode is recorded even when the Case Else message is set.
            m_mode = PI_Mode

        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub
#End Region

#Region "SubF10Syori の独自オーバーライド"
    ''' <summary>
    ''' F5, F6, F8 and F9 do nothing on this screen.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' Prints the grid through the Excel template, either as a preview dialog or sent directly to
    ''' the chosen printer, and restores the default printer afterwards.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strErrmsg As String = ""

        Try
            'ログ出力
            FK01_WriteOpeLog("印刷", "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Dim PrinterName As String = ""
            Dim TyusiFg As Boolean = False
            Dim primaryPrinter As String = ""
            ' Starts from the printer name saved in the ini under ZenkaiPrinterName.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", PrinterName)
            Dim Ret As String = ""
            Ret = Com02_CheckWanPrinter(PrinterName, primaryPrinter, TyusiFg)
            ' When the saved printer is not usable, the primary printer is used; with no printer
            ' at all, only a preview can go on, so a direct print stops here.
            If Ret = "" Then
                Ret = primaryPrinter
                If Me.chkPreview.Checked = False And Ret = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "仕入機材確認表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            ' The chosen printer becomes the default before the report is built; the Finally
            ' resets it to gstrDefaultPrinterNm on every path.
            FK01_SetDefaultPrinter(Ret)
            If PrintCommon(False, strErrmsg) < 0 Then Exit Sub

            ' The preview form gets the document named by the same title PrintData used in
            ' Report.Start, so the two strings must match.
            Dim frm As FRM_COM01_Preview = New FRM_COM01_Preview("仕入機材確認表", gstrMyTmpDirNm & "\" & "仕入機材確認表", Ret, True)
            frm.SetDocument(XlsxReport1.GetDocument("仕入機材確認表"))
            ' Checkbox decides between showing the preview and printing straight to Ret.
            If Me.chkPreview.Checked Then
                frm.ShowDialog(Me)
            Else

                frm.PrintDirect()
            End If
            frm.Dispose() : frm = Nothing

        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            'プリンタをデフォルトに戻す
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            ' PrintCommon leaves its progress dialog open when it fails, so it is closed here.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()

        Dim strErrmsg As String = ""

        Try
            ' Checks the grid rather than m_dtJyu, so an empty grid stops the export with a
            ' message.
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                strErrmsg = "出力するデータがありません"
                Exit Sub
            End If

            'ログ出力
            FK01_WriteOpeLog("エクセル", "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '条件セット
            m_prtJoken.Length = 0
            ' The header text uses the period from the last search stored in m_Joken.
            m_prtJoken.Append("期間:" & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")

            ' The grid is exported as it is displayed, with the condition text and sheet title.
            Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, Me.spdMain, m_prtJoken, strErrmsg)

        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '***************************************************************************
    '機能      : 帳票共通処理
    '
    '戻り値    : 0=正常 ,0以外=エラー
    '          : PO_ErrMsg    ...   エラーメッセージ
    '
    '引数      : PI_ForExcel  ... Excel出力かをTrue/Falseで
    '
    '機能説明  : 
    '
    '備考      : 
    '***************************************************************************
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean _
                                   , ByRef PO_ErrMsg As String _
                                   ) As Integer

        Dim nRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' A nonzero result is treated as a missing template, and the message includes the full
            ' path looked for.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If


            ' A one-stage progress dialog for output; PrintData sizes it to the grid row count.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            MDL_LG04_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '条件セット
            m_prtJoken.Length = 0
            m_prtJoken.Append("期間:" & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")

            ' Copies the layout constants into the fields the page-break and border code read.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS

            '印刷
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If
            ' After a successful print the progress dialog is closed and cleared here.
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            nRet = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        End Try

        Return nRet

    End Function
    ''' <summary>
    ''' Fills the VBReport Excel template from the grid: header cells once, then one template row
    ''' per grid row, with KaiPage checked before each row and borders drawn after it. Returns 0
    ''' only if all rows were written and no cancel was clicked.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strErrmsg As String = ""

        Dim r As Integer

        Dim nOutRow As Integer
        Dim nRet As Integer = -255

        Try

            With XlsxReport1

                '進捗画面へのレコード数設定  
                m_frmSyori.SetBarValue(Me.spdMain_Sheet1.RowCount, 0, 0)

                ' Template path is the same one PrintCommon checked for.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(ReportMode.Excel, "仕入機材確認表")
                .Report.File()
                ' Starts the first page on the design sheet and repeats its first m_Design_PageRow
                ' rows as the page block.
                .Page.Start(m_Design_ShtNm, "1")


                .Page.Repeat(1, m_Design_PageRow)

                ''********************************************************************
                ''ヘッダー部

                .Cell("**会社コード").Value = gstrKaiCd & "　" & gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken.ToString
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '********************************************************************
                '明細部
                m_xlsOutRowCount = 0

                ' Heading rows and extra return rows are printed too, one template row each, in
                ' grid order.
                For r = 0 To Me.spdMain_Sheet1.Rows.Count - 1
                    ' Called before each row so a full page is closed before writing; its result
                    ' is not needed here because it resets m_xlsOutRowCount itself.
                    KaiPage(False)

                    nOutRow = m_xlsOutRowCount
                    ' Worksheet row of this record, e.g. offset 0 gives 8 and offset 20 gives 28,
                    ' the same formula PrintKeisen uses.
                    Dim nXlsRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1

                    ' The quantity format is set on every row, including heading rows.
                    .Cell("**繰越数", 0, nOutRow).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**返却数", 0, nOutRow).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**残数", 0, nOutRow).Attr.Format = gstrFmtSurSyosuDisp

                    ' Supplier heading rows never get a DataNo value, so CInt of the empty cell
                    ' gives 0. Extra return rows have no DataNo either, so the heading's column
                    ' span is what tells heading rows apart from detail rows here.
                    If CInt(m_shtMain.Cells(r, enmCol.DataNo).Value) = 0 AndAlso m_shtMain.Cells(r, enmCol.HinCd).ColumnSpan > 1 Then
                        '仕入先の見出し行
                        .Cell("**商品コード", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.HinCd).Text
                        ' Merges template columns 1 to 4 on the heading row so the supplier text
                        ' is not cut off.
                        .Pos(1, nXlsRow, 4, nXlsRow).Attr.MergeCells = True
                    Else
                        .Cell("**商品コード", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.HinCd).Text
                        .Cell("**品名", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.HinNm1).Text
                        .Cell("**受注No", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.JyuNo).Text
                        .Cell("**得意先コード", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.TokskCd).Text
                        .Cell("**得意先略名", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.TokskRm).Text
                        .Cell("**現場名", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.GenbaNm).Text
                        .Cell("**開始日", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.StartYmd).Text
                        .Cell("**繰越数", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.KurikosiSur).Value
                        .Cell("**返却日", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.HenkYmd).Text
                        .Cell("**返却数", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.HenkSur).Value
                        .Cell("**検収No", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, enmCol.KensyuNo).Text
                        .Cell("**残数", 0, nOutRow).Value = Me.spdMain_Sheet1.Cells(r, C_DSN_COLS).Value
                    End If

                    '罫線
                    If PrintKeisen() < 0 Then
                        Exit Try
                    End If

                    ' Moves the page offset by the template rows used per record.
                    m_xlsOutRowCount += m_Design_Rows

                    ''進捗画面 
                    m_frmSyori.CountUp(0)
                    Call Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErrmsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ''進捗画面 
                m_frmSyori.CountUp(0)
                Call Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strErrmsg = "処理を中止しました。"
                    Exit Try
                End If

                ' Closes the page and report only after the final cancel check.
                .Page.End()
                .Report.End()

            End With
            '---- 正常終了 ----
            nRet = 0

        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            Try
                ' Also runs after a cancel or exception, so the report is closed on any exit;
                ' errors from closing again are ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet

    End Function
    ''' <summary>
    ''' 改頁処理
    ''' </summary>
    ''' <param name="PI_MustKaiPage">True:必ず改頁処理 False:普通の改頁処理</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' 
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean) As Boolean

        ' Returns True only when a new page was started.
        KaiPage = False

        Dim RemainSize As Integer
        ' Rows used so far on the page counted from the top of the design, e.g. offset 21 plus
        ' start 9 gives 30.
        RemainSize = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1

            ' With start 9, page 30 and one row per record, a break happens once the offset
            ' reaches 21, so each page holds 21 records; the middle test only matters when a
            ' record takes more than one design row.
            If PI_MustKaiPage = True _
            Or RemainSize >= m_Design_PageRow _
            Or ((RemainSize + (m_Design_Rows - 1)) > m_Design_PageRow) _
            Then

                '改頁する
                .Page.Next(True)
                ' The new page repeats the same design block and needs its header cells filled
                ' again.
                .Page.Repeat(1, m_Design_PageRow)

                .Cell("**会社コード").Value = gstrKaiCd & "　" & gstrKaiRyk
                .Cell("**会社略名").Value = ""
                .Cell("**条件").Value = m_prtJoken.ToString
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' Resetting the offset makes the next record land on the first detail row of the
                ' new page.
                m_xlsOutRowCount = 0

                KaiPage = True

            End If

        End With

    End Function
    ''' <summary>
    ''' 罫線
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintKeisen() As Integer

        Dim strErrmsg As String = ""
        Dim nRet As Integer = -255

        Try

            With XlsxReport1
                ' With one row per record the top and bottom rows are the same, so this outlines
                ' the current record's row across columns 1 to m_Design_Cols and draws the
                ' vertical lines between its cells.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, (m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1)).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, (m_Design_StartRow + m_xlsOutRowCount - 1)).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, (m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1), m_Design_Cols, (m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1)).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                ' Left edge on column 1 and right edge on the last design column close the
                ' outline.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, (m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1)).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, (m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1)).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
            End With

            '---- 正常終了 ----
            nRet = 0

        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet

    End Function
#End Region
#Region "帳票設定関連"
    '***************************************************************************
    '機能      : エラーイベント
    '
    '引数      : sender As System.Object,e As AdvanceSoftware.VBReport.ReportErrorEventArgs
    '
    '機能説明  : Error発生時に情報を表示させてあげる event.
    '
    '備考      : 
    '***************************************************************************
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error

        ' VBReport errors are passed to the shared handler with the report object.
        Call Com02_JudgeVBReportError(Me.XlsxReport1, e)

    End Sub

#End Region

#Region "ini読込み、書込み処理"

    '''--------------------------------------------------------------------
    ''' <summary>
    '''     INIファイル読込み処理
    ''' </summary>
    ''' <returns>0:正常　-1:エラー</returns>
    '''--------------------------------------------------------------------
    Private Function ReadIni() As Integer

        Dim strErrmsg As String = ""
        Dim nRet As Integer = -255


        Try

            '---- 正常終了 ----
            nRet = 0
        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet
    End Function


    '''--------------------------------------------------------------------
    ''' <summary>
    '''     INIファイル書込み処理
    ''' </summary>
    ''' <returns>0:正常　-1:エラー</returns>
    '''--------------------------------------------------------------------
    Private Function WriteIni() As Integer

        Dim strErrmsg As String = ""
        Dim nRet As Integer = -255


        Try

            '---- 正常終了 ----
            nRet = 0
        Catch ex As Exception
            strErrmsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet
    End Function


#End Region

    ''' <summary>
    ''' Opens order entry for the clicked row's data number after checking permission and that the
    ''' program is neither already shown nor running on another terminal, then waits for its window
    ''' to register.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As System.Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strErrMsg As String = ""
        Dim nPgHnd As IntPtr
        Try
            Dim sPgId As String
            Dim nRet As Integer
            Dim strCmdLine As String
            Dim strNewPgId As String
            Dim strActiveTitle As String
            Dim nRow As Integer

            Dim nJyuNo As Integer

            ' e.Row is the clicked row; the hidden DataNo column of that row supplies the number
            ' to open.
            nRow = e.Row

            'セルに対する許可区分で起動可否を判定
            If FK01_Kengen_CanUse(m_nKyokaKbn_Jyu) = False Then
                Exit Sub
            End If

            '受注入力へ遷移
            sPgId = C_JYU_PGID
            strNewPgId = C_JYU_EXENAME
            strActiveTitle = "受注入力"
            ' Heading rows and extra return rows have no DataNo, so their value converts to 0 and
            ' the click does nothing.
            nJyuNo = m_shtMain.Cells(nRow, enmCol.DataNo).Value
            If nJyuNo = 0 Then
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Command line: company code, user, terminal, terminal name, a fixed 0, a fixed mode
            ' word, then the data number.
            strCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 即時修正 " & nJyuNo
            nRet = FK01.FK01_FncCheckHyojiPG(sPgId, nPgHnd, strErrMsg)
            If nRet < 0 Then
                Exit Sub
            End If

            ' 15 means order entry is already shown, and the user must close it first.
            If nRet = 15 Then

                MessageBox.Show(strActiveTitle + "は表示中です。先に閉じてください", "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim strKinoNm As String
            Dim strErrPgId As String

            strKinoNm = ""
            strErrPgId = ""
            ' A positive result means another terminal has started the program named in
            ' strErrPgId; a negative one keeps the message FK01_FncEntry_PGID returned.
            nRet = FK01_FncEntry_PGID(sPgId, strKinoNm, strErrPgId, strErrMsg, False)
            If nRet <> 0 Then
                If nRet > 0 Then
                    strErrMsg = "他の端末で 『" & strErrPgId & "』 が起動されているため、" & vbCrLf _
                              & "この端末で 『" & strActiveTitle & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            'アプリケーションの起動
            If Process.Start(strNewPgId, strCmdLine) Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            End If
            Dim nWaitCnt As Integer = 0

            ' Polls every 100 ms: 0 means the window has registered, 15 keeps waiting, and after
            ' 51 polls (about 5 seconds of sleep) the wait ends without a message.
            Do
                System.Threading.Thread.Sleep(100)
                nRet = ReadPgHandle(sPgId, strErrMsg)
                If nRet = 0 Then                            'ウィンドウが開いた

                    Exit Do
                ElseIf nRet = 15 Then                       'ウィンドウがまだ開いていない
                    nWaitCnt = nWaitCnt + 1
                    If nWaitCnt <= 50 Then
                        Continue Do
                    End If
                    Exit Do
                Else                                        'エラー
                    ' ReadPgHandle has already shown its error, so the message is cleared to avoid
                    ' a second box.
                    strErrMsg = ""
                    Exit Sub
                End If
            Loop
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' Every exit re-enables the form, including the early ones before it was disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when a row with a nonzero window handle exists for the program ID, this terminal
    ''' and this company, 15 when none exists yet, and -255 on a blank ID or query failure; it shows
    ''' its own error message.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String _
                               , ByRef PO_ErrMsg As String _
                               ) As Integer
        Dim nRet As Integer = -255
        Dim objDs As DataSet = Nothing

        Try

            Dim nState As Com01Def.Com01Err
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If
            Dim strSQL As String = ""
            strSQL = ""
            ' Single quotes in each value are doubled before they are placed in the SQL literals.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            objDs = New DataSet
            ' A negative state is a read failure; the Inv state is mapped to 15, the code the
            ' caller keeps polling on.
            nState = gcnnMain.ExecuteAdapter(strSQL, objDs, "")

            If nState < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If nState = Com01Def.Com01Err.Inv Then
                nRet = 15
                Exit Try
            End If

            'レコードが取得出来た

            nRet = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' The error is shown here as well as returned, so callers clear their copy.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet

    End Function

    ''' <summary>
    ''' Tooltips wrap at 400 pixels.
    ''' </summary>
    Private Sub spdMain_TextTipFetch(sender As Object, e As FarPoint.Win.Spread.TextTipFetchEventArgs) Handles spdMain.TextTipFetch
        e.WrapText = True
        e.TipWidth = 400
    End Sub

    Private Sub txtKikanFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated
        ' Compares as yyyyMMdd text, so an end earlier than the start, or a blank end (empty text
        ' sorts first), is set to the start date.
        If Trim(Me.txtKikanTo.Text) < Trim(Me.txtKikanFr.Text) Then
            Me.txtKikanTo.Text = Me.txtKikanFr.Text
        End If
    End Sub

    Private Sub txtJyuNo_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) Handles txtJyuNo.DropDownOpening
        ' The built-in dropdown is cancelled and replaced by the same lookup that F4 opens.
        e.Cancel = True
        txtJyuNo_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4))

    End Sub

    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNo.KeyDown
        Dim strErrMsg As String = ""
        Dim txtBox As Ctl_GcColorText

        Try
            txtBox = CType(sender, Ctl_GcColorText)
            ' Read-only boxes ignore the lookup keys.
            If txtBox.ReadOnly Then
                Exit Try
            End If

            Dim alShouhin As New List(Of FK03Jyu.gtypFK03Jyu)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    '詳細検索     
                    e.Handled = True

                    ' Space or F4 opens the order lookup; on a 0 result the first selected order's
                    ' number is put into the box.
                    If FK03Jyu.ShowSansyo(Me, alShouhin, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse) = 0 Then
                        txtBox.Text = alShouhin(0).JYU_NO
                    End If

            End Select

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入機材確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtJyuNo_Validated(sender As Object, e As EventArgs) Handles txtJyuNo.Validated

        Me.txtJyuNo.Text = Trim(Me.txtJyuNo.Text)
        ' Pads to width 9 as GetHinYoteiData does, so the box shows the same text the search uses.
        Me.txtJyuNo.Text = String.Format("{0, " & 9 & "}", Me.txtJyuNo.Text)

    End Sub
    ''' <summary>
    ''' Walks the given containers and, through panels and group boxes, any nested ones, turning on
    ''' drop support for GcColorText dropdowns that show their first side button.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)

        Dim i As Integer

        For i = 0 To PI_Container.Length - 1

            'PI_Containerに含まれるcontrolを列挙する
            For Each ctl As Control In PI_Container(i).Controls

                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        With CType(ctl, Ctl_GcColorText)
                            ' Only boxes with at least one side button whose first button is shown
                            ' get AllowDrop.
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox

                        ' Nested panels and group boxes are handled by calling this method again
                        ' on that control.
                        If ctl.HasChildren Then

                            '子コントロールをループで抜く
                            Call InitChildCtrlAllowDrop(ctl)

                        End If
                End Select
            Next
        Next

    End Sub
End Class
