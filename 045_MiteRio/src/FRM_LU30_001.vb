Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

''' <summary>
''' Shows per-customer opening balance, sales, receipts and closing balance, with one spread sheet
''' per GROUP_CD, and prints or exports the result. The constructor and ReadIni load window geometry
''' and conditions from the ini file into the controls and the shared m_Joken, and FormClosing with
''' WriteIni saves them back. A search copies the screen conditions into m_Joken, builds work
''' tables, fills m_ds through MDL_LU30_001.GetData, then clones hidden template sheet 0 or 1 for
''' each group. F10 prints from that same m_ds through an Excel template, so a search must run
''' first, while F11 exports the spread. Double-clicking a row starts the ledger program for that
''' customer.
''' </summary>
Public Class FRM_LU30_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Style names registered on the spread in SetSpdDefine. ShowData assigns them per cell by
    ''' these names.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    Private Const C_COLWIDTH_GRPCD As Integer = 60
    Private Const C_COLWIDTH_GRPRM As Integer = 90
    Private Const C_COLWIDTH_TOKSKCD As Integer = 115
    ''' <summary>
    ''' Program ID of the customer ledger. New uses it for the launch-permission check, the
    ''' double-click handler for the running-instance check and registration, and ReadPgHandle for
    ''' the window-handle lookup.
    ''' </summary>
    Private Const C_URIDAI_PGID As String = "LU31"
    ''' <summary>
    ''' Executable file name of the ledger. New joins it to FK01.gstrExeDirNm into m_exePath_Uridai,
    ''' which Process.Start runs on a double-click.
    ''' </summary>
    Private Const C_URIDAI_EXENAME As String = "FkHb_LU31.exe"
    ''' <summary>
    ''' Besides being the normal-layout page sheet, this text is the caption of every message box on
    ''' the form, the sheet name given to Report.Start, the preview title and the name passed to the
    ''' Excel export.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_NOR As String = "売掛残高一覧表"   '帳票シート名
    ''' <summary>
    ''' Page sheet of the template used in place of the normal one when m_Joken.DenkuSyosai is True.
    ''' PrintCommon copies it into m_Design_ShtNm.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SYO As String = "売掛残高一覧表_伝区別詳細"   '帳票シート名  
    ''' <summary>
    ''' Row geometry of the Excel template. Changing the template means changing these, because the
    ''' page-break and border arithmetic depends on them.
    ''' </summary>
    Private Const C_DSN_NOR_START_ROW As Integer = 9  '通常 エクセル雛形開始行
    ''' <summary>
    ''' Template rows that one normal record occupies. PrintData advances m_xlsOutRowCount by this
    ''' after each record.
    ''' </summary>
    Private Const C_DSN_NOR_ROWS As Integer = 1        '通常 エクセル雛形出力行数
    ''' <summary>
    ''' Normal layout width in template columns. PrintKeisen borders and the bold total rows span
    ''' columns 1 to this value.
    ''' </summary>
    Private Const C_DSN_NOR_COLS As Integer = 12     '通常 エクセル雛形出力列

    ''' <summary>
    ''' Last usable template row of a normal page. KaiPage starts a new page once the next record's
    ''' row would reach it, and Page.Repeat copies rows 1 to this value for each page.
    ''' </summary>
    Private Const C_DSN_NOR_PAGEROW As Integer = 34    '       エクセル雛形改ページ行

    ''' <summary>
    ''' First template row of the detail layout, one row lower than the normal layout.
    ''' </summary>
    Private Const C_DSN_SYO_START_ROW As Integer = 10     '詳細 エクセル雛形開始行    

    ''' <summary>
    ''' Each detail record spans two template rows, so KaiPage also checks that the second row still
    ''' fits above the page row.
    ''' </summary>
    Private Const C_DSN_SYO_ROWS As Integer = 2       '詳細 エクセル雛形出力行数
    ''' <summary>
    ''' Detail layout width used for borders and bold rows. It is one column narrower than the
    ''' normal width of 12.
    ''' </summary>
    Private Const C_DSN_SYO_COLS As Integer = 11      '詳細 エクセル雛形出力列数
    ''' <summary>
    ''' Last usable row of a detail page, repeated by Page.Repeat for each page.
    ''' </summary>
    Private Const C_DSN_SYO_PAGEROW As Integer = 42    '       エクセル雛形改ページ行

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"  '変換マクロが書いてあるエクセルファイル名
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport" '変換マクロ名

    ''' <summary>
    ''' Screen mode set by SubChangeMode. Only Hyoji enables print and Excel.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0         '初期処理エラー
        Init = 1            '初期処理後
        Hyoji = 2           '表示中
    End Enum

    '列指標・通常
    Private Enum enmCol_N
        ''' <summary>
        ''' Column indexes of the normal spread template sheet. Indexes 7 to 12 are the receipt
        ''' columns that SetSpdDefine shades and ShowData_Normal fills with the sign reversed, and
        ''' index 11 is hidden on every search.
        ''' </summary>
        SeqskCd_NoDisp = 0
        TokskCd = 1
        TokskRm = 2
        Zan_Start = 3
        Uri_Nuki = 4
        Uri_Zei = 5
        Uri_Gokei = 6
        Nyu_Genyokin = 7
        Nyu_Tegata = 8
        Nyu_Nebiki = 9
        Nyu_Sousai = 10
        Nyu_Kesikomi = 11
        Nyu_Gokei = 12
        Zan_End = 13
        ListEnd = 14
    End Enum

    '列指標・詳細
    Private Enum enmCol_S
        ''' <summary>
        ''' Column indexes of the detail spread template sheet. Indexes 10 to 18 are receipt columns
        ''' shaded light blue and filled with the sign reversed, and index 17 is hidden on every
        ''' search.
        ''' </summary>
        SeqskCd_NoDisp = 0
        TokskCd = 1
        TokskRm = 2
        Zan_Start = 3
        Uri_Uriage = 4
        Uri_Henpin = 5
        Uri_Nebiki = 6
        Uri_Keihi = 7
        Uri_Zei = 8
        Uri_Gokei = 9
        Nyk_Genyokin = 10
        Nyk_Kogitte = 11
        Nyk_Furikomi = 12
        Nyk_Tesuuryo = 13
        Nyk_Gegata = 14
        Nyk_Nebiki = 15
        Nyk_Sousai = 16
        Nyu_Kesikomi = 17
        Nyk_Gokei = 18
        Zan_End = 19
        ListEnd = 20
    End Enum

    ''' <summary>
    ''' Indexes of the two hidden template sheets. Group sheets start at Syosai + 1.
    ''' </summary>
    Private Enum enmSht As Integer
        Normal = 0
        Syosai = 1
    End Enum

    ''' <summary>
    ''' Holds the last mode passed to SubChangeMode, including a value it rejected.
    ''' </summary>
    Private m_mode As MyMode    '画面モード

    ''' <summary>
    ''' Result of the latest search. GetZanItiranData disposes and replaces it. The display methods
    ''' and PrintData read Tables(0), whose rows must carry GROUP_CD, GROUP_RM, SEQSK_CD, the amount
    ''' columns and SORT_KEY2.
    ''' </summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' Column that the double-click handler reads the customer code from. btnSearch_Click sets it
    ''' to index 0 of whichever layout was drawn.
    ''' </summary>
    Private m_colSeqskCd As Integer  '請求先コード列

    ''' <summary>
    ''' Permission level for the ledger, returned by FK01_GetKengen in New and tested with
    ''' FK01_Kengen_CanUse on each double-click.
    ''' </summary>
    Private m_nKyokaKbn_Uridai As Integer
    ''' <summary>
    ''' Full path of the ledger executable, built once in New.
    ''' </summary>
    Private m_exePath_Uridai As String

    ''' <summary>
    ''' Condition text reused by PrintCommon and SubF11Syori. Each clears it with Length = 0 before
    ''' appending, so neither sees the other's content.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder
    ''' <summary>
    ''' Number of template rows already written on the current page. PrintData zeroes it before the
    ''' first record, KaiPage zeroes it on each new page, and PrintData adds m_Design_Rows after
    ''' each record.
    ''' </summary>
    Private m_xlsOutRowCount As Integer    'エクセル出力行数


    ''' <summary>
    ''' Template file name, composed in New from the program ID and program name. PrintCommon checks
    ''' that it exists under FK01.gstrXlsDirNm before printing.
    ''' </summary>
    Public m_ExcelTemplateNm As String


    'エクセルデザイン
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String


    ''' <summary>
    ''' Restores window geometry, the preview choice and the period-method choices from the ini
    ''' file, reads the saved conditions, defines the spread, checks ledger permission and fills
    ''' default input values. Messages collected in strSyori are shown in the Finally block.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strSyori As String = ""      'エラーメッセージ出力文字列
        ' Scratch buffer that receives each ini value in turn. Each size or position read tests
        ' both return code 0 and a non-empty value, so a failed read leaves that property as
        ' designed.
        Dim strWk As String = ""


        Try

            ' The window caption copies the title label's text.
            Me.Text = Me.lblFrmTitle.Text

            ' The input panel stays hidden until Load calls SubChangeMode(Init). After an
            ' initialization error it stays hidden.
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            ' The window state is compared with the same CType conversion that FormClosing writes.
            ' When the saved state is minimized, neither size nor position is restored.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And strWk <> "" Then
                If strWk = CType(FormWindowState.Maximized, String) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk = CType(FormWindowState.Minimized, String) Then
                Else
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And strWk <> "" Then
                        ' A non-numeric saved value makes CType throw. The Catch reports it and
                        ' sets DialogResult to Abort, and none of the later setup runs.
                        Me.Width = CType(strWk, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And strWk <> "" Then
                        Me.Height = CType(strWk, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And strWk <> "" Then
                        Me.Top = CType(strWk, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And strWk <> "" Then
                        Me.Left = CType(strWk, Integer)
                    End If
                End If
            End If

            ' A missing key or any value but "0" turns preview on.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWk) = 0 And strWk = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' Only "0" selects the billing cutoff date. A missing key selects the slip date, which
            ' overrides the designer default.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Uri", strWk) = 0 And strWk = "0" Then
                radSimeKikan_Uri.Checked = True
            Else
                radUriKikan_Uri.Checked = True
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Nyu", strWk) = 0 And strWk = "0" Then
                radSimeKikan_Nyu.Checked = True
            Else
                radUriKikan_Nyu.Checked = True
            End If

            '条件集合変数初期化
            m_Joken.Initialize()

            'iniファイルより 条件集合変数にセット
            Call ReadIni()


            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' The three SendToBack calls fix the z-order of pnl1, pnlFoot and pnlTitle. WinForms
            ' docking uses that order to decide which panel takes its space first, so changing the
            ' order changes the layout.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' The spread is hidden and docked to fill. btnSearch_Click and SubChangeMode(Hyoji)
            ' make it visible once data is drawn.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'スプレッド定義
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine shows its own message. strSyori stays empty, so DialogResult is not
                ' set to Abort and the rest of the setup is skipped.
                Exit Sub
            End If


            '得意先元帳の起動権限を確認する
            If FK01.FK01_GetKengen(C_URIDAI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Uridai, strSyori) <> 0 Then
                ' FK01_GetKengen leaves its message in strSyori on failure. Exit Sub still runs
                ' the Finally block, which shows the message and sets Abort.
                Exit Sub
            End If
            ' m_exePath_Uridai is the ledger path that the double-click handler starts.
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_Uridai)

            ' The first report type is selected. GetZanItiranData stores SelectedIndex in
            ' m_Joken.Tyohyo, so the item order must follow the TyohyoSyu values.
            cboTyohyo.SelectedIndex = 0

            ' The start date is the first of the current month as yyyyMM01. The end date is that
            ' same month with day 99, passed to Com06_99toDD.
            txtKikanFr.Text = Now().ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            txtSeqskCdFr.Text = ""
            txtSeqskCdFr.CdCheck()

            txtSeqskCdTo.Text = ""
            txtSeqskCdTo.CdCheck()

            '事業所コンボのセット
            FK04.FK04_SetCombo_Jigyou(True, strSyori, cboJigyou)
            'iniファイルより読み込んだ条件集合変数をコントロールに設定していく
            With m_Joken
                ' Selects the office item matching m_Joken.TokJigyouCd as left by
                ' m_Joken.Initialize and ReadIni. ReadIni itself reads no office key.
                FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.TokJigyouCd, True, -1, 0)

                ' An ini value of 0 selects the first tax-display item. Any other value selects
                ' the second.
                If m_Joken.ZeiSyutuHou = 0 Then
                    ' ZeiSyutuHou comes from ReadIni, and WriteIni stored it from this combo's
                    ' SelectedIndex, so the saved index maps straight back.
                    cboZeiSyutuHou.SelectedIndex = 0
                Else
                    cboZeiSyutuHou.SelectedIndex = 1
                End If

            End With

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            ' StackTrace(0) frame 0 is this method, so the message names this class and method
            ' rather than the method that threw. Every Catch on the form builds its message this
            ' way.
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

        Finally
            If strSyori <> "" Then
                ' C_XLS_SHEET_NM_NOR is the message box caption here and throughout the form.
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' DialogResult is set to Abort whenever strSyori holds a message at this point.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers the program as active with this window handle, wires the function-key shortcuts
    ''' and enters Init mode. A failure reported in strSyori, or an exception, leaves the form in
    ''' InitErr mode.
    ''' </summary>
    Private Sub FRM_LU30_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strSyori As String = ""      'エラーメッセージ出力文字列


        Try

            ' A negative return ends the load. If the call left a message in strSyori, the Finally
            ' block shows it and switches to InitErr.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strSyori) < 0 Then
                Exit Sub
            End If

            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)
            ' Init mode shows the input panel and keeps F5 to F11 unusable until a search
            ' succeeds.
            Call SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Logs the close and saves the window geometry, the preview choice, the period-method choices
    ''' and, through WriteIni, the remaining conditions. It uses the same keys and values that New
    ''' and ReadIni read.
    ''' </summary>
    Private Sub FRM_LU30_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01.FK01_WriteOpeLog("終了", "")

        ' Window state, size and position are saved on every close, even after an initialization
        ' error.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The window state is saved as the enum converted to text.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        ' Size and position come from RestoreBounds when the window is maximized or minimized, so
        ' the ini keeps the normal-window rectangle that New applies.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(rctBounds.Width, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(rctBounds.Height, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(rctBounds.Top, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(rctBounds.Left, String))

        ' Preview is written as 1 or 0. New turns preview off only for 0.
        If Me.chkPreview.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' 0 stands for the billing cutoff option and 1 for the slip date option, matching how New
        ' reads Simekikan_Uri and Simekikan_Nyu.
        If Me.radSimeKikan_Uri.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Uri", "0")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Uri", "1")
        End If

        If Me.radSimeKikan_Nyu.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Nyu", "0")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Nyu", "1")
        End If

        '集計条件 を iniファイルに書き込む

        Call WriteIni()

    End Sub

    ''' <summary>
    ''' KeyPreview lets the form see keys before the focused control does. Enter on the preview box
    ''' moves focus, F1 searches, and other keys pass through untouched.
    ''' </summary>
    Private Sub FRM_LU30_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys go to an open dropdown first, and are ignored while the form is disabled during
        ' processing.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If
        If Me.Enabled = False Then
            Exit Sub
        End If

        ' KeyPreview=True により全てのキーを横取りする
        Select Case e.KeyCode
            Case Keys.Enter
                Dim strName As String = Me.ActiveControl.Name
                ' Enter on the preview check box moves focus on by hand instead of toggling it.
                If strName = "chkPreview" Then
                    e.Handled = True
                    ' The arguments mean forward, tab stops only, nested controls included, and
                    ' wrap around.
                    Me.SelectNextControl(Me.chkPreview, True, True, True, True)
                End If
            Case Keys.F1
                ' F1 runs the same search as the button.
                e.Handled = True
                ' Passing Nothing works because btnSearch_Click does not use sender or e.
                Call Me.btnSearch_Click(Nothing, Nothing)


        End Select

    End Sub

    ''' <summary>
    ''' Sets reference style, operation mode and hidden row headers on both template sheets,
    ''' registers the named styles ShowData uses, shades the receipt headers and hides the templates
    ''' and their code columns. Returns 0 on success, or FK01.FUNCTION_ERROR after showing a
    ''' message.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strSyori As String = ""                        'エラーメッセージ出力文字列
        Dim intRtn As Integer = FK01.FUNCTION_ERROR

        Try

            spdMain.TabStripPlacement = CType(1, TabStripPlacement)

            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)

            Dim i As Integer
            ' Indexes 0 and 1 are the two designer template sheets. Group sheets cloned later
            ' inherit these settings.
            For i = 0 To 1

                spdMain.Sheets(i).ReferenceStyle = ReferenceStyle.R1C1
                spdMain.Sheets(i).OperationMode = OperationMode.Normal
                spdMain.Sheets(i).RowHeader.Visible = False

            Next i

            ' NamedStyle定義
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strSyori, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Bottom, "") <> 0 Then
                ' AddNamedStyle_* fills strSyori on failure. GoTo leaves through the Finally
                ' block, which shows it.
                GoTo Exit_Function
            End If
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strSyori, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Bottom, "") <> 0 Then
                GoTo Exit_Function
            End If
            ' The currency style accepts values from -99999999999999 to 99999999999999 with no
            ' decimals.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strSyori, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Bottom, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                GoTo Exit_Function
            End If

            ' 入金列のヘッダ色を変更する
            Dim j As Integer
            ' Receipt headers in columns 7 to 12 (normal) and 10 to 18 (detail) get the light blue
            ' background.
            j = enmCol_N.Nyu_Genyokin
            ' Do ... Loop Until tests after the body, so columns 7 through 12 are shaded and the
            ' loop stops once j reaches 13.
            Do

                spdMain.Sheets(enmSht.Normal).ColumnHeader.Columns(j).BackColor = FK01.gcolorLightBlue
                j += 1

            Loop Until j > enmCol_N.Nyu_Gokei


            ' Same loop for the detail sheet: columns 10 through 18 are shaded, and the loop ends
            ' when j becomes 19.
            j = enmCol_S.Nyk_Genyokin
            Do

                spdMain.Sheets(enmSht.Syosai).ColumnHeader.Columns(j).BackColor = FK01.gcolorLightBlue
                j += 1
            Loop Until j > enmCol_S.Nyk_Gokei

            ' Both designer sheets are hidden and kept only as templates for the group sheets.
            spdMain.Sheets(enmSht.Normal).Visible = False
            spdMain.Sheets(enmSht.Syosai).Visible = False


            ' Column 0 holds the customer code for lookups and is never shown.
            spdMain.Sheets(enmSht.Normal).Columns(enmCol_N.SeqskCd_NoDisp).Visible = False
            spdMain.Sheets(enmSht.Syosai).Columns(enmCol_S.SeqskCd_NoDisp).Visible = False


            ' GoTo Exit_Function from inside Try still runs Finally before reaching the label, so
            ' intRtn is returned after any message has been shown.
            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name
            GoTo Exit_Function

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        Return intRtn

    End Function


    ''' <summary>
    ''' Opens the detail-settings dialog modally and runs a new search on OK. The dialog is disposed
    ''' in Finally whatever it returned.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click

        Dim strSyori As String = ""                        'エラーメッセージ出力文字列           

        Dim frmSyosai As FRM_LU30_002 = Nothing

        Try

            frmSyosai = New FRM_LU30_002

            ' Any result other than OK from the detail settings leaves the current display as it
            ' is. OK starts a new search at once.
            If frmSyosai.ShowDialog(CType(Me, IWin32Window)) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '集計処理へ

            Call Me.btnSearch_Click(Nothing, Nothing)


        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not frmSyosai Is Nothing Then
                frmSyosai.Dispose()
                frmSyosai = Nothing

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Validates input, builds and reads the data, draws it into group sheets and enables output.
    ''' The form is disabled and a four-step progress form is shown while it works. Every exit path
    ''' goes through Finally, which closes the progress form, re-enables the form and shows any
    ''' message.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim strSyori As String = ""                        'エラーメッセージ出力文字列           

        Try
            ' Disabling the form also makes KeyDown ignore keys until Finally re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' A failed check returns early. The Finally block re-enables the form that was
            ' disabled above.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            ' The operation log records the period and customer range as typed.
            FK01.FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            '表示領域を隠す
            spdMain.Visible = False

            'フォーム生成
            m_frmSyori = New FRM_COM09_001(CType(Me, System.Windows.Forms.Form), True, New String() {"ワーク１作成中", "ワーク２作成中", "データ取得中", "データ表示中"})
            ' The four step labels are work table 1, work table 2, fetch and display.
            ' GetZanItiranData calls CountUp(2), and this method calls CountUp(3).
            m_frmSyori.SetBarValue(1, 0, 0)

            ' GetZanItiranData shows its own error. Returning here leaves strSyori empty, so no
            ' second message appears.
            If GetZanItiranData() < 0 Then
                Exit Sub
            End If

            '集計結果が０件の時集計PG処理中止
            If m_ds.Tables.Item(0).Rows.Count <= 1 Then
                ' A table with one row or none is reported as no results, so two or more rows are
                ' needed before anything is drawn.
                strSyori = "集計結果は０件でした。"
                Exit Sub
            End If

            If m_ds.Tables.Item(0).Rows.Count <> 0 Then
                m_frmSyori.SetBarValue(1, 0, 0)

                ' DenkuSyosai chooses the detail layout and template sheet 1 in place of the
                ' normal layout and sheet 0.
                If m_Joken.DenkuSyosai = False Then
                    ' Column 0 holds SEQSK_CD in both layouts. The double-click handler reads the
                    ' customer code from this column even when column 1 shows the kana name.
                    m_colSeqskCd = enmCol_N.SeqskCd_NoDisp
                    If ShowData_Normal() < 0 Then
                        Exit Sub
                    End If
                Else
                    m_colSeqskCd = enmCol_S.SeqskCd_NoDisp
                    If ShowData_Syosai() < 0 Then
                        Exit Sub
                    End If

                End If

                ' spdMain was hidden at the start of the search while its sheets were rebuilt.
                spdMain.Visible = True

                m_frmSyori.CountUp(3)

                ' DoEvents lets a click on the progress form's cancel button register before
                ' CancelClicked is tested.
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    strSyori = "処理を中止しました。"
                    Exit Sub
                End If

                ' この後の処理は、フォーカスを再設定しないとエラーになる
                spdMain.ActiveSheet.SetActiveCell(0, enmCol_N.TokskCd)
                ' Scrolls the first data row to the top left, then moves the active cell to hidden
                ' column 0 without scrolling.
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                spdMain.ActiveSheet.SetActiveCell(0, enmCol_N.SeqskCd_NoDisp)
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            End If

            FK01.FK01_FncToTopGamen(Me.Handle, strSyori)

            ' Setting m_frmSyori to Nothing stops Finally from closing it a second time.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Hyoji enables F10 and F11 and focuses the spread. ShowData has already switched to
            ' it once.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

        Finally
            Try
                ' Closes a progress form left open by an early exit. Errors while closing are
                ' swallowed so they cannot replace the original message.
                If Not m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Checks the period and the customer range before a search. Returns 0 when the input is valid.
    ''' Otherwise it moves focus to the offending box, shows the message and returns
    ''' FK01.FUNCTION_ERROR.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strSyori As String = ""
        Dim intRtn As Integer = FK01.FUNCTION_ERROR

        Try

            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strSyori = "期間を指定してください"
            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strSyori = "期間を指定してください"
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                strSyori = "期間の範囲指定が不正です"
            ElseIf Trim(txtSeqskCdFr.Text) <> "" And Trim(txtSeqskCdTo.Text) <> "" AndAlso txtSeqskCdFr.Text > txtSeqskCdTo.Text Then
                ' Codes are also compared as text, not as numbers. For example, from 9 and to 10
                ' is rejected because 9 sorts after 1. A blank on either side skips this range
                ' check.
                Me.ActiveControl = txtSeqskCdFr
                strSyori = "得意先の範囲指定が不正です"
            Else
                intRtn = 0
                GoTo Exit_Function
            End If

            ' The message is shown here and strSyori is cleared, so the Finally block does not
            ' show it a second time.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strSyori = ""

            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            GoTo Exit_Function

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        FncErrCheck = intRtn

    End Function

    ''' <summary>
    ''' Copies the screen conditions into m_Joken, builds the two work tables and loads the result
    ''' into a new m_ds. Returns 0 on success. On failure or cancel it returns FK01.FUNCTION_ERROR
    ''' after showing strSyori.
    ''' </summary>
    Private Function GetZanItiranData() As Integer

        Dim strSyori As String = ""
        Dim intRtn As Integer = FK01.FUNCTION_ERROR

        Try

            ' The chosen conditions are copied into m_Joken before the work tables are built.
            ' FncMakeWkTbl_1, FncMakeWkTbl_2 and GetData run after this.
            m_Joken.Tyohyo = cboTyohyo.SelectedIndex
            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            ' The end date is passed through Com06_DDto99 before it is stored. Com06_99toDD is
            ' applied again when printing the conditions.
            m_Joken.KikanTo = Com06.Com06_DDto99(Trim(txtKikanTo.Text))
            m_Joken.SeqskCdFr = Trim(txtSeqskCdFr.Text)
            m_Joken.SeqskCdTo = Trim(txtSeqskCdTo.Text)

            ' Each period-method radio pair maps to DenYmd for the slip-date option and to SeqSime
            ' for the cutoff option.
            If radUriKikan_Uri.Checked = True Then
                m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd
            Else
                m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.SeqSime
            End If

            If radUriKikan_Nyu.Checked = True Then
                m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd
            Else
                m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.SeqSime
            End If

            ' The Tag of the selected office item is the office code. The double-click handler
            ' sends Blank in place of an empty code.
            m_Joken.TokJigyouCd = CStr(cboJigyou.SelectedItem.Tag)
            ' The tax display index is compared with FKDef.genmZeiSansyutu.Gyou when the condition
            ' text is built.
            m_Joken.ZeiSyutuHou = cboZeiSyutuHou.SelectedIndex


            'ワークテーブル新規作成１
            If FncMakeWkTbl_1(strSyori) <> 0 Then
                GoTo Exit_Function
            End If

            'ワークテーブル新規作成２
            If FncMakeWkTbl_2(strSyori) <> 0 Then
                GoTo Exit_Function
            End If

            ' Resets the progress bar before the fetch step.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous result is disposed before a new DataSet replaces it, so only one result
            ' is held at a time.
            If Not m_ds Is Nothing Then

                m_ds.Dispose()
                m_ds = Nothing

            End If


            m_ds = New DataSet
            ' GetData fills m_ds and reports failure with a negative return and a message in
            ' strSyori.
            If MDL_LU30_001.GetData(m_ds, strSyori) < 0 Then
                GoTo Exit_Function
            End If


            ' Advances the progress form to the third step.
            m_frmSyori.CountUp(2)

            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                strSyori = "処理を中止しました。"
                GoTo Exit_Function
            End If

            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            GoTo Exit_Function

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        GetZanItiranData = intRtn

    End Function

    ''' <summary>
    ''' Draws m_ds Tables(0) in the normal layout. Old group sheets are removed, template sheet 0 is
    ''' cloned for the first row and for each change of GROUP_CD, and one spread row is added per
    ''' table row. Receipt amounts are shown multiplied by -1, and SORT_KEY2 rows other than 0 are
    ''' coloured as totals. Returns 0 on success, or FK01.FUNCTION_ERROR after a message.
    ''' </summary>
    Private Function ShowData_Normal() As Integer

        Dim strSyori As String = ""
        Dim intRtn As Integer = FK01.FUNCTION_ERROR


        Try


            'SpreadデータセットShowData()
            If m_Joken.Tyohyo = TyohyoSyu.Cd Or m_Joken.Tyohyo = TyohyoSyu.Kana Then
                ' Code order and kana order always show the tab strip. Grouped reports show it
                ' only when needed.
                spdMain.TabStripPolicy = TabStripPolicy.Always
            Else
                spdMain.TabStripPolicy = TabStripPolicy.AsNeeded
            End If


            'カナ順にタブが二つになるので
            spdMain.ActiveSheetIndex = enmSht.Normal

            ' The detail template stays hidden while the normal layout is used.
            spdMain.Sheets(enmSht.Syosai).Visible = False

            '残っているシートを削除していく
            Dim cnt As Integer = 0
            ' Removes every group sheet from an earlier run, from the end down to index 2. Only
            ' the two template sheets remain.
            For cnt = spdMain.Sheets.Count - 1 To enmSht.Syosai + 1 Step -1

                ' Removing from the highest index down keeps the remaining indexes valid. With
                ' five sheets it removes 4, 3 and 2.
                spdMain.Sheets.RemoveAt(cnt)

            Next

            ' Kana-ordered reports label the code column as kana. The header is set on the
            ' template, so each clone inherits it.
            If m_Joken.Tyohyo = TyohyoSyu.Kana Or m_Joken.Tyohyo = TyohyoSyu.BnrKana Or m_Joken.Tyohyo = TyohyoSyu.TantoKana Then


                spdMain.Sheets(enmSht.Normal).ColumnHeader.Cells(0, enmCol_N.TokskCd).Text = "請求先ｶﾅ"


            Else
                spdMain.Sheets(enmSht.Normal).ColumnHeader.Cells(0, enmCol_N.TokskCd).Text = "請求先ｺｰﾄﾞ"

            End If

            ' The write-off column is hidden on the template, so every clone hides it too.
            spdMain.Sheets(enmSht.Normal).Columns(enmCol_N.Nyu_Kesikomi).Visible = False

            Dim tblZan As DataTable = m_ds.Tables(0)

            Dim rowTmp As DataRow
            Dim rowBfr As DataRow
            Dim nRowIdx As Integer = 0
            Dim i As Integer = 0

            Dim shtTmp As SheetView
            Dim sheet As SheetView
            For i = 0 To tblZan.Rows.Count - 1

                rowTmp = tblZan.Rows(i)
                rowBfr = Nothing

                ' A new sheet starts at row 0 and wherever GROUP_CD differs from the row before,
                ' except at the last row. With GROUP_CD values A, A, B, C the sheets are A and B,
                ' and the C row lands at the end of sheet B. For i = 0 the And part is False, so
                ' AndAlso never reads rowBfr while it is Nothing.
                If i <> 0 Then
                    rowBfr = tblZan.Rows(i - 1)

                End If

                'シートをgroup_cd単位で分ける
                If i = 0 Or (i <> 0 And i <> tblZan.Rows.Count - 1 AndAlso CType(rowBfr.Item("GROUP_CD"), String) <> CType(rowTmp.Item("GROUP_CD"), String)) Then

                    shtTmp = Nothing
                    ' シートをコピーする
                    shtTmp = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(enmSht.Normal), "CopySheetNormal"), "CopySheetNormal"), FarPoint.Win.Spread.SheetView)

                    ' The clone is made by serializing template sheet 0 to XML and loading it
                    ' back, so it carries the template headers, styles and hidden columns. A
                    ' Nothing result ends the display with a message.
                    If shtTmp Is Nothing Then
                        strSyori = "シートのコピーに失敗しました"
                        GoTo Exit_Function
                    End If
                    'シート名を対象セルの内容と同じにする
                    shtTmp.SheetName = SpdComm.CheckSameSheetNm(spdMain, rowTmp("GROUP_RM").ToString, False, 0)
                    ' The template is hidden, so without this line the clone would be hidden too.
                    shtTmp.Visible = True

                    ' Sheet追加
                    Call spdMain.Sheets.Add(shtTmp)

                    ' アクティブシート変更
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                    ' Clearing the row count removes any template rows. Rows are then added one
                    ' per record.
                    spdMain.ActiveSheet.RowCount = 0

                    '残高行を下部固定にするために行数を一行に制限する
                    spdMain.ActiveSheet.FrozenTrailingRowCount = 1

                End If


                ' Rows are appended to the most recently added sheet, which is the active one.
                sheet = spdMain.ActiveSheet

                ' １行追加
                sheet.AddRows(sheet.RowCount, 1)
                ' nRowIdx is the index of the row just added.
                nRowIdx = sheet.RowCount - 1

                ' 見出し上スタイルをデフォルトにする
                sheet.Cells(nRowIdx, enmCol_N.SeqskCd_NoDisp, nRowIdx, enmCol_N.TokskRm).StyleName = C_STYLENAME_TEXT
                ' Columns 0 to 2 get the text style and columns 3 to 13 the currency style, both
                ' named in SetSpdDefine.
                sheet.Cells(nRowIdx, enmCol_N.Zan_Start, nRowIdx, enmCol_N.Zan_End).StyleName = C_STYLENAME_CURRENCY

                '請求先コード
                sheet.Cells(nRowIdx, enmCol_N.SeqskCd_NoDisp).Text = rowTmp.Item("SEQSK_CD").ToString

                If m_Joken.Tyohyo = TyohyoSyu.Kana Or m_Joken.Tyohyo = TyohyoSyu.BnrKana Or m_Joken.Tyohyo = TyohyoSyu.TantoKana Then
                    ' Kana reports show TOKSK_KM in the code column. The hidden column 0 still
                    ' carries SEQSK_CD for lookups.
                    sheet.Cells(nRowIdx, enmCol_N.TokskCd).Text = rowTmp.Item("TOKSK_KM").ToString

                Else
                    ' Other reports show SEQSK_CD in both column 0 and column 1.
                    sheet.Cells(nRowIdx, enmCol_N.TokskCd).Text = rowTmp.Item("SEQSK_CD").ToString

                End If


                '請求先略名
                sheet.Cells(nRowIdx, enmCol_N.TokskRm).Text = rowTmp.Item("TOKSK_RM").ToString


                '前月残高
                sheet.Cells(nRowIdx, enmCol_N.Zan_Start).Text = rowTmp.Item("ZEN_ZAN").ToString


                '売上－税抜
                sheet.Cells(nRowIdx, enmCol_N.Uri_Nuki).Text = rowTmp.Item("URI_NUKI").ToString

                '売上－消費税
                sheet.Cells(nRowIdx, enmCol_N.Uri_Zei).Text = rowTmp.Item("URI_ZEI").ToString
                '売上－合計
                sheet.Cells(nRowIdx, enmCol_N.Uri_Gokei).Text = rowTmp.Item("URI_GOKEI").ToString

                '入金－現預金
                sheet.Cells(nRowIdx, enmCol_N.Nyu_Genyokin).Text = (CType(rowTmp.Item("NYK_GENYOKIN"), Decimal) * -1).ToString
                '入金－手形
                sheet.Cells(nRowIdx, enmCol_N.Nyu_Tegata).Text = (CType(rowTmp.Item("NYK_TEGATA"), Decimal) * -1).ToString
                '入金－値引
                sheet.Cells(nRowIdx, enmCol_N.Nyu_Nebiki).Text = (CType(rowTmp.Item("NYK_NEBIKI"), Decimal) * -1).ToString
                '入金－相殺
                sheet.Cells(nRowIdx, enmCol_N.Nyu_Sousai).Text = (CType(rowTmp.Item("NYK_SOUSAI"), Decimal) * -1).ToString
                '入金－消込
                sheet.Cells(nRowIdx, enmCol_N.Nyu_Kesikomi).Text = (CType(rowTmp.Item("NYK_KESIKOMI"), Decimal) * -1).ToString
                '入金－合計
                sheet.Cells(nRowIdx, enmCol_N.Nyu_Gokei).Text = (CType(rowTmp.Item("NYK_GOKEI"), Decimal) * -1).ToString

                '残高
                sheet.Cells(nRowIdx, enmCol_N.Zan_End).Text = rowTmp.Item("KON_ZAN").ToString

                'ソートキー
                Dim sortkey2 As Integer = CType(rowTmp.Item("SORT_KEY2"), Integer)

                ' Rows with SORT_KEY2 other than 0 get the total-row colours across every column.
                If sortkey2 <> 0 Then

                    ' Whole-row colours are applied through the active sheet, which is the same
                    ' sheet being filled, on its last row.
                    spdMain.ActiveSheet.Cells(sheet.RowCount - 1, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    spdMain.ActiveSheet.Cells(sheet.RowCount - 1, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                    'グループ別の集計の場合のみ、その都度行固定を付ける
                    If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Kana And sortkey2 = 10 Then
                        ' For grouped reports, a SORT_KEY2 of 10 freezes the last two rows at the
                        ' bottom, while code and kana orders keep one frozen row. The value is set
                        ' on the current sheet each time such a row appears.
                        spdMain.ActiveSheet.FrozenTrailingRowCount = 2
                    End If

                End If

                sheet = Nothing

            Next i


            '行固定の場合、シートの準備が整うまで表示先を隠す
            spdMain.ActiveSheetIndex = enmSht.Syosai + 1
            ' SubChangeMode(Hyoji) shows the spread and focuses it once the first group sheet is
            ' active.
            Call SubChangeMode(MyMode.Hyoji)

            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            GoTo Exit_Function

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        Return intRtn

    End Function

    ''' <summary>
    ''' Works like ShowData_Normal for the detail layout. Template sheet 1 is cloned for each group,
    ''' and each row holds sales by kind, receipts by method with the sign reversed, and the two
    ''' balances. Returns 0, or FK01.FUNCTION_ERROR after a message.
    ''' </summary>
    Private Function ShowData_Syosai() As Integer

        Dim strSyori As String = ""
        Dim intRtn As Integer = FK01.FUNCTION_ERROR


        Try


            'SpreadデータセットShowData()
            If m_Joken.Tyohyo = TyohyoSyu.Cd Or m_Joken.Tyohyo = TyohyoSyu.Kana Then
                spdMain.TabStripPolicy = TabStripPolicy.Always
            Else
                spdMain.TabStripPolicy = TabStripPolicy.AsNeeded
            End If

            'カナ順にタブが二つになるので
            spdMain.ActiveSheetIndex = enmSht.Syosai

            ' The normal template stays hidden while the detail layout is used.
            spdMain.Sheets(enmSht.Normal).Visible = False

            '残っているシートを削除していく
            Dim cnt As Integer = 0
            ' Removes group sheets from the end down to index 2, leaving both templates in place.
            For cnt = spdMain.Sheets.Count - 1 To enmSht.Syosai + 1 Step -1

                spdMain.Sheets.RemoveAt(cnt)

            Next

            ' The header change on the detail template is inherited by each clone.
            If m_Joken.Tyohyo = TyohyoSyu.Kana Or m_Joken.Tyohyo = TyohyoSyu.BnrKana Or m_Joken.Tyohyo = TyohyoSyu.TantoKana Then


                spdMain.Sheets(enmSht.Syosai).ColumnHeader.Cells(0, enmCol_S.TokskCd).Text = "請求先ｶﾅ"


            Else
                spdMain.Sheets(enmSht.Syosai).ColumnHeader.Cells(0, enmCol_S.TokskCd).Text = "請求先ｺｰﾄﾞ"

            End If

            ' Nyk_Gokei - 1 is column 17, Nyu_Kesikomi, so the write-off column is hidden in
            ' detail mode as it is in normal mode.
            spdMain.Sheets(enmSht.Syosai).Columns(enmCol_S.Nyk_Gokei - 1).Visible = False

            Dim tblZan As DataTable = m_ds.Tables(0)

            Dim rowTmp As DataRow
            Dim rowBfr As DataRow
            Dim nRowIdx As Integer = 0
            Dim i As Integer = 0

            Dim shtTmp As SheetView
            Dim sheet As SheetView

            For i = 0 To tblZan.Rows.Count - 1

                rowTmp = tblZan.Rows(i)
                rowBfr = Nothing

                If i <> 0 Then
                    rowBfr = tblZan.Rows(i - 1)

                End If


                ' Same group-change rule as ShowData_Normal. Here the copy comes from template
                ' sheet 1.
                If i = 0 Or (i <> 0 And i <> tblZan.Rows.Count - 1 AndAlso CType(rowBfr.Item("GROUP_CD"), String) <> CType(rowTmp.Item("GROUP_CD"), String)) Then

                    ' Each group sheet is cloned from template sheet 1 through XML, so it keeps
                    ' the detail headers, styles and the hidden write-off column.
                    shtTmp = Nothing
                    ' シートをコピーする
                    shtTmp = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(enmSht.Syosai), "CopySheetSyosai"), "CopySheetSyosai"), FarPoint.Win.Spread.SheetView)

                    ' A failed clone stops the display with a message.
                    If shtTmp Is Nothing Then
                        strSyori = "シートのコピーに失敗しました"
                        GoTo Exit_Function
                    End If
                    'シート名を対象セルの内容と同じにする
                    shtTmp.SheetName = SpdComm.CheckSameSheetNm(spdMain, rowTmp("GROUP_RM").ToString, False, 0)
                    ' The clone inherits the template's hidden state, so it is shown explicitly.
                    shtTmp.Visible = True

                    ' Sheet追加
                    Call spdMain.Sheets.Add(shtTmp)

                    ' アクティブシート変更
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                    ' Template rows are cleared, and data rows are appended below.
                    spdMain.ActiveSheet.RowCount = 0

                    '残高行を下部固定にするために行数を一行に制限する
                    spdMain.ActiveSheet.FrozenTrailingRowCount = 1

                End If

                sheet = spdMain.ActiveSheet

                ' １行追加
                sheet.AddRows(sheet.RowCount, 1)
                ' Index of the row just appended.
                nRowIdx = sheet.RowCount - 1


                ' 見出し上スタイルをデフォルトにする
                sheet.Cells(nRowIdx, enmCol_S.SeqskCd_NoDisp, nRowIdx, enmCol_S.TokskRm).StyleName = C_STYLENAME_TEXT
                ' Columns 0 to 2 use the text style and columns 3 to 19 the currency style.
                sheet.Cells(nRowIdx, enmCol_S.Zan_Start, nRowIdx, enmCol_S.Zan_End).StyleName = C_STYLENAME_CURRENCY

                '請求先コード
                sheet.Cells(nRowIdx, enmCol_S.SeqskCd_NoDisp).Text = rowTmp.Item("SEQSK_CD").ToString


                If m_Joken.Tyohyo = TyohyoSyu.Kana Or m_Joken.Tyohyo = TyohyoSyu.BnrKana Or m_Joken.Tyohyo = TyohyoSyu.TantoKana Then
                    ' Kana reports put TOKSK_KM in column 1, while column 0 keeps SEQSK_CD.
                    sheet.Cells(nRowIdx, enmCol_S.TokskCd).Text = rowTmp.Item("TOKSK_KM").ToString

                Else
                    sheet.Cells(nRowIdx, enmCol_S.TokskCd).Text = rowTmp.Item("SEQSK_CD").ToString

                End If

                '請求先略名
                sheet.Cells(nRowIdx, enmCol_S.TokskRm).Text = rowTmp.Item("TOKSK_RM").ToString

                '前月残高
                sheet.Cells(nRowIdx, enmCol_S.Zan_Start).Text = rowTmp.Item("ZEN_ZAN").ToString

                '売上－売上
                sheet.Cells(nRowIdx, enmCol_S.Uri_Uriage).Text = rowTmp.Item("URI_URIAGE").ToString
                '売上－返品
                sheet.Cells(nRowIdx, enmCol_S.Uri_Henpin).Text = rowTmp.Item("URI_HENPIN").ToString
                '売上－値引
                sheet.Cells(nRowIdx, enmCol_S.Uri_Nebiki).Text = rowTmp.Item("URI_NEBIKI").ToString
                '売上－諸経費
                sheet.Cells(nRowIdx, enmCol_S.Uri_Keihi).Text = rowTmp.Item("URI_KEIHI").ToString
                '売上－消費税
                sheet.Cells(nRowIdx, enmCol_S.Uri_Zei).Text = rowTmp.Item("URI_ZEI").ToString
                '売上－合計
                sheet.Cells(nRowIdx, enmCol_S.Uri_Gokei).Text = rowTmp.Item("URI_GOKEI").ToString

                '入金－現金
                sheet.Cells(nRowIdx, enmCol_S.Nyk_Genyokin).Text = (CType(rowTmp.Item("NYK_GENKIN"), Decimal) * -1).ToString
                '入金－小切手
                sheet.Cells(nRowIdx, enmCol_S.Nyk_Kogitte).Text = (CType(rowTmp.Item("NYK_KOGITTE"), Decimal) * -1).ToString

                '入金－振込
                sheet.Cells(nRowIdx, enmCol_S.Nyk_Furikomi).Text = (CType(rowTmp.Item("NYK_FURIKOMI"), Decimal) * -1).ToString

                '入金－振込料
                sheet.Cells(nRowIdx, enmCol_S.Nyk_Tesuuryo).Text = (CType(rowTmp.Item("NYK_TESUURYOU"), Decimal) * -1).ToString

                '入金－手形
                sheet.Cells(nRowIdx, enmCol_S.Nyk_Gegata).Text = (CType(rowTmp.Item("NYK_TEGATA"), Decimal) * -1).ToString
                '入金－値引
                sheet.Cells(nRowIdx, enmCol_S.Nyk_Nebiki).Text = (CType(rowTmp.Item("NYK_NEBIKI"), Decimal) * -1).ToString
                '入金－相殺
                sheet.Cells(nRowIdx, enmCol_S.Nyk_Sousai).Text = (CType(rowTmp.Item("NYK_SOUSAI"), Decimal) * -1).ToString
                '入金－消込
                sheet.Cells(nRowIdx, enmCol_S.Nyu_Kesikomi).Text = (CType(rowTmp.Item("NYK_KESIKOMI"), Decimal) * -1).ToString
                '入金－合計
                sheet.Cells(nRowIdx, enmCol_S.Nyk_Gokei).Text = (CType(rowTmp.Item("NYK_GOKEI"), Decimal) * -1).ToString

                '残高
                sheet.Cells(nRowIdx, enmCol_S.Zan_End).Text = rowTmp.Item("KON_ZAN").ToString


                ' SORT_KEY2 other than 0 marks a row for total colouring. The value must convert
                ' to Integer, or the Catch reports the error.
                Dim sortkey2 As Integer = CType(rowTmp.Item("SORT_KEY2"), Integer)

                If sortkey2 <> 0 Then

                    spdMain.ActiveSheet.Cells(sheet.RowCount - 1, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    spdMain.ActiveSheet.Cells(sheet.RowCount - 1, 0, sheet.RowCount - 1, sheet.ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                    'グループ別の集計の場合のみ、その都度行固定を付ける
                    If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Kana And sortkey2 = 10 Then
                        ' In grouped reports, a SORT_KEY2 of 10 freezes two trailing rows.
                        spdMain.ActiveSheet.FrozenTrailingRowCount = 2
                    End If
                End If

                sheet = Nothing

            Next i


            '行固定の場合、シートの準備が整うまで表示先を隠す
            spdMain.ActiveSheetIndex = enmSht.Syosai + 1
            ' Shows and focuses the spread on the first group sheet.
            Call SubChangeMode(MyMode.Hyoji)

            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            GoTo Exit_Function

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        Return intRtn

    End Function

    ''' <summary>
    ''' Sets the function keys and panel visibility for a screen mode. InitErr hides the input
    ''' panel, Init shows it, and Hyoji also enables F10 and F11 and shows the spread. An unknown
    ''' mode only produces a message.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)


        Dim strSyori As String = ""                        'エラーメッセージ出力文字列


        Try

            Select Case PI_Mode

                ' After an initialization error the panel is hidden and every function key is
                ' disabled.
                Case MyMode.InitErr

                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    ' Init shows the input panel but keeps every function key unusable until data
                    ' is displayed.
                    pnl1.Visible = True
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
                    ' Print and Excel become usable only after data is shown.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    ' Hyoji shows the spread and gives it focus.
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                ' Any other value builds a message naming the mode, which Finally shows.
                Case Else
                    strSyori = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CType(PI_Mode, String) & "  SubChangeModeプロシージャ"

            End Select

            ' The mode is stored even when the value was rejected above.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Starts the ledger program for the customer in the double-clicked row and passes the current
    ''' conditions on its command line. It refuses when the ledger is already shown on this terminal
    ''' or registered from another one, then waits about five seconds at most for the ledger's
    ''' window handle.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strSyori As String = ""
        Dim strPrm As String
        Dim handle_Uridai As IntPtr
        Dim intRtn As Integer

        Try

            ' Without launch permission for LU31, the double-click does nothing and shows no
            ' message.
            If Not FK01.FK01_Kengen_CanUse(Me.m_nKyokaKbn_Uridai) Then
                Exit Sub
            End If

            ' The code comes from hidden column 0, so kana reports still pass the customer code
            ' and not the kana.
            Dim seqsk_cd As String = Trim(spdMain.ActiveSheet.Cells(e.Row, m_colSeqskCd).Text)
            ' Rows with an empty code in column 0 do not open the ledger.
            If seqsk_cd = "" Then
                '請求先コードがない時は終了
                Exit Sub
            End If

            ' The form stays disabled while the ledger starts and is re-enabled in Finally.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '起動
            Dim strJigyouCd As String = ""
            If m_Joken.TokJigyouCd = "" Then
                ' An empty office code becomes "Blank". Each of the 13 space-separated arguments
                ' then keeps its position on the ledger's command line.
                strJigyouCd = "Blank"
            Else
                strJigyouCd = m_Joken.TokJigyouCd
            End If

            ' Argument order is positional and must match what the ledger program reads: company,
            ' user, terminal, terminal name, 0, customer, period from, period to, Taisyo, office,
            ' tax display, sales method, receipt method.
            strPrm = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & "0 " & seqsk_cd & " " & m_Joken.KikanFr & " " & m_Joken.KikanTo & " " & m_Joken.Taisyo & " " & strJigyouCd & " " & m_Joken.ZeiSyutuHou & " " & m_Joken.SyukeiHou_Uri & " " & m_Joken.SyukeiHou_Nyu

            ' A negative return ends with the message from the call. A return of 15 means the
            ' ledger is already shown here, and the user is told to close it first.
            intRtn = FK01.FK01_FncCheckHyojiPG(Me.C_URIDAI_PGID, handle_Uridai, strSyori)
            If intRtn < 0 Then
                Exit Sub
            ElseIf intRtn = 15 Then
                MessageBox.Show("得意先元帳は表示中です。先に閉じてください", Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim strNewInstance As String = ""
            Dim strOldFileName As String = ""

            ' FK01_FncEntry_PGID registers the ledger before it starts. A return of 0 lets it
            ' continue, and a negative value ends with the call's message.
            intRtn = FK01.FK01_FncEntry_PGID(Me.C_URIDAI_PGID, strNewInstance, strOldFileName, strSyori, False)
            If intRtn <> 0 Then
                ' A positive return means the program is registered from another terminal.
                ' strOldFileName names what is running there.
                If intRtn > 0 Then
                    strSyori = "他の端末で 『" & strOldFileName & "』 が起動されているため、" & vbCrLf & "この端末で 『得意先元帳』 を起動することはできません。"
                End If
                Exit Sub
            End If
            '起動
            If System.Diagnostics.Process.Start(Me.m_exePath_Uridai, strPrm) Is Nothing Then
                ' Process.Start returns Nothing when no new process is started. The call's earlier
                ' message, if any, is appended.
                strSyori = "プログラムの起動に失敗しました。" & vbCrLf & strSyori
                Exit Sub
            End If

            ' Polls every 100 ms for the ledger's window handle. Return 15 is retried up to 50
            ' times, about 5 seconds, and then the wait ends quietly. Any other code ends the
            ' handler.
            Dim intCnt As Integer = 0
            ' Example: if every poll returns 15, the loop runs 51 times and sleeps about 5.1
            ' seconds in all before it ends.
            Do
                'Windowハンドル取得

                System.Threading.Thread.Sleep(100)
                ' ReadPgHandle shows its own error box, so Case Else clears strSyori to keep
                ' Finally from showing it twice.
                Select Case ReadPgHandle(Me.C_URIDAI_PGID, strSyori)
                    Case 0
                        Exit Do
                    Case 15
                        'GetPgHandleを戻さないプログラムがあるので
                        intCnt += 1
                        'とりあえず5秒
                        If intCnt > 50 Then
                            Exit Do
                        End If
                    Case Else
                        strSyori = ""
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Looks up a window handle registered for the program on this terminal and company in
    ''' C14_ACTIVE_PG. Returns 0 when the query runs, 15 when ExecuteAdapter reports Com01Err.Inv,
    ''' and FK01.FUNCTION_ERROR for a blank ID or a failure. Any message is shown here and also left
    ''' in PO_ErrMsg.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim sqlErr As Com01Def.Com01Err
        Dim strSql As String

        Dim ds As DataSet = Nothing
        Dim intRtn As Integer = FK01.FUNCTION_ERROR

        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo Exit_Function
            End If

            strSql = ""
            ' Only rows with a nonzero HWND count as a registered window.
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "

            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "
            ' Values are placed in the SQL text with single quotes doubled.
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            sqlErr = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
            ' A negative ExecuteAdapter result is treated as a read error.
            If sqlErr < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo Exit_Function
            ElseIf sqlErr = Com01Def.Com01Err.Inv Then
                intRtn = 15
                GoTo Exit_Function
            Else
                intRtn = 0
                GoTo Exit_Function
            End If

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            GoTo Exit_Function

        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        Return intRtn

    End Function


    ''' <summary>
    ''' F5, F6, F8 and F9 do nothing, and SubChangeMode keeps them unusable in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub
    Protected Overrides Sub SubF6Syori()

    End Sub
    'F7は押せないので実装しない

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints the report. It picks a printer, makes it the default, builds the document with
    ''' PrintCommon, then previews it or prints it directly. The default printer is put back and the
    ''' form re-enabled in Finally on every path.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strSyori As String = "" '「エラー」を表すメッセージ格納用変数


        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            '印刷先プリンタの設定
            Dim strZenkaiPrinterName As String = ""
            Dim bGetFlg As Boolean = False
            Dim strWanPrinter As String = ""

            ' The printer used last time is read from ZenkaiPrinterName. Com02_CheckWanPrinter
            ' decides whether it can be used and supplies strWanPrinter.
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinterName)

            Dim strPrinterNm As String = ""

            '印刷先の決定
            strPrinterNm = Com02.Com02_CheckWanPrinter(strZenkaiPrinterName, strWanPrinter, bGetFlg)
            ' Falls back to strWanPrinter when the saved printer is not usable. Printing stops
            ' only when there is no printer and no preview, because the preview can open without
            ' one.
            If strPrinterNm = "" Then
                strPrinterNm = strWanPrinter
                If (chkPreview.Checked = False) And (strPrinterNm = "") Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf _
                                    & "プリンタを設定してください", C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK)
                    ' Exit Sub still runs Finally, which restores the default printer and
                    ' re-enables the form.
                    Exit Sub
                End If
            End If

            ' The default printer is switched for this print and restored in the Finally block,
            ' even on failure.
            FK01.FK01_SetDefaultPrinter(strPrinterNm)

            ' PrintCommon opens a progress form. If it fails before closing it, the Finally block
            ' below closes it.
            If PrintCommon(False, strSyori) < 0 Then

                ' PrintCommon leaves its error in strSyori, which Finally shows.
                Exit Sub
            End If

            Dim frmPre As New FRM_COM01_Preview(C_XLS_SHEET_NM_NOR, FK01.gstrMyTmpDirNm & "\売掛残高一覧表", strPrinterNm, True)
            Try
                ' The document is taken by the sheet name given to Report.Start, C_XLS_SHEET_NM_NOR,
                ' in both layouts.
                frmPre.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM_NOR))

                If chkPreview.Checked Then
                    ' With preview checked the preview dialog opens. Otherwise the document is
                    ' printed straight to the printer.
                    frmPre.ShowDialog(CType(Me, IWin32Window))

                Else
                    frmPre.PrintDirect()
                End If

            Finally
                ' The inner Finally disposes the preview even if printing throws.
                frmPre.Dispose()
            End Try
            frmPre = Nothing

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

        Finally
            ' Puts back the printer that was the default before, FK01.gstrDefaultPrinterNm.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                If Not m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Exports the spread to Excel with the conditions written one per line. A displayed result is
    ''' required, checked on the active sheet.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strSyori As String = ""

        Try

            ' Only the visible sheet is checked. After a search, that sheet is the first group
            ' sheet.
            If spdMain.ActiveSheet.RowCount = 0 Then

                ' The message is shown in Finally. The form has not been disabled yet at this
                ' point.
                strSyori = "出力するデータがありません"
                Exit Sub

            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            '出力条件の生成
            With m_prtJoken

                ' m_prtJoken is shared with PrintCommon and rebuilt on each use. Excel output uses
                ' one line per condition, while the printed header uses a single line.
                .Length = 0
                ' Each AppendLine puts one condition on its own line.
                .AppendLine(cboTyohyo.SelectedItem.Text & " ")

                ' Both stored bounds pass through Com06_99toDD and Com06_DayFmt. KikanTo was
                ' converted with Com06_DDto99 in GetZanItiranData.
                .AppendLine("期間: " & Com06.Com06_DayFmt(Com06.Com06_99toDD(m_Joken.KikanFr)) & "～" & Com06.Com06_DayFmt(Com06.Com06_99toDD(m_Joken.KikanTo)) & " ")

                .AppendLine("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSEqskRmTo.Text)

                .AppendLine("売上_集計方法: " & If(m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd, "伝票日付", "請求締切日") & " ")

                .AppendLine("入金_集計方法: " & If(m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd, "伝票日付", "請求締切日") & " ")

                ' Tax display Gyou is labelled as adjusted tax, and any other value as lump-sum
                ' tax.
                .AppendLine("税表示: " & If(m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou, "調整税", "一括税") & " ")

            End With


            ' SetExceDirectOut writes spdMain together with the condition text, and errors come
            ' back in strSyori.
            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM_NOR, spdMain, m_prtJoken, strSyori)


        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

        Finally
            Try
                If Not m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing

                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the report document. It checks that the template file exists, opens a one-step
    ''' progress form, builds the one-line condition text, selects the template geometry for the
    ''' layout and calls PrintData. Returns 0 on success and -255 otherwise, with the message in
    ''' PO_ErrMsg for the caller to show. The caller closes any progress form left open.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer


        Dim intRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            'エクセルファイルが無ければエラー
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The message includes the full template path. No progress form exists yet at this
                ' point.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo Exit_Function
            End If

            'ステータスバー表示
            m_frmSyori = New FRM_COM09_001(CType(Me, System.Windows.Forms.Form), True, New String() {"データ出力中"})
            ' The bar is set up here, and PrintData resets its maximum to the row count.
            m_frmSyori.SetBarValue(1, 0, 0)

            '============================================================================
            '印刷条件のセット
            '============================================================================
            '出力条件の生成
            With m_prtJoken

                .Length = 0
                .Append(cboTyohyo.SelectedItem.Text & " ")
                .Append("期間: " & Com06.Com06_DayFmt(Com06.Com06_99toDD(m_Joken.KikanFr)) & "～" & Com06.Com06_DayFmt(Com06.Com06_99toDD(m_Joken.KikanTo)) & " ")
                .Append("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSEqskRmTo.Text)
                .Append("売上_集計方法: " & If(m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd, "伝票日付", "請求締切日") & " ")
                .Append("入金_集計方法: " & If(m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd, "伝票日付", "請求締切日") & " ")
                .Append("税表示: " & If(m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou, "調整税", "一括税") & " ")

                ' Chooses the template geometry for the layout. KaiPage, PrintKeisen and the bold
                ' step all read these fields.
                If m_Joken.DenkuSyosai = False Then
                    ' Normal geometry: start row 9, one row per record, 12 columns, page row 34.
                    m_Design_StartRow = C_DSN_NOR_START_ROW
                    m_Design_Rows = C_DSN_NOR_ROWS
                    m_Design_Cols = C_DSN_NOR_COLS
                    m_Design_PageRow = C_DSN_NOR_PAGEROW
                    m_Design_ShtNm = C_XLS_SHEET_NM_NOR
                Else
                    ' Detail geometry: start row 10, two rows per record, 11 columns, page row 42.
                    m_Design_StartRow = C_DSN_SYO_START_ROW
                    m_Design_Rows = C_DSN_SYO_ROWS
                    m_Design_Cols = C_DSN_SYO_COLS
                    m_Design_PageRow = C_DSN_SYO_PAGEROW
                    m_Design_ShtNm = C_XLS_SHEET_NM_SYO
                End If

            End With
            '============================================================================
            'データ出力
            '============================================================================
            If PrintData(PI_ForExcel) < 0 Then
                ' PrintData has shown its own message. PO_ErrMsg stays empty, and the progress
                ' form stays open for the caller's Finally.
                GoTo Exit_Function
            End If

            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            ' There is no Finally here, so the caller shows PO_ErrMsg.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

        End Try

Exit_Function:

        PrintCommon = intRtn

    End Function

    ''' <summary>
    ''' Writes every row of m_ds Tables(0) into the template through XlsxReport1. It fills the
    ''' header cells on the first page, then for each row runs the page check in KaiPage and writes
    ''' number formats, values, bold for totals and borders through PrintKeisen. Returns 0 on
    ''' success. On cancel or failure it shows a message and returns FK01.FUNCTION_ERROR.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strSyori As String = ""                        'エラーメッセージ出力文字列
        Dim nRowOffset As Integer                          '出力行オフセット
        Dim intRtn As Integer = FK01.FUNCTION_ERROR        '関数戻り値

        Try
            Dim tbl As DataTable

            ' Row 0 is read for the first page header, so the table must hold at least one row.
            tbl = m_ds.Tables(0)


            With XlsxReport1

                ' The progress bar maximum is the row count, and CountUp(0) advances it once per
                ' row.
                m_frmSyori.SetBarValue(tbl.Rows.Count, 0, 0)

                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), Me.C_XLS_SHEET_NM_NOR)
                .Report.File()

                ' Pages are taken from the design sheet chosen in PrintCommon, normal or detail.
                .Page.Start(Me.m_Design_ShtNm, "1")
                ' Repeats template rows 1 through m_Design_PageRow as the page body. KaiPage
                ' repeats it on every new page.
                .Page.Repeat(1, m_Design_PageRow)


                ' Cells are addressed by marker text placed in the template, with offset 0,0 for
                ' header fields.
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken
                .Cell("**作成日", 0, 0).Value = Now().ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' The first page header takes the group from row 0. Later headers get it from
                ' KaiPage.
                .Cell("**グループコード", 0, 0).Value = tbl.Rows(0)("GROUP_CD")

                .Cell("**グループ略名", 0, 0).Value = tbl.Rows(0)("GROUP_RM")

                If PI_ForExcel Then

                    ' Only Excel output fills the sheet-name marker. Printing leaves it unset.
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = tbl.Rows(0)("GROUP_RM")

                End If

                ' Counting starts at 0, so the first record goes to the design start row.
                m_xlsOutRowCount = 0

                For i As Integer = 0 To tbl.Rows.Count - 1


                    Dim rowTmp As DataRow = tbl.Rows(i)
                    Dim rowBfr As DataRow = Nothing

                    ' rowBfr stays Nothing for row 0, and the test that follows reads it only when
                    ' i is not 0.
                    If i <> 0 Then
                        rowBfr = tbl.Rows(i - 1)

                    End If

                    ' Same group-change rule as the screen: the last row never starts a new page.
                    ' When exporting, a group change also replaces the sheet name with the new
                    ' GROUP_RM. Otherwise KaiPage breaks only when the page is full.
                    If i <> 0 And i <> tbl.Rows.Count - 1 AndAlso CType(rowBfr.Item("GROUP_CD"), String) <> CType(rowTmp.Item("GROUP_CD"), String) Then
                        '改シート、改ページ
                        Call KaiPage(CType(rowTmp.Item("GROUP_CD"), String), CType(rowTmp.Item("GROUP_RM"), String), True, PI_ForExcel)
                    Else
                        '改ページチェック
                        Call KaiPage(CType(rowTmp.Item("GROUP_CD"), String), CType(rowTmp.Item("GROUP_RM"), String), False, False)
                    End If

                    ' nRowOffset is the record's row offset from the marker cells on this page: 0,
                    ' 1, 2 in normal mode, or 0, 2, 4 in detail mode.
                    nRowOffset = m_xlsOutRowCount

                    ' Number formats are set on each record's cells before their values are
                    ' written.
                    .Cell("**開始残高", 0, nRowOffset).Attr.Format = "#,##0"

                    If m_Joken.DenkuSyosai = False Then

                        ' Normal layout formats cover net sales, tax, the sales total and the six
                        ' receipt cells.
                        .Cell("**売上_税抜", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**売上_消費税", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**売上税込_合計", 0, nRowOffset).Attr.Format = "#,##0"

                        .Cell("**入金_現金_小切手_振込_振込料", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_手形", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_値引", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_相殺", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_消込", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_合計", 0, nRowOffset).Attr.Format = "#,##0"

                    Else
                        ' Detail layout formats cover sales by kind and receipts by method.
                        .Cell("**売上_売上", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**売上_返品", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**売上_値引", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**売上_諸経費", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**売上_消費税", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**売上税込_合計", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_現金", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_小切手", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_振込", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_振込料", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_手形", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_値引", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_相殺", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_消込", 0, nRowOffset).Attr.Format = "#,##0"
                        .Cell("**入金_合計", 0, nRowOffset).Attr.Format = "#,##0"
                    End If

                    .Cell("**終了残高", 0, nRowOffset).Attr.Format = "#,##0"


                    '請求先コード
                    .Cell("**得意先コード", 0, nRowOffset).Value = rowTmp.Item("SEQSK_CD")
                    '請求先略名
                    .Cell("**得意先略名", 0, nRowOffset).Value = rowTmp.Item("TOKSK_RM")

                    '前月残高
                    .Cell("**開始残高", 0, nRowOffset).Value = rowTmp.Item("ZEN_ZAN")

                    ' Receipt values are written multiplied by -1, as on screen, so negative
                    ' source amounts print as positive.
                    If m_Joken.DenkuSyosai = False Then
                        '売上－税抜
                        .Cell("**売上_税抜", 0, nRowOffset).Value = rowTmp.Item("URI_NUKI")

                        '売上－消費税
                        .Cell("**売上_消費税", 0, nRowOffset).Value = rowTmp.Item("URI_ZEI")
                        '売上－合計
                        .Cell("**売上税込_合計", 0, nRowOffset).Value = rowTmp.Item("URI_GOKEI")

                        '入金－現金_小切手_振込_振込料
                        .Cell("**入金_現金_小切手_振込_振込料", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_GENYOKIN"), Decimal) * -1
                        '入金－手形
                        .Cell("**入金_手形", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_TEGATA"), Decimal) * -1
                        '入金－値引
                        .Cell("**入金_値引", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_NEBIKI"), Decimal) * -1
                        '入金－相殺
                        .Cell("**入金_相殺", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_SOUSAI"), Decimal) * -1
                        '入金－消込
                        .Cell("**入金_消込", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_KESIKOMI"), Decimal) * -1
                        '入金－合計
                        .Cell("**入金_合計", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_GOKEI"), Decimal) * -1
                    Else
                        '売上－売上
                        .Cell("**売上_売上", 0, nRowOffset).Value = rowTmp.Item("URI_URIAGE")
                        '売上－返品
                        .Cell("**売上_返品", 0, nRowOffset).Value = rowTmp.Item("URI_HENPIN")
                        '売上－値引
                        .Cell("**売上_値引", 0, nRowOffset).Value = rowTmp.Item("URI_NEBIKI")
                        '売上－諸経費
                        .Cell("**売上_諸経費", 0, nRowOffset).Value = rowTmp.Item("URI_KEIHI")
                        '売上－消費税
                        .Cell("**売上_消費税", 0, nRowOffset).Value = rowTmp.Item("URI_ZEI")
                        '売上－合計
                        .Cell("**売上税込_合計", 0, nRowOffset).Value = rowTmp.Item("URI_GOKEI")

                        '入金－現金
                        .Cell("**入金_現金", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_GENKIN"), Decimal) * -1
                        '入金－小切手
                        .Cell("**入金_小切手", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_KOGITTE"), Decimal) * -1
                        '入金－振込
                        .Cell("**入金_振込", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_FURIKOMI"), Decimal) * -1
                        '入金－振込料
                        .Cell("**入金_振込料", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_TESUURYOU"), Decimal) * -1
                        '入金－手形
                        .Cell("**入金_手形", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_TEGATA"), Decimal) * -1
                        '入金－値引
                        .Cell("**入金_値引", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_NEBIKI"), Decimal) * -1
                        '入金－相殺
                        .Cell("**入金_相殺", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_SOUSAI"), Decimal) * -1
                        '入金－消込
                        .Cell("**入金_消込", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_KESIKOMI"), Decimal) * -1
                        '入金－合計
                        .Cell("**入金_合計", 0, nRowOffset).Value = CType(rowTmp.Item("NYK_GOKEI"), Decimal) * -1
                    End If

                    '残高
                    .Cell("**終了残高", 0, nRowOffset).Value = rowTmp.Item("KON_ZAN")

                    'ソートキー
                    Dim sortkey2 As Integer = CType(rowTmp.Item("SORT_KEY2"), Integer)

                    If sortkey2 <> 0 Then

                        ' Same row arithmetic as PrintKeisen. SORT_KEY2 rows other than 0 are set
                        ' in bold across all design columns.
                        Dim row As Integer = Me.m_Design_StartRow + m_xlsOutRowCount - 1

                        ' Example: the third normal record on a page has m_xlsOutRowCount 2, so
                        ' row is 9 + 2 - 1 = 10.
                        .Pos(1, row, m_Design_Cols, row + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                    End If


                    '印刷呼出、罫線まで
                    If Me.PrintKeisen() < 0 Then
                        ' PrintKeisen shows its own message, so strSyori stays empty here.
                        GoTo Exit_Function
                    End If


                    ' Advances by the rows one record takes in the template: 1 in normal mode, 2
                    ' in detail mode.
                    m_xlsOutRowCount += Me.m_Design_Rows

                    ' Advances step 0, the only step of this progress form, once per record.
                    m_frmSyori.CountUp(0)

                    System.Windows.Forms.Application.DoEvents()

                    ' Cancel ends the output with a message, and Finally still ends the page and
                    ' the report.
                    If m_frmSyori.CancelClicked Then
                        strSyori = "処理を中止しました。"
                        GoTo Exit_Function
                    End If

                Next i

                ' Normal end of the page and the report.
                .Page.End()
                .Report.End()

            End With

            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name
            GoTo Exit_Function

        Finally

            Try
                ' Page and report are ended again here so an early exit still closes them. The
                ' exception after a normal end is discarded on purpose.
                XlsxReport1.Page.End()

                XlsxReport1.Report.End()

            Catch ex As Exception

            End Try

            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        PrintData = intRtn

    End Function


    ''' <summary>
    ''' Starts a new template page when forced or when the next record would not fit, repeats the
    ''' page rows and refills the header cells with the given group. Returns True only when a page
    ''' was started. When PI_ReplaceKaiSheetNm is True, the sheet-name marker also gets PI_GroupRm.
    ''' </summary>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim rtn As Boolean = False

        ' Template row where the next record would start on this page.
        Dim syukeiKeySidePrnRow As Integer = m_xlsOutRowCount + Me.m_Design_StartRow
        With Me.XlsxReport1

            ' Breaks the page when this record would not fit above m_Design_PageRow. In normal
            ' mode (start 9, 1 row, page row 34), a break comes once 25 records are on the page,
            ' because 9 + 25 = 34. In detail mode (start 10, 2 rows, page row 42), each record
            ' adds 2, and the break comes at 32, because 10 + 32 >= 42. That gives 16 records per
            ' page. A forced break (PI_MustKaiPage) ignores the row count.
            If PI_MustKaiPage Or syukeiKeySidePrnRow >= Me.m_Design_PageRow Or syukeiKeySidePrnRow + (Me.m_Design_Rows - 1) > Me.m_Design_PageRow Then
                'ポジションファイル作成開始
                .Page.Next(True)
                ' Each new page repeats template rows 1 to m_Design_PageRow, so the header markers
                ' must be filled again.
                .Page.Repeat(1, Me.m_Design_PageRow)

                '会社コード
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                '会社略名
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk

                '条件
                .Cell("**条件", 0, 0).Value = m_prtJoken

                .Cell("**作成日", 0, 0).Value = Now().ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' The group code and name come from the record that caused the break.
                .Cell("**グループコード", 0, 0).Value = PI_GroupCd

                .Cell("**グループ略名", 0, 0).Value = PI_GroupRm

                If PI_ReplaceKaiSheetNm Then

                    .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm

                End If

                ' The row counter restarts with each new page, so every offset and row number
                ' below is relative to the current page.
                m_xlsOutRowCount = 0

                rtn = True

            End If


        End With

        Return rtn

    End Function


    ''' <summary>
    ''' Draws thin black borders around the record just written, spanning columns 1 to m_Design_Cols
    ''' and the record's one or two rows. Returns 0, or FK01.FUNCTION_ERROR after a message.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim strSyori As String = ""
        Dim intRtn As Integer = FK01.FUNCTION_ERROR


        Try

            'エクセルデザイン枠の入力セルの周囲に罫線を描く
            With Me.XlsxReport1

                Dim st As Integer = 1
                ' ed is 12 in normal mode and 11 in detail mode.
                Dim ed As Integer = st + Me.m_Design_Cols - 1

                ' Row range of the record just written. With nothing printed yet on the page, sr
                ' and er are both 8 in normal mode. In detail mode sr is 9 and er is 10. Columns
                ' run from 1 to m_Design_Cols: 12 in normal mode, 11 in detail mode.
                Dim sr As Integer = Me.m_Design_StartRow + m_xlsOutRowCount - 1
                Dim er As Integer = sr + (Me.m_Design_Rows - 1)

                ' The first call sets a right line over the whole block. The top, bottom, left and
                ' right edges are then drawn separately.
                .Pos(st, sr, ed, er).Attr. _
                    LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.xlBlack)

                .Pos(st, sr, ed, sr).Attr. _
                    LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.xlBlack)

                .Pos(st, er, ed, er).Attr. _
                    LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.xlBlack)

                .Pos(st, sr, st, er).Attr. _
                    LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.xlBlack)

                .Pos(ed, sr, ed, er).Attr. _
                    LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.xlBlack)

            End With

            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            GoTo Exit_Function

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        Return intRtn

    End Function

    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        '終了時にエラーが取得できるので、ここで補足して無視しないとエラーダイアログが出てしまう
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    Private Sub txtTokskCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSeqskCdFr.Validated

        ' The range codes are compared as strings. An empty To code is less than any From code, so
        ' it is filled from From together with its short-name label.
        If txtSeqskCdTo.Text < txtSeqskCdFr.Text Then
            txtSeqskCdTo.Text = txtSeqskCdFr.Text
            lblSEqskRmTo.Text = lblSeqskRmFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Reads the saved conditions into m_Joken. The zero-exclusion flags and DenkuSyosai are True
    ''' only for 1, Jisya falls back to JisyaSyuturyoku.Ari, and ZeiSyutuHou keeps its earlier value
    ''' when the key is missing. Returns 0, or FK01.FUNCTION_ERROR after a message.
    ''' </summary>
    Private Function ReadIni() As Integer


        Dim strSyori As String = ""
        Dim strWkItem As String = ""
        Dim intRtn As Integer = FK01.FUNCTION_ERROR


        Try

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", strWkItem) = 0 Then
                ' A non-numeric ini value makes CType throw. The Catch below reports it, and the
                ' remaining keys are not read.
                m_Joken.ZeiSyutuHou = CType(strWkItem, Integer)
            End If

            ' For each Jogai_* flag, any value but 1, or a missing key, gives False.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strWkItem) = 0 And strWkItem = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", strWkItem) = 0 And strWkItem = "1" Then
                m_Joken.Jogai_StartZan0 = True
            Else
                m_Joken.Jogai_StartZan0 = False
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", strWkItem) = 0 And strWkItem = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strWkItem) = 0 And strWkItem = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", strWkItem) = 0 Then
                ' Jisya is read back as the integer WriteIni wrote. Non-numeric text throws into
                ' the Catch.
                m_Joken.Jisya = CType(strWkItem, Integer)
            Else
                ' A missing Jisya key defaults to JisyaSyuturyoku.Ari.
                m_Joken.Jisya = JisyaSyuturyoku.Ari
            End If

            ' DenkuSyosai chooses the layout used by both display and printing.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", strWkItem) = 0 And strWkItem = "1" Then
                m_Joken.DenkuSyosai = True
            Else
                m_Joken.DenkuSyosai = False
            End If


            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            GoTo Exit_Function

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        ReadIni = intRtn


    End Function

    ''' <summary>
    ''' Writes the conditions to the ini file in the forms ReadIni reads: 1 or 0 for flags, and
    ''' numbers for ZeiSyutuHou and Jisya. ZeiSyutuHou is taken from the combo's SelectedIndex
    ''' rather than from m_Joken. Returns 0, or FK01.FUNCTION_ERROR after a message.
    ''' </summary>
    Private Function WriteIni() As Integer


        Dim strSyori As String = ""
        Dim intRtn As Integer = FK01.FUNCTION_ERROR


        Try

            '税表示
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", CType(cboZeiSyutuHou.SelectedIndex, String))

            ' Flags are written as 1 or 0, and ReadIni treats only 1 as True.
            If m_Joken.Jogai_Hassei0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If

            If m_Joken.Jogai_StartZan0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If

            If m_Joken.Jogai_EndZan0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If


            If m_Joken.Jogai_All0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            ' Jisya is written as its numeric text.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", CType(m_Joken.Jisya, String))

            If m_Joken.DenkuSyosai = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DenkuSyosai", "0")
            End If

            intRtn = 0
            GoTo Exit_Function

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace(0)
            strSyori = ex.Message & vbCrLf & vbCrLf & stTrace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & stTrace.GetFrame(0).GetMethod().Name

            GoTo Exit_Function

        Finally
            If strSyori <> "" Then
                MessageBox.Show(strSyori, Me.C_XLS_SHEET_NM_NOR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

Exit_Function:

        WriteIni = intRtn


    End Function

End Class
