' Windows form that lists stock quantities and balances per product for a chosen period.
' btnSearch_Click copies the search controls into m_Joken, GetZanItiranData refills m_ds, and
' ShowData clones the hidden template sheet 0 of spdMain into one visible sheet for each non-empty
' table. Double-clicking a listed row launches the LZ12 executable with that row's codes, then
' polls the active-program table until the new process has registered. F10 prints: PrintCommon
' sets the m_Design_* layout fields, then PrintData writes rows onto the Excel template, with
' KaiPage breaking pages and PrintKeisen drawing borders; F11 exports the spread directly. Window
' placement, the preview choice and the m_Joken flags are read from the program's INI file in the
' constructor and written back in FormClosing, and SubChangeMode enables F10 and F11 only in the
' HYOJI mode that a successful search sets.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Imports AdvanceSoftware.VBReport
Imports System.Type

Partial Public Class FRM_LZ11_001
    Inherits MiteRio.FRM_COM01_001

#Region "隠蔽フィールド"
    ''スプレッドの書式定義 
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named styles registered once by SetSpdDefine; ShowData then assigns them by name to every
    ''' row it adds, so these names and the ones passed to AddNamedStyle_* must stay identical.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"

    ''' <summary>
    ''' Column widths in pixels; none of them is referenced by the code shown here.
    ''' </summary>
    Private Const C_COLWIDTH_HINCD As Integer = 115
    Private Const C_COLWIDTH_HINNM As Integer = 290
    Private Const C_COLWIDTH_TANA_HOU As Integer = 87
    Private Const C_COLWIDTH_SUR As Integer = 100
    Private Const C_COLWIDTH_TANKA As Integer = 110
    Private Const C_COLWIDTH_KIN As Integer = 110
    Private Const C_COLWIDTH_YMD As Integer = 90

    ''' <summary>
    ''' Screen state applied through SubChangeMode; the current value is kept in m_mode.
    ''' </summary>
    Private Enum MyMode
        ''' <summary>
        ''' Set when Load fails; pnl1 is hidden and every function button from F5 to F11 is
        ''' disabled.
        ''' </summary>
        INITERR
        INIT        '初期化済で検索ボタン押下前
        HYOJI       '検索ボタン押下でスプレッドに内容表示後
    End Enum

    'スプレッドの列定義 
    Private Enum enmCol
        ''' <summary>
        ''' These indexes must match the designer's 16 columns.
        ''' </summary>
        HinCd_Hihyoji = 0       '非表示コード
        GrpCd = 1               'グループコード
        GrpNm = 2               'グループ名
        HinCd = 3               '商品コード
        HinNm = 4               '商品名
        KanriNo = 5             '単品管理番号
        TanaHou = 6             '棚卸評価法
        Tanka = 7               '単価
        ''' <summary>
        ''' Sur_Zan_Start through Sur_Zan_End must stay contiguous, and HinCd_Hihyoji through
        ''' KanriNo as well, because ShowData styles each of those as a single cell range running
        ''' from the first to the last member.
        ''' </summary>
        Sur_Zan_Start = 8       '繰越数
        Sur_Sir = 9             '仕入数
        Sur_Uri = 10            '売上数
        Sur_Messon = 11         '滅失全損
        Sur_Nyuuko = 12         '入庫数
        Sur_Syukko = 13         '出庫数
        Sur_Zan_End = 14        '残高数
        Kin_Zan_End = 15        '残高金額
        ''' <summary>
        ''' Equals the number of real columns, one more than the last index.
        ''' </summary>
        ListEnd = 16
    End Enum

    ''' <summary>
    ''' Written only at the end of SubChangeMode, after the controls for the new mode have been
    ''' switched.
    ''' </summary>
    Private m_mode As MyMode            'モード
    Private m_nKyokaKbn_Zaidai As Integer            '権限区分
    Private m_exePath_Zaidai As String            'プログラムの場所
    ''' <summary>
    ''' Condition text shown on the report. PrintCommon rebuilds it as one space-separated line
    ''' before printing, SubF11Syori rebuilds it with line breaks before the Excel export, and
    ''' PrintData and KaiPage copy it into the "**条件" cell on every page header.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder
    ''' <summary>
    ''' Reset to 0 by PrintCommon and PrintData; PrintData uses 0 to detect that the first page
    ''' header has not been written yet, and KaiPage adds 1 on every page break.
    ''' </summary>
    Private m_outPageCount As Integer           'Excel出力中のページ数
    ''' <summary>
    ''' Offset of the next data row within the current page; it is added to m_Design_StartRow to get
    ''' the template row, advanced by m_Design_Rows after each record and reset to 0 by KaiPage on a
    ''' page break.
    ''' </summary>
    Private m_xlsOutRowCount As Integer         'Excel出力しようとしている行(ヘッダー部は抜いた)
    ''' <summary>
    ''' Built in the constructor from gstrPgID and gstrPgNm; PrintCommon checks that the file exists
    ''' in gstrXlsDirNm and PrintData opens it from there.
    ''' </summary>
    Public m_ExcelTemplateNm As String          'このプログラムのExcelテンプレートファイル名


    ''' <summary>
    ''' Used as the caption of every message box on this form, as the report and document name in
    ''' PrintData and SubF10Syori, as the spread sheet name and as the normal template sheet name.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "帳簿在庫一覧表"
    ''' <summary>
    ''' Program ID of the program started by a double-click; it is used for the permission lookup,
    ''' for the already-open and other-terminal checks and for polling the handle table.
    ''' </summary>
    Private Const C_URIDAI_PGID As String = "LZ12"
    Private Const C_URIDAI_EXENAME As String = "FkHb_LZ12.exe"

    ''' <summary>
    ''' The m_Design_* fields are filled by PrintCommon from the C_DSN_* constants just before
    ''' PrintData runs, and KaiPage and PrintKeisen read them, so they must be set before any output
    ''' call.
    ''' </summary>
    Private m_Design_StartRow As Integer     'テンプレートXls上での「１行目を即す「*」の場所」（固定）
    Private m_Design_Rows As Integer         'テンプレートXls上での行数(改ページ時の検討用)
    Private m_Design_Cols As Integer         'テンプレートのXls上の列数
    Private m_Design_PageRow As Integer      'テンプレートのXls上のpagerowパラメータ
    Private m_Design_ShtNm As String        'テンプレートXls上でのシート名

    ''' <summary>
    ''' With a start row of 9, one row per record and a page row of 47, KaiPage breaks once the next
    ''' row would reach 47, so rows 9 through 46 hold 38 records per page.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_ROWS As Integer = 1                        '１レコード==１
    '-----↓↓↓↓↓↓通常の出力↓↓↓↓↓↓-----
    Private Const C_DSN_COLS As Integer = 12
    ''' <summary>
    ''' Also passed to Page.Repeat as the number of template rows repeated for each new page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 47
    '-----↑↑↑↑↑↑通常の出力↑↑↑↑↑↑-----

    '-----↓↓↓↓↓↓単品すべて表示↓↓↓↓↓↓-----
    Private Const C_XLS_SHEET_NM_TANPIN As String = "帳簿在庫一覧表_単品表示"
    ''' <summary>
    ''' Layout used when m_Joken.TanpinOn is set; PrintCommon selects it together with
    ''' C_XLS_SHEET_NM_TANPIN, so the border and bold ranges span one more column than C_DSN_COLS.
    ''' </summary>
    Private Const C_DSN_COLS_TANPIN As Integer = 13
    '-----↑↑↑↑↑↑単品すべて表示↑↑↑↑↑↑-----

    'Excel にコンバートするために必要なコマンド
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region


