' Builds a grouped product report on screen, on paper and in Excel. The search path copies the
' screen conditions into m_Joken, and GetData fills m_ds with one or more DataTables. ShowData
' then clones hidden template sheet 0 of spdMain once per non-empty table, and
' SubChangeMode(Hyoji) enables F10 and F11. F10 lays the same tables onto an Excel template
' through VBReport: PrintCommon sets the page geometry, PrintData writes the rows, KaiPage breaks
' pages and PrintKeisen draws borders. The result is then previewed or printed, while F11 exports
' the spreadsheet directly. Double-clicking a product row starts the program registered as
' C_URIDAI_PGID with the product and period as arguments; window placement, the preview choice and
' four exclusion flags persist in the program's ini file.
Partial Public Class FRM_LZ16_001
    Inherits FRM_COM01_001

#Region "定数定義"

    '-確認モードなどのフォームモード
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr is set when Load fails and leaves the condition panel hidden. Init shows the
        ''' panel after Load. Hyoji follows a successful search and is the only mode that enables
        ''' F10 and F11.
        ''' </summary>
        InitErr
        Init
        Hyoji
    End Enum

    'スプレッド列番号（シート０，１共通）
    Private Enum enmCol As Integer
        ''' <summary>
        ''' GrpCd starts at 0 and the rest follow in order, so each member is the spreadsheet column
        ''' index used by ShowData and CellDoubleClick. ListEnd equals the column count, 14.
        ''' </summary>
        GrpCd = 0
        GrpNm
        HinCd
        HinNm
        KanriNo
        Kado_Nissu
        Tyobo_Nissu
        Kado_Ritu
        Kaisyu_Kin
        Kaisyu_Kin_Zen
        Zennen_Hi
        Kaisyu_Kin_All
        Syutoku_Kin
        Kaisyu_Ritu

        ListEnd
    End Enum


    'スプレッドーExcel 出力関連
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"

    Private Const C_COLWIDTH_HINCD As Integer = 115
    Private Const C_COLWIDTH_HINNM As Integer = 290
    Private Const C_COLWIDTH_TANA_HOU As Integer = 87
    Private Const C_COLWIDTH_SUR As Integer = 100
    Private Const C_COLWIDTH_TANKA As Integer = 110
    Private Const C_COLWIDTH_KIN As Integer = 110
    Private Const C_COLWIDTH_YMD As Integer = 90

    '商品台帳
    Private Const C_URIDAI_PGID As String = "LZ12"
    ''' <summary>
    ''' The program ID is used for the permission lookup in the constructor, the already-displayed
    ''' check, the launch registration and the C14_ACTIVE_PG polling. The exe name is joined to the
    ''' exe directory in the constructor.
    ''' </summary>
    Private Const C_URIDAI_EXENAME As String = "FkHb_LZ12.exe"

    ''' <summary>
    ''' This one string serves as the caption of every message box in this form and as the report
    ''' name. PrintData passes it to Report.Start and SubF10Syori passes it to GetDocument, so both
    ''' uses must stay equal.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "稼働率回収率表"

    '帳票Excel定数
    Private Const C_DSN_START_ROW As Integer = 7 '明細開始行
    Private Const C_DSN_ROWS As Integer = 1 '一明細の行数
    Private Const C_DSN_COLS As Integer = 11 '単品表示しない時の項目数
    ''' <summary>
    ''' KaiPage breaks a page when the start row plus the row offset reaches this value. With a
    ''' start row of 7, one row per detail and 42 here, offsets 0 to 34 fit, which gives 35 detail
    ''' lines per page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 42 '記載できる行数
    Private Const C_XLS_SHEET_NM_TANPIN As String = "稼働率回収率表_単品表示"
    Private Const C_DSN_COLS_TANPIN As Integer = 12 '単品表示する時の項目数

    'EXCELファイル・マクロ名
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region "構造体定義"
#End Region

