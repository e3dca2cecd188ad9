' Builds a per-customer sales breakdown for one target month, splitting each customer's sales into
' rental, basic fee, freight, fuel, sales, maintenance, other and W rental amounts, then adding
' tax-excluded, tax and tax-included totals. A search copies the screen conditions into m_Joken
' and fills m_ds through GetData. ShowData then copies the hidden template sheet 0 once per group
' and writes one row per data row, with every amount summed through Return_UtiwakeKin. The F10
' override lays the same rows onto an Excel template through PrintCommon, PrintData, KaiPage and
' PrintKeisen, while F11 exports the spreadsheet directly. SubChangeMode enables those two keys
' only after a successful search, and double-clicking a customer row starts a separate ledger
' program for that customer and month.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.Model
Imports MiteRio.FRM_COM01_001

''' <summary>
''' State is shared between the handlers below through the m_ fields: m_ds holds the last search
''' result, m_prtJoken the condition text, and m_xlsOutRowCount and the m_Design_ fields the report
''' position. The SubF5Syori to SubF11Syori overrides are the function-key handlers.
''' </summary>
Public Class SalesBreakdownForm
    ''' <summary>
    ''' 画面処理モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides the condition panel and disables every function key, so after a failed
        ''' Load no search can be started. Init shows the panel with the same keys disabled. Hyoji
        ''' enables F10 and F11 only.
        ''' </summary>
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' 画面表示用スプレッドの項目列位置を示します
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmCol
        ''' <summary>
        ''' These are the column indexes of every sheet. SetSpdDefine hides the first three on sheet
        ''' 0, and ShowData copies sheet 0 for each group, so they stay hidden on every group sheet.
        ''' ShowData styles columns SeqskCd_NoDisp through TokskRm as text and Rental through
        ''' Sum_Zeikomi as currency by range, so a new column has to fall inside the right range.
        ''' </summary>
        SeqskCd_NoDisp = 0
        TokskCd_NoDisp = 1
        GenbaCd_NoDisp = 2
        TokskCd = 3
        TokskRm = 4
        Rental = 5
        Kihon = 6
        Untin = 7
        Nenryo = 8
        Hanbai = 9
        Seibi = 10
        Sonota = 11
        W_Rental = 12
        ''' <summary>
        ''' Sum_Zeioff is the sum of the eight amount columns Rental to W_Rental. Sum_Zei is the tax
        ''' alone, and Sum_Zeikomi is their sum.
        ''' </summary>
        Sum_Zeioff = 13
        Sum_Zei = 14
        Sum_Zeikomi = 15
        ListEnd = 16
    End Enum

    '// 列幅
    Private Const C_COLWIDTH_GRPCD As Integer = 60
    Private Const C_COLWIDTH_GRPRM As Integer = 90
    Private Const C_COLWIDTH_TOKSKCD As Integer = 115

    '// スプレッドスタイル
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    '// 権限管理
    Private Const C_URIDAI_PGID As String = "LU31"
    Private Const C_URIDAI_EXENAME As String = "FkHb_LU31.exe"

    '// エクセル出力用
    Private Const C_XLS_SHEET_NM As String = "売上内訳表"

    ''' <summary>
    ''' Detail rows start at template row 8, each record takes 1 row across 13 columns, and a page
    ''' ends at row 40. KaiPage breaks once m_xlsOutRowCount + 8 reaches 40, so each page holds 32
    ''' records (counts 0 to 31).
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 8
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS As Integer = 13
    Private Const C_DSN_PAGEROW As Integer = 40

    '// 変換マクロ関連
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    '// 機能単位の定数定義はここまで

    Private m_mode As MyMode                    '//画面処理モード
    ''' <summary>
    ''' Replaced on each search by GetZanItiranData. ShowData, PrintData and the ledger launch all
    ''' read the table AllData or m_Joken from that last search, not the conditions currently on
    ''' screen.
    ''' </summary>
    Private m_ds As DataSet
    Private m_colSeqskCd As Integer             '連番列位置（非表示）
    Private m_colTokskCd As Integer             '得意先コード列位置（非表示）
    Private m_colGenbaCd As Integer             '現場コード列位置（非表示）
    ''' <summary>
    ''' Filled in the constructor by FK01_GetKengen. CellDoubleClick starts the ledger only when
    ''' FK01_Kengen_CanUse accepts this value.
    ''' </summary>
    Private m_nKyokaKbn_Uridai As Integer       '売上履歴のこのPGでの権限
    Private m_exePath_Uridai As String          '売上履歴呼出時のフルパス
    ''' <summary>
    ''' Cleared and rebuilt before each use: PrintCommon writes one line with Append, and
    ''' SubF11Syori writes two lines with AppendLine.
    ''' </summary>
    Private m_prtJoken As System.Text.StringBuilder = New System.Text.StringBuilder
    ''' <summary>
    ''' Counts the report rows written on the current page. KaiPage resets it to 0 at every new
    ''' page, and PrintData advances it by m_Design_Rows after each record.
    ''' </summary>
    Private m_xlsOutRowCount As Integer          'VBの行数

    ''' <summary>
    ''' Set in the constructor from gstrPgID and gstrPgNm. PrintCommon checks that the file exists
    ''' under gstrXlsDirNm, and PrintData opens it from there.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Copied from the C_DSN constants by PrintCommon just before PrintData runs. KaiPage and
    ''' PrintKeisen read them, so they only hold layout values once a print has started.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

#Region "画面処理"

    '---------------------------------------------------------------------------------------
    '   機能      : コンストラクタ 
    '   返り      : なし
    '   機能説明  : 
    '   備考      : 
    '---------------------------------------------------------------------------------------
    Public Sub New()
        '// フォームの初期化
        '//-----------------------------
        InitializeComponent()

        ' Collects any setup error. The Finally block shows it and sets DialogResult to Abort, so
        ' one failure, including a failed permission lookup, is reported once.
        Dim strErrInfo As String = ""

        Dim strWk As String = ""

        ' An Exit Sub inside this Try still runs Finally. SetSpdDefine shows its own errors, so
        ' exiting on its failure adds no second message.
        Try
            '//フォームタイトルの設定
            Me.Text = lblFrmTitle.Text

            ' The condition panel stays hidden until Load switches to Init mode.
            pnl1.Visible = False

            '//パネルのフォーム中央表示
            pnl1.Dock = DockStyle.Fill

            '//iniファイル読込

            '最終のウィンドウ状態
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And strWk <> "" Then
                ' Values come back as text. FormClosing saved WindowState as its integer, so a
                ' saved 2 (Maximized) maximizes, 1 (Minimized) restores nothing, and 0 restores
                ' width, height, top and left. A nonzero return or an empty value leaves the
                ' designer default for that item.
                If strWk = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk <> FormWindowState.Minimized Then
                    '//フォームサイズの復元
                    '最終のウィンドウサイズ(幅)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And strWk <> "" Then
                        ' CInt throws on non-numeric text, which lands in Catch and aborts the
                        ' form with a message.
                        Me.Width = CInt(strWk)
                    End If
                    '最終のウィンドウサイズ(高さ)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And strWk <> "" Then
                        Me.Height = CInt(strWk)
                    End If
                    '最終のウィンドウ位置(Top)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And strWk <> "" Then
                        Me.Top = CInt(strWk)
                    End If
                    '最終のウィンドウ位置(Left)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And strWk <> "" Then
                        Me.Left = CInt(strWk)
                    End If
                End If
            End If

            '印刷プレビューの拡大状態
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWk) = 0 And strWk = "0" Then
                ' Only the literal "0" turns preview off. A missing key or any other value leaves
                ' preview on.
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If


            '// Excelの雛形名
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '// 条件グローバル変数初期化
            m_Joken.Initialize()

            '// 条件初期値をiniファイルから読込
            ReadIni()

            '// ボタンのサイズ位置を設定
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The spreadsheet stays hidden and is docked to fill the form until a search succeeds
            ' and SubChangeMode(Hyoji) shows it.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            '// スプレッドの初期設定
            If SetSpdDefine() <> 0 Then Exit Sub

            '// 権限設定＆売上履歴モジュール選択 
            '//-----------------------------
            If FK01_GetKengen(C_URIDAI_PGID, gstrInpMan, m_nKyokaKbn_Uridai, strErrInfo) <> 0 Then Exit Sub


            '// 売上履歴モジュール
            Com05_PathBuild(gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_Uridai)

            '// 帳票種別コンボボックスの設定
            '// 選択初期値は「1 得意先コード順」
            cboTyohyo.SelectedIndex = 0

            '// 対象月テキスト
            '// 既定値はシステム日付の年月をフォーマットしたものとする
            txtYm.Text = Now.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '// 事業所コンボボックス作成
            FK04_SetCombo_Jigyou(True, strErrInfo, cboJigyou)
            ' Runs after m_Joken.Initialize, so the office selection follows whatever code m_Joken
            ' holds at that point.
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.TokJigyouCd)


            '// 担当コード
            txtTanCd.Text = ""
            '// 担当略名
            lblTanRm.Text = ""
            '// 得意先コードFr
            txtTokskCdFr.Text = ""
            '新コントロールのフォーカスが外れた時の処理
            txtTokskCdFr.CdCheck()

            '// 得意先コードTo
            txtTokskCdTo.Text = ""
            '新コントロールのフォーカスが外れた時の処理
            txtTokskCdTo.CdCheck()

            '// 機能単位の初期設定はここまで

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is the method that builds it. The message
            ' therefore ends with this class and the name of the method where the exception was
            ' caught, and the same pattern recurs in every Catch below.
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub SalesBreakdownForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Registers the screen as the active program and binds the shortcut keys before entering
        ' Init mode. Any error switches to InitErr, which hides the conditions so no search can
        ' run.
        Dim strErrInfo As String = ""

        ' A negative result from FK01_UpdateActivePG exits quietly unless it filled strErrInfo. If
        ' it did, Finally shows the text and falls back to InitErr.
        Try
            '// 画面IDを表示
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrInfo) < 0 Then Exit Sub

            '// ボタンとショートカットキーの設定
            'ボタン無効の指定にもとづき、ボタンが有効な場合のみ登録されます
            'ボタンマウスアップのイベントはコントロール側で解決します。
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '// 画面を初期モードで開始
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every close and writes the window state, bounds and preview setting that the
    ''' constructor reads back on the next start.
    ''' </summary>
    Private Sub SalesBreakdownForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When maximized or minimized, the normal size and position are saved.
        FK01_WriteOpeLog("終了", "")

        '// ウィンドウ状態を「iniファイル」に書き込む
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Stored as the enum's integer (0 Normal, 1 Minimized, 2 Maximized), which the constructor
        ' compares as text.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))

        '// ウィンドウ表示位置サイズを「iniファイル」に書き込む
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        '// 印刷プレビューの拡大状態を「iniファイル」に書き込む
        If chkPreview.Checked Then
            ' The constructor treats only "0" as off, so writing exactly "1" or "0" keeps both
            ' sides consistent.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '// 条件初期値をIniファイルに書きこんで画面を閉じる
        WriteIni()

    End Sub

    '---------------------------------------------------------------------------------------
    '   機能      : キーダウン処理
    '   返り      : なし
    '   機能説明  : キーダウンイベント用の処理
    '   備考      : 
    '---------------------------------------------------------------------------------------
    Private Sub SalesBreakdownForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enterキーで次へ　F1で集計

        '// コンボボックスのドロップダウンが開かれている場合、キー操作は無視する
        If CtlDef.GetCustomControlIsDroppedDown(ActiveControl) = True Then Exit Sub
        ' The form is disabled while a search or print runs, so F1 pressed during that time cannot
        ' start a second run.
        If Me.Enabled = False Then
            Exit Sub
        End If
        Select Case e.KeyCode

            ' Enter is taken over only on chkPreview, moving focus to the next control with
            ' wrap-around. Other controls keep their own Enter handling.
            Case Keys.Enter
                Dim ctlName As String = Me.ActiveControl.Name
                Select Case ctlName
                    Case "chkPreview"
                        e.Handled = True
                        SelectNextControl(chkPreview, True, True, True, True)
                End Select
            Case Keys.F1
                e.Handled = True
                ' Calls the search handler directly with Nothing for both arguments. The handler
                ' does not read them.
                btnSearch_Click(Nothing, Nothing)

        End Select
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能      : 明細行ダブルクリック処理
    '   返り      : なし
    '   機能説明  : 行の得意先で得意先元帳（LU31）を起動する
    '   備考      : 権限がない時、得意先コードのない合計行では何もしない
    '---------------------------------------------------------------------------------------
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strErrInfo As String = ""
        Dim handle_Uridai As IntPtr
        Try
            ' Reads the code from the active sheet at the clicked row, so it works on whichever
            ' group tab is shown. Rows with an empty code, such as total rows, do nothing.
            Dim strTokskCd As String = spdMain.ActiveSheet.Cells(e.Row, enmCol.TokskCd).Text.Trim
            If Not FK01_Kengen_CanUse(m_nKyokaKbn_Uridai) OrElse strTokskCd = "" Then Exit Sub

            ' A negative result stops silently. ERR_RECORDData sets a message that still reaches
            ' the user, because Exit Sub runs Finally.
            Select Case FK01_FncCheckHyojiPG(C_URIDAI_PGID, handle_Uridai, strErrInfo)
                Case Is < 0
                    Exit Sub
                Case FK01_Err.ERR_RECORDData
                    strErrInfo = "得意先元帳は表示中です。先に閉じてください"
                    Exit Sub
            End Select

            '// 引数：会社 担当者 端末 端末名 0 得意先 期間From 期間To 対象 事業所 消費税算出 集計方法(売上) 集計方法(入金)
            '// 売上内訳表は請求締日で集計するので、元帳も締日の期間（集計方法 0）で開く
            Dim strPrm As String = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 " & strTokskCd & " " &
                m_Joken.KikanYm & "01 " & m_Joken.KikanYm & "99 0 " & If(m_Joken.TokJigyouCd = "", "Blank", m_Joken.TokJigyouCd) & " 0 0 0"
            ' The arguments are space-separated. The month from m_Joken becomes the period
            ' "yyyyMM01" to "yyyyMM99", and day 99 lies above any real day, so the whole month is
            ' covered. An empty office is sent as the word Blank so that field is never missing
            ' between the spaces. Process.Start returns Nothing when no new process was started,
            ' which is reported as a launch failure.
            If Process.Start(m_exePath_Uridai, strPrm) Is Nothing Then
                strErrInfo = "プログラムの起動に失敗しました。"
            End If

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "スプレッド関連"
    '---------------------------------------------------------------------------------------
    '   機能      : スプレッド初期設定
    '   返り      : 
    '   機能説明  :
    '   備考      :
    '---------------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        Dim strErrInfo As String = ""
        ' Stays -255 unless every step succeeds. Errors are shown here, so callers only test for a
        ' nonzero result.
        Dim intRet As Integer = -255

        Try
            '// タブストリップ
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            '// スプレッドの標準設定
            SetFocusIndicator(spdMain)
            ChangeInputmap(spdMain)

            ' These settings apply to sheet 0 only. Every group sheet is a copy of it, so they
            ' reach all sheets shown.
            spdMain.Sheets(0).ReferenceStyle = ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            '名称スタイル設定（テキスト）
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrInfo, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try

            '名称スタイル設定（テキスト-右寄せ）
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrInfo, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try

            '名称スタイル設定（通貨）
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0#, 99999999999999.0#, True, strErrInfo, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            '// 先頭シート（コピー元）は非表示
            spdMain.Sheets(0).Visible = False


            ' The hidden key columns are inherited by every copied group sheet, and sheet 0 itself
            ' is hidden because it serves only as the copy source.
            spdMain.Sheets(0).Columns(enmCol.SeqskCd_NoDisp).Visible = False
            spdMain.Sheets(0).Columns(enmCol.TokskCd_NoDisp).Visible = False
            spdMain.Sheets(0).Columns(enmCol.GenbaCd_NoDisp).Visible = False

            '// 返る
            intRet = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

#End Region

#Region "ボタン処理"

    '---------------------------------------------------------------------------------------
    '   機能      : 詳細設定ボタン
    '   返り      : なし
    '   機能説明  : 
    '   備考      : 
    '---------------------------------------------------------------------------------------
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrInfo As String = ""

        ' Declared outside Try so Finally can dispose the dialog on every path.
        Dim fm As FRM_LU53_002 = Nothing

        Try
            fm = New FRM_LU53_002

            ' Only OK reruns the search with the new settings. Any other result leaves the current
            ' list unchanged.
            If fm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '// 再度集計処理を行う
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

            ' Restores the form here because btnSearch_Click, which may have disabled it, can
            ' throw out of the Try.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not fm Is Nothing Then
                fm.Dispose()
                fm = Nothing
            End If
        End Try
    End Sub


    '---------------------------------------------------------------------------------------
    '   機能      : 集計ボタン
    '   返り      : なし
    '   機能説明  : 
    '   備考      : 
    '---------------------------------------------------------------------------------------
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim strErrInfo As String = ""

        Try
            '// ボタン連打対策
            Me.Enabled = False
            ' Disabling the form blocks repeated clicks and F1. The Finally block re-enables it on
            ' every path, including early exits.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '// 入力値エラーチェック
            If FncErrCheck() < 0 Then Exit Sub

            '// ここで一覧用のＤＢアクセスを行う
            '// エラーの場合は処理を中断
            FK01_WriteOpeLog("集計", Me.cboTyohyo.Text & ", 対象月: " & Me.txtYm.Text & ", 得意先コード: " & Me.txtTokskCdFr.Text & " ～ " & Me.txtTokskCdTo.Text)

            '// シートの再構成中は画面を隠す
            spdMain.Visible = False

            '// メッセージの表示状態をリセット
            m_frmSyori = New FRM_COM09_001(Me, True, {"ワーク１作成中", "ワーク２作成中", "データ取得中", "データ表示中"})

            ' The progress form lists four steps, which GetZanItiranData and this method advance
            ' with CountUp(2) and CountUp(3). Its cancel button is checked after each DoEvents.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' GetZanItiranData shows its own errors, so this exit leaves strErrInfo empty. Finally
            ' then only restores the form, with no second message and no mode change.
            If GetZanItiranData() < 0 Then Exit Sub
            ' A missing AllData table or one with at most one row is reported as zero results. The
            ' message goes through Finally, which also returns the screen to Init mode.
            If m_ds.Tables("AllData") Is Nothing OrElse m_ds.Tables("AllData").Rows.Count <= 1 Then
                strErrInfo = "集計結果は０件でした。"
                Exit Sub
            End If

            If m_ds.Tables("AllData").Rows.Count <> 0 Then
                '// 一覧の表示
                m_frmSyori.SetBarValue(1, 0, 0)

                ' ShowData rebuilds all group sheets and shows its own errors on failure.
                If ShowData() < 0 Then Exit Sub

                '// 画面に表示
                spdMain.Visible = True

                ' Marks the last step done. DoEvents lets a click on cancel be processed, and a
                ' cancel here sends the screen back to Init mode even though the sheets were
                ' built.
                Call m_frmSyori.CountUp(3)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strErrInfo = "処理を中止しました。"
                    Exit Sub
                End If
                spdMain.ActiveSheet.SetActiveCell(0, 1) '1行目2列目にアクティブセル移動（セルへのフォーカスはシート単位）
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left) ' こちらでアクティブセルへスクロール
                spdMain.ActiveSheet.SetActiveCell(0, 0) '1行1列へ移動（セルへのフォーカスはシート単位）
                ' The first pair scrolls the view to the top-left, and the second leaves the
                ' active cell at row 0, column 0.
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            ' Brings this form to the front and closes the progress form. Clearing m_frmSyori
            ' makes Finally skip its own close.
            FK01_FncToTopGamen(Me.Handle, strErrInfo)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Enters display mode, which enables printing and Excel export.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            Try
                ' The progress form is still set only on a failure path. The inner Try swallows
                ' close errors so re-enabling and the message always happen.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                '// 画面を初期モードに戻す
                SubChangeMode(MyMode.Init)
            End If
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    '   機能      : 入力チェック
    '   返り      : 0=OK, -1=NG
    '   機能説明  : 
    '   備考      :
    '---------------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        ' Only an empty target month is rejected. The month's format is not checked here.
        Dim strErrInfo As String = ""
        Dim intRet As Integer = -255

        Try
            '// 対象月未入力かチェック
            If txtYm.Text.Trim = "" Then
                Me.ActiveControl = txtYm
                strErrInfo = "対象月を指定してください"
            Else
                intRet = 0
                Exit Try
            End If

            '// エラーをセット
            Me.Enabled = True
            ' Re-enables the form before the message, so the user comes back to an enabled screen
            ' with focus on txtYm.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing the text stops Finally from showing the same message a second time. The
            ' function still returns -255.
            strErrInfo = ""
        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        '// 返る
        Return intRet
    End Function


    '---------------------------------------------------------------------------------------
    '   機能      : getデータ
    '   返り      : 0 = 正常終了, -1 = エラー
    '   機能説明  : 表示用データセット取得
    '   備考      : 
    '---------------------------------------------------------------------------------------
    Private Function GetZanItiranData() As Integer
        Dim strErrInfo As String = ""
        Dim intRet As Integer = -255

        Try
            ' 処理条件オブジェクトに値反映
            m_Joken.Tyohyo = Me.cboTyohyo.SelectedIndex
            ' Removes the 年 and 月 characters, so "yyyy年MM月" becomes "yyyyMM". Text typed without
            ' those characters passes unchanged.
            m_Joken.KikanYm = Me.txtYm.Text.Replace("年", "").Replace("月", "")
            m_Joken.TokTanCd = Me.txtTanCd.Text
            ' The office code comes from the selected item's Tag. If no item is selected, the
            ' access throws and the error is reported from Catch.
            m_Joken.TokJigyouCd = CStr(Me.cboJigyou.SelectedItem.Tag)

            m_Joken.TokskCdFr = Me.txtTokskCdFr.Text
            m_Joken.TokskCdTo = Me.txtTokskCdTo.Text

            m_frmSyori.SetBarValue(1, 0, 0)

            ' データアダプタのFill
            If m_ds IsNot Nothing Then
                ' The previous result is disposed before the new DataSet is created, so a repeated
                ' search never mixes old and new tables.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' GetData reports failure through strErrInfo, which Finally shows.
            If GetData(m_ds, strErrInfo) < 0 Then Exit Try

            '一覧表用データ作成完了
            m_frmSyori.CountUp(2)
            ' DoEvents lets a pending cancel click register before the flag is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrInfo = "処理を中止しました。"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function


    '---------------------------------------------------------------------------------------
    '   機能      : 一覧表示処理
    '   返り      : 0=OK, -1=NG
    '   機能説明  : 
    '   備考      :
    '---------------------------------------------------------------------------------------
    Private Function ShowData() As Integer
        Dim strErrInfo As String = ""
        Dim intRet As Integer = -255
        Dim dTable As DataTable
        Dim decWkSyaTotal, decWkZeiTotal As Decimal
        Dim intRowCount As Integer
        Dim decWkCellVal As Decimal
        Dim dr As DataRow
        Dim drPre As DataRow
        Dim viw As FarPoint.Win.Spread.SheetView = Nothing

        Try

            ' With one report kind the tab strip is always visible; with the others it appears
            ' only when more than one sheet exists.
            If m_Joken.Tyohyo = TyohyoSyu.Cd Then
                spdMain.TabStripPolicy = TabStripPolicy.Always
            Else
                spdMain.TabStripPolicy = TabStripPolicy.AsNeeded
            End If

            ' Sheet 0 is made active before the others are removed. The loop runs from the last
            ' index down so removals do not shift the indexes still to visit.
            spdMain.ActiveSheetIndex = 0    'アクティブシートを先頭に
            For intAscStart As Integer = spdMain.Sheets.Count - 1 To 1 Step -1  '2枚目以降を消去 先頭データシートは残す
                spdMain.Sheets.RemoveAt(intAscStart)
            Next

            dTable = m_ds.Tables("AllData")

            intRowCount = 0

            For intCopy As Integer = 0 To dTable.Rows.Count - 1
                dr = dTable.Rows(intCopy)
                drPre = Nothing
                ' drPre stays Nothing on the first row, and the And/AndAlso chain below never
                ' reads it there, because intCopy <> 0 is checked first.
                If intCopy <> 0 Then drPre = dTable.Rows(intCopy - 1)

                ' The first row always opens a sheet. A later row opens a new sheet when GROUP_CD
                ' differs from the previous row, except the last row, which always stays on the
                ' current sheet. Example: rows with groups A, A, B, B, Z give sheets A and B, and
                ' the Z row is appended to sheet B.
                If intCopy = 0 Or (intCopy <> 0 And intCopy <> dTable.Rows.Count - 1 AndAlso CStr(drPre.Item("GROUP_CD")) <> CStr(dr.Item("GROUP_CD"))) Then
                    'シートのコピーとそのシートのセルのコピーを行う

                    '先頭シートをコピーして新規シートビュー作成
                    viw = Nothing
                    ' Serializing sheet 0 to XML and loading it back makes an independent copy
                    ' that carries the named styles, column layout and hidden key columns.
                    viw = FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                            FarPoint.Win.Serializer.GetObjectXml(CType(spdMain.Sheets(0), FarPoint.Win.ISerializeSupport), "CopySheetNormal"), "CopySheetNormal")
                    If viw Is Nothing Then
                        strErrInfo = "シートのコピーに失敗しました"
                        Exit Try
                    End If

                    ' A blank group name is replaced by a single space so the sheet still gets a
                    ' non-empty name.
                    If dr.Item("GROUP_RM").ToString = "" Then
                        viw.SheetName = SpdComm.CheckSameSheetNm(spdMain, " ")
                    Else
                        viw.SheetName = SpdComm.CheckSameSheetNm(spdMain, dr.Item("GROUP_RM").ToString)
                    End If

                    viw.Visible = True
                    spdMain.Sheets.Add(viw)
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                    ' Clears the rows copied from sheet 0, leaving only its layout.
                    spdMain.ActiveSheet.RowCount = 0                        'コピーしたデータを消去
                    ' Pins the last row to the bottom of the view as the sheet grows.
                    spdMain.ActiveSheet.FrozenTrailingRowCount = 1          'シートコピーで集計行も含まれているため
                End If
                With spdMain.ActiveSheet

                    '// 一行追加
                    .AddRows(.RowCount, 1)
                    ' The index of the row just added, which every cell write below uses.
                    intRowCount = .RowCount - 1

                    '書式を設定
                    .Cells(intRowCount, enmCol.SeqskCd_NoDisp, intRowCount, enmCol.TokskRm).StyleName = C_STYLENAME_TEXT
                    ' Styles are applied before any value, so empty rows also show text and
                    ' currency formatting.
                    .Cells(intRowCount, enmCol.Rental, intRowCount, enmCol.Sum_Zeikomi).StyleName = C_STYLENAME_CURRENCY

                    ' 明細用セットする情報
                    decWkSyaTotal = 0
                    ' The totals restart for each row. They are running sums filled by
                    ' Return_UtiwakeKin through ByRef.
                    decWkZeiTotal = 0

                    ' Code and name are written for every row, including rows without sales.
                    .Cells(intRowCount, enmCol.TokskCd).Text = dr.Item("TOKSK_CD").ToString
                    .Cells(intRowCount, enmCol.TokskRm).Text = dr.Item("TOKSK_RM").ToString

                    ' A SIME_YMD containing "_Empty" marks a customer with no sales. Its amount
                    ' cells stay blank and no total-row colouring is applied.
                    If CStr(dr.Item("SIME_YMD")).IndexOf("_Empty") < 0 Then
                        '売上データありの時

                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Rental, dr, decWkSyaTotal)
                        ' Each call returns one amount, with 0 for a null, and adds it to
                        ' decWkSyaTotal. Example: rental 1000, basic fee 500 and the rest null
                        ' give 1000 and 500 in the cells and 1500 in Sum_Zeioff.
                        .Cells(intRowCount, enmCol.Rental).Value = decWkCellVal
                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Kihon, dr, decWkSyaTotal)
                        .Cells(intRowCount, enmCol.Kihon).Value = decWkCellVal
                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Untin, dr, decWkSyaTotal)
                        .Cells(intRowCount, enmCol.Untin).Value = decWkCellVal
                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Nenryo, dr, decWkSyaTotal)
                        .Cells(intRowCount, enmCol.Nenryo).Value = decWkCellVal
                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Hanbai, dr, decWkSyaTotal)
                        .Cells(intRowCount, enmCol.Hanbai).Value = decWkCellVal
                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Seibi, dr, decWkSyaTotal)
                        .Cells(intRowCount, enmCol.Seibi).Value = decWkCellVal
                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Sonota, dr, decWkSyaTotal)
                        .Cells(intRowCount, enmCol.Sonota).Value = decWkCellVal
                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.W_Rental, dr, decWkSyaTotal)
                        .Cells(intRowCount, enmCol.W_Rental).Value = decWkCellVal
                        .Cells(intRowCount, enmCol.Sum_Zeioff).Value = decWkSyaTotal

                        ' Tax goes into its own total so it never enters Sum_Zeioff.
                        decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Zei, dr, decWkZeiTotal)
                        .Cells(intRowCount, enmCol.Sum_Zei).Value = decWkCellVal
                        ' Continuing the example, tax 150 gives a tax-included total of 1500 + 150
                        ' = 1650.
                        .Cells(intRowCount, enmCol.Sum_Zeikomi).Value = decWkSyaTotal + decWkZeiTotal

                        '合計行判定
                        If CInt(dr.Item("GOKEI_ROW_FL")) <> 0 Then
                            ' Flag 1 colours the whole row lavender with blue text. Any other
                            ' nonzero flag uses the shared total-row colours.
                            If CInt(dr.Item("GOKEI_ROW_FL")) = 1 Then
                                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = Color.Lavender
                                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = Color.Blue
                            Else
                                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                            End If
                            ' Flag 3 on a report kind other than TyohyoSyu.Cd pins the last two
                            ' rows instead of one.
                            If m_Joken.Tyohyo <> TyohyoSyu.Cd And CInt(dr.Item("GOKEI_ROW_FL")) = 3 Then
                                .FrozenTrailingRowCount = 2
                            End If
                        End If
                    End If

                End With

            Next
            ' Index 1 is the first group sheet, since sheet 0 is the hidden template.
            spdMain.ActiveSheetIndex = 1   'アクティブシートを2枚目に 先頭データシートは見えないため

            '// 一覧画面の表示モードに設定
            Call SubChangeMode(MyMode.Hyoji)

            '// 返る
            intRet = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    '---------------------------------------------------------------------------------------
    '   機能      : 画面モード制御   
    '   返り      : なし
    '   機能説明  :
    '   備考      :
    '---------------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrInfo As String = ""

        Try
            ' Each mode sets the function keys explicitly. A later mode therefore never depends on
            ' the state a previous mode left behind.
            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False

                    '// ファンクションボタン可不可設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '//初期モード
                    Me.pnl1.Visible = True

                    '// ファンクションボタン可不可設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' Only printing and Excel export become available, and only in this mode.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    '// 一覧を表示
                    spdMain.Visible = True

                    ' Focus moves to the list so the keyboard acts on the sheet right after a
                    ' search.
                    Me.ActiveControl = spdMain

                Case Else
                    ' An unlisted mode is reported by value here.
                    strErrInfo = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            '// モード変更
            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    '   機能      : F5ボタン処理なし   
    '   返り      : なし
    '   機能説明  :
    '   備考      :
    '---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能      : F6ボタン処理なし   
    '   返り      : なし
    '   機能説明  :
    '   備考      :
    '---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
    End Sub


    '---------------------------------------------------------------------------------------
    '   機能      : F8ボタン処理なし   
    '   返り      : なし
    '   機能説明  :
    '   備考      :
    '---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能      : F9ボタン処理なし   
    '   返り      : なし
    '   機能説明  :
    '   備考      :
    '---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能      : F10ボタン処理　印刷
    '   返り      : なし
    '   機能説明  : XlsReportによる印刷処理
    '   備考      :
    '---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()

        Dim strErrInfo As String = ""

        Try
            ' Disabled during printing, and re-enabled in Finally on every path.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", Me.cboTyohyo.Text & ", 対象月: " & Me.txtYm.Text & ", 得意先コード: " & Me.txtTokskCdFr.Text & " ～ " & Me.txtTokskCdTo.Text)

            Dim strZenkaiPrnt As String = ""        '前回のプリンタ名
            Dim bolWanPrinterNow As Boolean = False
            Dim strWanPrinterNowNm As String = ""
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrnt)
            '使用するプリンタ
            Dim strPrintNm As String = ""
            ' The printer last used, read from the ini file, is passed to Com02_CheckWanPrinter.
            ' An empty result falls back to the name it returns in strWanPrinterNowNm.
            strPrintNm = Com02_CheckWanPrinter(strZenkaiPrnt, strWanPrinterNowNm, bolWanPrinterNow)
            If strPrintNm = "" Then strPrintNm = strWanPrinterNowNm
            ' Having no printer stops the run only for direct printing; preview still opens
            ' without one.
            If chkPreview.Checked = False And strPrintNm = "" Then
                MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                Exit Sub
            End If

            '// デフォルトプリンターの設定
            FK01_SetDefaultPrinter(strPrintNm)

            '印刷処理
            If PrintCommon(False, strErrInfo) < 0 Then Exit Sub

            ' The chosen printer is made the system default before PrintCommon, and Finally
            ' restores gstrDefaultPrinterNm whether printing succeeded or not.
            Dim frmPrv As New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\売上内訳表", strPrintNm, True)
            frmPrv.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            ' The preview form takes the document XlsxReport1 built under the sheet name, then
            ' either shows it or prints it directly.
            If chkPreview.Checked Then
                frmPrv.ShowDialog(Me)
            Else
                frmPrv.PrintDirect()
            End If
            frmPrv.Dispose()
            frmPrv = Nothing

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            '// デフォルトプリンターの設定を印刷前に戻す
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' PrintCommon leaves the progress form open when it fails, so it is closed here.
                ' Errors from closing are ignored.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '---------------------------------------------------------------------------------------
    '   機能      : F11ボタン処理　エクセル
    '   返り      : なし
    '   機能説明  : XlsReportを介さずスプレッドをコピーする
    '   備考      :
    '---------------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
        Dim strErrInfo As String = ""

        Try
            ' Only the active sheet's row count is checked, so an empty active group sheet blocks
            ' export even when other sheets hold rows.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrInfo = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '// ログ記録
            FK01_WriteOpeLog("エクセル", Me.cboTyohyo.Text & ", 対象月: " & Me.txtYm.Text & ", 得意先コード: " & Me.txtTokskCdFr.Text & " ～ " & Me.txtTokskCdTo.Text)

            '// 印刷条件編集
            m_prtJoken.Length = 0
            ' The condition text is written on two lines, unlike the single line PrintCommon
            ' builds for the printed header.
            m_prtJoken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("得意先の事業所: " & cboJigyou.Text & " " & "得意先の担当者: " & lblTanRm.Text)

            '// エクセル出力
            SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strErrInfo)
        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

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
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region

#Region "共通処理"

    '---------------------------------------------------------------------------------------
    '   機能      : 印刷処理 「Excel・印刷」
    '   返り      : 0 = 正常終了, -1 = エラー
    '   機能説明  : 
    '   備考      : エクセルと印刷処理の分岐、XlsReport開始処理
    '---------------------------------------------------------------------------------------
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 only after PrintData succeeds. Errors come back through PO_ErrMsg and are not
        ' shown here, so the caller must show them.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The template must exist under gstrXlsDirNm before anything is started. A missing
            ' file returns -255 with the full path in the message.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '// 処理開始
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' The progress form has a single step. PrintData resets its bar to the number of data
            ' rows.
            m_frmSyori.SetBarValue(1, 0, 0)


            '印刷条件設定
            m_prtJoken.Length = 0                                               '印刷条件初期化
            ' The condition text ends up in the "**条件" cell of every page header.
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")                  '帳票選択
            m_prtJoken.Append("得意先の事業所: " & cboJigyou.Text & " " & "得意先の担当者" & lblTanRm.Text)

            '// レイアウト情報
            m_Design_StartRow = C_DSN_START_ROW
            ' The layout constants are copied into fields so KaiPage and PrintKeisen share one set
            ' of values during the run.
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM

            '// 印刷する
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            '// 最前面画面処理
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            '処理終了
            m_frmSyori.Close()
            ' Clearing the field tells the callers' Finally blocks that nothing is left to close.
            m_frmSyori = Nothing

            intRet = 0
        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        End Try

        '// 返る
        Return intRet
    End Function

    '---------------------------------------------------------------------------------------
    '   機能      : PrintData XlsReport印刷フォーマットとＤＢデータを制御し印刷。
    '   返り      : 0=OK, -1=NG
    '   機能説明  :
    '   備考      :
    '---------------------------------------------------------------------------------------
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrInfo As String = ""
        Dim intRet As Integer = -255
        Dim dTable As DataTable
        Dim intRowCount As Integer
        Dim decWkSyaTotal, decWkZeiTotal As Decimal
        Dim decWkCellVal As Decimal

        Dim rpt As AdvanceSoftware.VBReport.CellReport

        Try
            ' Rows come from the last search's AllData table, in the same order ShowData used.
            dTable = m_ds.Tables("AllData")
            rpt = XlsxReport1

            ' The bar's range is the row count, and each loop pass advances it by one.
            m_frmSyori.SetBarValue(dTable.Rows.Count, 0, 0)

            '// エクセルテンプレートの指定
            rpt.FileName = gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm

            ' Opens the report for writing with the template set above, then starts the first page
            ' on the design sheet.
            rpt.Report.Start(AdvanceSoftware.VBReport.ReportMode.Write, C_XLS_SHEET_NM)
            rpt.Report.File()

            rpt.Page.Start(Me.m_Design_ShtNm, "1")

            '1ページ目の繰返し行設定
            rpt.Page.Repeat(1, m_Design_PageRow)

            'ページ設定
            rpt.Cell("**対象月", 0, 0).Value = CObj(txtYm.Text & "分")
            rpt.Cell("**会社コード", 0, 0).Value = CObj(gstrKaiCd)
            rpt.Cell("**会社略名", 0, 0).Value = CObj(gstrKaiRyk)
            rpt.Cell("**条件", 0, 0).Value = CObj(m_prtJoken)
            rpt.Cell("**作成日", 0, 0).Value = CObj(Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成")

            ' The first page header takes its group from the first data row. Later headers get
            ' theirs from KaiPage.
            rpt.Cell("**グループコード", 0, 0).Value = dTable.Rows(0).Item("GROUP_CD")
            rpt.Cell("**グループ略名", 0, 0).Value = dTable.Rows(0).Item("GROUP_RM")

            ' Only an Excel run fills the sheet-name cell, so each group's sheet is named after
            ' the group.
            If PI_ForExcel Then rpt.Cell("**エクセル出力時改シート名", 0, 0).Value = dTable.Rows(0).Item("GROUP_RM")

            ' Starts the first page with no rows written.
            m_xlsOutRowCount = 0
            For intReport As Integer = 0 To dTable.Rows.Count - 1
                decWkSyaTotal = 0
                decWkZeiTotal = 0

                Dim dr As DataRow = dTable.Rows(intReport)
                Dim drPre As DataRow = Nothing
                ' Mirrors ShowData's rule: a group change on any row but the first and last forces
                ' a new page, with the sheet name replaced for Excel. Every other row lets KaiPage
                ' break only when the page is full.
                If intReport <> 0 Then drPre = dTable.Rows(intReport - 1)

                '2行目以降で最終行以外でグループが変わった場合
                If intReport <> 0 And intReport <> dTable.Rows.Count - 1 AndAlso CStr(drPre.Item("GROUP_CD")) <> CStr(dr.Item("GROUP_CD")) Then
                    'グループ変更
                    KaiPage(dr.Item("GROUP_CD"), dr.Item("GROUP_RM"), True, PI_ForExcel)
                Else
                    '同じグループ
                    '改頁
                    KaiPage(dr.Item("GROUP_CD"), dr.Item("GROUP_RM"), False, False)
                End If
                'スプレッドとES共通の行カウント変数
                intRowCount = m_xlsOutRowCount

                ' The number format is set for every row, including rows without sales.
                rpt.Cell("**レンタル", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**基本料", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**運賃", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**燃料", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**販売", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**整備", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**その他", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**Wレンタル", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**税抜売上", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**消費税", 0, intRowCount).Attr.Format = "#,##0"
                rpt.Cell("**税込売上", 0, intRowCount).Attr.Format = "#,##0"

                rpt.Cell("**得意先コード", 0, intRowCount).Value = dr.Item("TOKSK_CD")
                rpt.Cell("**得意先略名", 0, intRowCount).Value = dr.Item("TOKSK_RM")

                ' Rows marked "_Empty" get only code and name, while their borders are still drawn
                ' below.
                If CStr(dr.Item("SIME_YMD")).IndexOf("_Empty") < 0 Then
                    '最終月に売上があった場合
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Rental, dr, decWkSyaTotal)
                    rpt.Cell("**レンタル", 0, intRowCount).Value = decWkCellVal
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Kihon, dr, decWkSyaTotal)
                    rpt.Cell("**基本料", 0, intRowCount).Value = decWkCellVal
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Untin, dr, decWkSyaTotal)
                    rpt.Cell("**運賃", 0, intRowCount).Value = decWkCellVal
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Nenryo, dr, decWkSyaTotal)
                    rpt.Cell("**燃料", 0, intRowCount).Value = decWkCellVal
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Hanbai, dr, decWkSyaTotal)
                    rpt.Cell("**販売", 0, intRowCount).Value = decWkCellVal
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Seibi, dr, decWkSyaTotal)
                    rpt.Cell("**整備", 0, intRowCount).Value = decWkCellVal
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Sonota, dr, decWkSyaTotal)
                    rpt.Cell("**その他", 0, intRowCount).Value = decWkCellVal
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.W_Rental, dr, decWkSyaTotal)
                    rpt.Cell("**Wレンタル", 0, intRowCount).Value = decWkCellVal


                    ' The same running totals as ShowData, so printed and on-screen totals match
                    ' for each row.
                    rpt.Cell("**税抜売上", 0, intRowCount).Value = decWkSyaTotal

                    '消費税を履歴から集計
                    decWkCellVal = Return_UtiwakeKin(UtiwakeItem.Zei, dr, decWkZeiTotal)
                    rpt.Cell("**消費税", 0, intRowCount).Value = decWkCellVal

                    ' For a nonzero GOKEI_ROW_FL, the cells from column 1 to m_Design_Cols of this
                    ' record's rows are then set bold.
                    rpt.Cell("**税込売上", 0, intRowCount).Value = decWkSyaTotal + decWkZeiTotal


                    '合計行判定

                    If CInt(dr.Item("GOKEI_ROW_FL")) <> 0 Then

                        '合計行は太字体
                        rpt.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, _
                                m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                    End If

                End If

                '罫線描画
                If PrintKeisen() < 0 Then Exit Try
                '次行へ
                m_xlsOutRowCount += m_Design_Rows

                '進捗表示更新
                Call m_frmSyori.CountUp(0)
                ' Borders are drawn and m_xlsOutRowCount advanced before this point. DoEvents lets
                ' a cancel click register, and a cancel leaves the loop with an error message.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strErrInfo = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Closes the page and the report so the preview or export can fetch the document.
            rpt.Page.End()
            rpt.Report.End()

            rpt = Nothing

            intRet = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            Try
                ' Ending again in Finally closes the report even after an early exit or exception.
                ' Any exception from these calls is ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function


    '現在のレポート出力リストの行数(m_xlsOutRowCount)がデザインページの末端レコードの位置かどうか調べ、
    '    かつデザインに描画するレコード数がデザインのページの末端にきちんと収まるかどうかの状態により改頁する
    '---------------------------------------------------------------------------------------
    '   機能      : 改頁処理「印刷」
    '   返り      : True = 改頁処理を行った 
    '   機能説明  : Report開始時点での行数(m_xlsOutRowCount)、デザイン（XlsReport）での行開始位置（m_Design_StartRow）、デザイン
    '             : （XlsReport）での行数(m_Design_Rows)
    '   備考      : 行数(m_xlsOutRowCount)を参照し改頁位置かどうか判定する
    '---------------------------------------------------------------------------------------
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        '帳票単位行数変数(m_xlsOutRowCount)とデザイン定数行数(m_Design_Rows)とデザイン配置定数行開始位置(m_Design_StartRow)
        'を比較し、改頁する
        Dim rpt As AdvanceSoftware.VBReport.CellReport

        ' Returns True only when a new page was started.
        Dim bolRet As Boolean = False

        ' The template row the next record would start on. Example: with 32 rows written, 32 + 8 =
        ' 40, which reaches m_Design_PageRow and forces a break; with 31 rows, 39 does not.
        Dim iKaiIdxRow As Integer = m_xlsOutRowCount + m_Design_StartRow

        rpt = XlsxReport1

        If PI_MustKaiPage = True Or iKaiIdxRow >= m_Design_PageRow Or _
                                            (iKaiIdxRow + (m_Design_Rows - 1)) > m_Design_PageRow Then
            'レポートを続ける
            rpt.Page.Next(True)

            ' Each new page repeats the template rows and refills the same header cells as the
            ' first page in PrintData.
            rpt.Page.Repeat(1, m_Design_PageRow)

            'ページ設定
            rpt.Cell("**対象月", 0, 0).Value = CObj(txtYm.Text & "分")
            rpt.Cell("**会社コード", 0, 0).Value = CObj(gstrKaiCd)
            rpt.Cell("**会社略名", 0, 0).Value = CObj(gstrKaiRyk)
            rpt.Cell("**条件", 0, 0).Value = CObj(m_prtJoken)
            rpt.Cell("**作成日", 0, 0).Value = CObj(Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成")


            ' The header shows the group passed in. For a forced break this is the new row's
            ' group.
            rpt.Cell("**グループコード", 0, 0).Value = PI_GroupCd
            rpt.Cell("**グループ略名", 0, 0).Value = PI_GroupRm

            If PI_ReplaceKaiSheetNm Then rpt.Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm

            ' The next record goes on the first detail row of the new page.
            m_xlsOutRowCount = 0

            bolRet = True
        End If

        rpt = Nothing

        Return bolRet

    End Function


    '---------------------------------------------------------------------------------------
    '   機能      : PrintKeisen　印刷罫線処理「印刷」
    '   返り      : 0=OK, -1=NG
    '   機能説明  :印刷罫線処理
    '   備考      :
    '---------------------------------------------------------------------------------------
    Private Function PrintKeisen() As Integer
        Dim strErrInfo As String = ""
        Dim intRet As Integer = -255

        Try
            ' All borders are drawn on the record at row m_Design_StartRow + m_xlsOutRowCount - 1,
            ' from column 1 to m_Design_Cols. Example: the first record on a page (count 0) covers
            ' row 7, columns 1 to 13.
            With XlsxReport1
                '線描画
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, _
                        m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight( _
                    AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

                '線描画
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, _
                        m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineTop( _
                    AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

                '線描画
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), _
                        m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineBottom( _
                    AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

                '線描画
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, _
                        1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineLeft( _
                    AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

                '線描画
                .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, _
                        m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight( _
                    AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
            End With

            intRet = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name
        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function
#End Region

#Region "VBReportイベント"

    '---------------------------------------------------------------------------------------
    '   機能      : VBReportError用のイベント          
    '   返り      : なし
    '   機能説明  :
    '   備考      :
    '---------------------------------------------------------------------------------------
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors are passed to the shared Com02_JudgeVBReportError handler together with
        ' the report object.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
#End Region

#Region "ＩＮＩファイル処理"

    '---------------------------------------------------------------------------------------
    '   機能      : iniファイル読込処理      「未使用」
    '   返り      :
    '   機能説明  :
    '   備考      : 
    '---------------------------------------------------------------------------------------
    Private Function ReadIni() As Integer
        Dim strErrInfo As String = ""
        Dim intRet As Integer = -255

        Try
            '// 返る
            intRet = 0

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name
        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function
    '---------------------------------------------------------------------------------------
    '   機能      : iniファイル書込処理      「閉じる時」
    '   返り      :
    '   機能説明  :
    '   備考      : 
    '---------------------------------------------------------------------------------------
    Private Function WriteIni() As Integer
        Dim strErrInfo As String = ""
        Dim intRet As Integer = -255

        Try
            '// 返る
            intRet = 0
        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace()

            ' スタックトレース先頭（自分の処理を呼び出した処理）のフレームを取得 
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name
        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

#End Region

#Region "共通ユーティリティ"

    ''' <summary>
    ''' Reads the column that m_ColNm gives for the item index, returns its amount, and adds it to
    ''' the caller's running total through ByRef.
    ''' </summary>
    Private Function Return_UtiwakeKin(ByVal PI_UtiIdx As UtiwakeItem, ByRef PI_dr As DataRow, ByRef PI_rowTotal As Decimal) As Decimal
        Dim decRet As Decimal = 0

        ' A DBNull counts as 0, so a missing amount leaves the running total unchanged.
        If IsDBNull(PI_dr.Item(m_ColNm(PI_UtiIdx))) = False Then
            decRet = CType(PI_dr.Item(m_ColNm(PI_UtiIdx)), Decimal)
        End If
        ' The total grows even when the returned amount is 0, so callers must reset it before each
        ' row.
        PI_rowTotal += decRet

        Return decRet
    End Function

#End Region

End Class