#Region "Init"
    '-----------------------------------------------------------------------
    '機能：コンストラクタ
    '引数：なし
    '戻値：なし
    '備考：
    '-----------------------------------------------------------------------
    Public Sub New()

        ' Any text left in strMsg when the Try ends is shown by Finally, which also sets
        ' DialogResult to Abort.
        Dim strMsg As String = ""
        Dim wk As String = ""
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The Exit Sub statements below still run Finally; only a failure that has put text in
        ' strMsg leads to the message and to Abort.
        Try
            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            '画面タイトルをセット
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '------------------------------------------------------------------------
            '画面はオプションでサイズ変更できます。前回表示時のサイズで表示するために iniファイルから読込みます。
            '------------------------------------------------------------------------
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", wk) = 0 And wk <> "" Then
                ' A saved Maximized state restores only the state. A saved Minimized state
                ' restores nothing, and any other state restores the width, height, top and left,
                ' each of which is applied only if its own key was read with a non-empty value.
                If wk = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf wk <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", wk) = 0 And wk <> "" Then
                        Me.Width = wk
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", wk) = 0 And wk <> "" Then
                        Me.Height = wk
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", wk) = 0 And wk <> "" Then
                        Me.Top = wk
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", wk) = 0 And wk <> "" Then
                        Me.Left = wk
                    End If
                End If
            End If
            ' Preview stays on unless the INI value is exactly "0", so a missing key or an
            ' unreadable file leaves chkPreview checked.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", wk) = 0 And wk = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If
            '-------------------------------------------------------------------------
            '出力用Excelテンプレートファイル名をセット
            '-------------------------------------------------------------------------
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '-------------------------------------------------------------------------
            '共通モジュール初期化
            '-------------------------------------------------------------------------
            m_Joken.Initialize()

            ' Loads the m_Joken flags saved by WriteIni. This has to follow m_Joken.Initialize,
            ' otherwise the initialization would overwrite the values that were read.
            ReadIni()

            '画面の初期表示
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            '-----------------------------------------------------------------------------
            'スプレッド定義
            '-----------------------------------------------------------------------------
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message on failure, so strMsg stays empty
                ' and the constructor returns without aborting the dialog.
                Exit Sub
            End If

            ' Gets this user's permission level for the LZ12 program. spdMain_CellDoubleClick
            ' later checks it with FK01_Kengen_CanUse before launching anything.
            If FK01_GetKengen(C_URIDAI_PGID, gstrInpMan, m_nKyokaKbn_Zaidai, strMsg) <> 0 Then
                Exit Sub
            End If

            'プログラムの場所を探す
            Call Com05_PathBuild(gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_Zaidai)

            ' Item 2 of the report-type combo gets its caption from gstrHIN_BNR1; its index is
            ' compared with m_Joken.Tyohyo elsewhere, so the order of the combo items is
            ' significant.
            cboTyohyo.Items(2).Text = gstrHIN_BNR1 & "別商品順"
            Label8.Text = gstrHIN_BNR1
            '初期表示 
            cboTyohyo.SelectedIndex = 1
            chkTanpinOn.Checked = False
            ' Called directly so that chkAddHinKei is cleared and locked even when Checked was
            ' already False, because a CheckBox raises no CheckedChanged event when its value does
            ' not change.
            chkTanpinOn_CheckedChanged(Nothing, Nothing)

            ' Period start is the current year and month followed by "01", formatted with the
            ' invariant culture so it is always an eight-digit yyyyMMdd string.
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The end of the period passes the same yyyyMM with day "99" to Com06_99toDD and
            ' stores the result.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            txtHinCdFr.Text = ""
            ' CdCheck is run after clearing each code box so that its related name label is
            ' refreshed for the empty code.
            txtHinCdFr.CdCheck()
            txtHinCdTo.Text = ""
            txtHinCdTo.CdCheck()
            txtBnrCd.Text = ""
            lblBnrNm.Text = ""
            txtBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            ' The warehouse code starts from the value m_Joken holds after Initialize.
            txtSoukoCd.Text = m_Joken.SoukoCd
            txtSoukoCd.CdCheck()
        Catch ex As Exception
            ' Every catch block in this form builds its message the same way: the exception text
            ' followed by the reflected type and the method name taken from a fresh stack frame.
            strMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' A non-empty strMsg marks the form as failed by setting DialogResult to Abort.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '機能：Form_Load時の処理
    '引数：なし
    '戻値：なし
    '備考：
    '-----------------------------------------------------------------------
    Private Sub FRM_LZ11_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strMsg As String = ""

        Try
            ' A negative result returns at once without calling SubChangeMode, so pnl1 stays
            ' hidden as the constructor left it.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            '画面項目にショートカットキー設定
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            '-----------------------------------------------------------------------------
            '初期処理終了  初期処理の完了により検索条件以外の項目を入力できるモードへ
            SubChangeMode(MyMode.INIT)
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Only an exception reaches this branch, and it switches the form to INITERR so that
            ' the function buttons stay disabled.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.INITERR)
            End If
        End Try
    End Sub

#End Region

#Region "画面遷移 主処理"
    '-----------------------------------------------------------------------
    '機能：Formの Closeイベント
    '引数：
    '戻値：
    '備考：
    '-----------------------------------------------------------------------
    Private Sub FRM_LZ11_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '(ログテーブル)操作ログ出力
        FK01_WriteOpeLog("終了", "")

        '前回画面サイズをINIファイルへ書き込み
        'iniファイルへ書き込み
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Bounds are read from RestoreBounds unless the window is Normal, so a maximized or
        ' minimized window still saves a usable normal size.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' When minimized or maximized, the normal size and position are saved. The constructor uses
        ' them only when the saved state is normal.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
        ' Saved as "1" or "0"; the constructor unchecks preview only when it reads back "0".
        If chkPreview.Checked = True Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If


        ' Saves the m_Joken flags that ReadIni reads on the next start.
        WriteIni()  'INIファイル書き込み
    End Sub

    '-----------------------------------------------------------------------
    '機能：キーダウンイベント
    '引数：なし
    '戻値：なし
    '備考：
    '-----------------------------------------------------------------------
    Private Sub FRM_LZ11_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Keys are ignored while a custom control's drop-down is open or while the form is
        ' disabled, which is the case during a search, so F1 cannot start a second search while
        ' one is running.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        ' F1 runs the same path as the search button and marks the key as handled.
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub
#End Region