#Region "フィールド定義"

    ''' <summary>
    ''' Recorded by SubChangeMode at the end of every call, including an unknown mode.
    ''' </summary>
    Private m_mode As MyMode '画面のモード

    ''' <summary>
    ''' Permission level returned by FK01_GetKengen for C_URIDAI_PGID; CellDoubleClick tests it with
    ''' FK01_Kengen_CanUse before launching anything.
    ''' </summary>
    Private m_nKyokaKbn_Zaidai As Integer
    Private m_exePath_Zaidai As String '台帳PGのフルパス

    ''' <summary>
    ''' Condition text written into the template's **条件 cell. PrintCommon rebuilds it as one line,
    ''' and SubF11Syori rebuilds it with line breaks before exporting.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder
    ''' <summary>
    ''' PrintData resets it to 0 and sets it to 1 when the first header is filled. KaiPage adds one
    ''' per page break.
    ''' </summary>
    Private m_outPageCount As Integer '現在出力中の帳票ページ数
    ''' <summary>
    ''' Row offset inside the current page, in detail rows. It is used as the offset for every named
    ''' cell of a row, and KaiPage resets it to 0 on each new page.
    ''' </summary>
    Private m_xlsOutRowCount As Integer 'エクセル出力位置

    Public m_ExcelTemplateNm As String


    'テンプレートEXCELデザインのセル位置
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' PrintCommon fills these from the C_DSN constants before calling PrintData. KaiPage,
    ''' PrintData and PrintKeisen read them, so they hold stale or zero values before the first
    ''' print.
    ''' </summary>
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String
#End Region

#Region "フォーム初期処理"

    ''' <summary>
    ''' Restores saved placement and the preview choice, names the template workbook, loads the ini
    ''' flags, prepares the spreadsheet and the launch target, then sets default conditions. If
    ''' strMsg ends non-empty, it is shown and DialogResult becomes Abort. When SetSpdDefine fails,
    ''' that method shows its own message and strMsg here stays empty, so the later defaults are
    ''' skipped without an Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、windows フォーム デザイナで必要です。
        InitializeComponent()

        '-------------------------
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        '-------------------------
        Dim strMsg As String = ""
        Dim strBuf As String = ""
        Try
            Me.Text = Me.lblFrmTitle.Text

            ' The panel stays hidden until Load calls SubChangeMode(Init), which shows it.
            pnl1.Visible = False '一時画面を見せない

            pnl1.Dock = DockStyle.Fill
            'メイン画面の位置・サイズを設定
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                ' The ini holds CInt of the WindowState written when closing, e.g. "2" for
                ' Maximized. The comparison relies on implicit conversion between the string and
                ' the enum value.
                If strBuf = System.Windows.Forms.FormWindowState.Maximized Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Else
                    ' A saved Minimized state restores nothing, so the designer size and position
                    ' stay. Only a Normal state restores width, height, top and left, and each one
                    ' only when its own key reads successfully with a non-empty value.
                    If strBuf = System.Windows.Forms.FormWindowState.Minimized Then
                    Else
                        'WindowState = Normal
                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then Me.Width = strBuf
                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then Me.Height = strBuf
                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then Me.Top = strBuf
                        If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then Me.Left = strBuf
                    End If
                End If
            End If

            ' Preview stays checked unless the key reads exactly "0"; a missing key or any other
            ' value leaves it on.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strBuf) = 0 And strBuf = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            ' Example: PgID "X" with name "A" & vbLf & "B" gives "FkHb_ListFmtX_AB.xlsx".
            ' PrintCommon looks for this file under gstrXlsDirNm, and PrintData opens it.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm.Replace(vbLf, "") & ".xlsx"

            ' ReadIni runs after Initialize, so the exclusion flags left in m_Joken are the saved
            ' ones.
            m_Joken.Initialize()
            '-------------------------------
            'iniファイルからの値読込
            '-------------------------------
            ReadIni()

            '一旦すべての一時表示画面を非表示にする
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The spreadsheet stays hidden until btnSearch_Click or SubChangeMode(Hyoji) shows it.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill 'スプレッドを表示画面いっぱいに表示

            'スプレッドの初期設定に成功した場合のみ、採番を行う
            If SetSpdDefine() <> 0 Then Exit Sub

            '起動する台帳プログラムの情報
            If FK01_GetKengen(C_URIDAI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Zaidai, strMsg) <> 0 Then Exit Sub
            ' Builds the full path that CellDoubleClick hands to Process.Start.
            Com05_PathBuild(FK01.gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_Zaidai)

            ' GetZanItiranData stores SelectedIndex directly as m_Joken.Tyohyo, so the order of
            ' combo items must match the TyohyoSyu values compared elsewhere.
            Me.cboTyohyo.Items(1).Text = FK01.gstrHIN_BNR1 & "別商品別"
            Me.Label8.Text = FK01.gstrHIN_BNR1

            Me.cboTyohyo.SelectedIndex = 0 '商品別
            Me.chkTanpinOn.Checked = False '単品出力無し
            Me.chkFukumu_Kihon.Checked = True '基本料を含む

            ' Both period boxes use a year-month calendar whose Text is the six digits yyyyMM,
            ' while the display adds the kanji year and month. Starting both at the current month
            ' (invariant format) gives a one-month default range. GetZanItiranData appends a day
            ' to this text, and FncErrCheck compares it as a string.
            With txtKikanFr
                .DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.YearMonth
                .Fields.Clear()
                .Fields.AddRange("yyyyMM")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy年MM月")
                .Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End With

            With txtKikanTo
                .DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.YearMonth
                .Fields.Clear()
                .Fields.AddRange("yyyyMM")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy年MM月")
                .Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End With


            ' Each code box is cleared and then checked with the same CdCheck that btnSearch_Click
            ' repeats before searching.
            Me.txtHinCdFr.Text = ""
            Me.txtHinCdFr.CdCheck()
            Me.txtHinCdTo.Text = ""
            Me.txtHinCdTo.CdCheck()
            Me.txtBnrCd.Text = ""
            Me.lblBnrNm.Text = ""
            txtBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1

            Me.radHinCd_Asc.Checked = True
        Catch ex As Exception
            ' The message is the exception text plus the type and name of the method in frame 0 of
            ' a new StackTrace, which is the current method. The same pattern recurs in each Catch
            ' below.
            strMsg = ex.Message & vbCrLf & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort '呼び出し元にエラーを戻す。
            End If
        End Try

    End Sub

    ''' <summary>
    ''' First registers this window's handle as the active program; a negative result stops before
    ''' the shortcuts and mode are set. Any message or exception switches to InitErr, which hides
    ''' the condition panel and puts F5 to F11 out of use.
    ''' </summary>
    Private Sub FRM_LZ16_001_Load(sender As Object, e As EventArgs) Handles Me.Load


        Dim strMsg As String = ""

        Try

            'PGIDの自動更新
            If FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            'ファンクションボタンの設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '画面を初期モードに設定
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                            New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                            New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the window is not Normal, placement is taken from RestoreBounds, so closing while
    ''' maximised or minimised stores the normal-size rectangle while WindowState records the state.
    ''' The constructor reads back the same keys, and WriteIni then saves the four exclusion flags.
    ''' </summary>
    Private Sub FRM_LZ16_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-------------------------------
        'iniファイルの更新
        '-------------------------------
        FK01_WriteOpeLog("終了", "")
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        If Me.chkPreview.Checked Then
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        WriteIni()
    End Sub

    ''' <summary>
    ''' F1 runs the same search as the button. It is ignored while a custom control's dropdown is
    ''' open, so the key stays with that control. It is also ignored while the form is disabled, as
    ''' it is during a search, print or launch.
    ''' </summary>
    Private Sub FRM_LZ16_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1

                e.Handled = True
                Me.btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub

    '-----------------------------------------
    '機能：スプレッドの採番を行う
    '引数：
    '戻値：0=正常
    '-----------------------------------------
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        Dim nErr As Integer
        ' Starts at -255 and becomes 0 only after all five named styles are added and sheet 0 is
        ' prepared. Any non-zero style result exits the Try with -255, and the Finally shows
        ' strMsg if the style call filled it.
        SetSpdDefine = -255

        Try

            'タブの位置
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom

            'フォーカスインジケータの設定
            SpdComm.SetFocusIndicator(spdMain)

            'スプレッド定型設定
            SpdComm.ChangeInputmap(spdMain)
            'Spdを参照モードにする
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            'スタイルを追加
            '表示用テキスト
            nErr = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
            If nErr <> 0 Then Exit Try

            '表示用テキスト右寄
            nErr = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
            If nErr <> 0 Then Exit Try

            '数量
            nErr = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nErr <> 0 Then Exit Try

            '単価
            nErr = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nErr <> 0 Then Exit Try

            '金額
            nErr = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If nErr <> 0 Then Exit Try

            ' Sheet 0 is the template: group columns hidden, sheet hidden, no rows. ShowData
            ' clones it for every result, so settings made here carry into each result sheet.
            With spdMain.Sheets(0)


                .Columns(enmCol.GrpCd).Visible = False
                .Columns(enmCol.GrpNm).Visible = False
                .Visible = False

                .RowCount = 0

                SetSpdDefine = 0

            End With
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

#End Region

