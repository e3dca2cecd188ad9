' Lists inspection (検収) records that match the filter criteria on the panel, and lets the user
' print or export them. A search copies the criteria into the shared MDL_LU04_Main.m_Joken, fills
' m_ds through MDL_LU04_001.GetData, and ShowData writes the rows into spdMain. ShowData adds a
' header row whenever KENSYU_DATA_NO changes and ends with a totals row. F10 reads the same m_ds
' again: PrintCommon picks the template layout and PrintData writes each record, calling KaiPage
' for page breaks and PrintKeisen for borders. SubChangeMode enables F10 and F11 only after a
' search finishes with a non-zero count, and double-clicking a row starts the separate
' inspection-input program for that record.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Partial Public Class FRM_LU04_001
    Inherits FRM_COM01_001

    '******************************************************************************
    '機能      :検収一覧表クラス
    '          :
    '
    '備考      :
    '
    '更新履歴  :  2011/11/01
    '******************************************************************************

    ' 画面モード
    Private Enum MyMode
        ''' <summary>
        ''' Screen states passed to SubChangeMode: InitErr after a failed load, Init before any
        ''' result is shown, Hyoji once search results are on screen.
        ''' </summary>
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Grid column order. ShowData and the totals array use these positions as literal
    ''' numbers. ListEnd (22) equals the designer's ColumnCount.
    ''' </summary>
    Private Enum enmCol
        ''' <summary>
        ''' ShowData and PrintData write cells by literal index, not by member, and header, sales
        ''' and detail rows reuse some columns for other fields, so renumbering these members moves
        ''' no data; only SetSpdDefine's hiding and titling of columns follows them.
        ''' </summary>
        KensyuDataNo = 0   ' 検収データNo
        KensyuNo           ' 検収No
        TokskCd1           ' 得意先コード（１行目）
        TokskCd2           ' 得意先コード（２行目以降）
        TokskRm            ' 得意先略名
        GenbaNm1           ' 現場名１
        GenbaNm2           ' 現場名２
        GenbaNm3           ' 現場名３
        LeaseEndYmd        ' リース止日
        JyuNo              ' 受注No
        MessonSur          ' 滅失数
        MessonTanka
        ZensonSur          ' 全損数
        ZensonTanka
        Bikou              ' 備考
        SirskRm            ' 仕入先略名
        SeibiNm            ' 整備名
        SeibiSur           ' 整備数
        SeibiTanka
        Syanai1            ' 社内整備１
        Syanai2
        Syanai3
        ListEnd
    End Enum

    ' セル書式名称
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named spread styles are registered in SetSpdDefine and assigned by name in ShowData, so the
    ''' names must match in both places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    ' 検収入力関連
    Private Const C_KENINP_PGID As String = "D53"
    ''' <summary>
    ''' The ID is used for the permission lookup, the active-program check and the handle polling;
    ''' the file name is joined with FK01.gstrExeDirNm into m_exePath_KenInp in the constructor.
    ''' </summary>
    Private Const C_KENINP_EXENAME As String = "FkHb_D53.exe"

    ' エクセル出力関連
    Private Const C_XLS_SHEET_NM As String = "検収一覧表"
    ''' <summary>
    ''' PrintCommon uses the _SYANAI sheet when any in-house maintenance title is set.
    ''' C_XLS_SHEET_NM also serves as the message box caption, the report name and the preview title
    ''' throughout the file.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SYANAI As String = "検収一覧表_社内整備"
    ''' <summary>
    ''' Layout for PrintData: data starts at template row 10 and each record takes one row. The
    ''' plain layout has 18 columns and 38 rows per page, the in-house layout 21 columns and 42
    ''' rows. ShowData also uses C_DSN_COLS_SYANAI (21) as the last grid column when it applies
    ''' styles.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS As Integer = 18
    Private Const C_DSN_PAGEROW As Integer = 38
    Private Const C_DSN_COLS_SYANAI As Integer = 21
    Private Const C_DSN_PAGEROW_SYANAI As Integer = 42

    ''' <summary>
    ''' Template columns that PrintData merges on a header row: 2–3 for the customer code and 5–7
    ''' for the site name.
    ''' </summary>
    Private Const C_COL_TOKSK_CD1 As Integer = 2
    Private Const C_COL_GENBA_NM As Integer = 5

    ' コンバートマクロ
    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"


    ''' <summary>
    ''' Current screen state, assigned at the end of SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Result of the latest search. GetKensyuItiranData disposes and replaces it, and both ShowData
    ''' and PrintData read Tables(0) row by row, so a printout always reflects the last search, even
    ''' if the criteria on screen have changed since then.
    ''' </summary>
    Private m_ds As DataSet                     ' DB読込み後保持テーブル

    ' 検収入力関連
    Private m_nKyokaKbn_KenInp As Integer
    ''' <summary>
    ''' The permission level for the input program is read in the constructor. It and this full path
    ''' are used by spdMain_CellDoubleClick.
    ''' </summary>
    Private m_exePath_KenInp As String

    ' 出力パラメタ
    Private m_prtJoken As New System.Text.StringBuilder

    ' エクセル出力
    Private m_xlsOutRowCount As Integer         ' 現ページ内出力行数
    ''' <summary>
    ''' Built in the constructor from the program ID and name. PrintCommon and PrintData look the
    ''' file up under FK01.gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String          ' 印刷デザインファイル名

    ' 出力するデザインパラメタ
    Private m_Design_StartRow As Integer        ' データ開始行
    ''' <summary>
    ''' PrintCommon sets these m_Design_* fields before PrintData runs. PrintData, KaiPage and
    ''' PrintKeisen derive every template row from m_Design_StartRow plus m_xlsOutRowCount, the
    ''' number of rows already written on the current page, which KaiPage resets to zero on each new
    ''' page.
    ''' </summary>
    Private m_Design_Rows As Integer            ' 1レコードの行数
    Private m_Design_Cols As Integer            ' 全体の列数
    Private m_Design_PageRow As Integer         ' １頁の最大行数
    Private m_Design_ShtNm As String            ' シート名

    '******************************************************************************
    '機能      :コンストラクタ
    '
    '備考      :
    '
    '更新履歴  :  
    '******************************************************************************
    Public Sub New()
        ' Errors collected in strSQLErrMsg are shown by the Finally block, which then also sets
        ' DialogResult to Abort.
        Dim strSQLErrMsg As String = ""
        Dim strMsg As String = ""

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        Try

            '------------------------------
            ' ウィンドウタイトルの設定
            '------------------------------
            Me.Text = Me.lblFrmTitle.Text

            '----------------------------------
            ' 初期状態では入力パネルは非表示
            '----------------------------------
            Me.pnl1.Visible = False

            '----------------------------------
            ' Dock設定
            '----------------------------------
            Me.pnl1.Dock = DockStyle.Fill

            '------------------------------
            ' 初期表示サイズのロード
            '------------------------------
            InitChildCtrlAllowDrop(Me.Panel1)
            ' Restores the saved window geometry. A stored Maximized state maximizes the form, a
            ' stored Minimized state restores nothing, and any other state applies width, height,
            ' top and left only when that key was read and is non-empty, so a missing key keeps
            ' the designer value.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strMsg) = Com01Def.Com01Err.Nml _
                    And strMsg <> "" Then
                If strMsg = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strMsg <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strMsg) = Com01Def.Com01Err.Nml _
                            And strMsg <> "" Then
                        Me.Width = CInt(strMsg)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strMsg) = Com01Def.Com01Err.Nml _
                            And strMsg <> "" Then
                        Me.Height = CInt(strMsg)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strMsg) = Com01Def.Com01Err.Nml _
                            And strMsg <> "" Then
                        Me.Top = CInt(strMsg)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strMsg) = Com01Def.Com01Err.Nml _
                            And strMsg <> "" Then
                        Me.Left = CInt(strMsg)
                    End If
                End If
            End If
            ' Preview stays on unless the INI value is exactly "0"; FormClosing writes "1" or "0"
            ' back.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strMsg) = Com01Def.Com01Err.Nml _
                        And strMsg = "0" Then
                Me.chkPreview.Checked = False
            Else
                ' iniファイルに情報が無い場合、初期値はあり
                Me.chkPreview.Checked = True
            End If

            ' 共通の定義を設定
            m_ExcelTemplateNm = "SeldaFen_ListFmt" + FK01.gstrPgID + "_" + FK01.gstrPgNm + ".xlsx"

            ' メモリクリア処理
            MDL_LU04_Main.m_Joken.Initialize()

            ' INIファイル読込み
            Call ReadIni()

            '----------------------------------
            ' ヘッダ・フッダを背面に
            '----------------------------------
            Me.pnl1.SendToBack()
            ' Docking is laid out from the back of the z-order forward, so sending these panels
            ' back makes them claim their docked space before the controls in front of them.
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' メイン表示部をインヴィジブル（Spread再描画の見栄えの為)
            Me.spdMain.Visible = False
            ' The grid stays hidden until btnSearch_Click has filled it; it is shown there and in
            ' SubChangeMode(Hyoji).
            Me.spdMain.Dock = DockStyle.Fill

            ' スプレッドの初期化
            If SetSpdDefine() <> 0 Then
                ' A failed style setup leaves the constructor early. SetSpdDefine has already
                ' shown its message, and the permission lookup, the default values and the office
                ' combo are then skipped.
                Exit Sub
            End If

            '------------------------------------------
            ' 検収入力プログラムの権限取得
            '------------------------------------------
            If FK01.FK01_GetKengen(C_KENINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_KenInp, strSQLErrMsg) <> Com01Def.Com01Err.Nml Then
                ' If the permission lookup fails, the rest of the setup is skipped. Any message it
                ' returned is shown by Finally, which also sets DialogResult to Abort.
                Exit Sub
            End If

            '------------------------------------------
            ' 外部プログラム呼び出しの為、検収入力プログラムフルパス取得
            '------------------------------------------
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_KENINP_EXENAME, m_exePath_KenInp)

            '------------------------------------------
            ' 初期値設定
            '------------------------------------------
            txtHenkYmdFr.Text = Format(Now(), "yyyyMM") + "01"
            ' The return-date range defaults to the current month. The start is the first day,
            ' taken from Now, and the end comes from passing the same year and month with 99 as
            ' the day to Com06.Com06_99toDD.
            txtHenkYmdTo.Text = Com06.Com06_99toDD(txtHenkYmdFr.Text.Substring(0, 6) + "99")
            ' All other criteria start blank or unchecked, with the first sort and confirmation
            ' radio buttons selected.
            txtKensyuNoFr.Text = ""
            txtKensyuNoTo.Text = ""
            txtLeaseEndYmdFr.Text = ""
            txtLeaseEndYmdTo.Text = ""
            txtTokskCd.Text = ""
            lblTokskRm.Text = ""
            txtGenbaNm.Text = ""
            txtKensyuHinCd.Text = ""
            lblKensyuHinRm.Text = ""
            txtHanbaiHinNm.Text = ""
            chkMessonOnly.Checked = False           ' 滅失・全損ありのみ
            chkHanbiFukumu.Checked = False          ' 販売品を含む
            radSortKensyuNo.Checked = True
            radKakutei_All.Checked = True

            ' 事業所
            FK04.FK04_SetCombo_Jigyou(True, strSQLErrMsg, cboJigyou)
            ' Fills the office combo and preselects the entry matching m_Joken.JigyouCd, which
            ' Initialize reset a few lines above.
            FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_LU04_Main.m_Joken.JigyouCd, True, 0, 0)

        Catch ex As Exception
            ' The message holds the exception text plus the type and method of the current stack
            ' frame; every Catch in this file uses the same pattern.
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strSQLErrMsg <> "" Then
                MessageBox.Show(strSQLErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''******************************************************************************
    ''機能      :フォームロードの際に行う処理
    ''
    ''引数      :sender		:呼び出し元オブジェクト
    ''          :e			:イベント
    ''
    ''戻り値    :無
    ''
    ''備考      :
    ''
    ''更新履歴  :
    ''******************************************************************************
    Private Sub FRM_LU04_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""

        Try

            ' MDI子画面のアクティブPG更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                ' A negative result from registering this form's handle as the active program
                ' stops the load before any mode is set. Finally shows any message and switches to
                ' InitErr.
                Exit Sub
            End If

            ' ファンクションキー ボタンバーの編集
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '----------------------------------
            ' 画面表示時変数初期化処理（モードはじめ）
            '----------------------------------
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr hides the input panel and disables every function button, which leaves
                ' the screen unusable.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Logs the close and saves the window state and geometry to this form's section of the INI,
    ''' where the constructor reads them back.
    ''' </summary>
    Private Sub FRM_LU04_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' 操作ログ書き込み
        FK01.FK01_WriteOpeLog("終了", "")

        ' 画面サイズ記憶
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The rectangle comes from RestoreBounds when the form is maximized or minimized, so the
        ' saved size and position are always the normal-state ones.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' iniファイルに情報を書く
        Call WriteIni()

    End Sub

    Private Sub FRM_LU04_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 is ignored while a drop-down is open, so the key stays with that control. It is also
        ' ignored while the form is disabled, which btnSearch_Click does during a search, so a
        ' search cannot be started twice.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            '-------------------------
            ' ドロップダウン展開中は抜ける。
            '-------------------------
            Exit Sub
        End If

        If Me.Enabled = False Then
            '-------------------------
            ' キー操作できない場合は抜ける。
            '-------------------------
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.F1
                '-------------------------
                ' Ｆ１キー押下(集計）
                '-------------------------
                e.Handled = True
                ' Runs the same handler as the search button with no sender or event args; the
                ' handler does not read them.
                Call btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub

    ''' <summary>サイドボタンを持つテキストボックスのドロップを許可します（パネル内は再帰）。</summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        ' Walks each given container. A Ctl_GcColorText whose first side button's Visible differs
        ' from the cast value 0 gets drop enabled on its drop-down. Panel and GroupBox children
        ' are visited recursively, so nested boxes at any depth are reached; other container types
        ' are not entered.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctrl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctrl Is Ctl_GcColorText
                        If DirectCast(ctrl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso _
                                DirectCast(ctrl, Ctl_GcColorText).SideButtons(0).Visible <> CType(0, ButtonVisibility) Then
                            DirectCast(ctrl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ctrl Is Panel, TypeOf ctrl Is GroupBox
                        If ctrl.HasChildren Then
                            InitChildCtrlAllowDrop(ctrl)
                        End If
                End Select
            Next
        Next

    End Sub

    ''' <summary>
    ''' Configures spdMain and registers its four named styles. Returns 0 on success and -255 on any
    ''' failure, after showing the message.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strSQLErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try

            ' タブ位置
            Me.spdMain.TabStripPlacement = CType(1, FarPoint.Win.Spread.TabStripPlacement)

            ' フォーカスインジケータ
            SpdComm.SetFocusIndicator(Me.spdMain)

            ' キー変更
            SpdComm.ChangeInputmap(Me.spdMain)

            ' Row headers are hidden, so column 0 (hidden as well, below) and the visible columns
            ' start at the sheet's left edge.
            Me.spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            Me.spdMain.Sheets(0).OperationMode = OperationMode.Normal
            Me.spdMain.Sheets(0).RowHeader.Visible = False

            ' ヘッダー列幅の制御が行単位になるため注意（手動での変更時に幅が戻ってしまう）
            ' 列の幅に応じてヘッダー行の高さが決まるため、列幅を制御する場合は必ずヘッダー行の高さも設定する。
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strSQLErrMsg, 255, True, _
                                          CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then
                ' Exit Try skips the rest with nRtn still at -255; if the style helper set a
                ' message, Finally shows it.
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strSQLErrMsg, 255, True, _
                                          CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            ' The quantity style accepts ±9,999,999 and the unit-price style ±999,999,999, each
            ' with the decimal places configured in FK01. ShowData writes Decimal values into
            ' cells that carry these styles.
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strSQLErrMsg, _
                                              True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, strSQLErrMsg, _
                                              True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            ' Column 0 carries KENSYU_DATA_NO on header and detail rows. It stays hidden, but
            ' spdMain_CellDoubleClick reads it to know which record to open.
            Me.spdMain.Sheets(0).Columns(enmCol.KensyuDataNo).Visible = False

            ' 整備項目名変更
            With Me.spdMain.Sheets(0)
                ' Each in-house maintenance column is hidden when its title is empty; otherwise
                ' the title goes into column header row 2. PrintCommon uses the same three titles
                ' to choose the wider template layout.
                If FK01.gstrSYANAI_SEIBI1_TITLE = "" Then
                    .Columns(enmCol.Syanai1).Visible = False
                Else
                    .ColumnHeader.Cells(2, enmCol.Syanai1).Text = FK01.gstrSYANAI_SEIBI1_TITLE

                    ' タイトルが12バイトを越える場合、列幅を拡張
                    If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(FK01.gstrSYANAI_SEIBI1_TITLE) > 12 Then
                        ' The width grows to 80 when the title exceeds 12 Shift_JIS bytes.
                        ' Full-width characters count as two bytes, so six full-width characters
                        ' (12 bytes) keep the designer width and seven (14 bytes) widen the
                        ' column.
                        .Columns(enmCol.Syanai1).Width = 80.0F
                    End If
                End If

                If FK01.gstrSYANAI_SEIBI2_TITLE = "" Then
                    .Columns(enmCol.Syanai2).Visible = False
                Else
                    .ColumnHeader.Cells(2, enmCol.Syanai2).Text = FK01.gstrSYANAI_SEIBI2_TITLE

                    If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(FK01.gstrSYANAI_SEIBI2_TITLE) > 12 Then
                        .Columns(enmCol.Syanai2).Width = 80.0F
                    End If
                End If

                ' enmCol.Syanai3 (21) is the grid's last column.
                If FK01.gstrSYANAI_SEIBI3_TITLE = "" Then
                    .Columns(enmCol.Syanai3).Visible = False
                Else
                    .ColumnHeader.Cells(2, enmCol.Syanai3).Text = FK01.gstrSYANAI_SEIBI3_TITLE

                    If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(FK01.gstrSYANAI_SEIBI3_TITLE) > 12 Then
                        .Columns(enmCol.Syanai3).Width = 80.0F
                    End If
                End If
            End With

            nRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strSQLErrMsg <> "" Then
                MessageBox.Show(strSQLErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Opens the FRM_LU04_002 dialog and re-runs the search only when it returns OK; any other
    ''' result leaves the list as it is. Finally disposes the dialog on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""

        Dim frmSelect As FRM_LU04_002 = Nothing     ' 選択ダイアログ

        Try

            frmSelect = New FRM_LU04_002

            ' ダイアログ表示 
            If frmSelect.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ' 設定変更後、再集計する。
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
            ' Restores the form in case an exception escaped while btnSearch_Click was running.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not frmSelect Is Nothing Then
                frmSelect.Dispose()
                frmSelect = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs the full search: validate, log, fetch into m_ds, render into spdMain, then switch to
    ''' Hyoji. The form is disabled with a wait cursor for the whole run; Finally re-enables it on
    ''' every path and closes the progress form if it is still open.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim strSQLErrMsg As String = ""
        Dim hWnd As IntPtr

        ' 入力された条件に該当する検収データを取得する

        Try

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' 入力チェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its own message, so strSQLErrMsg stays empty and
                ' the screen mode is left unchanged.
                Exit Sub
            End If

            ' Radio captions are taken only for the operation log; GetKensyuItiranData sets the
            ' values used as search criteria.
            Dim strKakuteiType As String = ""
            Dim strSortType As String = ""
            Select Case True
                Case radKakutei_All.Checked
                    strKakuteiType = radKakutei_All.Text
                Case radKakutei_Mi.Checked
                    strKakuteiType = radKakutei_Mi.Text
                Case radKakutei_Sumi.Checked
                    strKakuteiType = radKakutei_Sumi.Text
            End Select
            Select Case True
                Case radSortKensyuNo.Checked
                    strSortType = radSortKensyuNo.Text
                Case radSortToksk.Checked
                    strSortType = radSortToksk.Text
                Case radSortHenkYmd.Checked
                    strSortType = radSortHenkYmd.Text
            End Select

            ' The log records only the confirmation and sort captions, the return-date range and
            ' the customer code, not the other criteria.
            FK01.FK01_WriteOpeLog("集計", strKakuteiType & ", " & strSortType & _
                                  ", 返却日: " & txtHenkYmdFr.Text & " ～ " & _
                                  txtHenkYmdTo.Text & ", " & _
                                  "得意先コード: " & txtTokskCd.Text)

            '****************************************************
            ' シートを非表示にする
            '****************************************************
            spdMain.Visible = False

            '****************************************************
            ' 本体データを取得する
            '****************************************************
            MDL_LU04_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})

            ' The progress form is kept in MDL_LU04_Main.m_frmSyori so that GetKensyuItiranData
            ' and ShowData can advance it and check CancelClicked. Its two captions stand for the
            ' fetch stage and the display stage.
            MDL_LU04_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' 検収一覧表データ取得
            If GetKensyuItiranData() < 0 Then
                ' On a failed fetch or a cancel, the message has already been shown there. This
                ' path exits without switching mode, and Finally closes the progress form.
                Exit Sub
            End If

            ' 取得件数チェック
            If MDL_LU04_001.m_DenpyoSu = 0 Then
                ' An empty result is reported through strSQLErrMsg, so Finally also returns the
                ' screen to Init, which disables print and export.
                strSQLErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            ' The grid is filled only when the table has rows. If m_DenpyoSu is non-zero but the
            ' table is empty, the mode still becomes Hyoji and the grid keeps whatever rows it
            ' had.
            If m_ds.Tables(0).Rows.Count <> 0 Then
                ' データ表示
                If ShowData() < 0 Then
                    Exit Sub
                End If

                '----------------------------------
                ' データ表示
                '----------------------------------
                Me.spdMain.ActiveSheetIndex = 0
                Me.spdMain.Visible = True
                ' Activating column 1 and scrolling it to the top-left, then moving to column 0
                ' with Nearest, leaves the view at the first row and first visible column.
                Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
                Me.spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
                Me.spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            ' アクティブを本画面に戻す
            hWnd = Me.Handle
            ' Brings this form back to the front before the progress form closes. The reference is
            ' then cleared so Finally does not close it a second time.
            FK01.FK01_FncToTopGamen(hWnd, strSQLErrMsg)
            MDL_LU04_Main.m_frmSyori.Close()
            MDL_LU04_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' 画面モード
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            ' Cleanup for early exits: a progress form that is still open is closed, and errors
            ' here are ignored so the form is always re-enabled.
            Try
                If Not MDL_LU04_Main.m_frmSyori Is Nothing Then
                    hWnd = Me.Handle
                    FK01.FK01_FncToTopGamen(hWnd, "")  ' エラー内容は無視する
                    MDL_LU04_Main.m_frmSyori.Close()
                    MDL_LU04_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
                'エラーは握りつぶす
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Only messages set in this method reach here; GetKensyuItiranData, ShowData and
            ' FncErrCheck show their own.
            If strSQLErrMsg <> "" Then
                MessageBox.Show(strSQLErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' 画面モード
                Call SubChangeMode(MyMode.Init)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Normalizes the inputs and checks that each from–to range is in order. Returns 0 when every
    ''' check passes; otherwise returns -255 and moves focus to the offending To box.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strName As String = ""
        Dim strSQLerr As String = ""
        Dim nRtn As Integer = -255

        Try
            ' 得意先
            Me.txtTokskCd.CdCheck()

            ' 現場名
            Me.txtGenbaNm.Text = Me.txtGenbaNm.Text.Trim()

            ' 検収品
            Me.txtKensyuHinCd.CdCheck()

            ' 販売品を含む
            Me.txtHanbaiHinNm.Text = Me.txtHanbaiHinNm.Text.Trim()

            ' 返却日範囲チェック
            If Trim(txtHenkYmdFr.Text) <> "" And Trim(txtHenkYmdTo.Text) <> "" Then
                ' Dates are compared as text, which orders correctly for same-length digit strings
                ' such as yyyyMMdd. The check runs only when both ends are filled.
                If txtHenkYmdFr.Text > txtHenkYmdTo.Text Then
                    Me.ActiveControl = txtHenkYmdTo
                    strSQLerr = "返却日の範囲指定が不正です"
                    GoTo ERR_DISP
                End If
            End If

            ' 検収No範囲チェック
            If txtKensyuNoFr.Text <> "" And txtKensyuNoTo.Text <> "" Then
                ' Numbers are compared as integers, so 9 and 10 order correctly. This branch
                ' leaves through Exit Try with strSQLerr set, so Finally shows the message, and
                ' btnSearch_Click's Finally re-enables the form later.
                If CInt(txtKensyuNoFr.Text) > CInt(txtKensyuNoTo.Text) Then
                    Me.ActiveControl = txtKensyuNoTo
                    strSQLerr = "検収Noの範囲指定が不正です"
                    Exit Try
                End If
            End If

            ' リース止日
            If Trim(txtLeaseEndYmdFr.Text) <> "" And Trim(txtLeaseEndYmdTo.Text) <> "" Then
                If txtLeaseEndYmdFr.Text > txtLeaseEndYmdTo.Text Then
                    Me.ActiveControl = txtLeaseEndYmdTo
                    strSQLerr = "リース止日の範囲指定が不正です"
                    GoTo ERR_DISP
                End If
            End If

            ' チェックＯＫ
            nRtn = 0
            Exit Try

' Shared exit for the date-range errors: restores the form, shows the message, then clears
' strSQLerr so Finally does not show it again.
ERR_DISP:
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show(strSQLerr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strSQLerr = ""

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLerr = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strSQLerr <> "" Then
                MessageBox.Show(strSQLerr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Copies every criterion from the controls into MDL_LU04_Main.m_Joken, then has
    ''' MDL_LU04_001.GetData fill a new m_ds. Returns 0 on success and -255 on failure or cancel,
    ''' after showing the message itself.
    ''' </summary>
    Private Function GetKensyuItiranData() As Integer
        Dim strSQLErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try

            ' 前後空白削除
            MDL_LU04_Main.m_Joken.HenkYmdFr = Trim(txtHenkYmdFr.Text)
            ' Values are trimmed before they are stored. PrintCommon and SubF11Syori later read
            ' m_Joken to build the printed condition text, so the output shows the criteria of the
            ' last search, not the current screen.
            MDL_LU04_Main.m_Joken.HenkYmdTo = Trim(txtHenkYmdTo.Text)
            MDL_LU04_Main.m_Joken.KensyuNoFr = Trim(txtKensyuNoFr.Text)
            MDL_LU04_Main.m_Joken.KensyuNoTo = Trim(txtKensyuNoTo.Text)
            MDL_LU04_Main.m_Joken.LeaseEndYmdFr = Trim(txtLeaseEndYmdFr.Text)
            MDL_LU04_Main.m_Joken.LeaseEndYmdTo = Trim(txtLeaseEndYmdTo.Text)
            MDL_LU04_Main.m_Joken.TokskCd = Me.txtTokskCd.Text.Trim()
            MDL_LU04_Main.m_Joken.GenbaNm = Me.txtGenbaNm.Text.Trim()
            MDL_LU04_Main.m_Joken.KensyuHinCd = Me.txtKensyuHinCd.Text.Trim()
            MDL_LU04_Main.m_Joken.HanbaiHinNm = Me.txtHanbaiHinNm.Text.Trim()
            MDL_LU04_Main.m_Joken.blnMessonOnly = Me.chkMessonOnly.Checked         ' 滅失・全損ありのみ
            MDL_LU04_Main.m_Joken.blnHanbaiFukumu = Me.chkHanbiFukumu.Checked      ' 販売品を含む

            ' 事業所
            MDL_LU04_Main.m_Joken.JigyouCd = CStr(Me.cboJigyou.SelectedItem.Tag)

            ' Any state other than All or Mi maps to Sumi, and any sort other than Toksk or
            ' HenkYmd maps to KensyuNo, so one value is always stored even when no radio button is
            ' checked.
            Select Case True
                Case radKakutei_All.Checked
                    MDL_LU04_Main.m_Joken.KakuteiType = enmKakuteiType.All
                Case radKakutei_Mi.Checked
                    MDL_LU04_Main.m_Joken.KakuteiType = enmKakuteiType.Mi
                Case Else
                    MDL_LU04_Main.m_Joken.KakuteiType = enmKakuteiType.Sumi
            End Select

            Select Case True
                Case radSortToksk.Checked
                    MDL_LU04_Main.m_Joken.SortType = enmSortType.Toksk
                Case radSortHenkYmd.Checked
                    MDL_LU04_Main.m_Joken.SortType = enmSortType.HenkYmd
                Case Else
                    MDL_LU04_Main.m_Joken.SortType = enmSortType.KensyuNo
            End Select

            ' データ取得
            MDL_LU04_Main.m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous DataSet is disposed before the new one is created, so after this block
            ' m_ds never refers to a disposed object.
            If (Not m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            If MDL_LU04_001.GetData(m_ds, strSQLErrMsg) < 0 Then
                Exit Try
            End If
            ' DoEvents lets the progress form process a click on Cancel. A cancel after the fetch
            ' is reported as stopped, and the method returns -255.
            MDL_LU04_Main.m_frmSyori.CountUp(2)
            System.Windows.Forms.Application.DoEvents()
            If (MDL_LU04_Main.m_frmSyori.CancelClicked) Then
                strSQLErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' 終了
            nRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strSQLErrMsg <> "" Then
                MessageBox.Show(strSQLErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn    '処理終了

    End Function

    ''' <summary>
    ''' Renders m_ds into the active sheet. A header row goes in whenever KENSYU_DATA_NO differs
    ''' from the previous data row, each data row then becomes one detail row, and a totals row
    ''' closes the sheet. Returns 0 on success and -255 on error or cancel.
    ''' </summary>
    Private Function ShowData() As Integer

        Dim strSQLErrMsg As String = ""
        Dim nRtn As Integer = -255

        ' Indexes 0–21 follow grid columns, but only 6, 7, 10, 12, 17, 19, 20 and 21 are summed.
        ' PrintData uses the same index scheme, so screen and printout totals agree.
        Dim decSumGoukei(21) As Decimal

        Try
            ' 実行中処理件数設定
            MDL_LU04_Main.m_frmSyori.SetBarValue(m_ds.Tables(0).Rows.Count, 0, 0)

            '合計格納
            Dim i As Integer
            For i = 0 To decSumGoukei.Length - 1
                decSumGoukei(i) = 0
            Next

            ' データ書き込み(既存クリア)
            With Me.spdMain.ActiveSheet
                ' Setting RowCount to 0 first drops the old rows together with their spans and
                ' colours before the new size is applied.
                .RowCount = 0                           ' 全クリア
                ' One row per data row, plus m_DenpyoSu header rows, plus one totals row. For 5
                ' data rows in 2 records with m_DenpyoSu at 2, that is 8 rows: headers and details
                ' fill rows 0–6 and the totals land on row 7, the last row, which is coloured
                ' below.
                .RowCount = m_ds.Tables(0).Rows.Count + _
                            MDL_LU04_001.m_DenpyoSu + 1 ' 集計行も伝票数にする
                Dim Row As Integer = 0
                For i = 0 To m_ds.Tables(0).Rows.Count - 1
                    Dim rowDATA As DataRow = m_ds.Tables(0).Rows(i)
                    Dim ZenrowDATA As DataRow = Nothing
                    If i <> 0 Then
                        ZenrowDATA = m_ds.Tables(0).Rows(i - 1)
                    End If

                    ' (1) スタイルの設定
                    .Cells(Row, 0, .RowCount - 1, C_DSN_COLS_SYANAI).StyleName = C_STYLENAME_TEXT
                    ' Styles are reapplied on each pass from the current row to the end, which
                    ' also covers the totals row. A header row's text override of columns 10–21
                    ' survives because later passes start below it.
                    .Cells(Row, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(Row, 9, .RowCount - 1, 9).StyleName = C_STYLENAME_TEXT_RIGHT
                    ' Quantity style goes on columns 6–7, 10, 12, 17 and 19–21, price style on 11,
                    ' 13 and 18, and right-aligned text on 1 and 9; every other column keeps plain
                    ' text.
                    .Cells(Row, 6, .RowCount - 1, 7).StyleName = C_STYLENAME_SUR
                    .Cells(Row, 10, .RowCount - 1, 10).StyleName = C_STYLENAME_SUR
                    .Cells(Row, 12, .RowCount - 1, 12).StyleName = C_STYLENAME_SUR
                    .Cells(Row, 17, .RowCount - 1, 17).StyleName = C_STYLENAME_SUR
                    .Cells(Row, 19, .RowCount - 1, C_DSN_COLS_SYANAI).StyleName = C_STYLENAME_SUR
                    .Cells(Row, 11, .RowCount - 1, 11).StyleName = C_STYLENAME_TANKA
                    .Cells(Row, 13, .RowCount - 1, 13).StyleName = C_STYLENAME_TANKA
                    .Cells(Row, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_TANKA

                    ' (2) 検収データが変わった時の処理
                    If i = 0 OrElse Not CInt(ZenrowDATA("KENSYU_DATA_NO")) = CInt(rowDATA("KENSYU_DATA_NO")) Then
                        ' 書式
                        .Cells(Row, 10, Row, C_DSN_COLS_SYANAI).StyleName = C_STYLENAME_TEXT

                        ' データ設定
                        .Cells(Row, 0).Text = rowDATA("KENSYU_DATA_NO").ToString
                        ' Header row layout: customer code spans columns 2–3, site names 1 and 2
                        ' are joined by a space and span 5–7, the return date goes in 8, the
                        ' inspection date in 13, staff in 14 and warehouse in 15. That is why
                        ' columns 10–21 were switched to text just above.
                        .Cells(Row, 1).Text = rowDATA("KENSYU_NO").ToString
                        .Cells(Row, 2).Text = rowDATA("TOKSK_CD").ToString          ' 得意先コード１
                        .Cells(Row, 2).ColumnSpan = 2
                        .Cells(Row, 4).Text = rowDATA("TOKSK_RM").ToString          ' 得意先略名
                        .Cells(Row, 5).Text = _
                                    rowDATA("GENBA_NM1").ToString & " " & _
                                    rowDATA("GENBA_NM2").ToString                   ' 現場名１，２
                        .Cells(Row, 5).ColumnSpan = 3
                        .Cells(Row, 8).Text = Com06.Com06_DayFmt(rowDATA("HENK_YMD").ToString)          ' 返却日
                        .Cells(Row, 13).Text = Com06.Com06_DayFmt(rowDATA("KENSYU_YMD").ToString)       ' 検収日
                        .Cells(Row, 14).Text = rowDATA("TAN_RM").ToString           ' 担当略名
                        .Cells(Row, 15).Text = rowDATA("SOUKO_RM").ToString         ' 倉庫

                        ' 背景変更
                        .Rows(Row).BackColor = System.Drawing.Color.Lavender
                        ' Header rows are coloured lavender on blue. Row then advances, so the
                        ' detail for this same data row goes on the next line.
                        .Rows(Row).ForeColor = System.Drawing.Color.Blue

                        Row += 1
                    End If

                    ' 明細行
                    .Cells(Row, 0).Text = rowDATA("KENSYU_DATA_NO").ToString         ' 検収データNo
                    ' A negative KENSYU_MEI_SEQ marks a sales line: 販売 goes in column 2, the
                    ' quantity in 8 (switched to quantity style) and the price in 13. Sales
                    ' amounts are not added to any total.
                    If CInt(rowDATA("KENSYU_MEI_SEQ")) < 0 Then
                        ' 販売
                        .Cells(Row, 2).Text = "販売"
                        .Cells(Row, 4).Text = rowDATA("HIN_CD").ToString                ' 商品コード
                        .Cells(Row, 5).Text = rowDATA("HIN_NM1").ToString               ' 品名
                        .Cells(Row, 8).StyleName = C_STYLENAME_SUR
                        .Cells(Row, 8).Value = CDec(rowDATA("SUR"))                     ' 販売数
                        .Cells(Row, 13).Value = CDec(rowDATA("TANKA"))                  ' 販売単価
                        .Cells(Row, 15).Text = rowDATA("SIRSK_RM").ToString             ' 仕入先略名
                        .Cells(Row, 14).Text = rowDATA("BIKOU").ToString         ' 備考
                    Else
                        ' Only lines with KENSYU_LINE_NO of 1 or less carry the return fields,
                        ' quantities and in-house counts. Later lines of the same item fill only
                        ' the maintenance columns below, if any.
                        If CDec(rowDATA("KENSYU_LINE_NO")) <= 1 Then
                            ' 返却
                            .Cells(Row, 3).Text = "返却"
                            .Cells(Row, 4).Text = rowDATA("HIN_CD").ToString                ' 商品コード
                            .Cells(Row, 5).Text = rowDATA("HIN_NM1").ToString               ' 品名
                            .Cells(Row, 6).Value = CDec(rowDATA("SUR"))                     ' 返却数
                            decSumGoukei(6) += CDec(rowDATA("SUR"))
                            .Cells(Row, 7).Value = CDec(rowDATA("SEIBI_SUMI_SUR"))          ' 整備済数
                            decSumGoukei(7) += CDec(rowDATA("SEIBI_SUMI_SUR"))
                            .Cells(Row, 8).Text = Com06.Com06_DayFmt(rowDATA("LEASE_END_YMD").ToString)        ' リース止日
                            .Cells(Row, 14).Text = rowDATA("BIKOU").ToString                ' 備考
                            .Cells(Row, 15).Text = rowDATA("SIRSK_RM").ToString             ' 仕入先略名

                            .Cells(Row, 9).Text = rowDATA("JYU_NO").ToString                ' 受注No
                            ' Loss, total-loss and in-house counts are written only when non-zero,
                            ' so zero cells stay blank. The totals add the same values, so
                            ' skipping the zeros does not change them.
                            If CDec(rowDATA("MESSON_SUR")) <> 0 Then
                                .Cells(Row, 10).Value = CDec(rowDATA("MESSON_SUR"))         ' 滅失数
                                decSumGoukei(10) += CDec(rowDATA("MESSON_SUR"))
                                .Cells(Row, 11).Value = CDec(rowDATA("MESSON_TANKA"))       ' 滅失単価
                            End If
                            If CDec(rowDATA("ZENSON_SUR")) <> 0 Then
                                .Cells(Row, 12).Value = CDec(rowDATA("ZENSON_SUR"))         ' 全損数
                                decSumGoukei(12) += CDec(rowDATA("ZENSON_SUR"))
                                .Cells(Row, 13).Value = CDec(rowDATA("ZENSON_TANKA"))       ' 全損単価
                            End If
                            If CDec(rowDATA("SYANAI_SEIBI_1_SUR")) <> 0 Then
                                .Cells(Row, 19).Value = CDec(rowDATA("SYANAI_SEIBI_1_SUR")) ' 社内整備１
                                decSumGoukei(19) += CDec(rowDATA("SYANAI_SEIBI_1_SUR"))
                            End If
                            If CDec(rowDATA("SYANAI_SEIBI_2_SUR")) <> 0 Then
                                .Cells(Row, 20).Value = CDec(rowDATA("SYANAI_SEIBI_2_SUR")) ' 社内整備２
                                decSumGoukei(20) += CDec(rowDATA("SYANAI_SEIBI_2_SUR"))
                            End If
                            If CDec(rowDATA("SYANAI_SEIBI_3_SUR")) <> 0 Then
                                .Cells(Row, 21).Value = CDec(rowDATA("SYANAI_SEIBI_3_SUR")) ' 社内整備3
                                decSumGoukei(21) += CDec(rowDATA("SYANAI_SEIBI_3_SUR"))
                            End If
                        End If

                        ' 整備
                        If CDec(rowDATA("SEIBI_SUR")) <> 0 Then
                            ' Maintenance name, count and price are filled for every non-sales row
                            ' whose SEIBI_SUR is non-zero, whatever its line number.
                            .Cells(Row, 16).Value = CStr(rowDATA("SEIBI_NM"))           ' 整備名
                            .Cells(Row, 17).Value = CDec(rowDATA("SEIBI_SUR"))          ' 整備数
                            decSumGoukei(17) += CDec(rowDATA("SEIBI_SUR"))
                            .Cells(Row, 18).Value = CDec(rowDATA("SEIBI_TANKA"))        ' 整備単価
                        End If

                    End If
                    ' Every data row produces exactly one detail row, so Row ends at the number of
                    ' data rows plus the number of header rows.
                    Row += 1

                    ' 実行中処理件数設定
                    MDL_LU04_Main.m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    ' A cancel leaves the loop with the message set and returns -255; the rows
                    ' filled so far stay on the hidden grid.
                    If (MDL_LU04_Main.m_frmSyori.CancelClicked) Then
                        strSQLErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                '----------------------------------
                ' 集計行設定
                '----------------------------------
                ' 行を合計色に
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                ' Colour is applied across all columns of the last row, while the totals are
                ' written at Row. These are the same row when m_DenpyoSu equals the number of
                ' header rows produced.
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                .Cells(Row, 5).Text = "合計"
                .Cells(Row, 6).Value = decSumGoukei(6)    ' 返却数
                .Cells(Row, 7).Value = decSumGoukei(7)    ' 整備済数
                .Cells(Row, 10).Value = decSumGoukei(10)  ' 滅失数
                .Cells(Row, 12).Value = decSumGoukei(12)  ' 全損数
                .Cells(Row, 17).Value = decSumGoukei(17)  ' 整備数
                .Cells(Row, 19).Value = decSumGoukei(19)  ' 社内整備1
                .Cells(Row, 20).Value = decSumGoukei(20)  ' 社内整備2
                .Cells(Row, 21).Value = decSumGoukei(21)  ' 社内整備3
            End With

            ' 終了
            nRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strSQLErrMsg <> "" Then
                MessageBox.Show(strSQLErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn    '処理終了
    End Function

    ''' <summary>
    ''' Applies a screen state: panel visibility and function-key availability. F5–F9 are out of use
    ''' in every state. F10 (print) and F11 (export) become usable only in Hyoji. An unknown value
    ''' shows a message but is still stored in m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr
                    ' 初期処理エラー
                    '----------------------------------
                    ' 項目入力域非表示
                    '----------------------------------
                    Me.pnl1.Visible = False

                    '----------------------------------
                    ' 処理ボタン全てをDisable
                    '----------------------------------
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse) ' 印刷
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse) ' エクセル出力

                Case MyMode.Init
                    ' 初期処理
                    '----------------------------------
                    ' 項目入力域表示
                    '----------------------------------
                    Me.pnl1.Visible = True

                    '----------------------------------
                    ' 処理ボタン全てをDisable
                    '----------------------------------
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse) ' 印刷
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse) ' エクセル出力

                Case MyMode.Hyoji

                    ' 処理状態を通常状態に
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)  ' 印刷
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)  ' エクセル出力

                    ' Shows the grid and focuses it, so the results are ready for keyboard
                    ' navigation and double-click.
                    spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain

                Case Else

                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens the inspection-input program on the double-clicked record. This needs the input
    ''' permission, a non-empty key in hidden column 0 (header and detail rows have one, the totals
    ''' row does not), the program not already showing, and a successful registration of its program
    ''' ID before the process starts.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        Dim hWndPg As IntPtr
        Dim strSQLerr As String = ""
        Dim nRet As Integer

        Try
            Dim strExePath As String = m_exePath_KenInp
            Dim strPGID As String = C_KENINP_PGID

            ' Without permission the double-click does nothing and shows no message.
            If Not FK01.FK01_Kengen_CanUse(m_nKyokaKbn_KenInp) Then
                Exit Sub
            End If

            Dim strKensyuDataNo As String = Me.spdMain.ActiveSheet.Cells(e.Row, 0).Text.Trim()
            If strKensyuDataNo = "" Then
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' 起動した外部プログラムに渡す引数
            Dim strArgument As String
            Dim iMode As String = "0"

            ' Arguments are separated by spaces: company code, input user, terminal, terminal
            ' name, mode 0, the literal 即時修正 and the data number. A value that contains spaces
            ' would split into extra arguments.
            strArgument = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & _
                              FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & iMode & " 即時修正 " & strKensyuDataNo

            ' 検収入力プログラムが起動中ではないか
            nRet = FK01.FK01_FncCheckHyojiPG(strPGID, hWndPg, strSQLerr)
            If (nRet < 0) Then  '処理失敗
                Exit Sub
            End If

            ' PG_Hyoji means the input program is already open. The user must close it first; no
            ' second instance is started.
            If (nRet = FKDef.genmKidoSts.PG_Hyoji) Then  ' PG起動有り
                MessageBox.Show("検収入力は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' 該当プログラムが起動中ではない場合、アクティブフラグをON
            Dim strPgName As String = ""
            Dim strAnotherPc As String = ""
            Dim blnFlg As Boolean = False
            nRet = FK01.FK01_FncEntry_PGID(strPGID, strPgName, strAnotherPc, strSQLerr, blnFlg)      'アクティブフラグ ON
            If (nRet <> 0) Then '処理失敗
                ' A positive result means another terminal holds the program, and its name from
                ' strAnotherPc goes into the message. A negative result keeps the helper's own
                ' message in strSQLerr.
                If nRet > 0 Then
                    strSQLerr = "他の端末で 『" & strAnotherPc & "』 が起動されているため、" & Chr(13) & Chr(10) & _
                                "この端末で 『検収入力』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' 検収入力プログラムの起動
            If System.Diagnostics.Process.Start(strExePath, strArgument) Is Nothing Then    ' 起動出来ない
                ' Any text already in strSQLerr is appended under the failure message.
                strSQLerr = "プログラムの起動に失敗しました。" & Chr(13) & Chr(10) & strSQLerr
                Exit Sub
            End If

            '***************************************************************
            ' 検収入力プログラムの起動を確認する
            '***************************************************************
            Dim nCnt As Integer = 0
            ' Polls C14_ACTIVE_PG every 100 ms until the new program has written its handle.
            ' ReadPgHandle returns 15 while no row exists yet; after 51 polls, about five seconds,
            ' the wait ends without a message. Any other failure clears strSQLerr because
            ' ReadPgHandle has already shown its message.
            While True
                System.Threading.Thread.Sleep(100)
                nRet = ReadPgHandle(strPGID, strSQLerr)
                If (nRet = Com01Def.Com01Err.Nml) Then   'PGハンドル有り
                    Exit While
                ElseIf (nRet <> 15) Then   ' 読込み失敗
                    strSQLerr = ""
                    Exit Sub
                End If

                ' ハンドルがまだ無い場合、５秒まで待つ
                nCnt += 1
                If nCnt > 50 Then Exit While
            End While

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLerr = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            ' The form is re-enabled on every path, including early exits taken before it was
            ' disabled.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strSQLerr <> "" Then
                MessageBox.Show(strSQLerr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>指定プログラム ID のウィンドウハンドルを読込みます。</summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Checks whether C14_ACTIVE_PG holds a non-zero handle for the given program on this
        ' terminal and company. Returns 15 when no row matches, -255 on error (message shown
        ' here), and the normal code when a row exists.
        Dim rtn As Integer = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ' Trimming first means an ID made only of spaces counts as missing.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            ' 起動プログラムテーブル(C14_ACTIVE_PG)を読込み
            Dim strSQL As String = ""
            Dim rc As Com01Def.Com01Err
            strSQL = ""
            strSQL &= "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL &= " WHERE"
            ' 起動確認は一台目とする。２台目は基本起動させない。
            strSQL &= "   HWND <> 0 AND "
            ' Single quotes in each value are doubled so they stay inside the SQL string literals.
            strSQL &= "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL &= "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL &= "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            ds = New DataSet
            rc = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If rc < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' 存在チェック
            If rc = Com01Def.Com01Err.Inv Then
                ' ExecuteAdapter's Inv result is treated as no matching row;
                ' spdMain_CellDoubleClick keeps polling while it gets 15.
                rtn = 15    ' データ無し
                Exit Try
            End If

            rtn = Com01Def.DB.ExecuteAdapte.ReturnCode.NORMAL

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' F5, F6, F8 and F9 have no action here; SubChangeMode keeps these buttons out of use in every
    ''' state.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''******************************************************************************
    ''機能      :帳票印刷処理
    ''
    ''引数      :無
    ''
    ''戻り値    :無
    ''
    ''備考      :
    ''
    ''更新履歴  :
    ''******************************************************************************
    Protected Overrides Sub SubF10Syori()

        ' Prints the list from the Excel template. It logs the action, picks a printer and makes
        ' it the default, builds the report with PrintCommon, then previews it or prints directly.
        ' Finally restores FK01.gstrDefaultPrinterNm as the default printer on every path.
        Dim strSQLerr As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim strKakuteiType As String = ""
            Dim strSortType As String = ""
            Select Case True
                Case radKakutei_All.Checked
                    strKakuteiType = radKakutei_All.Text
                Case radKakutei_Mi.Checked
                    strKakuteiType = radKakutei_Mi.Text
                Case radKakutei_Sumi.Checked
                    strKakuteiType = radKakutei_Sumi.Text
            End Select
            Select Case True
                Case radSortKensyuNo.Checked
                    strSortType = radSortKensyuNo.Text
                Case radSortToksk.Checked
                    strSortType = radSortToksk.Text
                Case radSortHenkYmd.Checked
                    strSortType = radSortHenkYmd.Text
            End Select

            FK01.FK01_WriteOpeLog("印刷", strKakuteiType & ", " & strSortType & _
                                  ", 返却日: " & txtHenkYmdFr.Text & " ～ " & _
                                  txtHenkYmdTo.Text & ", " & _
                                  "得意先コード: " & txtTokskCd.Text)

            ' 必要な初期設定
            '前回使用プリンタ
            Dim strZenkaiPrinterNm As String = ""
            'リモートかそうじゃないかの判定フラグ
            Dim blnRemoteFlg As Boolean = False
            'リモートだった時用の使用エラー表示
            Dim strRemoteErrMsg As String = ""

            'Window毎のiniより前回使用プリンタを取得し保持。
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinterNm)

            Dim strPRN As String = ""

            '印刷してもいいプリンタ名を取得する、
            strPRN = Com02.Com02_CheckWanPrinter(strZenkaiPrinterNm, strRemoteErrMsg, blnRemoteFlg)

            ' When the printer check returns no name, the remote error text is used in its place.
            ' Printing stops here only if that text is also empty and preview is off, so with
            ' preview on the report is still built and shown.
            If (strPRN = "") Then
                strPRN = strRemoteErrMsg
                If (Me.chkPreview.Checked = False And strPRN = "") Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" + vbCrLf + "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            'デフォルトプリンタの変更
            FK01.FK01_SetDefaultPrinter(strPRN)

            ' PrintCommon fills XlsxReport1 from m_ds and leaves any message in strSQLerr, which
            ' Finally shows.
            If PrintCommon(False, strSQLerr) < 0 Then
                Exit Sub
            End If

            ' Excelプレビュー表示
            Dim dlg As FRM_COM01_Preview = New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\検収一覧表", strPRN, True)
            ' The dialog gets the document built under the report name C_XLS_SHEET_NM, a
            ' temp-folder path and the chosen printer. It is disposed after either the preview or
            ' the direct print.
            dlg.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            If Me.chkPreview.Checked Then
                dlg.ShowDialog(Me)
            Else
                dlg.PrintDirect()
            End If

            dlg.Dispose()
            dlg = Nothing

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLerr = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally

            'デフォルトプリンタの復元
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                ' Closes the progress form if PrintCommon left it open after an error.
                If Not MDL_LU04_Main.m_frmSyori Is Nothing Then
                    Dim hWnd As IntPtr = Me.Handle
                    FK01.FK01_FncToTopGamen(hWnd, "")  ' エラー内容は無視する
                    MDL_LU04_Main.m_frmSyori.Close()
                    MDL_LU04_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
                'エラーは握りつぶす
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strSQLerr <> "" Then
                MessageBox.Show(strSQLerr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ' エクセル出力
    Protected Overrides Sub SubF11Syori()

        ' Exports the grid as shown to Excel through Com08.SetExceDirectOut, with the last
        ' search's criteria as heading text. Unlike F10, it uses neither the template nor m_ds.
        Dim strSQLerr As String = ""

        Try

            ' An empty grid is reported and nothing is exported; the form is not disabled on this
            ' path.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strSQLerr = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim strKakuteiType As String = ""
            Dim strSortType As String = ""
            Select Case True
                Case radKakutei_All.Checked
                    strKakuteiType = radKakutei_All.Text
                Case radKakutei_Mi.Checked
                    strKakuteiType = radKakutei_Mi.Text
                Case radKakutei_Sumi.Checked
                    strKakuteiType = radKakutei_Sumi.Text
            End Select
            Select Case True
                Case radSortKensyuNo.Checked
                    strSortType = radSortKensyuNo.Text
                Case radSortToksk.Checked
                    strSortType = radSortToksk.Text
                Case radSortHenkYmd.Checked
                    strSortType = radSortHenkYmd.Text
            End Select

            FK01.FK01_WriteOpeLog("エクセル", strKakuteiType & ", " & strSortType & _
                                  ", 返却日: " & txtHenkYmdFr.Text & " ～ " & _
                                  txtHenkYmdTo.Text & ", " & _
                                  "得意先コード: " & txtTokskCd.Text)


            ' 帳票用条件文字列編集
            m_prtJoken.Length = 0
            ' Each condition gets its own line here through AppendLine, whereas PrintCommon joins
            ' the same conditions on one line with Append.
            m_prtJoken.AppendLine(" 返却日：" + Com06.Com06_DayFmt(MDL_LU04_Main.m_Joken.HenkYmdFr) + "～" + Com06.Com06_DayFmt(MDL_LU04_Main.m_Joken.HenkYmdTo) + " ")
            m_prtJoken.AppendLine(" 検収No：" + MDL_LU04_Main.m_Joken.KensyuNoFr + "～" + MDL_LU04_Main.m_Joken.KensyuNoTo + " ")
            m_prtJoken.AppendLine(" 得意先：" + MDL_LU04_Main.m_Joken.TokskCd + " " + Me.lblTokskRm.Text + " ")
            m_prtJoken.AppendLine(" 現場：" + MDL_LU04_Main.m_Joken.GenbaNm + " ")
            Select Case MDL_LU04_Main.m_Joken.KakuteiType
                Case enmKakuteiType.All
                    m_prtJoken.AppendLine(" 検収確定：" + Me.radKakutei_All.Text + " ")
                Case enmKakuteiType.Mi
                    m_prtJoken.AppendLine(" 検収確定：" + Me.radKakutei_Mi.Text + " ")
                Case Else
                    m_prtJoken.AppendLine(" 検収確定：" + Me.radKakutei_Sumi.Text + " ")
            End Select
            Select Case MDL_LU04_Main.m_Joken.SortType
                Case enmSortType.Toksk
                    m_prtJoken.AppendLine(" 順序：" + Me.radSortToksk.Text + " ")
                Case enmSortType.HenkYmd
                    m_prtJoken.AppendLine(" 順序：" + Me.radSortHenkYmd.Text + " ")
                Case Else
                    m_prtJoken.AppendLine(" 順序：" + Me.radSortKensyuNo.Text + " ")
            End Select

            ' エクセル出力
            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strSQLerr)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLerr = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not MDL_LU04_Main.m_frmSyori Is Nothing Then
                    Dim hWnd As IntPtr = Me.Handle
                    FK01.FK01_FncToTopGamen(hWnd, "")  ' エラー内容は無視する
                    MDL_LU04_Main.m_frmSyori.Close()
                    MDL_LU04_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
                'エラーは握りつぶす
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strSQLerr <> "" Then
                MessageBox.Show(strSQLerr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Prepares and runs the template report. It checks that the template exists, opens the
    ''' progress form, builds the one-line condition text, chooses the layout and calls PrintData.
    ''' Returns NORMAL on success and -255 otherwise. Any message goes into PO_ErrMsg for the caller
    ''' to show, and if PrintData fails the progress form stays open for the caller's cleanup.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' エクセルデザインファイルの存在確認
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> Com01Def.Com01Err.Nml Then
                ' The message includes the full path where the template was expected.
                PO_ErrMsg = "デザインファイルがありません" & Chr(13) & Chr(10) & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            MDL_LU04_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})

            MDL_LU04_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' 帳票用条件文字列編集
            m_prtJoken.Length = 0
            m_prtJoken.Append(" 返却日：" + Com06.Com06_DayFmt(MDL_LU04_Main.m_Joken.HenkYmdFr) + "～" + Com06.Com06_DayFmt(MDL_LU04_Main.m_Joken.HenkYmdTo) + " ")
            m_prtJoken.Append(" 検収No：" + MDL_LU04_Main.m_Joken.KensyuNoFr + "～" + MDL_LU04_Main.m_Joken.KensyuNoTo + " ")
            m_prtJoken.Append(" 得意先：" + MDL_LU04_Main.m_Joken.TokskCd + " " + Me.lblTokskRm.Text + " ")
            m_prtJoken.Append(" 現場：" + MDL_LU04_Main.m_Joken.GenbaNm + " ")
            Select Case MDL_LU04_Main.m_Joken.KakuteiType
                Case enmKakuteiType.All
                    m_prtJoken.Append(" 検収確定：" + Me.radKakutei_All.Text + " ")
                Case enmKakuteiType.Mi
                    m_prtJoken.Append(" 検収確定：" + Me.radKakutei_Mi.Text + " ")
                Case Else
                    m_prtJoken.Append(" 検収確定：" + Me.radKakutei_Sumi.Text + " ")
            End Select
            Select Case MDL_LU04_Main.m_Joken.SortType
                Case enmSortType.Toksk
                    m_prtJoken.Append(" 順序：" + Me.radSortToksk.Text + " ")
                Case enmSortType.HenkYmd
                    m_prtJoken.Append(" 順序：" + Me.radSortHenkYmd.Text + " ")
                Case Else
                    m_prtJoken.Append(" 順序：" + Me.radSortKensyuNo.Text + " ")
            End Select

            '***** V3.2.22090.00 整備項目追加 *****
            ' デザインシート名設定
            ' 社内整備項目に１つでもタイトルがある場合、印刷用フォーマットを変更
            If FK01.gstrSYANAI_SEIBI1_TITLE <> "" OrElse
               FK01.gstrSYANAI_SEIBI2_TITLE <> "" OrElse
               FK01.gstrSYANAI_SEIBI3_TITLE <> "" Then

                ' 印刷デザインファイルシート名
                m_Design_ShtNm = C_XLS_SHEET_NM_SYANAI

                ' Any non-empty in-house title selects the 21-column, 42-row sheet; otherwise the
                ' 18-column, 38-row sheet is used. Both layouts start data at row 10 with one row
                ' per record.
                m_Design_Cols = C_DSN_COLS_SYANAI
                m_Design_PageRow = C_DSN_PAGEROW_SYANAI
            Else
                ' 印刷デザインファイルシート名
                m_Design_ShtNm = C_XLS_SHEET_NM

                m_Design_Cols = C_DSN_COLS
                m_Design_PageRow = C_DSN_PAGEROW
            End If

            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            '***************************************

            ' データ出力
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            '----------------------------------
            ' アクティブを本画面に戻す
            '----------------------------------
            Dim hWnd As IntPtr = Me.Handle
            ' Brings this form to the front before closing the progress form and clearing its
            ' reference.
            FK01.FK01_FncToTopGamen(hWnd, PO_ErrMsg)
            MDL_LU04_Main.m_frmSyori.Close()
            MDL_LU04_Main.m_frmSyori = Nothing

            nRtn = Com01Def.DB.ExecuteAdapte.ReturnCode.NORMAL

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return nRtn

    End Function

    ''' <summary>
    ''' Writes m_ds into XlsxReport1 through named template cells: page header values, a header row
    ''' for each change of KENSYU_DATA_NO, one detail row per data row and a bold totals row.
    ''' KaiPage breaks pages and PrintKeisen draws the box around each written row. Returns NORMAL
    ''' on success and -255 on error or cancel.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strSQLErrMsg As String = ""
        Dim intRow As Integer
        Dim intOutRow As Integer                ' ページ内出力行位置
        Dim intExcelRow As Integer = 0          ' EXCEL行データ位置

        Dim nRtn As Integer = -255

        ' Totals use the same index positions as ShowData.
        Dim decSumGoukei(21) As Decimal

        Try

            ' EXCEL帳票印刷情報設定
            With Me.XlsxReport1

                ' 実行中処理件数設定
                MDL_LU04_Main.m_frmSyori.SetBarValue(m_ds.Tables(0).Rows.Count, 0, 0)

                ' デザインファイル
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' Opens the report under the name C_XLS_SHEET_NM, which SubF10Syori later uses to
                ' fetch the document, then starts page 1 on the chosen design sheet.
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), C_XLS_SHEET_NM)
                .Report.File()

                .Page.Start(m_Design_ShtNm, "1")

                ' ページ繰り返し
                .Page.Repeat(1, m_Design_PageRow)

                ' Page header cells are addressed by their ** names. KaiPage writes the same
                ' values on every new page, so a change here must be repeated there.
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd        ' 会社コード
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk         ' 会社略名

                ' 出力条件
                .Cell("**条件", 0, 0).Value = m_prtJoken
                ' 作成日
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "作成"

                '***** V3.2.22090.00 整備項目追加 *****
                .Cell("**社内整備１タイトル", 0, 0).Value = FK01.gstrSYANAI_SEIBI1_TITLE
                .Cell("**社内整備２タイトル", 0, 0).Value = FK01.gstrSYANAI_SEIBI2_TITLE
                .Cell("**社内整備３タイトル", 0, 0).Value = FK01.gstrSYANAI_SEIBI3_TITLE
                '**************************************

                ' Excel 帳票出力
                m_xlsOutRowCount = 0    ' 現ページ内出力行数
                ' m_xlsOutRowCount counts the rows already written on the current page, and
                ' KaiPage resets it on a page break, so every row position is derived from it
                ' rather than from intRow.
                For intRow = 0 To m_ds.Tables(0).Rows.Count - 1
                    Dim rowDATA As DataRow = m_ds.Tables(0).Rows(intRow)
                    Dim ZenrowDATA As DataRow = Nothing
                    If intRow <> 0 Then
                        ZenrowDATA = m_ds.Tables(0).Rows(intRow - 1)
                    End If

                    ' 改頁チェック
                    KaiPage(False)
                    ' Template row for Pos calls. With start row 10 and no rows written yet this
                    ' is 9, and after three rows it is 12. Cell calls use intOutRow instead, the
                    ' offset from the named cell.
                    intExcelRow = m_Design_StartRow + m_xlsOutRowCount - 1       ' EXCEL行データ位置
                    intOutRow = m_xlsOutRowCount

                    ' 検収データが変わった時の処理
                    If intRow = 0 OrElse Not CInt(ZenrowDATA("KENSYU_DATA_NO")) = CInt(rowDATA("KENSYU_DATA_NO")) Then
                        ' Header rows reuse detail-row cells: 商品コード gets the customer name, 品名 the
                        ' site name, リース止日 the return date, 全損単価 the inspection date, 備考 the staff
                        ' and 仕入先 the warehouse, mirroring the grid's header layout.
                        .Cell("**検収No", 0, intOutRow).Value = rowDATA("KENSYU_NO").ToString
                        .Cell("**得意先CD1", 0, intOutRow).Value = rowDATA("TOKSK_CD").ToString          ' 得意先コード１
                        ' Merges template columns 2–3 for the customer code, matching the
                        ' two-column span in the grid.
                        .Pos(C_COL_TOKSK_CD1, intExcelRow, C_COL_TOKSK_CD1 + 1, intExcelRow).Attr.MergeCells = True          '結合する
                        .Cell("**商品コード", 0, intOutRow).Value = rowDATA("TOKSK_RM").ToString          ' 得意先略名
                        .Cell("**品名", 0, intOutRow).Value = _
                                    rowDATA("GENBA_NM1").ToString & " " & _
                                    rowDATA("GENBA_NM2").ToString                               ' 現場名１，２

                        ' 現場名は複数セルにまたがる
                        .Pos(C_COL_GENBA_NM, intExcelRow, C_COL_GENBA_NM + 2, intExcelRow).Attr.MergeCells = True          '結合する
                        .Cell("**リース止日", 0, intOutRow).Value = Com06.Com06_DayFmt(rowDATA("HENK_YMD").ToString)          ' 返却日
                        ' The alignment is changed from a cast value before the inspection date is
                        ' written into this price cell.
                        .Cell("**全損単価", 0, intOutRow).Attr.HorizontalAlignment = CType(21, AdvanceSoftware.VBReport.HorizontalAlignment)
                        .Cell("**全損単価", 0, intOutRow).Value = Com06.Com06_DayFmt(rowDATA("KENSYU_YMD").ToString)       ' 検収日
                        .Cell("**備考", 0, intOutRow).Value = rowDATA("TAN_RM").ToString           ' 担当略名
                        .Cell("**仕入先", 0, intOutRow).Value = rowDATA("SOUKO_RM").ToString         ' 倉庫

                        ' 行着色
                        .Pos(1, intExcelRow, m_Design_Cols, intExcelRow).Attr.BackColor = System.Drawing.Color.Gainsboro

                        ' 罫線枠表示
                        If PrintKeisen() < 0 Then
                            Exit Try
                        End If
                        ' The header row is boxed and counted before the detail row, so the detail
                        ' goes on the following template row.
                        m_xlsOutRowCount += m_Design_Rows
                    End If

                    ' 明細行
                    KaiPage(False)
                    ' The page check runs again because the header row may have filled the page.
                    intOutRow = m_xlsOutRowCount
                    If CInt(rowDATA("KENSYU_MEI_SEQ")) < 0 Then
                        ' Sales rows set quantity and price formats on the cells that otherwise
                        ' hold the lease-end date and the total-loss price, then write 販売 and the
                        ' sales values; nothing is added to the totals.
                        .Cell("**リース止日", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp              ' 販売数
                        .Cell("**全損単価", 0, intOutRow).Attr.Format = FK01.gstrFmtTankaSyosuDisp              ' 販売単価

                        ' 販売
                        .Cell("**得意先CD1", 0, intOutRow).Value = "販売"
                        .Cell("**商品コード", 0, intOutRow).Value = rowDATA("HIN_CD").ToString                ' 商品コード
                        .Cell("**品名", 0, intOutRow).Value = rowDATA("HIN_NM1").ToString                     ' 品名
                        .Cell("**リース止日", 0, intOutRow).Value = CDec(rowDATA("SUR"))                       ' 販売数
                        .Cell("**全損単価", 0, intOutRow).Value = CDec(rowDATA("TANKA"))                                 ' 販売単価
                        .Cell("**備考", 0, intOutRow).Value = rowDATA("BIKOU").ToString                       ' 備考
                        .Cell("**仕入先", 0, intOutRow).Value = rowDATA("SIRSK_RM").ToString                  ' 仕入先略名
                    Else
                        ' 返却
                        .Cell("**返却数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' 返却数
                        ' Formats are set on every non-sales row before any value is written, so
                        ' cells left blank still carry the numeric format.
                        .Cell("**整備済数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp              ' 整備済数
                        .Cell("**滅失数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' 滅失数
                        .Cell("**整備数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' 整備数
                        .Cell("**その他１", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' その他１
                        .Cell("**その他２", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' その他２
                        .Cell("**その他３", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' その他３
                        .Cell("**滅失単価", 0, intOutRow).Attr.Format = FK01.gstrFmtTankaSyosuDisp                ' 滅失単価
                        .Cell("**整備単価", 0, intOutRow).Attr.Format = FK01.gstrFmtTankaSyosuDisp                ' 整備単価
                        ' As in ShowData, only line numbers of 1 or less carry the return fields
                        ' and counts; later lines add only maintenance data.
                        If CDec(rowDATA("KENSYU_LINE_NO")) <= 1 Then
                            .Cell("**得意先CD2", 0, intOutRow).Value = "返却"
                            .Cell("**商品コード", 0, intOutRow).Value = rowDATA("HIN_CD").ToString                ' 商品コード
                            .Cell("**品名", 0, intOutRow).Value = rowDATA("HIN_NM1").ToString                     ' 品名
                            .Cell("**返却数", 0, intOutRow).Value = CDec(rowDATA("SUR"))                       ' 返却数
                            decSumGoukei(6) += CDec(rowDATA("SUR"))
                            .Cell("**整備済数", 0, intOutRow).Value = CDec(rowDATA("SEIBI_SUMI_SUR"))          ' 整備済数
                            decSumGoukei(7) += CDec(rowDATA("SEIBI_SUMI_SUR"))
                            .Cell("**リース止日", 0, intOutRow).Value = Com06.Com06_DayFmt(rowDATA("LEASE_END_YMD").ToString)        ' リース止日
                            .Cell("**受注No", 0, intOutRow).Value = rowDATA("JYU_NO").ToString                    ' 受注No
                            .Cell("**備考", 0, intOutRow).Value = rowDATA("BIKOU").ToString                       ' 備考
                            .Cell("**仕入先", 0, intOutRow).Value = rowDATA("SIRSK_RM").ToString                  ' 仕入先略名
                            If CDec(rowDATA("MESSON_SUR")) <> 0 Then
                                .Cell("**滅失数", 0, intOutRow).Value = CDec(rowDATA("MESSON_SUR"))         ' 滅失数
                                decSumGoukei(10) += CDec(rowDATA("MESSON_SUR"))
                                .Cell("**滅失単価", 0, intOutRow).Value = CDec(rowDATA("MESSON_TANKA"))       ' 滅失単価
                            End If
                            If CDec(rowDATA("ZENSON_SUR")) <> 0 Then
                                .Cell("**全損数", 0, intOutRow).Value = CDec(rowDATA("ZENSON_SUR"))         ' 全損数
                                decSumGoukei(12) += CDec(rowDATA("ZENSON_SUR"))
                                .Cell("**全損単価", 0, intOutRow).Value = CDec(rowDATA("ZENSON_TANKA"))       ' 全損単価
                            End If
                            '***** V3.2.22090.00 整備項目追加 *****
                            If CDec(rowDATA("SYANAI_SEIBI_1_SUR")) <> 0 Then
                                .Cell("**社内整備１", 0, intOutRow).Value = CDec(rowDATA("SYANAI_SEIBI_1_SUR"))
                                decSumGoukei(19) += CDec(rowDATA("SYANAI_SEIBI_1_SUR"))
                            End If
                            If CDec(rowDATA("SYANAI_SEIBI_2_SUR")) <> 0 Then
                                .Cell("**社内整備２", 0, intOutRow).Value = CDec(rowDATA("SYANAI_SEIBI_2_SUR"))
                                decSumGoukei(20) += CDec(rowDATA("SYANAI_SEIBI_2_SUR"))
                            End If
                            If CDec(rowDATA("SYANAI_SEIBI_3_SUR")) <> 0 Then
                                .Cell("**社内整備３", 0, intOutRow).Value = CDec(rowDATA("SYANAI_SEIBI_3_SUR"))
                                decSumGoukei(21) += CDec(rowDATA("SYANAI_SEIBI_3_SUR"))
                            End If
                        End If
                        ' 整備
                        If CDec(rowDATA("SEIBI_SUR")) <> 0 Then
                            .Cell("**整備名", 0, intOutRow).Value = CStr(rowDATA("SEIBI_NM"))           ' 整備名
                            .Cell("**整備数", 0, intOutRow).Value = CDec(rowDATA("SEIBI_SUR"))          ' 整備数
                            decSumGoukei(17) += CDec(rowDATA("SEIBI_SUR"))
                            .Cell("**整備単価", 0, intOutRow).Value = CDec(rowDATA("SEIBI_TANKA"))        ' 整備単価
                        End If
                    End If

                    ' 罫線枠表示
                    If PrintKeisen() < 0 Then
                        Exit Try
                    End If
                    ' Advances by one record's height after boxing the row, so the next row and
                    ' the next page check use the new count.
                    m_xlsOutRowCount += m_Design_Rows

                    ' 実行中処理件数設定
                    MDL_LU04_Main.m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()
                    ' A cancel stops output with the message set; the Finally block still ends the
                    ' page and the report.
                    If (MDL_LU04_Main.m_frmSyori.CancelClicked) Then
                        strSQLErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' 最終行 合計行出力
                intOutRow = m_xlsOutRowCount
                ' The totals go on the row after the last detail, and all their count cells get
                ' the quantity format first.
                .Cell("**返却数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' 返却数
                .Cell("**整備済数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp              ' 整備済数
                .Cell("**滅失数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' 滅失数
                .Cell("**全損数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' 全損数
                .Cell("**整備数", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' 整備数
                .Cell("**その他１", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' その他１
                .Cell("**その他２", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' その他２
                .Cell("**その他３", 0, intOutRow).Attr.Format = FK01.gstrFmtSurSyosuDisp                ' その他３
                Dim maxCol As Integer
                intExcelRow = m_Design_StartRow + m_xlsOutRowCount - 1        ' EXCEL行データ位置
                maxCol = m_Design_Cols
                ' Bold is applied on the totals row from column 1 through the layout's column
                ' count.
                .Pos(1, intExcelRow, maxCol, intExcelRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold   '太字を設定する

                .Cell("**品名", 0, intOutRow).Value = "合計"
                .Cell("**返却数", 0, intOutRow).Value = decSumGoukei(6)    ' 返却数
                .Cell("**整備済数", 0, intOutRow).Value = decSumGoukei(7)    ' 整備済数
                .Cell("**滅失数", 0, intOutRow).Value = decSumGoukei(10)    ' 滅失数
                .Cell("**全損数", 0, intOutRow).Value = decSumGoukei(12)    ' 全損数
                .Cell("**整備数", 0, intOutRow).Value = decSumGoukei(17)    ' 整備数
                .Cell("**社内整備１", 0, intOutRow).Value = decSumGoukei(19)    ' 社内整備１
                .Cell("**社内整備２", 0, intOutRow).Value = decSumGoukei(20)    ' 社内整備２
                .Cell("**社内整備３", 0, intOutRow).Value = decSumGoukei(21)    ' 社内整備３

                ' 罫線枠表示
                If PrintKeisen() < 0 Then
                    Exit Try
                End If

                ' Excel帳票終了処理
                .Page.End()

                .Report.End()
            End With

            ' 終了
            nRtn = Com01Def.DB.ExecuteAdapte.ReturnCode.NORMAL

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strSQLErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally

            Try
                ' Runs on every exit to close the page and the report. After a normal run these
                ' calls follow the ones above, and any exception they raise is ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
                'エラーは握りつぶす
            End Try

            If strSQLErrMsg <> "" Then
                MessageBox.Show(strSQLErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return nRtn

    End Function

    ''' <summary>
    ''' Starts a new page when forced or when the next record would not fit, rewriting the header
    ''' cells and resetting m_xlsOutRowCount to 0; returns True when it broke the page. It has no
    ''' error handling of its own, so exceptions go to PrintData.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean) As Boolean
        Dim blnRetKaipage As Boolean = False

        ' The sheet row the next record would start on. With the plain layout (start 10, 38 page
        ' rows) a break comes once 28 rows are on the page; with the in-house layout (42) it comes
        ' after 32. With one row per record, the third condition adds nothing beyond the second.
        Dim intGoukeipos As Integer = m_xlsOutRowCount + m_Design_StartRow

        ' 呼び出し元でtry-catch-final処理を行う

        With Me.XlsxReport1

            ' 改頁判定
            If (PI_MustKaiPage = True _
                        Or intGoukeipos >= m_Design_PageRow _
                        Or intGoukeipos + (m_Design_Rows - 1) > m_Design_PageRow) Then

                ' 改頁
                .Page.Next(True)

                ' ページ繰り返し
                .Page.Repeat(1, m_Design_PageRow)

                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd        ' 会社コード
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk         ' 会社略名

                ' 出力条件
                .Cell("**条件", 0, 0).Value = m_prtJoken
                ' 作成日
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "作成"

                '***** V3.2.22090.00 整備項目追加 *****
                .Cell("**社内整備１タイトル", 0, 0).Value = FK01.gstrSYANAI_SEIBI1_TITLE
                .Cell("**社内整備２タイトル", 0, 0).Value = FK01.gstrSYANAI_SEIBI2_TITLE
                .Cell("**社内整備３タイトル", 0, 0).Value = FK01.gstrSYANAI_SEIBI3_TITLE
                '**************************************

                m_xlsOutRowCount = 0        ' 現ページ内出力行数

                blnRetKaipage = True

            End If

        End With

        Return blnRetKaipage

    End Function

    ''' <summary>
    ''' Draws borders around the record block that starts at the start row plus m_xlsOutRowCount
    ''' minus 1 and spans m_Design_Rows rows and columns 1 to m_Design_Cols. Callers run it before
    ''' advancing m_xlsOutRowCount, so the box falls on the row just written. Returns NORMAL, or
    ''' -255 after showing an error.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim strMsg As String = ""
        Dim nRtn As Integer = -255

        ' 罫線枠表示
        Try

            With Me.XlsxReport1
                ' Style and colour are built from cast values and used for every edge. The first
                ' call sets a right border on each cell of the block; the others add the top,
                ' bottom, left and outer right edges.
                Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle = CType(16777216, AdvanceSoftware.VBReport.BorderStyle)
                Dim lineColor As AdvanceSoftware.VBReport.xlColor = CType(1879048200, AdvanceSoftware.VBReport.xlColor)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight(lineStyle, lineColor)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineTop(lineStyle, lineColor)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineBottom(lineStyle, lineColor)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineLeft(lineStyle, lineColor)
                .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight(lineStyle, lineColor)
                nRtn = Com01Def.DB.ExecuteAdapte.ReturnCode.NORMAL
                Exit Try

            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn

    End Function

    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors are passed, together with the report object, to
        ' Com02.Com02_JudgeVBReportError.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Called from the constructor; the body only sets the NORMAL return code.
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim strMsg As String = ""
        Dim nRtn As Integer = -255

        Try

            ' 終了
            nRtn = Com01Def.DB.ExecuteAdapte.ReturnCode.NORMAL

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn    '処理終了

    End Function

    ''' <summary>
    ''' Called from FormClosing after the geometry has been saved; the body only sets the NORMAL
    ''' return code.
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim strMsg As String = ""
        Dim nRtn As Integer = -255

        Try
            ' 終了
            nRtn = Com01Def.DB.ExecuteAdapte.ReturnCode.NORMAL

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn    '処理終了

    End Function

    ''' <summary>
    ''' Both 検収No boxes cancel their drop-down and run the F4 search of the KeyDown handler instead,
    ''' so the drop-down button and the F4 and Space keys open the same search dialog.
    ''' </summary>
    Private Sub txtKensyuNoFr_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) Handles txtKensyuNoFr.DropDownOpening, txtKensyuNoTo.DropDownOpening
        e.Cancel = True

        ' KeyDownイベントでF4を処理しているので、そこへ誘導するためこう書いている
        txtKensyuNoFr_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    Private Sub txtKensyuNoFr_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKensyuNoFr.KeyDown, txtKensyuNoTo.KeyDown
        Dim strMsg As String = ""

        Try
            Dim txtBox As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            ' Read-only boxes ignore the search keys.
            If txtBox.ReadOnly = True Then
                '読込型の場合、反応させない
                Exit Sub
            End If

            ' Receives the search dialog's selection. Only the first entry's KENSYU_NO is used,
            ' and it is written into whichever box raised the event.
            Dim myListInfo As New List(Of FK03Ken.gtypFK03Ken)

            Select Case e.KeyCode

                Case Keys.Space, Keys.F4
                    '-------------------------
                    ' SPACE,F4キー押下（参照）
                    '-------------------------
                    e.Handled = True

                    ' 明細参照要求
                    If FK03Ken.ShowSansyo(Me, myListInfo, False, False, FK03Ken.genmFK03KenInitialCond_LogData.OutOfUse, False, False) <> 0 Then
                        ' キャンセルボタンが押されている
                        Exit Sub
                    End If
                    ' 返却された情報をセット
                    txtBox.Text = myListInfo(0).KENSYU_NO

            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only the From box triggers this, and empty text counts as 0. From 120 with To at 100 or
    ''' empty makes To 120, while an empty From leaves To unchanged.
    ''' </summary>
    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtKensyuNoFr.Validated
        ' 第二検収Noが第一検収Noより小さいとき、第一の値を第二にも代入する
        Dim SoeDenNoFr As Integer = 0
        Dim SoeDenNoTo As Integer = 0
        If txtKensyuNoFr.Text <> "" Then
            SoeDenNoFr = CInt(txtKensyuNoFr.Text)
        End If
        If txtKensyuNoTo.Text <> "" Then
            SoeDenNoTo = CInt(txtKensyuNoTo.Text)
        End If

        If SoeDenNoTo < SoeDenNoFr Then
            txtKensyuNoTo.Text = txtKensyuNoFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Shared by the return-date and lease-end-date From boxes; any other sender returns at once.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtHenkYmdFr.Validated,
                                        txtLeaseEndYmdFr.Validated
        Dim soeFr As Ctl_GcColorDate
        Dim soeTo As Ctl_GcColorDate
        If sender Is txtHenkYmdFr Then
            soeFr = txtHenkYmdFr
            soeTo = txtHenkYmdTo
        ElseIf sender Is txtLeaseEndYmdFr Then
            soeFr = txtLeaseEndYmdFr
            soeTo = txtLeaseEndYmdTo
        Else
            Return
        End If

        ' 終了日が開始日より小さいとき、開始の値を終了にも代入する
        If Trim(soeTo.Text) < Trim(soeFr.Text) Then
            ' The trimmed texts are compared as strings. An empty To sorts before any date, so it
            ' takes the From value, and a To that is already later than From is left alone.
            soeTo.Text = soeFr.Text
        End If
    End Sub

End Class