#Region "一覧表示共通処理"
    '-----------------------------------------------------------------------
    '機能：スプレッド定義
    '引数：なし
    '戻値：True:成功  False:失敗
    '備考：
    '-----------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        Try

            ' Sheet tabs are shown at the bottom because each group produced by ShowData gets its
            ' own sheet.
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            Call SetFocusIndicator(spdMain)
            Call ChangeInputmap(spdMain)

            With spdMain.Sheets(0)

                ' R1C1 references and the hidden row header apply to sheet 0 only, but ShowData
                ' clones that sheet, so every result sheet inherits these settings and the column
                ' visibility set below.
                .ReferenceStyle = Spread.Model.ReferenceStyle.R1C1
                .OperationMode = Spread.OperationMode.Normal

                .RowHeader.Visible = False

                '------------------------------------------------------------------------
                'スプレッドフォーマット 
                '------------------------------------------------------------------------
                If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255,
                                      True, Spread.CellHorizontalAlignment.Left, Spread.CellVerticalAlignment.Center, "") <> 0 Then     'テキスト
                    Exit Try
                End If

                If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255,
                                      True, Spread.CellHorizontalAlignment.Right, Spread.CellVerticalAlignment.Center, "") <> 0 Then
                    Exit Try
                End If

                ' Quantity style: gKetaSUR_SYOSU_DISP decimals within plus or minus 9,999,999. The
                ' unit-price style allows plus or minus 999,999,999 with gKetaTANKA_SYOSU_DISP
                ' decimals, and the integer style for amounts allows plus or minus
                ' 99,999,999,999,999 with no decimals.
                If AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999,
                                          True, strErrMsg, True, True, True, Spread.CellHorizontalAlignment.Right,
                                          Spread.CellVerticalAlignment.Center, Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                    Exit Try
                End If

                If AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999,
                                          True, strErrMsg, True, True, True, Spread.CellHorizontalAlignment.Right,
                                          Spread.CellVerticalAlignment.Center, Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                    Exit Try
                End If
                ' Each failed style registration leaves strErrMsg filled and exits the Try, so
                ' Finally shows the message and the function returns -255.
                If AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -99999999999999,
                                      99999999999999, True, strErrMsg, True, True, True, Spread.CellHorizontalAlignment.Right,
                                          Spread.CellVerticalAlignment.Center, Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                    Exit Try
                End If

                With spdMain.Sheets(0)

                    ' Columns 0 to 2 stay hidden. ShowData and the double-click still read their
                    ' text.
                    .Columns(enmCol.HinCd_Hihyoji).Visible = False  'スプレッドの列定義 enmColで列を固定していることと、このモジュールではグループコードの非表示をサポートしない
                    .Columns(enmCol.GrpCd).Visible = False  '関連に説明「LZP_Joken.vb」
                    .Columns(enmCol.GrpNm).Visible = False
                    ' Sheet 0 stays hidden and empty because it serves only as the template that
                    ' ShowData serializes and copies; btnSearch_Click keeps it when it clears the
                    ' earlier result sheets.
                    .Visible = False
                    .RowCount = 0
                End With

            End With
            ' Reached only when every style was added; 0 means success and -255 means failure.
            nFncRtn = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function
#End Region