#Region "明細一覧表示"

    '-----------------------------------------
    '機能：明細にデータを表示する
    '引数：
    '戻値：
    '-----------------------------------------
    Private Function ShowData() As Integer

        ' Turns each non-empty table of m_ds into its own visible sheet cloned from template sheet
        ' 0. It returns 0 on success and -255 on failure or cancel. A cancel leaves the sheets
        ' built so far in place.
        Dim strMsg As String = ""
        ShowData = -255

        Try

            Dim sv As FarPoint.Win.Spread.SheetView

            sv = spdMain.Sheets(0)
            ' The template is adjusted before any cloning, so each clone inherits the KanriNo
            ' column visibility chosen by TanpinOn and the header texts set here.
            sv.Visible = False
            sv.SheetName = "稼働率回収率表（コピー元）"

            sv.ColumnHeader.Cells(0, enmCol.HinNm).Text = "商品名"
            sv.ColumnHeader.Cells(0, enmCol.KanriNo).Text = FK01.gstrKIKAKU_TITLE

            If m_Joken.TanpinOn Then
                sv.Columns(enmCol.KanriNo).Visible = True
            Else
                sv.Columns(enmCol.KanriNo).Visible = False
            End If

            sv = Nothing

            Dim nTotal As Integer = 0

            ' The progress maximum is the total row count minus one. For example, tables of 10 and
            ' 5 rows give 14.
            For ii As Integer = 0 To m_ds.Tables.Count - 1
                nTotal += m_ds.Tables(ii).Rows.Count
            Next

            m_frmSyori.SetBarValue(nTotal - 1, 0, 0)

            Dim nKaiSu As Integer = 0

            For ii As Integer = 0 To m_ds.Tables.Count - 1

                ' Empty tables get no sheet and do not advance nKaiSu, so result sheets stay
                ' contiguous from index 1.
                If m_ds.Tables(ii).Rows.Count <> 0 Then

                    nKaiSu += 1

                    Dim svClone As FarPoint.Win.Spread.SheetView = Nothing

                    ' A serialize-and-load round trip through XML gives an independent copy with
                    ' the template's styles, headers and column settings. A Nothing result stops
                    ' with a message.
                    svClone = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)

                    If svClone Is Nothing Then
                        strMsg = "シートのコピーに失敗しました"
                        Exit Function
                    End If

                    'コピーして作成
                    If m_Joken.Tyohyo <> TyohyoSyu.Hin Then
                        ' In grouped reports, the sheet is named from the first row's GROUP_NM,
                        ' passed through CheckSameSheetNm to avoid clashing with an existing sheet
                        ' name. The product report uses a full-width space placeholder and is
                        ' renamed to C_XLS_SHEET_NM once added.
                        svClone.SheetName = SpdComm.CheckSameSheetNm(spdMain, CStr(m_ds.Tables(ii).Rows(0)("GROUP_NM")), False, 0)
                    Else
                        svClone.SheetName = SpdComm.CheckSameSheetNm(spdMain, "　", False, 0)
                    End If

                    svClone.Visible = True

                    spdMain.Sheets.Add(svClone)

                    ' btnSearch_Click removes every sheet after the template before this runs, and
                    ' nKaiSu counts clones added in this call. Sheets(nKaiSu) is therefore the
                    ' clone just added.
                    Dim sv2 As FarPoint.Win.Spread.SheetView = spdMain.Sheets(nKaiSu)

                    If m_Joken.Tyohyo = TyohyoSyu.Hin Then
                        sv2.SheetName = C_XLS_SHEET_NM
                    End If


                    Dim dt As DataTable = m_ds.Tables(ii)
                    Dim nRow As Integer = 0

                    For ii2 As Integer = 0 To dt.Rows.Count - 1

                        '表示行追加
                        sv2.AddRows(sv2.RowCount, 1)

                        ' Each data row is appended at the end, so nRow is the index of the row
                        ' just added.
                        nRow = sv2.RowCount - 1

                        ' Columns 0 to 4 (GrpCd to KanriNo) get left-aligned text. The three rate
                        ' columns hold preformatted strings, so they get right-aligned text rather
                        ' than a numeric style.
                        sv2.Cells(nRow, enmCol.GrpCd, nRow, enmCol.KanriNo).StyleName = C_STYLENAME_TEXT
                        sv2.Cells(nRow, enmCol.Kado_Ritu).StyleName = C_STYLENAME_TEXT_RIGHT
                        sv2.Cells(nRow, enmCol.Zennen_Hi).StyleName = C_STYLENAME_TEXT_RIGHT
                        sv2.Cells(nRow, enmCol.Kaisyu_Ritu).StyleName = C_STYLENAME_TEXT_RIGHT

                        sv2.Cells(nRow, enmCol.Kado_Nissu).StyleName = C_STYLENAME_INTEGER
                        sv2.Cells(nRow, enmCol.Tyobo_Nissu).StyleName = C_STYLENAME_INTEGER

                        sv2.Cells(nRow, enmCol.Kaisyu_Kin).StyleName = C_STYLENAME_INTEGER
                        sv2.Cells(nRow, enmCol.Kaisyu_Kin_Zen).StyleName = C_STYLENAME_INTEGER
                        sv2.Cells(nRow, enmCol.Kaisyu_Kin_All).StyleName = C_STYLENAME_INTEGER
                        sv2.Cells(nRow, enmCol.Syutoku_Kin).StyleName = C_STYLENAME_INTEGER

                        sv2.Cells(nRow, enmCol.GrpCd).Text = dt.Rows(ii2)("GROUP_CD").ToString
                        sv2.Cells(nRow, enmCol.GrpNm).Text = dt.Rows(ii2)("GROUP_NM").ToString
                        sv2.Cells(nRow, enmCol.HinCd).Text = dt.Rows(ii2)("HIN_CD").ToString
                        sv2.Cells(nRow, enmCol.HinNm).Text = dt.Rows(ii2)("HIN_NM").ToString

                        sv2.Cells(nRow, enmCol.HinNm).Text = dt.Rows(ii2)("HIN_NM").ToString
                        sv2.Cells(nRow, enmCol.KanriNo).Text = dt.Rows(ii2)("KANRI_NO").ToString
                        sv2.Cells(nRow, enmCol.Kado_Nissu).Text = dt.Rows(ii2)("KADO_NISSU").ToString
                        ' Numeric columns are given Value rather than Text, so the integer style
                        ' formats them with separators.
                        sv2.Cells(nRow, enmCol.Tyobo_Nissu).Value = dt.Rows(ii2)("TYOBO_NISSU")

                        ' Rates become text with one decimal and thousands separators plus "%",
                        ' e.g. 12.34 gives "12.3%" and 1234.5 gives "1,234.5%". CDec on a DBNull
                        ' value throws, and the error ends in the Catch.
                        sv2.Cells(nRow, enmCol.Kado_Ritu).Text = CDec(dt.Rows(ii2)("KADO_RITU")).ToString("#,##0.0") & "%"
                        sv2.Cells(nRow, enmCol.Kaisyu_Kin).Value = dt.Rows(ii2)("KAISYU_KIN")
                        sv2.Cells(nRow, enmCol.Kaisyu_Kin_Zen).Value = dt.Rows(ii2)("KAISYU_KIN_ZEN")
                        sv2.Cells(nRow, enmCol.Zennen_Hi).Value = CDec(dt.Rows(ii2)("ZENNEN_HI")).ToString("#,##0.0") & "%"

                        sv2.Cells(nRow, enmCol.Kaisyu_Kin_All).Value = dt.Rows(ii2)("KAISYU_KIN_ALL")
                        sv2.Cells(nRow, enmCol.Syutoku_Kin).Value = dt.Rows(ii2)("SYUTOKU_KIN")
                        sv2.Cells(nRow, enmCol.Kaisyu_Ritu).Value = CDec(dt.Rows(ii2)("KAISYU_RITU")).ToString("#,##0.0") & "%"


                        'プログレスアップ
                        m_frmSyori.CountUp(2)

                        ' DoEvents lets the progress form repaint and register a cancel click; a
                        ' cancel sets the message and leaves at once.
                        Application.DoEvents()

                        If m_frmSyori.CancelClicked Then
                            strMsg = "処理を中止しました。"
                            Exit Function
                        End If

                    Next

                    '合計金額表示
                    If m_Joken.Tyohyo = TyohyoSyu.Hin Or ii <> m_ds.Tables.Count - 1 Then
                        ' In the product report, and for every table except the last in other
                        ' reports, the final row is frozen at the bottom and given the total
                        ' colours. The last table of a grouped report freezes and colours its last
                        ' two rows instead. PrintData bolds the same rows.
                        sv2.FrozenTrailingRowCount = 1

                        With sv2.Cells(sv2.RowCount - 1, 0, sv2.RowCount - 1, sv2.ColumnCount - 1)
                            .BackColor = FK01.gcolorGokeiBack
                            .ForeColor = FK01.gcolorGokeiFore
                        End With
                    Else
                        sv2.FrozenTrailingRowCount = 2

                        With sv2.Cells(sv2.RowCount - 2, 0, sv2.RowCount - 1, sv2.ColumnCount - 1)
                            .BackColor = FK01.gcolorGokeiBack
                            .ForeColor = FK01.gcolorGokeiFore
                        End With
                    End If


                    sv2 = Nothing

                End If

                'プログレスアップ
                m_frmSyori.CountUp(2)

                ' This progress step and cancel check also run for tables with no rows.
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ShowData = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' <summary>
    ''' Opens the program registered as C_URIDAI_PGID for the double-clicked row, passing the
    ''' product and the searched period. It then waits until that program registers in
    ''' C14_ACTIVE_PG. The form stays disabled during the wait and is re-enabled in the Finally.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        Dim strMsg As String = ""
        Dim nRet As Integer

        Try

            If FK01_Kengen_CanUse(m_nKyokaKbn_Zaidai) = False Then
                Exit Sub
            End If

            Dim strHinCd As String = Trim(CStr(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd).Text))

            ' Rows without a product code do nothing.
            If strHinCd = "" Then Exit Sub

            Dim strHinKanriNo As String = ""
            ' The KanriNo value is passed only when its column is visible (TanpinOn). Otherwise,
            ' or when it is empty, a literal pair of double quotes is sent so the space-separated
            ' arguments after it keep their positions.
            If spdMain.ActiveSheet.Columns(enmCol.KanriNo).Visible Then strHinKanriNo = Trim(CStr(spdMain.ActiveSheet.Cells(e.Row, enmCol.KanriNo).Text))

            If strHinKanriNo = "" Then strHinKanriNo = """"""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '商品台帳起動パラメータの編集
            Dim strParam As String = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " 0 " & """" & """" & " " &
                                     strHinCd & " " & strHinKanriNo & " " & m_Joken.KikanFr & " " & m_Joken.KikanTo & " 0" & " " & "LZ16"

            '台帳プログラムのハンドルと表示状況を取得
            Dim nPgStarted As IntPtr
            ' A negative result is an error, with its text in strMsg. Inv means the program is
            ' already displayed, so the user is asked to close it first.
            nRet = FK01_FncCheckHyojiPG(C_URIDAI_PGID, nPgStarted, strMsg)
            If nRet < 0 Then
                Exit Sub
            ElseIf nRet = Com01Def.Com01Err.Inv Then
                MessageBox.Show("商品台帳は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '台帳プログラムを起動
            Dim strExeName As String = ""
            Dim strExePath As String = ""
            ' Registers the launch. A positive result means another terminal is running it, and
            ' the message uses the path returned in strExePath.
            nRet = FK01_FncEntry_PGID(C_URIDAI_PGID, strExeName, strExePath, strMsg, False)
            If nRet <> 0 Then
                If nRet > 0 Then strMsg = "他の端末で 『" & strExePath & "』 が起動されているため、" & vbCrLf &
                                          "この端末で 『商品台帳』 を起動することはできません。"
                Exit Sub
            End If

            ' Process.Start returning Nothing means no new process was started.
            If Process.Start(m_exePath_Zaidai, strParam) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            Else
                ' Polls every 100 ms. Nml ends the wait. Each Inv counts, and after the 51st Inv
                ' (about 5.1 s of sleeping) it stops waiting with no message. Any other result
                ' clears strMsg, because ReadPgHandle has already shown its own message.
                Dim nLp As Integer
                Do
                    System.Threading.Thread.Sleep(100)
                    nRet = ReadPgHandle(C_URIDAI_PGID, strMsg)
                    Select Case nRet
                        Case Com01Def.Com01Err.Nml
                            Exit Do
                        Case Com01Def.Com01Err.Inv
                            nLp = nLp + 1
                            If nLp > 50 Then
                                Exit Do
                            End If
                        Case Else
                            strMsg = ""
                            Exit Sub
                    End Select
                Loop
            End If

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Runs on every path, including the early Exit Sub branches, so the form never stays
            ' disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '-----------------------------------------
    '機能：起動PG管理テーブルから対象PGがすでに起動されているかチェック。
    '引数：PI_PgId : 起動PG ID
    '引数：PO_ErrMsg : エラーメッセージ
    '戻値：0:起動しているPGあり/Com01Def.Inv:なし
    '----------------------------------------
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 for an empty ID or a failed query, after showing the message itself. It
        ' returns Inv when ExecuteAdapter reports Inv and Nml otherwise. Returning inside the Try
        ' still runs the Finally, which shows nothing when the message is empty.
        Dim rtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            Dim strSQL As String = ""
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes are doubled inside the literals, e.g. O'B becomes 'O''B'. Only rows
            ' with a non-zero HWND for this program, terminal and company count.
            strSQL = strSQL & "   PG_ID = '" & PI_PgId.Replace("'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & FK01.gstrTanmatu.Replace("'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & FK01.gstrKaiCd.Replace("'", "''") & "' "

            ds = New DataSet()
            rtn = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")

            If rtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If rtn = Com01Def.Com01Err.Inv Then
                Return Com01Def.Com01Err.Inv
            End If
            Return Com01Def.Com01Err.Nml
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Function

#End Region

#Region "残高一覧表取得"

    Private Function GetZanItiranData() As Integer

        ' Copies the screen conditions into m_Joken and fills a fresh m_ds through GetData. It
        ' returns 0 on success and -255 otherwise, showing strMsg when GetData or an exception
        ' filled it.
        Dim strMsg As String = ""
        GetZanItiranData = -255

        Try

            '★画面から（※詳細設定画面でも更新している内容はここで取得する）

            m_Joken.Tyohyo = Me.cboTyohyo.SelectedIndex
            m_Joken.TanpinOn = Me.chkTanpinOn.Checked
            m_Joken.Fukumu_Kihon = Me.chkFukumu_Kihon.Checked

            ' Example: "202403" gives KikanFr "20240301". For the end month, "202403" plus "99" is
            ' handed to Com06_99toDD.
            m_Joken.KikanFr = Trim(Me.txtKikanFr.Text) & "01"
            m_Joken.KikanTo = Com06_99toDD(Trim(Me.txtKikanTo.Text) & "99")
            m_Joken.HinCdFr = Trim(Me.txtHinCdFr.Text)
            m_Joken.HinCdTo = Trim(Me.txtHinCdTo.Text)
            m_Joken.BnrCd = Trim(Me.txtBnrCd.Text)

            ' Select Case True takes the first checked radio button in this order and falls back
            ' to HinCd_Asc.
            Select Case True
                Case Me.radKadoRitu_Desc.Checked
                    m_Joken.SortType = enmSort.KadoRitu_Desc
                Case Me.radZennenHi_Desc.Checked
                    m_Joken.SortType = enmSort.ZennenHi_Desc
                Case Me.radKaisyuRitu_Desc.Checked
                    m_Joken.SortType = enmSort.KaisyuRitu_Desc
                Case Else
                    m_Joken.SortType = enmSort.HinCd_Asc
            End Select

            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous result set is disposed before a new one is created, so m_ds never holds
            ' data from an earlier search.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet
            If GetData(strMsg) < 0 Then Exit Function

            GetZanItiranData = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                          New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                          New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        ' Writes every non-empty table of m_ds onto the VBReport template, starting a new page per
        ' table and whenever a page fills. With PI_ForExcel, each table's group name is also
        ' written to the sheet-name marker. Returns 0 on success; the Finally ends the report on
        ' every path.
        Dim strMsg As String = ""
        PrintData = -255

        Try


            Dim xls As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1

            Dim nTotal As Integer = 0

            For ii As Integer = 0 To m_ds.Tables.Count - 1
                nTotal += m_ds.Tables(ii).Rows.Count
            Next

            ' Same progress scale as ShowData: total rows minus one.
            m_frmSyori.SetBarValue(nTotal - 1, 0, 0)


            ' The report is started under C_XLS_SHEET_NM, the name SubF10Syori later passes to
            ' GetDocument. The page uses the design sheet chosen by PrintCommon, and rows 1 to
            ' m_Design_PageRow are repeated as the page block.
            xls.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            xls.Report.Start(AdvanceSoftware.VBReport.ReportMode.Report, C_XLS_SHEET_NM)

            xls.Report.File()
            xls.Page.Start(m_Design_ShtNm, "1")
            xls.Page.Repeat(1, m_Design_PageRow)

            ' Both counters start at zero, so KaiPage measures from the first detail row and the
            ' first non-empty table fills the header of the initial page.
            m_xlsOutRowCount = 0
            m_outPageCount = 0

            For ii As Integer = 0 To m_ds.Tables.Count - 1

                Dim dt As DataTable = m_ds.Tables(ii)

                If dt.Rows.Count <> 0 Then

                    ' Only the first non-empty table writes the header onto the page already
                    ' started. Each later table forces a new page through KaiPage, which rewrites
                    ' the header with that table's group.
                    If m_outPageCount = 0 Then

                        m_outPageCount = 1

                        xls.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                        xls.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                        xls.Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                        xls.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                        xls.Cell("**グループコード", 0, 0).Value = dt.Rows(0)("GROUP_CD")
                        xls.Cell("**グループ略名", 0, 0).Value = dt.Rows(0)("GROUP_NM")

                        xls.Cell("**商品名タイトル", 0, 0).Value = "商品名"
                        xls.Cell("**規格タイトル", 0, 0).Value = FK01.gstrKIKAKU_TITLE


                        If PI_ForExcel Then
                            xls.Cell("**エクセル出力時改シート名", 0, 0).Value = dt.Rows(0)("GROUP_NM")
                        End If

                    Else

                        KaiPage(CType(dt.Rows(0)("GROUP_CD"), String), CType(dt.Rows(0)("GROUP_NM"), String), True, PI_ForExcel)

                    End If

                    For ii2 As Integer = 0 To dt.Rows.Count - 1

                        ' Checks before each row whether it still fits. When the page is full, a
                        ' new page gets headers from this row's group and the offset restarts at
                        ' 0.
                        KaiPage(CType(dt.Rows(ii2)("GROUP_CD"), String), CType(dt.Rows(ii2)("GROUP_NM"), String), False, False)

                        ' The same offset i addresses every marker cell of this row; it counts
                        ' design rows from the top of the current page.
                        Dim i As Integer = m_xlsOutRowCount

                        ' Number formats are set on the amount and day cells before their values
                        ' are written.
                        xls.Cell("**貸出日数", 0, i).Attr.Format = "#,##0"
                        xls.Cell("**在庫日数", 0, i).Attr.Format = "#,##0"
                        xls.Cell("**期間内回収額", 0, i).Attr.Format = "#,##0"
                        xls.Cell("**前年回収額", 0, i).Attr.Format = "#,##0"
                        xls.Cell("**全期間回収額", 0, i).Attr.Format = "#,##0"
                        xls.Cell("**取得価格", 0, i).Attr.Format = "#,##0"

                        xls.Cell("**商品コード", 0, i).Value = dt.Rows(ii2)("HIN_CD")
                        xls.Cell("**商品名", 0, i).Value = dt.Rows(ii2)("HIN_NM")
                        xls.Cell("**単品管理番号", 0, i).Value = dt.Rows(ii2)("KANRI_NO")

                        xls.Cell("**貸出日数", 0, i).Value = dt.Rows(ii2)("KADO_NISSU")
                        xls.Cell("**在庫日数", 0, i).Value = dt.Rows(ii2)("TYOBO_NISSU")

                        xls.Cell("**稼働率", 0, i).Value = CDec(dt.Rows(ii2)("KADO_RITU")).ToString("#,##0.0") & "%"
                        xls.Cell("**期間内回収額", 0, i).Value = dt.Rows(ii2)("KAISYU_KIN")
                        xls.Cell("**前年回収額", 0, i).Value = dt.Rows(ii2)("KAISYU_KIN_ZEN")
                        xls.Cell("**前年比", 0, i).Value = CDec(dt.Rows(ii2)("ZENNEN_HI")).ToString("#,##0.0") & "%"

                        xls.Cell("**全期間回収額", 0, i).Value = dt.Rows(ii2)("KAISYU_KIN_ALL")
                        xls.Cell("**取得価格", 0, i).Value = dt.Rows(ii2)("SYUTOKU_KIN")
                        xls.Cell("**回収率", 0, i).Value = CDec(dt.Rows(ii2)("KAISYU_RITU")).ToString("#,##0.0") & "%"


                        ' Bold follows ShowData's highlighted rows: the last row of each table in
                        ' the product report, the last two rows of the final table in other
                        ' reports, and the last row of each earlier table. The offset is not yet
                        ' advanced here, so r is the current row; the first detail line of a page
                        ' gives r = 7 + 0 - 1 = 6, the same row PrintKeisen borders.
                        If m_Joken.Tyohyo = TyohyoSyu.Hin Then
                            If ii2 = dt.Rows.Count - 1 Then
                                Dim r As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                                xls.Pos(1, r, m_Design_Cols, r + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                            End If
                        Else
                            If (ii = m_ds.Tables.Count - 1 AndAlso ii2 >= dt.Rows.Count - 2) OrElse (ii <> m_ds.Tables.Count - 1 AndAlso ii2 = dt.Rows.Count - 1) Then
                                Dim r As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                                xls.Pos(1, r, m_Design_Cols, r + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                            End If
                        End If

                        ' A border failure stops output; the Finally still ends the report.
                        If PrintKeisen() < 0 Then Exit Function

                        ' Advances by one design block after the row is complete, so the next
                        ' KaiPage check sees the new position.
                        m_xlsOutRowCount += m_Design_Rows

                        'プログレスアップ
                        m_frmSyori.CountUp(0)

                        Application.DoEvents()

                        If m_frmSyori.CancelClicked Then
                            strMsg = "処理を中止しました。"
                            Exit Function
                        End If

                    Next

                End If

                'プログレスアップ
                m_frmSyori.CountUp(0)

                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next


            ' Ends the page and report normally. The Finally repeats both calls so that a failure
            ' mid-loop still closes the report; exceptions from ending a second time are
            ' swallowed.
            xls.Page.End()
            xls.Report.End()
            xls = Nothing

            PrintData = 0
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                          New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                          New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Function

    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, Optional ByVal PI_MustKaiPage As Boolean = False, Optional ByVal PI_ReplaceKaiSheetNm As Boolean = False) As Boolean

        ' Returns True when it started a new page. A page starts when forced, or when the current
        ' row would reach or pass m_Design_PageRow. The new page repeats the template block and
        ' refills all header markers, because each page is a fresh copy of the design.
        Dim bRet As Boolean = False

        Dim w As Integer = m_xlsOutRowCount + m_Design_StartRow

        Dim xls As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1

        ' Example with the current constants: offset 35 gives w = 42, which breaks, so offsets 0
        ' to 34 fit. The second clause matters only when a detail block spans more than one row
        ' and its last row would pass the page end.
        If PI_MustKaiPage = True Or w >= m_Design_PageRow Or w + (m_Design_Rows - 1) > m_Design_PageRow Then

            xls.Page.[Next](True)
            xls.Page.Repeat(1, m_Design_PageRow)

            xls.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            xls.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            xls.Cell("**条件", 0, 0).Value = m_prtJoken.ToString
            xls.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            xls.Cell("**グループコード", 0, 0).Value = PI_GroupCd
            xls.Cell("**グループ略名", 0, 0).Value = PI_GroupRm

            xls.Cell("**商品コードタイトル", 0, 0).Value = "商品コード"
            xls.Cell("**商品名タイトル", 0, 0).Value = "商品名"
            xls.Cell("**規格タイトル", 0, 0).Value = FK01.gstrKIKAKU_TITLE


            ' Only PrintData's forced table break passes this as True, and only for Excel output;
            ' breaks triggered by page overflow leave the sheet-name marker untouched.
            If PI_ReplaceKaiSheetNm Then
                xls.Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
            End If

            ' The new page's first detail row is at offset 0, and the page count grows by one.
            m_xlsOutRowCount = 0
            m_outPageCount += 1

            bRet = True
        End If

        xls = Nothing

        Return bRet
    End Function
    '=========================================================================
    '　罫線枠
    '=========================================================================
    Private Function PrintKeisen() As Integer

        ' Draws thin black borders around the current detail block: rows from m_Design_StartRow +
        ' m_xlsOutRowCount - 1 spanning m_Design_Rows rows, columns 1 to m_Design_Cols. Example
        ' with offset 3, one row and 11 columns: row 9, columns 1 to 11 get right lines on each
        ' cell, top and bottom lines on that row, and outer left and right edges. Returns 0, or
        ' -255 with a message.
        Dim strMsg As String = ""
        PrintKeisen = -255

        Try

            '行

            XlsxReport1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black) '縦線

            XlsxReport1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black) '上線
            XlsxReport1.Pos(1, m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black) '下線


            XlsxReport1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black) '左端縦線
            XlsxReport1.Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount + (m_Design_Rows - 1) - 1).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black) '右端縦線

            PrintKeisen = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                       New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                       New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Every error event raised by the report component goes to the shared judge routine.
        Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim strMsg As String = ""
        Dim FRM_KIHON As FRM_LZ16_002 = Nothing

        Try

            ' The report kind and TanpinOn are copied into m_Joken before the detail dialog opens,
            ' so m_Joken holds the current choices while it is shown. OK runs a full search, which
            ' rereads all screen values; any other result changes nothing here.
            m_Joken.Tyohyo = Me.cboTyohyo.SelectedIndex
            m_Joken.TanpinOn = Me.chkTanpinOn.Checked

            FRM_KIHON = New FRM_LZ16_002
            If FRM_KIHON.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                         New StackTrace().GetFrame(0).GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If Not FRM_KIHON Is Nothing Then
                FRM_KIHON.Dispose()
                FRM_KIHON = Nothing
            End If
        End Try

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' Validates the conditions, clears earlier result sheets, fetches and shows the data
        ' behind a three-stage progress form, then switches to Hyoji. An early exit leaves the
        ' mode unchanged; the Finally closes the progress form and re-enables the form.
        Dim strMsg As String = ""

        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'EnterキーでなくElseKeyを押してFunctionキー処理が行われた場合に対応
            Me.txtHinCdFr.CdCheck()
            Me.txtHinCdTo.CdCheck()
            Me.txtBnrCd.CdCheck()

            '入力チェック
            If FncErrCheck() < 0 Then Exit Try

            ' The operation log records the report kind and the period as shown on screen.
            FK01_WriteOpeLog("集計", Me.cboTyohyo.Text & ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text)

            Me.spdMain.Visible = False

            ' The loop runs Sheets.Count - 1 times and always removes index 1, leaving only
            ' template sheet 0; 4 sheets lead to 3 removals.
            For ii As Integer = 1 To spdMain.Sheets.Count - 1
                spdMain.Sheets.RemoveAt(1)
            Next

            ' The three labels name the stages of fetching, editing and showing data.
            m_frmSyori = New MiteRio.FRM_COM09_001(Me, True, New String() {"データ取得中", "データ編集中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            If GetZanItiranData() < 0 Then Exit Try

            ' No tables means no result. The message is shown by the Finally, which also closes
            ' the progress form.
            If m_ds.Tables.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            If ShowData() < 0 Then Exit Sub

            ' More than one sheet means at least one result sheet exists. The first result is
            ' selected and scrolled to its top-left cell. Otherwise every table was empty, and the
            ' template sheet itself is shown with its zero rows.
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheet = spdMain.Sheets(1)
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheet = spdMain.Sheets(0)
            End If

            Me.spdMain.Visible = True

            ' The form is brought back to the top before the progress form closes.
            Call FK01_FncToTopGamen(Me.Handle, strMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default


            ' Hyoji enables F10 and F11, which read m_ds and the result sheets built above.
            SubChangeMode(MyMode.Hyoji)


        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            Try

                ' Reached after an early exit or an exception while the progress form is still
                ' open.
                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Function FncErrCheck() As Integer

        ' Returns 0 when the conditions pass. Otherwise it focuses the first offending control,
        ' shows its message and returns -255. The product-code range is checked only when both
        ' ends are filled, so a one-sided range passes.
        Dim strMsg As String = ""
        FncErrCheck = -255

        Try

            If Trim(Me.txtKikanFr.Text) = "" Then
                Me.ActiveControl = Me.txtKikanFr
                strMsg = "期間Fromを指定してください"
            ElseIf Trim(Me.txtKikanTo.Text) = "" Then
                Me.ActiveControl = Me.txtKikanTo
                strMsg = "期間Toを指定してください"
            ElseIf Trim(Me.txtKikanFr.Text) > Trim(Me.txtKikanTo.Text) Then
                ' A plain string comparison is enough because both texts are six-digit yyyyMM
                ' values, e.g. "202312" < "202401".
                Me.ActiveControl = Me.txtKikanTo
                strMsg = "期間の範囲指定が不正です"
            ElseIf Trim(Me.txtHinCdFr.Text) <> "" And Trim(Me.txtHinCdTo.Text) <> "" Then
                ' Product codes are compared as strings, so "9" sorts after "10".
                If Me.txtHinCdFr.Text > Me.txtHinCdTo.Text Then
                    Me.ActiveControl = Me.txtHinCdFr
                    strMsg = "商品の範囲指定が不正です"
                Else
                    Return 0
                End If
            Else
                Return 0
            End If

            ' btnSearch_Click disabled the form, so it is re-enabled before the message box.
            ' strMsg is cleared afterwards so the Finally does not show it again.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                          New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                          New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
#End Region

#Region "モード変更"

    '-----------------------------------------
    '機能：フォームのモードを変更する
    '引数：PI_Mode = モード
    '戻値：
    '-----------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Each mode sets the panel visibility and the function-button states. F5 to F9 are out of
        ' use in every mode, and F10 and F11 become usable only in Hyoji.
        Dim strMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr

                    Me.pnl1.Visible = False


                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init


                    Me.pnl1.Visible = True


                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = Me.cboTyohyo


                Case MyMode.Hyoji


                    '-------------------------------
                    'ボタン制御
                    '-------------------------------
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    '------------------------------
                    '明細一覧表示用テーブル表示
                    '------------------------------

                    spdMain.Visible = True

                    '------------------------------
                    'カーソルフォーカスの設定
                    '------------------------------
                    Me.ActiveControl = spdMain

                Case Else
                    ' An unknown mode only produces a message; m_mode is still set to it below.
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CType(PI_Mode, Integer) & "  " & "SubChangeModeプロシージャ"

            End Select

            '画面の状態
            m_mode = PI_Mode

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                         New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region "ファンクション実行"

    '-----------------------------------------
    '機能：F5押された時の処理を行う
    '引数：
    '戻値：
    '-----------------------------------------
    Protected Overrides Sub SubF5Syori()

    End Sub

    '-----------------------------------------
    '機能：F6押された時の処理を行う
    '引数：
    '戻値：
    '-----------------------------------------
    Protected Overrides Sub SubF6Syori()

    End Sub

    '-----------------------------------------
    '機能：F8押された時の処理を行う
    '引数：
    '戻値：
    '-----------------------------------------
    Protected Overrides Sub SubF8Syori()


    End Sub

    '-----------------------------------------
    '機能：F9押された時の処理を行う
    '引数：
    '戻値：
    '-----------------------------------------
    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()


        '-------------------------------
        '印刷処理
        '-------------------------------
        Dim strMsg As String = ""

        ' Prints the report built from m_ds; F10 is usable only in Hyoji, after a search has
        ' filled it. The last-used printer is read from the ini and checked. The report is built
        ' by PrintCommon and then either previewed or sent straight to the printer.
        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01_WriteOpeLog("印刷", Me.cboTyohyo.Text & ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text)
            '=========================================================================
            '　プリンタ選択
            '=========================================================================
            Dim prtName As String = ""
            Dim defName As String = ""
            Dim Success As Boolean = False
            Dim printName As String = ""

            ' Only the key is read here; the chosen printer name is not written back in this
            ' method.
            Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", prtName)

            ' Returns a usable printer name, or an empty string while defName receives the default
            ' printer.
            printName = Com02_CheckWanPrinter(prtName, defName, Success)

            If printName = "" Then
                printName = defName

                ' A missing printer blocks only direct printing; with preview checked the report
                ' can still be displayed.
                If Me.chkPreview.Checked = False And printName = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            '印刷処理メイン
            If PrintCommon(False, strMsg) < 0 Then Exit Sub

            '印刷確認
            Dim oPreviewForm As MiteRio.FRM_COM01_Preview = New MiteRio.FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\" & "稼働率回収率表", printName, True)
            oPreviewForm.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If Me.chkPreview.Checked Then
                oPreviewForm.ShowDialog(Me)
            Else
                oPreviewForm.PrintDirect()
            End If
            oPreviewForm.Dispose()
            oPreviewForm = Nothing

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                          New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                          New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try

                ' Closes a progress form that PrintCommon left open when it failed part-way.
                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()


        ' Exports the spreadsheet to Excel with a multi-line condition header, and refuses when
        ' the active sheet has no rows.
        Dim strMsg As String = ""

        Try

            If spdMain.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            FK01_WriteOpeLog("エクセル", Me.cboTyohyo.Text & ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text)
            '================================================
            'エクセル出力処理
            '================================================
            m_prtJoken.Length = 0

            ' AppendLine puts each condition on its own line here, unlike the single line
            ' PrintCommon builds for printing. Each date keeps only the first seven characters of
            ' Com06_DayFmt's result, and Substring throws if that result is shorter.
            m_prtJoken.AppendLine(Me.cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr).Substring(0, 7) & "～" & Com06_DayFmt(m_Joken.KikanTo).Substring(0, 7) & " ")
            m_prtJoken.AppendLine("商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & "～" & Me.txtHinCdTo.Text & " " & Me.lblHinRmTo.Text)

            Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strMsg)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try

                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '-----------------------------------------
    '機能：一覧表の印刷処理
    '引数：
    '戻値：0=正常
    '-----------------------------------------
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Checks that the template exists, opens a progress form, rebuilds the condition text,
        ' sets the page geometry for the chosen layout and runs PrintData. It returns 0 on
        ' success; errors only fill PO_ErrMsg, which the caller displays.
        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            '============================================
            'テンプレートファイルの存在チェック
            '============================================

            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' Without the template nothing is printed, and no progress form has been opened
                ' yet.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            'プログレスバー表示
            m_frmSyori = New MiteRio.FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            'プログレスアップ
            m_outPageCount = 0

            ' Built as one line with Append for the **条件 cell of every printed page.
            m_prtJoken.Length = 0

            m_prtJoken.Append(Me.cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr).Substring(0, 7) & "～" & Com06_DayFmt(m_Joken.KikanTo).Substring(0, 7) & " ")
            m_prtJoken.Append("商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & "～" & Me.txtHinCdTo.Text & " " & Me.lblHinRmTo.Text)

            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW

            '単品表示する時としない時の表示項目数・シート名
            If m_Joken.TanpinOn Then
                ' TanpinOn selects the design sheet with 12 columns; otherwise the 11-column sheet
                ' is used. m_Design_Cols sets the width that PrintKeisen and the bold range cover.
                m_Design_ShtNm = C_XLS_SHEET_NM_TANPIN
                m_Design_Cols = C_DSN_COLS_TANPIN
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM
                m_Design_Cols = C_DSN_COLS
            End If

            If PrintData(PI_ForExcel) < 0 Then Exit Try

            'プログレスクリア
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' Closed only on success. On failure the progress form stays open and SubF10Syori's
            ' Finally closes it.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                           New StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

#End Region

    ''' <summary>
    ''' When the To code sorts before the From code, including an empty To, the From code and its
    ''' label are copied to To. For example, From "200" with To "150" sets To to "200".
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        If Me.txtHinCdTo.Text < Me.txtHinCdFr.Text Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.lblHinRmTo.Text = Me.lblHinRmFr.Text
        End If
    End Sub

