' Collects billing-list conditions on screen, fetches the matching billing-party rows through the
' shared FK26 routine into gdtFK26_Seqsk, and regroups them in m_ds as one DataTable per group,
' each ending with a subtotal row. The tables are then shown as one grid sheet each, printed
' through an Excel-template report, or exported to Excel. A search runs btnSearch_Click,
' FncErrCheck, ReadData (AddTableWithFreeName, AddGokeiRow), ShowData and SubChangeMode. Printing
' runs SubF10Syori, CheckZenkaiPritner, PrintCommon, PrintData, MakeNewPage and PrintKeisen, which
' share m_Joken, m_ds, m_frmSyori and the m_Design_* layout fields. Window geometry, checkboxes
' and detail conditions are read from the program INI file in the constructor and written back on
' closing.
Imports System.Reflection
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Text
Imports MiteRio.MDL_LU11_001
Imports MiteRio.MDL_FK26_SEIQ

Public Class FRM_LU11_001

    ''' <summary>
    ''' Screen states applied by SubChangeMode. InitErr hides the input panel. Init shows the inputs
    ''' with every function button disabled. Hyoji enables the list, print and Excel buttons once
    ''' data is on screen.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Set by SubChangeMode after it has applied a mode; within this class it is only written.
    ''' </summary>
    Private m_mode As MyMode

    '格子列挙体
    Private Enum enmCol As Integer
        ''' <summary>
        ''' Grid column indexes. They must match the column order of the template sheet
        ''' spdBody.Sheets(0), because ShowData copies that sheet and writes cells by these
        ''' positions. SubF6Syori reads the billing code from column 0.
        ''' </summary>
        SeqskCd = 0
        SeqskKm
        SeqskNm
        Zenkai
        KonkaiNyu
        Kurikosi
        Uri_Nuki
        KonkaiZei
        KonkaiUri
        KonkaiZan
        ListEnd
    End Enum

    '帳票用変数
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    ''' <summary>
    ''' The currency style is registered by SetSpdDefine with no decimals and a range of plus or
    ''' minus 99999999999999.
    ''' </summary>
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
    ''' <summary>
    ''' Used as the caption of every message box, as the name of the single ungrouped table, as the
    ''' report sheet and document name, and as the preview title.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "請求一覧表"
    ''' <summary>
    ''' First detail row of the template. PrintData and PrintKeisen subtract one from this row plus
    ''' the row counter to address the current detail row.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10
    Private Const C_DSN_COLS As Integer = 9
    ''' <summary>
    ''' Rows per printed page, passed to Page.Repeat so that the template block of this height is
    ''' repeated for each new page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 48
    ''' <summary>
    ''' Detail slots per page. PrintData starts a new page once this many rows are written, but
    ''' never before a table's first or last row.
    ''' </summary>
    Private Const C_DSN_MEI_CNT As Integer = 38

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Rebuilt by every search. It holds one table per group, or a single table for ungrouped
    ''' orders, and each table ends with its subtotal row. ShowData and PrintData read it.
    ''' </summary>
    Private m_ds As DataSet = New DataSet
    ''' <summary>
    ''' Number of rows written on the current printed page. It is reset at every page break so that
    ''' PrintKeisen borders the right template row.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Template file name, built in the constructor from the program id and name; the file is
    ''' looked up under gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' PrintCommon copies the C_DSN_* constants into these fields before PrintData and MakeNewPage
    ''' read them.
    ''' </summary>
    Private m_Design_StartRow As Integer '明細開始行
    Private m_Design_Cols As Integer '固定子数
    Private m_Design_PageRow As Integer '１ページの行数
    Private m_Design_MeiCnt As Integer '１ページの最大明細行数
    Private m_Design_ShtNm As String 'エクセルシート名

    ''' <summary>
    ''' Restores the saved window and checkbox state, loads the detail conditions, prepares the grid
    ''' and fills the condition controls. An exception is shown and sets DialogResult to Abort so
    ''' that the caller can tell that initialisation failed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        'この呼び出しは、Windows フォーム デザイナで必要です。

        '初期処理ここから-----------------------------------------------------

        Dim strMsg As String = ""
        Dim strBuf As String = ""
        Try

            Me.Text = lblFrmTitle.Text
            '初期表示は見せない
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            ' The stored values are the numeric strings written by FormClosing, because converting
            ' a FormWindowState to String yields its number. A saved Maximized state maximises the
            ' form. A saved Minimized state leaves the default state and skips restoring size and
            ' position. Any other state restores width, height, top and left, each only when its
            ' key reads back non-empty.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0) And strBuf <> "" Then
                If strBuf = CType(FormWindowState.Maximized, String) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf = CType(FormWindowState.Minimized, String) Then
                Else
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0) And strBuf <> "" Then
                        Me.Width = CType(strBuf, Integer)
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0) And strBuf <> "" Then
                        Me.Height = CType(strBuf, Integer)
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0) And strBuf <> "" Then
                        Me.Top = CType(strBuf, Integer)
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0) And strBuf <> "" Then
                        Me.Left = CType(strBuf, Integer)
                    End If
                End If
            End If

            '印刷プレビュー
            Me.chkPreview.Checked = True '初期値
            ' The checkbox defaults to checked, and only a stored "0" unchecks it, so a missing
            ' key keeps the default. The two checkboxes below follow the same rule.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strBuf)
            If strBuf = "0" Then Me.chkPreview.Checked = False

            '請求確定
            Me.chkSeqKakutei.Checked = True '初期値
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkSeqKakutei", strBuf)
            If strBuf = "0" Then Me.chkSeqKakutei.Checked = False

            '請求未確定
            Me.chkSeqMikakutei.Checked = True '初期値
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkSeqMikakutei", strBuf)
            If strBuf = "0" Then Me.chkSeqMikakutei.Checked = False

            ' The condition structure is reset first, so ReadIni only overrides FuyoFukumu and
            ' Jogai with the stored values.
            m_Joken.Initialize()

            '詳細条件ファイル取込
            ReadIni()

            ' For example, a program id "X" and name "Y" give "FkHb_ListFmtX_Y.xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" + gstrPgID + "_" + gstrPgNm + ".xlsx"

            ' A docked control that is further back in the z-order is docked first. Sending the
            ' panels back in this order docks pnlTitle first, then pnlFoot, and pnl1 fills the
            ' remaining space.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '一覧
            spdBody.Visible = False '最初は見せない
            spdBody.Dock = DockStyle.Fill
            ' SetSpdDefine reports its own error. strMsg stays empty here, so the rest of the
            ' set-up is skipped without setting Abort.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '締切日取得
            If (Com05_IniGet(gstrMyPgIniFullPath, "FRM_LU10_001", "SimeYmd", strBuf) = 0) And strBuf <> "" Then
                txtSimeDate.Text = strBuf
            Else
                ' The invariant culture keeps the "yyyyMM" text independent of regional calendar
                ' settings.
                txtSimeDate.Text = Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "99")
            End If

            chkOnlyPreSimeToksk.Checked = False

            cboTyohyo.Items.Clear()
            ' Each item carries its enmTyohyo value in Tag, which ReadData copies into
            ' m_Joken.Tyohyo. Index 0 is selected by default.
            cboTyohyo.AddList("請求先コード順", enmTyohyo.SeqskCd)
            cboTyohyo.AddList("主担当者別請求先コード順", enmTyohyo.Tan_SeqskCd)
            cboTyohyo.AddList("得意先分類別請求先コード順", enmTyohyo.Bnr1_SeqskCd)
            cboTyohyo.AddList("請求先カナ順", enmTyohyo.SeqskKm)
            cboTyohyo.AddList("主担当者別請求先カナ順", enmTyohyo.Tan_SeqskKm)
            cboTyohyo.AddList("得意先分類別請求先カナ順", enmTyohyo.Bnr1_SeqskKm)
            cboTyohyo.SelectedIndex = 0

            ' The office combo is filled first, and then the entry matching m_Joken.JigyouCd is
            ' selected.
            FK04_SetCombo_Jigyou(True, strMsg, cboJigyou) : Call FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)
            txtSeqskCdFr.Text = "" : txtSeqskCdFr.CdCheck()
            txtSeqskCdTo.Text = "" : txtSeqskCdTo.CdCheck()

            cboNyukinGrpKbn.Items.Clear()
            ' The first deposit-group entry is selected. ReadData passes the trimmed item text,
            ' not a tag, as NyukinGrpKbn.
            FK04_SetCombo_NyukinGrp(True, strMsg, cboNyukinGrpKbn) : cboNyukinGrpKbn.SelectedIndex = 0

        Catch ex As Exception
            ' Every handler in this class builds its message the same way: the exception text
            ' followed by the declaring type and the name of the current method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only when a message was produced, including one from an exception.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
        '初期処理ここまで-----------------------------------------------------

    End Sub


    ''' <summary>
    ''' Registers this program as active with the launcher and then enters Init mode. A negative
    ''' registration result leaves the input panel hidden; if a message came back, the Finally block
    ''' shows it and applies InitErr.
    ''' </summary>
    Private Sub FRM_LU11_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '初期処理ここから-----------------------------------------------------
        Dim strMsg As String = ""
        Try

            '起動元にプロセス起動中フラッグを設定する
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub
            ' Binds the function-key shortcut component to this form.
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面を初期化モードにする
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
        '初期処理ここまで-----------------------------------------------------

    End Sub


    ''' <summary>
    ''' Logs the exit, then saves the window geometry, checkbox states and detail conditions, which
    ''' the constructor reads on the next start.
    ''' </summary>
    Private Sub FRM_LU11_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '終了処理-------------------------------------------------------------
        FK01_WriteOpeLog("終了", "")

        ' When the form is maximised or minimised, RestoreBounds holds the normal-state size.
        ' Saving it means the next normal start does not open at full-screen or minimised bounds.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The state is saved as its numeric string, the form the constructor compares against.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(rctBounds.Width, String))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(rctBounds.Height, String))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(rctBounds.Top, String))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(rctBounds.Left, String))

        '印刷プレビュー
        If Me.chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '請求確定
        If Me.chkSeqKakutei.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkSeqKakutei", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkSeqKakutei", "0")
        End If

        '請求未確定
        If Me.chkSeqMikakutei.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkSeqMikakutei", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkSeqMikakutei", "0")
        End If

        '詳細条件ファイル書込
        WriteIni()

    End Sub

    '詳細条件ファイル読込
    Private Function ReadIni() As Integer
        ' Loads FuyoFukumu and Jogai into m_Joken. It returns RTN_OK unless an exception occurs,
        ' and that exception is shown here.
        Dim strMsg As String = ""
        Dim strBuf As String = ""
        ReadIni = RTN_ERR
        Try
            ' Only "1" or "0" change the flag; any other stored text keeps the value set by
            ' m_Joken.Initialize.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "FuyoFukumu", strBuf)
            If strBuf = "1" Then
                m_Joken.FuyoFukumu = True
            ElseIf strBuf = "0" Then
                m_Joken.FuyoFukumu = False
            End If

            ' Jogai is stored as the enum's number. A non-numeric value makes the conversion
            ' throw, which leaves Jogai unchanged and returns RTN_ERR. A number that matches none
            ' of the four cases becomes None.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai", strBuf) = 0) Then
                Select Case CType(strBuf, enmFk26Jogai)
                    Case enmFk26Jogai.Uri_Nyk_Seq_Zero
                        m_Joken.Jogai = enmFk26Jogai.Uri_Nyk_Seq_Zero
                    Case enmFk26Jogai.Uri_Seq_Zero
                        m_Joken.Jogai = enmFk26Jogai.Uri_Seq_Zero
                    Case enmFk26Jogai.Uri_Zero
                        m_Joken.Jogai = enmFk26Jogai.Uri_Zero
                    Case enmFk26Jogai.Seq_Zero
                        m_Joken.Jogai = enmFk26Jogai.Seq_Zero
                    Case Else
                        m_Joken.Jogai = enmFk26Jogai.None
                End Select
            End If

            ReadIni = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '詳細条件ファイル書込
    Private Function WriteIni() As Integer
        ' Writes the two detail conditions in the forms that ReadIni reads back: "1" or "0", and
        ' the numeric Jogai value.
        Dim strMsg As String = ""
        WriteIni = RTN_ERR
        Try
            If m_Joken.FuyoFukumu Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FuyoFukumu", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "FuyoFukumu", "0")
            End If

            ' Converting the enum to String stores its number, which ReadIni converts back with
            ' CType.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai", CType(m_Joken.Jogai, String))

            WriteIni = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' F1 runs a search. It is ignored while a custom control's drop-down is open or while the form
    ''' is disabled during processing.
    ''' </summary>
    Private Sub FRM_LU11_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                '検索
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Applies the grid's base behaviour and registers the named cell styles. Each style helper
    ''' returns non-zero on failure; the function then exits with RTN_ERR and shows the helper's
    ''' message in Finally.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        SetSpdDefine = RTN_ERR

        Try

            'シート上部にタブを表示するスプレッド基本設定
            spdBody.TabStripPlacement = TabStripPlacement.Top
            ' Shows the focus indicator on the grid.
            SetFocusIndicator(spdBody)

            '微調整
            ChangeInputmap(spdBody) '矢印キー移動あり

            'デフォルト値
            spdBody_Sheet1.Columns.Default.Resizable = True '列幅の変更は可とする
            spdBody_Sheet1.Rows.Default.Resizable = False '行の高さ変更は不可とする
            spdBody_Sheet1.RowHeader.Visible = False

            '名前付き書式の宣言
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255,
                                  True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then Exit Function
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255,
                                  True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then Exit Function
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255,
                                  True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") <> 0 Then Exit Function

            ' Currency style with 0 decimals and a range of plus or minus 99999999999999,
            ' right-aligned with a leading zero.
            If AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999,
                                 +99999999999999, True, strMsg, True, True, True,
                                 CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Function

            SetSpdDefine = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Keeps the range ordered after the From code is left. The comparison is on strings, so From
    ''' "00100" with To "00050" copies "00100" and its name label into To.
    ''' </summary>
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated
        ' An empty To also sorts below any non-empty From, so an empty To is filled with the From
        ' code.
        If txtSeqskCdTo.Text < txtSeqskCdFr.Text Then
            txtSeqskCdTo.Text = txtSeqskCdFr.Text
            lblSeqskRmTo.Text = lblSeqskRmFr.Text
        End If
    End Sub

    '詳細条件
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""

        ' Opens the detail-condition dialog modally. Only an OK result triggers a new search with
        ' the current conditions, and the dialog is disposed in Finally on every path.
        Dim FRM As FRM_LU11_002 = Nothing
        Try
            FRM = New FRM_LU11_002

            If FRM.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '再検索
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Me.Enabled = True : Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '後処理
            If Not FRM Is Nothing Then FRM.Dispose() : FRM = Nothing
        End Try

    End Sub

    '検索
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' Validates the input, fetches and groups the data, fills one grid sheet per group and
        ' switches to Hyoji mode. Any early exit leaves the output buttons disabled.
        Dim strMsg As String = ""

        Try
            ' The form is disabled during the search so that F1 and the buttons cannot start a
            ' second run; Finally re-enables it on every path.
            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor

            ' The output buttons stay disabled unless the search reaches SubChangeMode(Hyoji), so
            ' a failed search cannot print data left from an earlier search.
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '請求明細
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '印刷
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) 'エクセル


            ' FncErrCheck has already shown its message and moved focus.
            If FncErrCheck() < 0 Then Exit Sub

            FK01_WriteOpeLog("検索",
                             "事業所コード: " + cboJigyou.Text +
                             ", 締切日: " + txtSimeDate.Text +
                             ", 請求先コード; " + txtSeqskCdFr.Text + " ～ " + txtSeqskCdTo.Text)

            '一覧
            spdBody.Visible = False '最初は見させない：データを読み込んでから
            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            '請求一覧表データ取得
            If ReadData() < 0 Then
                Exit Sub
            End If

            ' Guards against an empty result set before the tables are shown.
            If m_ds.Tables.Count = 0 Then
                '集計結果は０件でした。
                strMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            ' The bar maximum is the number of fetched billing rows; ShowData advances it once per
            ' grid row it fills.
            m_frmSyori.SetBarValue(gdtFK26_Seqsk.Rows.Count, 0, 0)

            'データを表示する
            If ShowData() < 0 Then
                Exit Sub
            End If

            spdBody.Visible = True
            ' Scrolling to cell (0,1) aligned top-left first, then selecting (0,0) at the nearest
            ' position, leaves the view at the top-left corner with the cursor on the first cell.
            spdBody.ActiveSheet.SetActiveCell(0, 1)
            spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            spdBody.ActiveSheet.SetActiveCell(0, 0)
            spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '処理中を閉じる
            Call FK01_FncToTopGamen(Me.Handle, strMsg)
            ' The progress window is closed here on success; the Finally block closes it on the
            ' other paths.
            m_frmSyori.Close() : m_frmSyori = Nothing

            Me.Enabled = True : Me.Cursor = Cursors.Default

            '画面を表示モードにする
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Cleanup errors are swallowed so that the form is always re-enabled and the original
            ' message still shown.
            Try
                Call FK01_FncToTopGamen(Me.Handle, "")
                If Not m_frmSyori Is Nothing Then m_frmSyori.Close() : m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            Me.Enabled = True : Me.Cursor = Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Returns RTN_OK only when a closing date is present and a two-sided code range is in order.
    ''' The range is checked by string comparison, so "00200" to "00100" is rejected, while one
    ''' empty side is accepted.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        FncErrCheck = RTN_ERR
        Try
            ' The message is shown here and strMsg is cleared, so Finally does not show it a
            ' second time.
            If txtSimeDate.Text.Trim() = "" Then
                strMsg = "締切日を入力してください"
                Call txtSimeDate.Focus()
                Me.Enabled = True : Me.Cursor = Cursors.Default
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strMsg = ""
                Exit Try
            End If

            ' Both ends must be non-empty for the range check; for example, From "00200" with To
            ' "00100" fails because "00200" is greater.
            If Trim(txtSeqskCdFr.Text) <> "" And Trim(txtSeqskCdTo.Text) <> "" Then
                If txtSeqskCdFr.Text > txtSeqskCdTo.Text Then
                    Me.ActiveControl = txtSeqskCdFr
                    strMsg = "請求先の範囲指定が不正です"
                    Exit Try
                End If
            End If

            FncErrCheck = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Copies the screen conditions into m_Joken and the shared gusrFK26_Joken, fetches the billing
    ''' rows into gdtFK26_Seqsk, sorts them for the chosen order, and splits them at key changes
    ''' into m_ds tables with subtotal and grand-total rows. The progress bar is given a maximum of
    ''' 3 and advanced once after each stage.
    ''' </summary>
    Private Function ReadData() As Integer
        Dim strMsg As String = ""
        ReadData = RTN_ERR
        Try
            '読込済データクリア
            m_ds.Tables.Clear()

            ' Slashes are removed, so "yyyy/MM/dd" becomes "yyyyMMdd".
            m_Joken.SimeYmd = txtSimeDate.Text.Replace("/", "") '締切日: YYYYMMDD
            m_Joken.onlyPreSime = chkOnlyPreSimeToksk.Checked '前回締切した請求先のみ
            ' The order is taken from the selected item's Tag, as set when the combo was filled.
            m_Joken.Tyohyo = CType(cboTyohyo.SelectedItem.Tag, enmTyohyo) '帳票選択
            ' The deposit group is passed as the item's display text, trimmed.
            m_Joken.NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim

            ' The office code comes from the selected item's Tag, trimmed.
            m_Joken.JigyouCd = CType(cboJigyou.SelectedItem.Tag, String).Trim '請求先事業所
            m_Joken.SeqskCdFr = txtSeqskCdFr.Text.Trim     '請求先コードFrom
            m_Joken.SeqskCdTo = txtSeqskCdTo.Text.Trim     '請求先コードTo

            'バーを固定表示にする
            m_frmSyori.SetBarValue(3, 0, 0)

            '---------------------------------------------------------------
            '請求一覧表データ取得
            '---------------------------------------------------------------

            gusrFK26_Joken.Initialize()
            ' The fetch routine reads its conditions from the shared gusrFK26_Joken, so every
            ' value is copied there. Values not bound to controls on this screen, such as the
            ' partner classification and the staff code, are passed as m_Joken holds them.
            gusrFK26_Joken.PgId = "LU11"
            gusrFK26_Joken.SimeYmd = m_Joken.SimeYmd
            gusrFK26_Joken.onlyPreSime = m_Joken.onlyPreSime
            gusrFK26_Joken.NyukinGrpKbn = m_Joken.NyukinGrpKbn

            ' The code range is passed trimmed; an empty side is passed as an empty string.
            gusrFK26_Joken.SeqskCdFr = m_Joken.SeqskCdFr
            gusrFK26_Joken.SeqskCdTo = m_Joken.SeqskCdTo
            gusrFK26_Joken.TokskBnrCd = m_Joken.TokskBnrCd
            gusrFK26_Joken.TanCd = m_Joken.TanCd
            gusrFK26_Joken.TokskKbn1 = m_Joken.TokskKbn1
            gusrFK26_Joken.TokskKbn2 = m_Joken.TokskKbn2
            gusrFK26_Joken.TokskKbn3 = m_Joken.TokskKbn3
            gusrFK26_Joken.TokskKbn4 = m_Joken.TokskKbn4
            gusrFK26_Joken.TokskKbn5 = m_Joken.TokskKbn5
            gusrFK26_Joken.JigyouCd = m_Joken.JigyouCd
            gusrFK26_Joken.FuyoFukumu = m_Joken.FuyoFukumu

            'データ取得
            gusrFK26_Joken.Jogai = m_Joken.Jogai
            ' Both boxes checked selects All, and only the confirmed box selects Kakutei. Every
            ' other combination, including neither box checked, falls to Mikakutei.
            If chkSeqKakutei.Checked = True AndAlso chkSeqMikakutei.Checked = True Then
                gusrFK26_Joken.SeqKakutei = enmSeqKakutei.All
            ElseIf chkSeqKakutei.Checked = True Then
                gusrFK26_Joken.SeqKakutei = enmSeqKakutei.Kakutei    '請求確定
            Else
                gusrFK26_Joken.SeqKakutei = enmSeqKakutei.Mikakutei    '請求未確定
            End If

            ' On a negative result, the message returned in strMsg is shown by Finally and RTN_ERR
            ' stops the search.
            If FK26_GetData_Seqsk(strMsg) < 0 Then
                Exit Function 'データ取得
            End If

            ' An empty result is reported here and returns RTN_ERR, so the caller shows nothing.
            If gdtFK26_Seqsk.Rows.Count < 1 Then
                '集計結果は０件でした。
                strMsg = "集計結果は０件でした。"
                Exit Function
            End If

            ' This is the first of three progress steps, matching the bar maximum of 3 set
            ' earlier, with a cancel check after each step.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            'キャンセルされたか調べる
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            '--------------------------------------------------
            '第１キー分けした配列取得
            '--------------------------------------------------
            Dim drBk() As DataRow
            Dim orderCol1 As String
            Dim orderCol2 As String

            ' Each order sets the sort expression, the break key orderCol1 and the column
            ' orderCol2 that names the group's table. The two ungrouped orders only sort; their
            ' orderCol2 is empty because it is never read.
            Select Case m_Joken.Tyohyo
                Case enmTyohyo.Tan_SeqskCd
                    drBk = gdtFK26_Seqsk.Select("", "EIG_TNT_CD ASC, SEQSK_CD ASC")
                    orderCol1 = "EIG_TNT_CD"
                    orderCol2 = "TAN_NM"
                Case enmTyohyo.Bnr1_SeqskCd
                    drBk = gdtFK26_Seqsk.Select("", "TOKSK_BNR_CD ASC, SEQSK_CD ASC")
                    orderCol1 = "TOKSK_BNR_CD"
                    orderCol2 = "TOKSK_BNR_NM"
                Case enmTyohyo.SeqskKm
                    drBk = gdtFK26_Seqsk.Select("", "SEQSK_KM ASC")
                    orderCol1 = "SEQSK_KM"
                    orderCol2 = ""
                Case enmTyohyo.Tan_SeqskKm
                    drBk = gdtFK26_Seqsk.Select("", "EIG_TNT_CD ASC, SEQSK_KM ASC")
                    orderCol1 = "EIG_TNT_CD"
                    orderCol2 = "TAN_NM"
                Case enmTyohyo.Bnr1_SeqskKm
                    drBk = gdtFK26_Seqsk.Select("", "TOKSK_BNR_CD ASC, SEQSK_KM ASC")
                    orderCol1 = "TOKSK_BNR_CD"
                    orderCol2 = "TOKSK_BNR_NM"
                Case Else
                    drBk = gdtFK26_Seqsk.Select("", "SEQSK_CD ASC")
                    orderCol1 = "SEQSK_CD"
                    orderCol2 = ""
            End Select

            Dim dtBk As DataTable
            ' Clone copies the schema without rows. Clearing the primary key lets imported rows
            ' and the later subtotal rows, whose code is empty, be added without key checks.
            dtBk = gdtFK26_Seqsk.Clone
            dtBk.PrimaryKey = Nothing
            ' The default name is kept only when no grouping runs, giving a single table named
            ' after the sheet.
            dtBk.TableName = C_XLS_SHEET_NM

            '取得したデータを請求一覧表データに入れる
            Dim i As Integer
            ' The sorted rows are grouped only when the order is neither value 0 nor SeqskKm;
            ' those two orders collect every row in one table.
            For i = 0 To drBk.Length - 1
                If m_Joken.Tyohyo <> 0 And m_Joken.Tyohyo <> enmTyohyo.SeqskKm Then
                    'リストを作る
                    If i <> 0 Then

                        ' Control break. When the break key differs from the previous row's, the
                        ' finished table is added to m_ds, a subtotal is appended to it as the
                        ' last table, and a fresh empty clone starts. For example, staff codes
                        ' "01","01","02" close a three-row table, two details plus subtotal, at
                        ' the third row.
                        If CType(drBk(i - 1).Item(orderCol1), String) <> CType(drBk(i).Item(orderCol1), String) Then
                            'グループ変わった
                            'コントロールブレイク時集計

                            Call AddTableWithFreeName(dtBk)
                            '集計を入れる
                            If AddGokeiRow(m_ds.Tables.Count - 1) < 0 Then Exit Function '集計行追加
                            ' The new table has no name yet; the next assignment names it from the
                            ' current row.
                            dtBk = gdtFK26_Seqsk.Clone
                            dtBk.PrimaryKey = Nothing
                        End If
                    End If

                    ' The name is reassigned on every row, so a table ends up named by its last
                    ' row. A blank name becomes a full-width space. AddTableWithFreeName makes
                    ' repeated names unique.
                    If CType(drBk(i).Item(orderCol2), String).Trim() = "" Then
                        dtBk.TableName = "　"  '空(全角スペース)
                    Else
                        dtBk.TableName = CType(drBk(i).Item(orderCol2), String)
                    End If
                End If

                dtBk.ImportRow(drBk(i))
            Next

            '最後に足す
            Call AddTableWithFreeName(dtBk)

            ' Second progress step, taken after the last group table has been added to m_ds.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            'キャンセルされたか調べる
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The final group table, added after the loop, gets its subtotal here. For ungrouped
            ' orders this is the single table's total row.
            If AddGokeiRow(m_ds.Tables.Count - 1) < 0 Then Exit Function  '集計行追加

            ' For every order except value 0, AddGokeiRow(-1) adds a grand total built from each
            ' table's subtotal to the last table. That last table then ends with two total rows,
            ' which ShowData freezes. It must run after every table has its subtotal.
            If m_Joken.Tyohyo <> 0 AndAlso AddGokeiRow(-1) < 0 Then Exit Function  '集計行追加

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            'キャンセルされたか調べる
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            ReadData = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

    ''' <summary>
    ''' Adds PI_dt to m_ds, first suffixing its name while m_ds holds a table of that name.
    ''' </summary>
    Private Sub AddTableWithFreeName(ByVal PI_dt As DataTable)
        ' Two groups can share a display name, for example staff with the same name or several
        ' blank names. The counter is appended to the already suffixed name, so a taken "A"
        ' becomes "A01", and if "A01" is also taken it becomes "A0102".
        If ExistTableName(m_ds, PI_dt.TableName) = True Then
            '同一テーブル名あり
            Dim cnt As Integer = 1
            PI_dt.TableName = PI_dt.TableName + cnt.ToString("00")
            ' The loop ends because each pass lengthens the name until no table in m_ds matches.
            Do While ExistTableName(m_ds, PI_dt.TableName) = True
                cnt += 1
                PI_dt.TableName = PI_dt.TableName + cnt.ToString("00")
            Loop
        End If

        m_ds.Tables.Add(PI_dt)
    End Sub

    '指定テーブル名があればTRUE
    Private Function ExistTableName(ByRef PI_ds As DataSet, PI_TableName As String) As Boolean
        ' Linear scan with an exact string match on TableName. It returns False when the set is
        ' empty or when an exception occurs.
        Dim strMsg As String = ""
        ExistTableName = False

        Try

            Dim i As Integer
            For i = 0 To PI_ds.Tables.Count - 1
                If PI_ds.Tables(i).TableName = PI_TableName Then
                    ExistTableName = True : Exit For
                End If
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Exit Function
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Appends a total row. With a table index, it sums every row of that table, which must not yet
    ''' contain a subtotal. With -1, it sums the last row of each table, which must already be that
    ''' table's subtotal, and appends the result to the last table. For example, subtotals of 1000
    ''' and 2500 give a grand total of 3500.
    ''' </summary>
    Private Function AddGokeiRow(PI_TblIdx As Integer) As Integer
        AddGokeiRow = RTN_ERR
        Dim strMsg As String = ""
        Dim decZenZan As Decimal = 0
        Dim decNyu_Kin As Decimal = 0
        Dim decKurikosi As Decimal = 0
        Dim decUri_Kin As Decimal = 0
        Dim decIkkatuZei As Decimal = 0
        Dim decKonZan As Decimal = 0

        Try

            ' A grand total reads only the last row of each table, so the grouping order in
            ' ReadData must add every subtotal first.
            If PI_TblIdx = -1 Then
                Dim i As Integer
                Dim last As Integer
                For i = 0 To m_ds.Tables.Count - 1
                    'グループの最終のレコード
                    last = m_ds.Tables(i).Rows.Count - 1
                    decZenZan += CType(m_ds.Tables(i).Rows(last).Item("ZENZAN"), Decimal)
                    decNyu_Kin += CType(m_ds.Tables(i).Rows(last).Item("NYU_KIN"), Decimal)
                    decKurikosi += CType(m_ds.Tables(i).Rows(last).Item("KURIKOSI"), Decimal)
                    decUri_Kin += CType(m_ds.Tables(i).Rows(last).Item("URI_KIN"), Decimal)
                    decIkkatuZei += CType(m_ds.Tables(i).Rows(last).Item("IKKATUZEI"), Decimal)
                    decKonZan += CType(m_ds.Tables(i).Rows(last).Item("KONZAN"), Decimal)
                Next
            Else
                Dim i As Integer

                ' A group subtotal adds every row present at the time of the call; ReadData calls
                ' it right after the table is added and before any other total row.
                For i = 0 To m_ds.Tables(PI_TblIdx).Rows.Count - 1
                    decZenZan += CType(m_ds.Tables(PI_TblIdx).Rows(i).Item("ZENZAN"), Decimal)
                    decNyu_Kin += CType(m_ds.Tables(PI_TblIdx).Rows(i).Item("NYU_KIN"), Decimal)
                    decKurikosi += CType(m_ds.Tables(PI_TblIdx).Rows(i).Item("KURIKOSI"), Decimal)
                    decUri_Kin += CType(m_ds.Tables(PI_TblIdx).Rows(i).Item("URI_KIN"), Decimal)
                    decIkkatuZei += CType(m_ds.Tables(PI_TblIdx).Rows(i).Item("IKKATUZEI"), Decimal)
                    decKonZan += CType(m_ds.Tables(PI_TblIdx).Rows(i).Item("KONZAN"), Decimal)
                Next
            End If

            Dim wkDr As DataRow

            ' A grand-total row is created from, and added to, the last table, so it follows that
            ' table's subtotal.
            If PI_TblIdx = -1 Then
                wkDr = m_ds.Tables(m_ds.Tables.Count - 1).NewRow
            Else
                wkDr = m_ds.Tables(PI_TblIdx).NewRow
            End If
            ' Total rows have an empty code. SubF6Syori therefore ignores them, and their name
            ' ends in "計＊", which PrintData uses to print them in bold.
            wkDr.Item("SEQSK_CD") = ""
            ' The grand total is labelled with the company's short name; a subtotal uses its
            ' table's group name.
            If PI_TblIdx = -1 Then
                wkDr.Item("SEQSK_NM1") = "＊" + gstrKaiRyk + " 計＊"
            Else
                wkDr.Item("SEQSK_NM1") = "＊" + m_ds.Tables(PI_TblIdx).TableName + " 計＊"
            End If
            wkDr.Item("SEQSK_NM2") = ""

            wkDr.Item("ZENZAN") = decZenZan
            wkDr.Item("NYU_KIN") = decNyu_Kin
            wkDr.Item("KURIKOSI") = decKurikosi
            wkDr.Item("URI_KIN") = decUri_Kin
            wkDr.Item("IKKATUZEI") = decIkkatuZei
            wkDr.Item("KONZAN") = decKonZan

            If PI_TblIdx = -1 Then
                m_ds.Tables(m_ds.Tables.Count - 1).Rows.Add(wkDr)
            Else
                m_ds.Tables(PI_TblIdx).Rows.Add(wkDr)
            End If

            AddGokeiRow = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the grid sheets from m_ds. Sheet 0 is the hidden template; one copy of it is made
    ''' per table, filled with that table's rows, and its trailing total rows are styled. Progress
    ''' advances once per row, and a cancel stops the build with RTN_ERR.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        ShowData = RTN_ERR
        Try
            Dim i As Integer

            'シートコピー
            For i = spdBody.Sheets.Count - 1 To 1 Step -1
                ' Removing from the end keeps the remaining indexes valid and leaves only the
                ' template at index 0.
                spdBody.Sheets.RemoveAt(i)
            Next

            ' Each table becomes one sheet, so grouped orders give one sheet per group.
            For i = 0 To m_ds.Tables.Count - 1
                Dim shBk As SheetView = Nothing
                ' Serialising the template to XML and loading it back gives an independent sheet
                ' with the template's columns, styles and sizes.
                shBk = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(spdBody.Sheets(0), "CopySheet"), "CopySheet"), SheetView)

                If shBk Is Nothing Then
                    strMsg = "シートのコピーに失敗しました"
                    Exit Try
                End If

                ' The sheet name comes from the table name, passed through CheckSameSheetNm.
                shBk.SheetName = CheckSameSheetNm(spdBody, m_ds.Tables(i).TableName, False, 0)
                shBk.Visible = True
                spdBody.Sheets.Add(shBk)
                spdBody.ActiveSheet = spdBody.Sheets(spdBody.Sheets.Count - 1)

                With spdBody.ActiveSheet
                    ' Kana orders show the kana column in place of the code column. The code cells
                    ' are still filled, and SubF6Syori reads them.
                    If m_Joken.Tyohyo = enmTyohyo.SeqskKm _
                        Or m_Joken.Tyohyo = enmTyohyo.Tan_SeqskKm _
                        Or m_Joken.Tyohyo = enmTyohyo.Bnr1_SeqskKm Then
                        .Columns(enmCol.SeqskCd).Visible = False
                        .Columns(enmCol.SeqskKm).Visible = True
                    Else
                        .Columns(enmCol.SeqskKm).Visible = False
                        .Columns(enmCol.SeqskCd).Visible = True
                    End If

                    'クリア
                    .RowCount = 0
                    ' Setting the count to 0 first drops any cells copied with the template before
                    ' the table's row count is set.
                    .RowCount = m_ds.Tables(i).Rows.Count

                    Dim j As Integer
                    For j = 0 To m_ds.Tables(i).Rows.Count - 1
                        Dim dr As DataRow = m_ds.Tables(i).Rows(j)

                        ' ToString turns a missing value into empty text, which covers the kana
                        ' and name fields left unset on total rows.
                        .Cells(j, enmCol.SeqskCd).Text = dr.Item("SEQSK_CD").ToString()
                        .Cells(j, enmCol.SeqskKm).Text = dr.Item("SEQSK_KM").ToString()
                        ' The two name parts are joined with a space, and the first part is
                        ' trimmed.
                        .Cells(j, enmCol.SeqskNm).Text = dr.Item("SEQSK_NM1").ToString().Trim & " " & dr.Item("SEQSK_NM2").ToString()
                        .Cells(j, enmCol.Zenkai).Value = CType(dr.Item("ZENZAN"), Decimal)
                        .Cells(j, enmCol.KonkaiNyu).Value = CType(dr.Item("NYU_KIN"), Decimal)
                        .Cells(j, enmCol.Kurikosi).Value = CType(dr.Item("KURIKOSI"), Decimal)
                        ' The pre-tax sales figure is derived as sales minus bulk tax; for
                        ' example, 11000 - 1000 = 10000.
                        .Cells(j, enmCol.Uri_Nuki).Value = CType(dr.Item("URI_KIN"), Decimal) - CType(dr.Item("IKKATUZEI"), Decimal)
                        .Cells(j, enmCol.KonkaiZei).Value = CType(dr.Item("IKKATUZEI"), Decimal)
                        .Cells(j, enmCol.KonkaiUri).Value = CType(dr.Item("URI_KIN"), Decimal)
                        .Cells(j, enmCol.KonkaiZan).Value = CType(dr.Item("KONZAN"), Decimal)
                        ' The count step of 1 advances the bar set to the number of fetched rows;
                        ' a cancel during the fill stops ShowData with RTN_ERR.
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        'キャンセルされたか調べる
                        If m_frmSyori.CancelClicked = True Then
                            strMsg = "処理を中止しました。"
                            Exit Try  'ユーザにより処理中止が行われた場合は後処理ルーチンへは移行しない
                        End If

                        ' The last row, the subtotal, is kept in view and coloured. This applies
                        ' on every sheet for order value 0 and on every sheet but the last for the
                        ' other orders.
                        If m_Joken.Tyohyo = 0 Or i <> m_ds.Tables.Count - 1 Then
                            .FrozenTrailingRowCount = 1
                            .Cells(.RowCount - 1, 0,
                                   .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 1, 0,
                                   .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        Else
                            ' The last sheet of orders other than value 0 ends with a subtotal and
                            ' a grand total, so two trailing rows are frozen and coloured.
                            .FrozenTrailingRowCount = 2
                            .Cells(.RowCount - 2, 0,
                                   .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 2, 0,
                                   .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        End If
                    Next
                End With
            Next

            ' The template is hidden, and index 1, the first data sheet, becomes active.
            spdBody.Sheets(0).Visible = False
            spdBody.ActiveSheetIndex = 1


            Call SubChangeMode(MyMode.Hyoji)

            ShowData = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sets panel visibility, function-button states and focus for the given mode, then records the
    ''' mode in m_mode. F5 and F7 to F9 are disabled in every mode.
    ''' </summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try
            ' InitErr and Init disable the same buttons; they differ in panel visibility and in
            ' Init giving focus to the order combo.
            Select Case PI_Mode
                Case MyMode.InitErr
                    'ある程度画面が生成されている中のエラーの場合
                    Me.pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) 'ｸﾘｱ
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '一覧表
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) 'エクセル

                Case MyMode.Init
                    Me.pnl1.Visible = True

                    '請求情報を表示しているときだけ使えるもの
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) 'ｸﾘｱ
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '一覧表
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) 'エクセル

                    Me.ActiveControl = cboTyohyo

                Case MyMode.Hyoji
                    '請求情報を表示しているときだけ使えるもの
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) 'ｸﾘｱ
                    ' Only the detail (F6), print (F10) and Excel (F11) buttons are enabled, and
                    ' only after a search has filled the grid.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse) '一覧表
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse) 'エクセル

                    spdBody.Visible = True

                    Me.ActiveControl = spdBody

                ' Reached only with a value outside MyMode; the message includes the numeric value
                ' that was passed.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & CType(PI_Mode, String) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' Opens the billing detail window for the first selected row, using the code in column 0.
    ''' Double-clicking a cell also calls this method.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim strMsg As String = ""
        Try
            '請求明細
            Dim rangeAry As Model.CellRange() = spdBody.ActiveSheet.GetSelections()
            ' GetSelections returns an empty array when nothing is selected, so the user is asked
            ' to pick a row.
            If rangeAry.Length = 0 Then
                strMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub

            End If


            '//////// アクティブなシートの行を調べて請求先ｺｰﾄﾞ取得 ////////////
            Dim Seqskcd As String = spdBody.ActiveSheet.Cells(rangeAry(0).Row, 0).Text.Trim()

            ' Total rows have an empty code, so selecting one does nothing.
            If Seqskcd = "" Then
                Exit Sub
            End If


            Dim FRMFK26 As FRM_FK26_SEIQ
            ' Single quotes are doubled for the DataTable filter syntax; for example, A'B becomes
            ' A''B. The first matching fetched row is passed, and the window opens without
            ' blocking this form.
            FRMFK26 = New FRM_FK26_SEIQ(gdtFK26_Seqsk.Select("SEQSK_CD = '" + Seqskcd.Replace("'", "''") + "' ")(0))
            FRMFK26.Show()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Builds the template report and then previews or prints it. The printer chosen by
    ''' CheckZenkaiPritner is made the Windows default for the run, and Finally restores
    ''' gstrDefaultPrinterNm on every path.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""
        Dim strPrinterNm As String = ""
        Try
            ' Checks the active sheet's rows before any output.
            If spdBody.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If
            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor

            ' The template path is checked here and again inside PrintCommon.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                '「.xlsxデザインファイル」が存在しません
                strMsg = "デザインファイルがありません" & vbCrLf &
                                "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            FK01_WriteOpeLog("印刷",
                             "事業所コード: " + cboJigyou.Text +
                             ", 締切日: " + txtSimeDate.Text +
                             ", 請求先コード; " + txtSeqskCdFr.Text + " ～ " + txtSeqskCdTo.Text)

            'プレビュー使うにしろ使わないにしろ最後にページラベル情報を設定する必要があるため印刷を行う
            '既定にするプリンター名取得
            If CheckZenkaiPritner(strPrinterNm, strMsg) < 0 Then
                Exit Try
            End If

            '一時的に既定のプリンターを待ちうけプリンタに変更
            FK01_SetDefaultPrinter(strPrinterNm)

            ' PrintCommon is passed False, so MakeNewPage does not write the Excel sheet-name
            ' cell.
            If PrintCommon(False, strMsg) < 0 Then
                Exit Try
            End If

            '印刷
            Dim frmP As FRM_COM01_Preview
            ' The preview form gets the sheet caption, a file path under the temporary folder and
            ' the chosen printer name.
            frmP = New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm + "\" + "請求一覧表", strPrinterNm, True)

            '帳票オブジェクトのドキュメントを渡す
            frmP.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            ' The preview checkbox decides between the preview dialog and direct printing to the
            ' chosen printer.
            If chkPreview.Checked = True Then
                '印刷プレビュー画面表示
                frmP.ShowDialog(Me)
            Else
                'プレビュー画面は表示せず印刷
                frmP.PrintDirect()
            End If

            ' Disposal is skipped when an exception occurs before this point.
            frmP.Dispose() : frmP = Nothing

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            '元に戻す
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            ' PrintCommon closes the progress window only on success, so it is closed here when
            ' PrintCommon fails or throws.
            Try
                Call FK01_FncToTopGamen(Me.Handle, "")
                If Not m_frmSyori Is Nothing Then m_frmSyori.Close() : m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            Me.Enabled = True : Me.Cursor = Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

    'エクセル出力
    Protected Overrides Sub SubF11Syori()
        ' Exports the active grid directly to Excel with a short header of the search conditions;
        ' the template report is not used.
        Dim strMsg As String = ""

        Try
            ' Checks the active sheet's rows before any output.
            If spdBody.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If
            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル",
                             "事業所コード: " + cboJigyou.Text +
                             ", 締切日: " + txtSimeDate.Text +
                             ", 請求先コード; " + txtSeqskCdFr.Text + " ～ " + txtSeqskCdTo.Text)

            Dim eInfo As New StringBuilder
            eInfo.Length = 0
            ' The header records the closing date, the code range with names, the deposit group
            ' and the order.
            eInfo.AppendLine("締切日: " + Com06_DayFmt(txtSimeDate.Text))
            eInfo.AppendLine("請求先: " + txtSeqskCdFr.Text + " " + lblSeqskRmFr.Text +
                                   " ～ " + txtSeqskCdTo.Text + " " + lblSeqskRmTo.Text)
            eInfo.AppendLine("入金グループ: " + cboNyukinGrpKbn.SelectedItem.Text)
            eInfo.AppendLine("出力順: " + cboTyohyo.SelectedItem.Text)

            ' SetExceDirectOut reports its failure through strMsg, which is shown in Finally.
            Call SetExceDirectOut(Me, C_XLS_SHEET_NM, spdBody, eInfo, strMsg)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Try
                Call FK01_FncToTopGamen(Me.Handle, "")
                If Not m_frmSyori Is Nothing Then m_frmSyori.Close() : m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            Me.Enabled = True : Me.Cursor = Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Picks the printer for this run. The printer saved under m_iniKeyPrinterNm is used if it
    ''' still exists, otherwise the Windows default. It fails only when neither exists and preview
    ''' is off.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer
        CheckZenkaiPritner = RTN_ERR
        Try
            ' The output is cleared first, so on failure the caller reads an empty name.
            PO_PrinterNm = ""

            Dim StrSetPrinterDefaultNm As String = "" 'Windows上の既定のプリンター名
            Dim strBuf As String = ""
            Dim blnMyPrinterExist As Boolean = False '前回使ったプリンターの存在確認
            ' The saved printer name is read from this form's INI section under m_iniKeyPrinterNm.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, strBuf)

            '前回使ったプリンター存在確認
            Dim resultPr As String = ""
            ' The helper returns the saved name when that printer exists, otherwise empty text,
            ' and outputs the Windows default printer name through its second argument.
            resultPr = Com02_CheckWanPrinter(strBuf, StrSetPrinterDefaultNm, blnMyPrinterExist)

            ' Fallback to the Windows default printer.
            If resultPr = "" Then
                '前回使ったプリンター存在しない
                '既定のプリンター
                resultPr = StrSetPrinterDefaultNm

                ' With preview on, an empty printer name is accepted and the preview still opens.
                If chkPreview.Checked = False And resultPr = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                        "プリンタを設定してください", C_XLS_SHEET_NM,
                        MessageBoxButtons.OK)
                    ' The message is shown directly and PO_ErrMsg is left empty, so the caller
                    ' shows no second message.
                    Exit Function
                End If
            End If
            ' Returned for both the temporary default-printer switch and the preview form.
            PO_PrinterNm = resultPr
            CheckZenkaiPritner = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '印刷関数
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Checks the template, opens a progress window, loads the layout constants into the
        ' m_Design_* fields and runs PrintData. The progress window is closed only on success; the
        ' caller closes it otherwise.
        PrintCommon = RTN_ERR
        Try
            PO_ErrMsg = ""

            ' The template path is built from gstrXlsDirNm and m_ExcelTemplateNm.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                '「.xlsxデザインファイル」が存在しません
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf &
                                "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Function
            End If

            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})

            '帳票を作成する
            m_Design_StartRow = C_DSN_START_ROW '明細開始行
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS '固定子数
            m_Design_PageRow = C_DSN_PAGEROW '１ページの行数
            m_Design_MeiCnt = C_DSN_MEI_CNT '１ページの最大明細行数

            'データを出力します
            If PrintData(PI_ForExcel) < 0 Then
                ' PrintData has already shown its own message, so PO_ErrMsg can stay empty here.
                Exit Function
            End If

            '処理中を閉じる
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            ' The progress window is closed here only when PrintData succeeds.
            m_frmSyori.Close() : m_frmSyori = Nothing

            PrintCommon = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Writes every m_ds row into the template, one table after another. Each table starts on a new
    ''' page, and a long table breaks every m_Design_MeiCnt rows. Total rows are set in bold, and
    ''' each row gets borders. Progress advances once per row, and a cancel ends the run with
    ''' RTN_ERR.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        '呼び出し元関数で処理中化面表示済み。終了もしない
        PrintData = RTN_ERR
        Dim strMsg As String = ""

        Dim dt As DataTable
        Dim pageCnt As Integer

        Dim designRowIdx As Integer '明細位置に対する現在行
        Try

            With XlsxReport1

                '総件数計算
                Dim sumCnt As Integer = 0

                ' The bar maximum counts every row to be written, including subtotal and
                ' grand-total rows.
                For i As Integer = 0 To m_ds.Tables.Count - 1
                    sumCnt += m_ds.Tables(i).Rows.Count
                Next

                m_frmSyori.SetBarValue(sumCnt, 0, 0)

                ' The template file is set before the report starts.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' Starts the report with mode 0 and the sheet name, then loads the template file
                ' set above.
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), C_XLS_SHEET_NM)
                .Report.File()

                ' Page numbers drive MakeNewPage: page 1 starts the sheet and later numbers append
                ' pages.
                pageCnt = 1

                ' The first page header is built from the first table's first row and name.
                MakeNewPage(pageCnt, m_ds.Tables(0).Rows(0), m_ds.Tables(0).TableName, PI_ForExcel)

                ' m_ds must hold at least one row, because the first header reads
                ' Tables(0).Rows(0).
                For i As Integer = 0 To m_ds.Tables.Count - 1
                    dt = m_ds.Tables(i)

                    ' Every table after the first starts a new page with its own group code and
                    ' name, and the slot counters are reset.
                    If i <> 0 Then
                        pageCnt += 1

                        MakeNewPage(pageCnt, dt.Rows(0), dt.TableName, PI_ForExcel)
                        designRowIdx = 0

                        '初期化
                        m_xlsOutRowCount = 0
                    End If

                    '初期化
                    m_xlsOutRowCount = 0

                    ' Rows are written in order into the current page's detail slots.
                    For j As Integer = 0 To dt.Rows.Count - 1

                        ' No break happens before a table's first row or its last row. A subtotal
                        ' can therefore take a 39th slot rather than sit alone on a new page. For
                        ' example, with 38 slots, a 40-row table breaks at row 38 and puts rows 38
                        ' and 39 in slots 0 and 1, while a 39-row table writes its last row in
                        ' slot 38.
                        If j <> 0 And Not j = dt.Rows.Count - 1 Then
                            ' A continuation page gets an empty group name, so MakeNewPage prints
                            ' only the group code there.
                            If designRowIdx >= m_Design_MeiCnt Then
                                pageCnt += 1
                                MakeNewPage(pageCnt, dt.Rows(j), "", PI_ForExcel)
                                designRowIdx = 0

                                '初期化
                                m_xlsOutRowCount = 0
                            End If
                        End If

                        ' Amount cells get thousands separators; each cell is addressed by its
                        ' template marker name and the slot offset.
                        .Cell("**前回請求額", 0, designRowIdx).Attr.Format = "#,##0"
                        .Cell("**今回入金額", 0, designRowIdx).Attr.Format = "#,##0"
                        .Cell("**繰越金額", 0, designRowIdx).Attr.Format = "#,##0"
                        .Cell("**売上額税抜", 0, designRowIdx).Attr.Format = "#,##0"
                        .Cell("**消費税額", 0, designRowIdx).Attr.Format = "#,##0"
                        .Cell("**今回売上額", 0, designRowIdx).Attr.Format = "#,##0"
                        .Cell("**今回請求額", 0, designRowIdx).Attr.Format = "#,##0"

                        ' Kana orders put the kana into the code field, matching the column title
                        ' set by MakeNewPage.
                        If m_Joken.Tyohyo = enmTyohyo.SeqskKm _
                            Or m_Joken.Tyohyo = enmTyohyo.Tan_SeqskKm _
                            Or m_Joken.Tyohyo = enmTyohyo.Bnr1_SeqskKm Then
                            .Cell("**請求先コード", 0, designRowIdx).Value = dt.Rows(j).Item("SEQSK_KM")
                        Else
                            .Cell("**請求先コード", 0, designRowIdx).Value = dt.Rows(j).Item("SEQSK_CD")
                        End If
                        ' The two name parts are joined with a space.
                        .Cell("**請求先名１＋２", 0, designRowIdx).Value = CType(dt.Rows(j).Item("SEQSK_NM1"), String) +
                                                                           " " +
                                                                           CType(dt.Rows(j).Item("SEQSK_NM2"), String)

                        .Cell("**前回請求額", 0, designRowIdx).Value = dt.Rows(j).Item("ZENZAN") '前回請求額
                        .Cell("**今回入金額", 0, designRowIdx).Value = dt.Rows(j).Item("NYU_KIN") '今回入金額
                        .Cell("**繰越金額", 0, designRowIdx).Value = dt.Rows(j).Item("KURIKOSI") '繰越金額
                        '売上額(税抜)= URI_KIN - IKKATUZEI
                        .Cell("**売上額税抜", 0, designRowIdx).Value = CType(dt.Rows(j).Item("URI_KIN"), Decimal) -
                                                                     CType(dt.Rows(j).Item("IKKATUZEI"), Decimal)
                        ' Tax, sales and billed amounts are written as stored; the pre-tax figure
                        ' above is their difference.
                        .Cell("**消費税額", 0, designRowIdx).Value = dt.Rows(j).Item("IKKATUZEI")  '消費税額
                        .Cell("**今回売上額", 0, designRowIdx).Value = dt.Rows(j).Item("URI_KIN")  '今回売上額
                        .Cell("**今回請求額", 0, designRowIdx).Value = dt.Rows(j).Item("KONZAN")  '今回請求額

                        ' Only total rows carry "計＊" in their name. Their row from column 1 to
                        ' m_Design_Cols is made bold; for example, start row 10 and slot 0 give
                        ' row 9.
                        If CType(dt.Rows(j).Item("SEQSK_NM1"), String).LastIndexOf("計＊") <> -1 Then
                            Dim designRow As Integer = m_Design_StartRow + designRowIdx - 1
                            .Pos(1, designRow, m_Design_Cols, designRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                        End If

                        ' Each written row gets borders before the counters advance; a failure
                        ' ends the run with RTN_ERR.
                        If PrintKeisen() < 0 Then
                            Exit Try
                        End If

                        ' Both counters advance together and are reset together at a break, so
                        ' PrintKeisen's row matches the row just written.
                        designRowIdx += 1
                        m_xlsOutRowCount += 1

                        ' Progress step 0, then a cancel check after each row.
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        'キャンセルされたか調べる
                        If m_frmSyori.CancelClicked = True Then
                            strMsg = "処理を中止しました。"
                            Exit Try
                        End If

                    Next
                Next

                ' Ends the report after the last table on the success path.
                .Report.End()
            End With
            PrintData = RTN_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally

            'アクティブなシートを解放 しないと次のReport.Begin()でエラー
            Try
                ' Cleanup runs on every path, and its own errors are ignored.
                XlsxReport1.Page.End()
            Catch ex As Exception

            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If strMsg <> "" Then
                MessageBox.Show(
                    strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Starts a page and fills its header from the screen and condition state, taking the group
    ''' code from PI_dr and the group name from PI_GroupRm. It returns False on every path.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer,
                                 ByVal PI_dr As DataRow, ByVal PI_GroupRm As String,
                                 ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        'プレビュー改ページや、シート別エクセル出力を行った場合
        '戻り値　True: 改シート, False; 改シートしていない

        MakeNewPage = False

        With XlsxReport1

            ' Page 1 opens the design sheet; later pages are appended to it.
            If PI_PageNo = 1 Then
                'VBReportの改シート
                .Page.Start(m_Design_ShtNm, "1")
            Else
                'VBReportの改シート
                .Page.Next(True)
            End If
            ' Rows 1 to m_Design_PageRow of the template are repeated as the layout of each page.
            .Page.Repeat(1, m_Design_PageRow)

            ' Header cells are addressed at offset 0 because they appear once per page.
            .Cell("**会社コード", 0, 0).Value = gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
            .Cell("**帳票選択", 0, 0).Value = "(" + cboTyohyo.SelectedItem.Text + ")"
            '帳票種別(前方一致とコードを帳票種別にでいるため)
            If m_Joken.Tyohyo = enmTyohyo.SeqskKm _
                Or m_Joken.Tyohyo = enmTyohyo.Tan_SeqskKm _
                Or m_Joken.Tyohyo = enmTyohyo.Bnr1_SeqskKm Then
                .Cell("**請求先ｺｰﾄﾞタイトル", 0, 0).Value = "請求先ｶﾅ"
            Else
                .Cell("**請求先ｺｰﾄﾞタイトル", 0, 0).Value = "請求先ｺｰﾄﾞ"
            End If

            ' A month-end closing date, one whose converted day is "99", prints the year and month
            ' with "末日締分"; any other date prints the full date with "締分".
            If Com06_DDto99(m_Joken.SimeYmd).EndsWith("99") Then
                .Cell("**締切日", 0, 0).Value = ToYMDFormat(m_Joken.SimeYmd, FORMAT_DATE_TYPE.JP_YM) + "末日締分"
            Else
                .Cell("**締切日", 0, 0).Value = ToYMDFormat(m_Joken.SimeYmd, FORMAT_DATE_TYPE.JP_YMD) + "締分"
            End If
            ' Creation date in invariant "yyyy/MM/dd" form.
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "作成"

            ' Grouped orders take the group code from the page's first row and the name from the
            ' caller. Ungrouped orders blank both cells.
            Select Case m_Joken.Tyohyo
                Case enmTyohyo.Tan_SeqskCd, enmTyohyo.Tan_SeqskKm
                    .Cell("**帳票種別コード", 0, 0).Value = PI_dr.Item("EIG_TNT_CD")
                    .Cell("**帳票種別名", 0, 0).Value = PI_GroupRm
                Case enmTyohyo.Bnr1_SeqskCd, enmTyohyo.Bnr1_SeqskKm
                    .Cell("**帳票種別コード", 0, 0).Value = PI_dr.Item("TOKSK_BNR_CD")
                    .Cell("**帳票種別名", 0, 0).Value = PI_GroupRm
                Case Else
                    .Cell("**帳票種別コード", 0, 0).Value = ""
                    .Cell("**帳票種別名", 0, 0).Value = ""
            End Select

            '画面選択 =叩かれたイベントでなくシートに記録されているオプション
            If PI_ReplaceKaiSheetNm = True _
                AndAlso m_Joken.Tyohyo <> 0 _
                AndAlso m_Joken.Tyohyo <> enmTyohyo.SeqskKm Then
                ' Written only for Excel output of grouped orders; the print path passes False, so
                ' the cell keeps its template content.
                .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
            End If
        End With
    End Function

    '罫線を描画する
    '【返送値】 RTN_OK:成功 RTN_ERR:失敗
    Private Function PrintKeisen() As Integer
        ' Draws thin black borders around one detail row spanning m_Design_Cols columns from
        ' column 1. The row is m_Design_StartRow + m_xlsOutRowCount - 1, so it must run before
        ' PrintData advances its counters. For example, 10 + 0 - 1 = 9 for the first row of a
        ' page.
        Dim strMsg As String = ""
        PrintKeisen = RTN_ERR
        Try

            With XlsxReport1
                Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim colLeft As Integer = 1
                ' The bordered row is m_Design_StartRow + m_xlsOutRowCount - 1, here a single row,
                ' so top and bottom are the same.
                Dim rowTop As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim colRight As Integer = colLeft + m_Design_Cols - 1
                Dim rowBottom As Integer = rowTop

                ' The right-line call over the whole span comes first, then the top, bottom, left
                ' and right edges are drawn on their own ranges.
                .Pos(colLeft, rowTop, colRight, rowBottom).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(colLeft, rowTop, colRight, rowTop).Attr.LineTop(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(colLeft, rowBottom, colRight, rowBottom).Attr.LineBottom(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(colLeft, rowTop, colLeft, rowBottom).Attr.LineLeft(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(colRight, rowTop, colRight, rowBottom).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport.xlColor.Black)

                Return RTN_OK
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Report-library errors are passed to the shared handler with this form's report component.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' A double-click opens the same billing detail as F6.
    ''' </summary>
    Private Sub spdBody_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdBody.CellDoubleClick
        ' Cancelling stops the grid's default double-click action, such as entering cell edit,
        ' before the detail opens.
        e.Cancel = True
        SubF6Syori()
    End Sub

End Class