#Region "検索結果を一覧表に表示する"
    '-----------------------------------------------------------------------
    '機能：取得した結果を一覧表に表示する
    '引数：なし
    '戻値：True:成功  False:失敗
    '備考：
    '-----------------------------------------------------------------------
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255

        Try
            With spdMain.Sheets(0)
                ' The template is renamed and its headers are set before any copy is made, so
                ' every cloned sheet carries the same captions and the same KanriNo visibility.
                .Visible = False
                .SheetName = C_XLS_SHEET_NM

                ' The product column caption follows the sort order: a product code when HinJun is
                ' HinNarabi.Cd, otherwise a kana reading.
                If m_Joken.HinJun = HinNarabi.Cd Then
                    .ColumnHeader.Cells(0, enmCol.HinCd).Text = "商品コード"
                Else
                    .ColumnHeader.Cells(0, enmCol.HinCd).Text = "商品カナ"
                End If
                .ColumnHeader.Cells(0, enmCol.HinNm).Text = "商品名"
                .ColumnHeader.Cells(0, enmCol.KanriNo).Text = gstrKIKAKU_TITLE
                ' The KanriNo column is shown only for single-item output, and
                ' spdMain_CellDoubleClick reads that column only while it is visible.
                If m_Joken.TanpinOn Then
                    .Columns(enmCol.KanriNo).Visible = True
                Else
                    .Columns(enmCol.KanriNo).Visible = False
                End If

            End With

            Dim dtbCrnt As System.Data.DataTable
            ' The progress bar range is the table count minus one; CountUp(1) is called once for
            ' each table, whether or not the table is empty.
            m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)
            Dim copyshn As FarPoint.Win.Spread.SheetView
            Dim sheetIdx As Integer = 0
            ' One sheet is produced for each non-empty table, so sheetIdx lags n whenever empty
            ' tables are skipped. For example, with tables of 5, 0 and 3 rows, tables 0 and 2
            ' become sheets 1 and 2.
            For n As Integer = 0 To m_ds.Tables.Count - 1
                dtbCrnt = m_ds.Tables(n)
                If dtbCrnt.Rows.Count <> 0 Then
                    sheetIdx = sheetIdx + 1
                    copyshn = Nothing
                    ' Deep-copies the template by round-tripping it through the spread
                    ' serializer's XML under the key "CopySheet"; a Nothing result is treated as a
                    ' failure.
                    copyshn = FarPoint.Win.Serializer.LoadObjectXml(GetType(Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet")
                    If copyshn Is Nothing = True Then
                        strErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If
                    ' For any report type other than 0, the sheet is named after the first row's
                    ' GROUP_NM; type 0 uses a full-width space. CheckSameSheetNm receives the
                    ' spread, presumably so that repeated names can be made distinct.
                    If m_Joken.Tyohyo <> 0 Then
                        copyshn.SheetName = CheckSameSheetNm(spdMain, dtbCrnt.Rows(0)("GROUP_NM"), False, 0)
                    Else
                        copyshn.SheetName = CheckSameSheetNm(spdMain, "　", False, 0)
                    End If

                    ' The template is hidden, so the copy must be made visible before it is added.
                    copyshn.Visible = True
                    spdMain.Sheets.Add(copyshn)
                    ' The sheet just added sits at index sheetIdx, because sheet 0 is the template
                    ' and each earlier non-empty table added exactly one sheet.
                    With spdMain.Sheets(sheetIdx)
                        Dim curRow As Integer = 0

                        For i As Integer = 0 To dtbCrnt.Rows.Count - 1

                            '行を追加してデータセット
                            .AddRows(.RowCount, 1)
                            curRow = .RowCount - 1

                            ' Styles are set per row because rows are added one at a time, and
                            ' numeric cells get Value rather than Text so that the named number
                            ' styles apply.
                            .Cells(curRow, enmCol.HinCd_Hihyoji, curRow, enmCol.KanriNo).StyleName = C_STYLENAME_TEXT
                            .Cells(curRow, enmCol.TanaHou).StyleName = C_STYLENAME_TEXT
                            .Cells(curRow, enmCol.Tanka).StyleName = C_STYLENAME_TANKA
                            .Cells(curRow, enmCol.Sur_Zan_Start, curRow, enmCol.Sur_Zan_End).StyleName = C_STYLENAME_SUR
                            .Cells(curRow, enmCol.Kin_Zan_End).StyleName = C_STYLENAME_INTEGER

                            .Cells(curRow, enmCol.HinCd_Hihyoji).Text = dtbCrnt.Rows(i).Item("HIN_CD_HIHYOJI").ToString
                            .Cells(curRow, enmCol.GrpCd).Text = dtbCrnt.Rows(i).Item("GROUP_CD").ToString
                            .Cells(curRow, enmCol.GrpNm).Text = dtbCrnt.Rows(i).Item("GROUP_NM").ToString

                            .Cells(curRow, enmCol.HinCd).Text = dtbCrnt.Rows(i).Item("HIN_CD").ToString
                            .Cells(curRow, enmCol.HinNm).Text = dtbCrnt.Rows(i).Item("HIN_NM").ToString

                            .Cells(curRow, enmCol.HinNm).Text = dtbCrnt.Rows(i).Item("HIN_NM").ToString

                            .Cells(curRow, enmCol.KanriNo).Text = dtbCrnt.Rows(i).Item("KANRI_NO").ToString

                            .Cells(curRow, enmCol.TanaHou).Text = dtbCrnt.Rows(i).Item("TANA_HOU_NM").ToString

                            ' The unit price and every quantity and amount are copied as raw
                            ' DataTable values. A DBNull is passed through as the value, with no
                            ' ToString conversion.
                            .Cells(curRow, enmCol.Tanka).Value = dtbCrnt.Rows(i).Item("TANKA")
                            .Cells(curRow, enmCol.Sur_Zan_Start).Value = dtbCrnt.Rows(i).Item("SUR_ZAN_ZEN")
                            .Cells(curRow, enmCol.Sur_Sir).Value = dtbCrnt.Rows(i).Item("SUR_SIR")
                            .Cells(curRow, enmCol.Sur_Uri).Value = dtbCrnt.Rows(i).Item("SUR_URI")
                            .Cells(curRow, enmCol.Sur_Messon).Value = dtbCrnt.Rows(i).Item("SUR_MESSON")
                            .Cells(curRow, enmCol.Sur_Nyuuko).Value = dtbCrnt.Rows(i).Item("SUR_NYU")
                            .Cells(curRow, enmCol.Sur_Syukko).Value = dtbCrnt.Rows(i).Item("SUR_SYU")
                            .Cells(curRow, enmCol.Sur_Zan_End).Value = dtbCrnt.Rows(i).Item("SUR_ZAN_KON")
                            .Cells(curRow, enmCol.Kin_Zan_End).Value = dtbCrnt.Rows(i).Item("KIN_ZAN_KON")

                            ' In single-item mode a row whose HIN_CD is an empty string is tinted
                            ' light blue across all columns. CStr of a DBNull HIN_CD would throw
                            ' here and fall into the Catch.
                            If m_Joken.TanpinOn AndAlso CStr(dtbCrnt.Rows(i).Item("HIN_CD")) = "" Then
                                .Cells(curRow, 0, curRow, .ColumnCount - 1).BackColor = gcolorLightBlue
                            End If

                        Next

                        ' For report types other than 0, the last table's final two rows are
                        ' frozen at the bottom and painted in the total colors; every other sheet
                        ' gets this for its final row only. PrintData bolds the same rows in the
                        ' printout.
                        If m_Joken.Tyohyo <> 0 And n = m_ds.Tables.Count - 1 Then
                            .FrozenTrailingRowCount = 2
                            .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                            '合計行
                        Else
                            ' The last row is assumed to exist; the table is non-empty at this
                            ' point because only non-empty tables reach this block.
                            .FrozenTrailingRowCount = 1
                            .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                            '合計行
                        End If

                    End With
                End If
                ' DoEvents lets the progress dialog repaint and register a click on Cancel before
                ' CancelClicked is checked.
                m_frmSyori.CountUp(1)
                Application.DoEvents()

                ' Cancelling stops after the current table, leaving the sheets already built in
                ' place while the function returns -255.
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            nFncRtn = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn

    End Function

#End Region

#Region "ダブルクリックイベント"
    '-----------------------------------------------------------------------
    '機能：ダブルクリック
    '引数：なし
    '戻値：なし
    '備考：
    '-----------------------------------------------------------------------
    Private Sub spdMain_CellDoubleClick( _
        ByVal sender As System.Object, _
        ByVal e As FarPoint.Win.Spread.CellClickEventArgs) _
        Handles spdMain.CellDoubleClick


        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim hWnd1 As IntPtr
        Dim strArg1 As String, strPG_Id1 As String
        Dim strPG_NM1 As String
        Dim strHinCd As String
        Dim strBnrCd As String
        Dim strKanriNo As String = ""

        Try
            '権限がない場合はリターン
            If FK01_Kengen_CanUse(m_nKyokaKbn_Zaidai) = False Then Exit Sub

            ' For the SoukoHin report type, the group code from the hidden GrpCd column is sent as
            ' the classification code; every other type sends two double-quote characters, which
            ' makes an empty quoted token on the command line. In both cases a row with an empty
            ' hidden product code, such as a total row, is ignored.
            Select Case m_Joken.Tyohyo
                Case MDL_LZ11_001.TyohyoSyu.SoukoHin
                    strBnrCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.GrpCd).Text)
                    strHinCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd_Hihyoji).Text)
                    If strHinCd = "" Then Exit Sub
                Case Else
                    strBnrCd = """"""
                    strHinCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd_Hihyoji).Text)
                    If strHinCd = "" Then Exit Sub
            End Select
            ' The single-item management number is sent only while its column is visible;
            ' otherwise the empty strKanriNo goes out as "" in the argument string.
            If spdMain.ActiveSheet.Columns(enmCol.KanriNo).Visible = True Then
                strKanriNo = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.KanriNo).Text)
            End If

            ' The form stays disabled until Finally re-enables it. The arguments built next are
            ' separated by spaces in this order: company, input user, terminal, terminal name, 0,
            ' classification code, product code, quoted management number, period from, period to,
            ' sort order and the caller ID "LZ11".
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            '起動時のパラメータ作成

            strArg1 = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " _
                & CStr(0) & " " & strBnrCd & " " & strHinCd & " " & """" & strKanriNo & """" & " " _
                & m_Joken.KikanFr & " " & m_Joken.KikanTo & " " & CStr(m_Joken.HinJun) & " " & "LZ11"


            i = FK01_FncCheckHyojiPG(C_URIDAI_PGID, hWnd1, strErrMsg)
            ' A negative result leaves whatever FK01_FncCheckHyojiPG put in strErrMsg for Finally
            ' to show.
            If i < 0 Then
                Exit Sub ' エラー
            End If
            ' A result of 15 means LZ12 is already displayed on this terminal, and the user is
            ' asked to close it first.
            If i = 15 Then
                MessageBox.Show("商品台帳は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            strPG_Id1 = ""
            strPG_NM1 = ""
            ' A positive result means the program is running on another terminal and the name in
            ' strPG_NM1 is used in the message; a negative result keeps that function's own error
            ' text.
            i = FK01_FncEntry_PGID(C_URIDAI_PGID, strPG_Id1, strPG_NM1, strErrMsg, False)
            If i <> 0 Then
                If i > 0 Then
                    strErrMsg = "他の端末で 『" & strPG_NM1 & "』 が起動されているため、" & vbCrLf _
                        & "この端末で 『商品台帳』 を起動することはできません。"
                End If
                Exit Sub
            End If

            'Formを表示
            If System.Diagnostics.Process.Start(m_exePath_Zaidai, strArg1) Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" _
                    & vbCrLf & strErrMsg   '見慣れないメッセージだったら出力
                Return
            End If

            ' Polls every 100 ms until the launched program has registered a non-zero handle. A
            ' result of 15 means it is not registered yet, and after 51 such results (about 5.1
            ' seconds) the loop gives up without a message.
            Dim i1 As Integer = 0    '実行回数カウント用
            Do
                ' The first wait happens before the first read, giving the new process time to
                ' write its row.
                System.Threading.Thread.Sleep(100)  'コントロールを返した後、プロセスハンドルを読み込む
                i = ReadPgHandle(C_URIDAI_PGID, strErrMsg)
                Select Case i
                    Case 0
                        'プロセスハンドル読込済み
                        Exit Do
                    Case 15      'まだレコードが登録されていない
                        i1 = i1 + 1
                        If i1 > 50 Then
                            'あきらめる
                            Exit Do
                        End If
                    Case Else
                        ' Any other result was already reported by ReadPgHandle's own message box,
                        ' so the text is cleared to avoid a second box.
                        strErrMsg = ""
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name


        Finally
            ' Restored on every exit path, including the early returns taken before the form was
            ' disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    '-----------------------------------------------------------------------
    '機能： 起動PGのハンドル読込
    '引数： IN PI_PgId         :呼ばれる側の Pgid　((例)民率検索なら'ZL01')
    '       OUT PO_ErrMsg      :エラー内容
    '戻値：  0  :正常
    '       15  :データが見当たらない ハンドル未登録
    '       その他  :エラー
    '備考：
    '-----------------------------------------------------------------------
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim nFncRtn As Integer = -255
        Dim dataset As System.Data.DataSet = Nothing
        Dim strSQL As String
        Dim intReadRec As Com01Err

        Try
            ' Returns 0 when a row exists, 15 when none does and -255 on error; on error this
            ' function shows its own message box, so callers must not show PO_ErrMsg again.
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '起動PGテーブルＳＥＬＥＣＴ
            '  呼ばれる側はテーブルに登録されるとき　このプロセスにより自分のハンドルを登録し
            '　呼ぶ側はテーブルのハンドルを参照しアクティブにする プロセスIDは利用しない
            strSQL = ""
            ' Looks for a row with a non-zero HWND for the program ID, this terminal and this
            ' company. Every value has its single quotes doubled before it is embedded in the SQL
            ' literal.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "


            ' 取得処理の実行
            dataset = New System.Data.DataSet
            ' A negative adapter result is reported as a read failure. The Inv result is mapped to
            ' 15, and any other result counts as registered.
            intReadRec = gcnnMain.ExecuteAdapter(strSQL, dataset, "")
            If intReadRec < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' hWnd読込
            If intReadRec = Com01Err.Inv Then
                nFncRtn = 15 ' レコード件数=0ならデータなしを返す
                Exit Try
            End If

            nFncRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' PO_ErrMsg is shown here and still handed back to the caller through ByRef.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nFncRtn
    End Function

    '----------------------------------------------------------
#Region "一覧表示作成処理"
    '-----------------------------------------------------------------------
    '機能：商品の残り在庫情報取得を行う
    '引数：なし
    '戻値：True:成功  False:失敗
    '備考：
    '-----------------------------------------------------------------------
    Private Function GetZanItiranData() As Integer
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        Try
            '-----------------------------------------------------------------------------
            '検索条件退避
            m_Joken.Tyohyo = cboTyohyo.SelectedIndex

            ' Copies the screen into m_Joken. ShowData, PrintData, spdMain_CellDoubleClick and the
            ' print headers read the conditions from m_Joken rather than from the controls, so
            ' edits made after a search do not affect them until the next search.
            m_Joken.TanpinOn = chkTanpinOn.Checked
            m_Joken.HinKeiOn = chkAddHinKei.Checked

            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            m_Joken.KikanTo = Trim(txtKikanTo.Text)
            m_Joken.HinCdFr = Trim(txtHinCdFr.Text)
            m_Joken.HinCdTo = Trim(txtHinCdTo.Text)
            m_Joken.BnrCd = Trim(txtBnrCd.Text)
            m_Joken.SoukoCd = txtSoukoCd.Text

            ' The progress dialog is given one step here; CountUp(0) below advances it after the
            ' data is fetched.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous result set is disposed and replaced with an empty DataSet, so the table
            ' count seen by btnSearch_Click and ShowData reflects only this search.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New System.Data.DataSet


            ' GetData reports its own error text in strErrMsg, and a negative result skips the
            ' cancel check and returns -255.
            If GetData(strErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ' A cancel clicked during the fetch is honoured here, before btnSearch_Click moves on
            ' to ShowData.
            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            nFncRtn = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function

#End Region


#Region "プリント"
    '-----------------------------------------------------------------------
    '機能：プリントデータの作成->エクセルへの出力
    '引数：PI_ForExcel-- エクセル出力かプレビュー表示か
    '戻値：True:成功  False:失敗
    '備考：
    '-----------------------------------------------------------------------
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        Dim dtbCrnt As System.Data.DataTable
        Dim outRow As Integer
        Try

            ' Every page header is written into "**"-prefixed named cells of the template at
            ' offset 0, and each data field at row offset m_xlsOutRowCount within the current
            ' page.
            With XlsxReport1

                ' The progress range is the table count minus one, and it advances once for each
                ' table, empty or not.
                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

                '----------------------------------------------------------------------------------------------
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                '１：新規レポート
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.xgrFormatMode, C_XLS_SHEET_NM)

                '２：新規ファイル
                .Report.File()

                '新規ページ
                .Page.Start(m_Design_ShtNm, "1")
                ' Page.Repeat repeats the first m_Design_PageRow template rows for the page;
                ' KaiPage repeats the same call after each Page.Next.
                .Page.Repeat(1, m_Design_PageRow)

                ' Both counters start at zero, so the first non-empty table writes the header
                ' directly instead of going through KaiPage.
                m_xlsOutRowCount = 0

                m_outPageCount = 0

                For i As Integer = 0 To m_ds.Tables.Count - 1
                    dtbCrnt = m_ds.Tables(i)

                    If dtbCrnt.Rows.Count <> 0 Then

                        ' The first non-empty table writes the header of the already-started first
                        ' page. Each later non-empty table forces a new page through KaiPage with
                        ' PI_MustKaiPage True, so every group starts on its own page.
                        If m_outPageCount = 0 Then

                            '最初の１ページ目
                            m_outPageCount = 1

                            .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                            .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                            .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                            ' Group code and name for the header are taken from the table's first
                            ' row, and on later pages KaiPage receives them the same way.
                            .Cell("**グループコード", 0, 0).Value = dtbCrnt.Rows(0).Item("GROUP_CD")
                            .Cell("**グループ略名", 0, 0).Value = dtbCrnt.Rows(0).Item("GROUP_NM")
                            If m_Joken.HinJun = HinNarabi.Cd Then

                                .Cell("**商品コードタイトル", 0, 0).Value = "商品コード"
                            Else
                                .Cell("**商品コードタイトル", 0, 0).Value = "商品カナ"
                            End If
                            .Cell("**商品名タイトル", 0, 0).Value = "商品名"
                            .Cell("**規格タイトル", 0, 0).Value = gstrKIKAKU_TITLE
                            ' The sheet-name cell is filled only for Excel output, and KaiPage
                            ' does the same through PI_ReplaceKaiSheetNm.
                            If PI_ForExcel Then
                                .Cell("**エクセル出力時改シート名", 0, 0).Value = dtbCrnt.Rows(0).Item("GROUP_NM")
                            End If
                        Else
                            '最初の１ページ目以外
                            Call KaiPage(dtbCrnt.Rows(0).Item("GROUP_CD"), dtbCrnt.Rows(0).Item("GROUP_NM"), True, PI_ForExcel)
                        End If

                        '2行目以降 DataBind
                        For n As Integer = 0 To dtbCrnt.Rows.Count - 1

                            ' Called before every record with PI_MustKaiPage False, so a new page
                            ' starts only when the next row would pass m_Design_PageRow; on a
                            ' break the record's own group code and name go into the new header.
                            Call KaiPage(dtbCrnt.Rows(n).Item("GROUP_CD"), dtbCrnt.Rows(n).Item("GROUP_NM"), False, False)
                            ' Read after KaiPage, because a page break resets the counter to 0 and
                            ' the record must then go to the first row of the new page.
                            outRow = m_xlsOutRowCount

                            ' Number formats are set on each row's cells before the values are
                            ' written: quantities use gstrFmtSurSyosuDisp, unit price
                            ' gstrFmtTankaSyosuDisp and the amount a plain thousands format.
                            .Cell("**単価", 0, outRow).Attr.Format = gstrFmtTankaSyosuDisp
                            .Cell("**繰越数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**仕入数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**売上数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**滅失全損数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**入庫数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**出庫数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**残高数量", 0, outRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**残高金額", 0, outRow).Attr.Format = "#,##0"
                            .Cell("**商品コード", 0, outRow).Value = dtbCrnt.Rows(n).Item("HIN_CD")
                            .Cell("**商品名", 0, outRow).Value = dtbCrnt.Rows(n).Item("HIN_NM")
                            .Cell("**単品管理番号", 0, outRow).Value = dtbCrnt.Rows(n).Item("KANRI_NO")
                            .Cell("**棚卸評価法", 0, outRow).Value = dtbCrnt.Rows(n).Item("TANA_HOU_NM")
                            .Cell("**単価", 0, outRow).Value = dtbCrnt.Rows(n).Item("TANKA")
                            .Cell("**繰越数量", 0, outRow).Value = dtbCrnt.Rows(n).Item("SUR_ZAN_ZEN")
                            .Cell("**仕入数量", 0, outRow).Value = dtbCrnt.Rows(n).Item("SUR_SIR")
                            .Cell("**売上数量", 0, outRow).Value = dtbCrnt.Rows(n).Item("SUR_URI")
                            .Cell("**滅失全損数量", 0, outRow).Value = dtbCrnt.Rows(n).Item("SUR_MESSON")
                            .Cell("**入庫数量", 0, outRow).Value = dtbCrnt.Rows(n).Item("SUR_NYU")
                            .Cell("**出庫数量", 0, outRow).Value = dtbCrnt.Rows(n).Item("SUR_SYU")
                            .Cell("**残高数量", 0, outRow).Value = dtbCrnt.Rows(n).Item("SUR_ZAN_KON")
                            .Cell("**残高金額", 0, outRow).Value = dtbCrnt.Rows(n).Item("KIN_ZAN_KON")

                            ' Bold rows match the total rows that ShowData paints. For report type
                            ' 0, the last row of each table is bolded. Otherwise the last two rows
                            ' of the final table and the last row of every other table are bolded;
                            ' for example, a final table of 10 rows bolds n = 8 and 9.
                            If m_Joken.Tyohyo = 0 Then '商品順の場合は
                                If n = dtbCrnt.Rows.Count - 1 Then
                                    Dim rowTop As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                                    .Pos(1, rowTop, m_Design_Cols, rowTop + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.xgBold
                                End If
                            Else
                                ' The row range for the bold is computed as in PrintKeisen, from
                                ' m_xlsOutRowCount before it is advanced, spanning columns 1 to
                                ' m_Design_Cols.
                                If (i = m_ds.Tables.Count - 1 AndAlso n >= dtbCrnt.Rows.Count - 2) _
                                    OrElse (i <> m_ds.Tables.Count - 1 AndAlso n = dtbCrnt.Rows.Count - 1) Then
                                    Dim rowTop As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                                    .Pos(1, rowTop, m_Design_Cols, rowTop + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.xgBold
                                End If
                            End If

                            '罫線を出力
                            If PrintKeisen() < 0 Then
                                Exit Try
                            End If

                            ' Advanced after the borders are drawn, because PrintKeisen and the
                            ' bold range both need the offset of the row just written.
                            m_xlsOutRowCount += m_Design_Rows

                        Next
                    End If

                    ' Cancel is checked once per table, so a large table is always finished before
                    ' the check.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                ' The Finally block below ends the page and the report a second time, and any
                ' exception from that second call is swallowed; an early exit or an exception
                ' therefore also leaves the report ended.
                .Page.End()
                .Report.End()
            End With

            nFncRtn = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function

    ''' <param name="PI_ReplaceKaiSheetNm">Excel出力時にワークシート名を変更するか否か</param>
    ''' <remarks>
    ''' 改ページ及びヘッダー情報,改シートをする
    ''' </remarks>
    Private Function KaiPage( _
        ByVal PI_GroupCd As String, _
        ByVal PI_GroupRm As String, _
        ByVal PI_MustKaiPage As Boolean, _
        ByVal PI_ReplaceKaiSheetNm As Boolean _
        ) _
        As Boolean              '改ページをしたか

        ' Returns True when a new page was started.
        Dim rtnKaiPage As Boolean = False
        Dim nowPrintRow As Integer  '次に出力しようとしている Xls出力時の行

        ' Example with the default design values (start row 9, one row per record, page row 47):
        ' at m_xlsOutRowCount 37, nowPrintRow is 46 and no break occurs; at 38 it is 47, which is
        ' at least 47, so a new page starts.
        nowPrintRow = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1
            'print_obj-------オブジェクトの印刷前改ページ判定----------------
            '改ページの判定 a) 伝票番号による改ページ時
            '                   (nowPrintRow >= exPageRow) 印刷中行目が改ページ行数を超えた場合
            '               b)　全体での改ページ時
            '                   (nowPrintRow + (exRows - 1)) > exPageRow  印刷中行目+件数(デフォルト1)-1が改ページ行を超えた場合
            'exPageRow = 改ページ行、exRows = 印刷件数（デフォルト１）
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If PI_MustKaiPage _
                Or nowPrintRow >= m_Design_PageRow _
                Or (nowPrintRow + (m_Design_Rows - 1)) > m_Design_PageRow Then
                ' Page.Next starts the next page and Page.Repeat lays out the template rows again,
                ' so the header cells written next belong to the new page.
                .Page.Next(True)
                ' The header written here duplicates the one PrintData writes for the first page,
                ' so a change to either must be made in both.
                .Page.Repeat(1, m_Design_PageRow)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**グループコード", 0, 0).Value = PI_GroupCd
                .Cell("**グループ略名", 0, 0).Value = PI_GroupRm
                If m_Joken.HinJun = HinNarabi.Cd Then
                    .Cell("**商品コードタイトル", 0, 0).Value = "商品コード"
                Else
                    .Cell("**商品コードタイトル", 0, 0).Value = "商品カナ"
                End If
                .Cell("**商品名タイトル", 0, 0).Value = "商品名"
                .Cell("**規格タイトル", 0, 0).Value = gstrKIKAKU_TITLE
                ' PrintData passes True only when a new group starts in Excel mode; breaks caused
                ' by a full page pass False and keep the existing sheet-name cell.
                If PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
                End If
                '新規出力行数
                m_xlsOutRowCount = 0
                ' m_xlsOutRowCount restarts at 0 so the next record lands on m_Design_StartRow of
                ' the new page.
                m_outPageCount += 1

                rtnKaiPage = True
            End If
        End With


        Return rtnKaiPage


    End Function

    '-----------------------------------------------------------------------
    '機能：罫線の設定をする
    '引数：なし
    '戻値：True:成功  False:失敗
    '備考：
    '-----------------------------------------------------------------------
    Private Function PrintKeisen() As Integer
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        Try
            With XlsxReport1
                ' Every range covers the current record's rows, from m_Design_StartRow +
                ' m_xlsOutRowCount - 1 for m_Design_Rows rows. With the defaults and
                ' m_xlsOutRowCount 0, that is the single row 8 across columns 1 to m_Design_Cols.
                .Pos( _
                    1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, _
                    m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) _
                    - 1).Attr.LineRight(BorderStyle.xgThin, xlColor.clrLightGreen)
                ' The top line of the record's first row and the bottom line of its last row below
                ' frame the record vertically, so adjacent records share a thin line.
                .Pos( _
                    1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, _
                    m_Design_StartRow + m_xlsOutRowCount - 1 _
                    ).Attr.LineTop(BorderStyle.xgThin, xlColor.clrLightGreen)
                .Pos( _
                    1, m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) _
                    - 1, m_Design_Cols, _
                    m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1 _
                    ).Attr.LineBottom(BorderStyle.xgThin, xlColor.clrLightGreen)
                ' The left line on column 1 and the right line on column m_Design_Cols close the
                ' frame; the right lines across the whole range above also divide the columns
                ' inside it.
                .Pos( _
                    1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, _
                    m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1 _
                    ).Attr.LineLeft(BorderStyle.xgThin, xlColor.clrLightGreen)
                .Pos( _
                    m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, _
                    m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1 _
                    ).Attr.LineRight(BorderStyle.xgThin, xlColor.clrLightGreen)
            End With

            nFncRtn = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function

#End Region

    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' VBReport errors are passed to Com02_JudgeVBReportError together with the report
        ' component.
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    '詳細設定処理
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim fmSyousai As FRM_LZ11_002 = Nothing
        Dim dgrNext As DialogResult
        Try
            ' Copies the report type and the single-item choice into m_Joken before the detail
            ' dialog opens, so the settings it can change are based on the current screen.
            m_Joken.Tyohyo = cboTyohyo.SelectedIndex
            m_Joken.TanpinOn = chkTanpinOn.Checked


            ' FRM_LZ11_002 is shown modally and disposed in Finally; an OK result reruns the
            ' search with whatever the dialog changed.
            fmSyousai = New FRM_LZ11_002
            dgrNext = fmSyousai.ShowDialog(Me)

            If dgrNext <> Windows.Forms.DialogResult.OK Then
            Else
                Call btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If fmSyousai IsNot Nothing Then
                fmSyousai.Dispose()
                fmSyousai = Nothing
            End If

        End Try

    End Sub

    '検索処理
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Dim j As Integer
        Dim hWnd As IntPtr
        Try
            ' The whole form is disabled during the search. Every exit, including the Exit Sub
            ' statements below, passes through Finally, which re-enables it and closes any
            ' progress dialog that is still open.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' CdCheck refreshes the code boxes before validation, so FncErrCheck and the log see
            ' the confirmed codes.
            txtHinCdFr.CdCheck()
            txtHinCdTo.CdCheck()
            txtBnrCd.CdCheck()

            ' FncErrCheck shows its own message and re-enables the form, so this only exits.
            If FncErrCheck() < 0 Then Exit Sub

            Call FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text _
                                & ", 商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)


            ' The loop removes index 1 once for each sheet after the template; for example, with 4
            ' sheets it runs three times and only sheet 0 remains.
            spdMain.Visible = False
            'シートクリア 1枚目は残して、2枚目以降を削除
            For j = 1 To spdMain.Sheets.Count - 1
                spdMain.Sheets.RemoveAt(1)
            Next

            ' Progress dialog with two step captions, one for fetching and one for display;
            ' GetZanItiranData and ShowData advance it, and it is closed on success or by Finally.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '一覧表に条件に当てはまる一覧をセットする
            If GetZanItiranData() < 0 Then Exit Sub

            ' Zero tables means nothing matched. If tables exist but are all empty, ShowData adds
            ' no sheets and the else branch below shows the empty template.
            If m_ds.Tables.Count = 0 Then

                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            If ShowData() < 0 Then Exit Sub
            ' More than one sheet means ShowData added at least one result sheet, and sheet 1 is
            ' made active. Showing the cell at (0, 1) from the top left and then the cell at (0,
            ' 0) towards the bottom right leaves the view scrolled to the top-left corner with the
            ' first cell active.
            If spdMain.Sheets.Count > 1 Then
                'シートが一枚以上あれば、２枚目を選択
                spdMain.ActiveSheet = spdMain.Sheets(1)
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)
            Else

                'シートが一枚なら
                spdMain.Sheets(0).Visible = True
                ' With only the template left, it is made visible so that the user sees an empty
                ' list rather than nothing.
                spdMain.ActiveSheet = spdMain.Sheets(0)

            End If
            spdMain.Visible = True

            ' Brings this form to the front again, since the progress dialog was shown on top of
            ' it.
            FK01_FncToTopGamen(Me.Handle, strErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.HYOJI)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name


        Finally
            '最前面画面へ
            Try
                ' Reached with a progress dialog still open only after an early exit or an
                ' exception, so it is closed here and any error while closing is ignored.
                If m_frmSyori IsNot Nothing Then
                    hWnd = Me.Handle
                    FK01_FncToTopGamen(hWnd, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Re-enabled here as well because the success path can be interrupted before its own
            ' re-enable.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255

        Try
            ' Both period ends are required. The from/to checks compare the raw text as strings,
            ' which orders correctly only when both values are eight-digit yyyyMMdd strings.
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strErrMsg = "期間を指定してください"
                Exit Try
            End If
            If Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strErrMsg = "期間を指定してください"
                Exit Try
            End If
            If (Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "") Then
                ' Example: from "20240131" and to "20240101" gives from > to, so focus moves to
                ' the end date and the search is refused.
                If txtKikanFr.Text > txtKikanTo.Text Then
                    Me.ActiveControl = txtKikanTo
                    strErrMsg = "期間の範囲指定が不正です"
                    Exit Try
                End If
            End If
            If (Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "") Then
                ' Product codes are compared only when both are entered, and as strings, so "9"
                ' sorts after "10".
                If txtHinCdFr.Text > txtHinCdTo.Text Then
                    Me.ActiveControl = txtHinCdFr
                    strErrMsg = "商品の範囲指定が不正です"
                    Exit Try
                End If
            End If
            '単品を表示する場合,桁数指定は無効にする
            If chkTanpinOn.Checked Then
                ' Single-item mode ignores any digit-count setting that was stored in
                ' m_Joken.Keta.
                m_Joken.Keta = ""
            End If
            '単品を表示するか倉庫別商品順以外を選択しているか桁数指定がある場合、在庫情報状態のチェックをしない
            If chkTanpinOn.Checked OrElse cboTyohyo.SelectedIndex <> TyohyoSyu.SoukoHin OrElse m_Joken.Keta <> "" Then
                ' Stock-state filtering stays only for the SoukoHin report type with single-item
                ' mode off and no digit count; in every other case it is forced to NoCheck.
                m_Joken.Zaiko = ZaikoJotai.NoCheck '在庫情報状態
            End If

            nFncRtn = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
               & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                ' The form is re-enabled here before the message is shown, because btnSearch_Click
                ' disabled it before calling this check. The text is cleared after showing so the
                ' caller does not show it again, and the function still returns -255.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strErrMsg = ""
            End If


        End Try

        Return nFncRtn

    End Function

#Region "モードごとに画面を変化する処理"
    '-----------------------------------------------------------------------
    '機能：モードごとに画面を変化する処理
    '引数：modeChangeForm
    '戻値：
    '備考：
    '-----------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Try
            Select Case PI_Mode
                ' F5 to F9 are disabled in every mode. F10 and F11 become usable only in HYOJI,
                ' that is, after a search has filled the spread.
                Case MyMode.INITERR
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.INIT
                    '初期化後 明細を除く全ての入力項目操作可
                    pnl1.Visible = True
                    ' INIT shows the condition panel and places focus on the report-type combo.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = Me.cboTyohyo

                Case MyMode.HYOJI

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' HYOJI enables F10 and F11, shows the spread and moves focus to it.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    strErrMsg = "入力パラメータが不正です。" _
                        & vbCrLf & "PI_Mode = " & CStr(PI_Mode) _
                        & "  SubChangeModeプロシージャ"
            End Select

            ' Assigned even for an unknown mode, after the error text has been set.
            m_mode = PI_Mode
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "業務毎"


    ''' <summary>
    ''' F5, F6, F8 and F9 have empty overrides; SubChangeMode keeps those buttons disabled in every
    ''' mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    '印刷
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""
        Try
            ' The form stays disabled while printing and is re-enabled in Finally.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text _
                                & ", 商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)


            Dim prevPrinterNm As String = ""
            Dim wpRtn As Boolean = False
            Dim wpPrinterNm As String = ""
            '前回プリンタ名を読み込み
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", prevPrinterNm)
            Dim prtrnm As String = ""
            ' Com02_CheckWanPrinter is given the printer name saved last time; when it returns an
            ' empty string, the name it placed in wpPrinterNm is used instead.
            prtrnm = Com02_CheckWanPrinter(prevPrinterNm, wpPrinterNm, wpRtn)
            If prtrnm = "" Then
                prtrnm = wpPrinterNm
                ' Without a printer, direct printing is refused, but the preview still opens with
                ' an empty printer name.
                If chkPreview.Checked = False And prtrnm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            '印刷時
            If PrintCommon(False, strErrMsg) < 0 Then Exit Sub

            ' PrintCommon has already filled XlsxReport1. Its document is then taken under
            ' C_XLS_SHEET_NM, which must match the name given to Report.Start in PrintData.
            Dim frmPV As MiteRio.FRM_COM01_Preview
            frmPV = New MiteRio.FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\帳簿在庫一覧表", prtrnm, True)


            Try
                ' プレビューを実行 
                frmPV.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

                ' Preview shows the dialog; otherwise the document goes straight to the printer.
                ' In both cases the preview form is disposed by the inner Finally.
                If chkPreview.Checked Then
                    frmPV.ShowDialog(Me)
                Else
                    frmPV.PrintDirect()
                End If
            Finally
                ' Disposed even when previewing or printing throws, and the outer Catch then
                ' reports the exception.
                frmPV.Dispose()
                frmPV = Nothing
            End Try

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            Try
                ' PrintCommon closes the progress dialog only on success, so after a failure it is
                ' closed here.
                If m_frmSyori IsNot Nothing Then
                    Dim hWnd As IntPtr = Me.Handle
                    FK01_FncToTopGamen(hWnd, "")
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

    Protected Overrides Sub SubF11Syori()

        Dim strErrMsg As String = ""
        Try
            ' The check reads the active sheet only. After a search that is sheet 1 when results
            ' exist, or the empty template sheet 0 otherwise.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text _
                                & ", 商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)


            ' The condition text is rebuilt with a line break after each part, unlike the single
            ' line that PrintCommon builds for printing.
            m_prtJoken.Length = 0

            ' The report-type caption comes from the combo's current selection, while the period
            ' comes from m_Joken as of the last search.
            m_prtJoken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.AppendLine("商品: " & txtHinCdFr.Text & " " & lblHinRmFr.Text & "～" & txtHinCdTo.Text & " " & lblHinRmTo.Text)


            ' SetExceDirectOut receives the whole spread and the condition text and reports
            ' failures through strErrMsg, which Finally shows.
            Call SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strErrMsg)
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            Try
                ' This method opens no progress dialog itself, but it still closes any that is
                ' left open.
                If m_frmSyori IsNot Nothing Then
                    Dim hWnd As IntPtr = Me.Handle
                    FK01_FncToTopGamen(hWnd, "")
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

    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim nFncRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The template is looked for under gstrXlsDirNm using the name built in the
            ' constructor; without it, printing stops with the full path in the message.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' This progress dialog is shared with PrintData through m_frmSyori; it is closed here
            ' only on success, and the caller's Finally closes it otherwise.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The condition line printed in the page headers is rebuilt from the current combo
            ' caption, the period held in m_Joken and the product range shown on screen.
            m_outPageCount = 0

            '印刷条件退避
            Me.m_prtJoken.Length = 0
            Me.m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")

            Me.m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            Me.m_prtJoken.Append("商品: " & txtHinCdFr.Text & " " & lblHinRmFr.Text & "～" & txtHinCdTo.Text & " " & lblHinRmTo.Text)

            'デザインの既定値を設定
            m_Design_StartRow = C_DSN_START_ROW
            ' These layout fields must be set before PrintData runs, because KaiPage and
            ' PrintKeisen compute every row position from them.
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW

            ' Single-item mode prints on the template's single-item sheet, with its wider column
            ' count.
            If m_Joken.TanpinOn Then
                m_Design_ShtNm = C_XLS_SHEET_NM_TANPIN
                m_Design_Cols = C_DSN_COLS_TANPIN
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM
                m_Design_Cols = C_DSN_COLS
            End If

            ' PrintData shows its own message on failure and leaves PO_ErrMsg empty, so the caller
            ' shows nothing further.
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)


            ' Closed only on the success path; after a failure, m_frmSyori is still set for the
            ' caller to close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            nFncRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        End Try

        Return nFncRtn
    End Function

#End Region

    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        ' The comparison is a plain string comparison. An empty end code is always less than a
        ' non-empty start code, so leaving the end blank copies the start code and its name into
        ' it: start "200" with an empty end gives an end of "200".
        If txtHinCdTo.Text < txtHinCdFr.Text Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = lblHinRmFr.Text
        End If


    End Sub

    Private Function ReadIni() As Integer
        Dim strErrMsg As String = ""
        Dim wk As String = ""
        Dim nFncRtn As Integer = -255

        Try

            ' The stored stock state is assigned to m_Joken.Zaiko only when the key has a
            ' non-empty value; otherwise the value from Initialize stays.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Zaiko", wk) = 0 And wk <> "" Then
                m_Joken.Zaiko = wk
            End If
            ' The three Jogai flags and ZaikoYou_All are on only when the INI value is exactly
            ' "1", so a missing key leaves them off.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", wk) = 0 And wk = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", wk) = 0 And wk = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", wk) = 0 And wk = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            ' The four SoukoKbn flags are the reverse: they are off only when the INI value is
            ' exactly "0", so a missing key leaves them on.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", wk) = 0 And wk = "0" Then
                m_Joken.SoukoKbn_Jisya = False
            Else
                m_Joken.SoukoKbn_Jisya = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", wk) = 0 And wk = "0" Then
                m_Joken.SoukoKbn_ZaikoNotNeed = False
            Else
                m_Joken.SoukoKbn_ZaikoNotNeed = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", wk) = 0 And wk = "0" Then
                m_Joken.SoukoKbn_Azuke = False
            Else
                m_Joken.SoukoKbn_Azuke = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", wk) = 0 And wk = "0" Then
                m_Joken.SoukoKbn_Azukari = False
            Else
                m_Joken.SoukoKbn_Azukari = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", wk) = 0 And wk = "1" Then
                m_Joken.ZaikoYou_All = True
            Else
                m_Joken.ZaikoYou_All = False
            End If

            nFncRtn = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn

    End Function


    '-----------------------------------------------------------------------
    '機能：INIファイル書込
    '引数：なし
    '戻値：なし
    '備考：
    '-----------------------------------------------------------------------
    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        Try
            ' Every flag is written as "1" or "0", the values ReadIni tests; Zaiko is written as
            ' its string form.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Zaiko", CStr(m_Joken.Zaiko))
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
            nFncRtn = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                & vbCrLf & New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn

    End Function

    Private Sub chkTanpinOn_CheckedChanged(sender As Object, e As EventArgs) Handles chkTanpinOn.CheckedChanged
        ' The extra product-total option is offered only in single-item mode.
        If chkTanpinOn.Checked = True Then
            chkAddHinKei.Enabled = True
            chkAddHinKei.BackColor = Color.Transparent
        Else
            ' Unchecking single-item mode also clears chkAddHinKei, so a stale choice is not
            ' copied into m_Joken.HinKeiOn by the next search.
            chkAddHinKei.Checked = False
            chkAddHinKei.Enabled = False
            chkAddHinKei.BackColor = CtlDef.lockedBackColor
        End If
    End Sub

End Class