#Region "iniファイル読み書き"


    Private Function ReadIni() As Integer

        ' Each of the four flags becomes True only when its key reads successfully as exactly "1";
        ' a missing key or any other value gives False. Returns 0 once all four are read, or -255
        ' after showing an error.
        Dim strMsg As String = ""
        Dim strBuf As String = ""
        Dim nRet As Integer = -255

        Try

            '----------------------------------------------------------------------------------------
            'Iniファイルからの値取得
            '----------------------------------------------------------------------------------------
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Zaiko0", strBuf) = 0 And strBuf = "1" Then
                m_Joken.Jogai_Zaiko0 = True
            Else
                m_Joken.Jogai_Zaiko0 = False
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Syutoku0", strBuf) = 0 And strBuf = "1" Then
                m_Joken.Jogai_Syutoku0 = True
            Else
                m_Joken.Jogai_Syutoku0 = False
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0", strBuf) = 0 And strBuf = "1" Then
                m_Joken.Jogai_Kaisyu0 = True
            Else
                m_Joken.Jogai_Kaisyu0 = False
            End If

            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0_All", strBuf) = 0 And strBuf = "1" Then
                m_Joken.Jogai_Kaisyu0_All = True
            Else
                m_Joken.Jogai_Kaisyu0_All = False
            End If

            nRet = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                         New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return nRet

    End Function

    Private Function WriteIni() As Integer

        ' Writes each of the four flags as "1" or "0", the form ReadIni expects, under this form's
        ' section. Called when the form closes and returns 0 on success.
        Dim strMsg As String = ""
        Dim nRet As Integer = -255

        Try

            If m_Joken.Jogai_Zaiko0 Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Zaiko0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Zaiko0", "0")
            End If

            If m_Joken.Jogai_Syutoku0 Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Syutoku0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Syutoku0", "0")
            End If

            If m_Joken.Jogai_Kaisyu0 Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0", "0")
            End If

            If m_Joken.Jogai_Kaisyu0_All Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0_All", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0_All", "0")
            End If

            nRet = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                         New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
        Return nRet

    End Function

#End Region

End Class
