' Builds stocktake lists on a Windows Forms screen. It gathers a warehouse, a stocktake date, an
' optional product group, a product code range and exclusion flags into m_Joken, then calls
' StocktakeQueries.GetData_TanaList to fill m_ds. Each non-empty result table is shown on its own
' copy of a hidden template sheet in spdMain, and the report kind chosen in cboTyohyo decides
' which columns are visible. F10 replays m_ds into an Excel design file through XlsxReport1 for
' preview or direct printing, with KaiPage breaking pages and PrintKeisen drawing row borders; F11
' hands the displayed sheets to SetExceDirectOut. Printing reads m_ds and m_Joken as left by the
' last search, so a search must come first.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport
Imports System.Text

Public Class FRM_LZ31_001

    ' データ型定義

    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Zero-based column indexes on the spread sheets, matching the order in which ShowData fills
    ''' cells; HinCd through KanriNo (0 to 2) are styled as one text range.
    ''' </summary>
    Private Enum enmCol As Integer
        ''' <summary>
        ''' Column 0 holds the product code from the HIN_CD field.
        ''' </summary>
        HinCd = 0
        HinNm = 1
        KanriNo = 2
        TyoboSur = 3
        ''' <summary>
        ''' Column 4 is not read from the data but computed as book quantity minus sales-stock
        ''' quantity.
        ''' </summary>
        KasiSur = 4
        EigyoSur = 5
        JittiSur = 6
        ''' <summary>
        ''' Column 7 shows the SAI_SUR field with its sign reversed.
        ''' </summary>
        SaiSur = 7
        Bikou = 8
        ''' <summary>
        ''' Column 9 shows a circle when CHECK_MK is "1" and a single space otherwise.
        ''' </summary>
        Mark = 9
    End Enum

    ''' <summary>
    ''' Named cell styles registered on spdMain by SetSpdDefine and assigned to each data cell by
    ''' ShowData.
    ''' </summary>
    Const C_STYLENAME_TEXT As String = "styText"
    Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    ''' <summary>
    ''' Quantity style, shown with gKetaSUR_SYOSU_DISP decimal places and limited to plus or minus
    ''' 9999999.
    ''' </summary>
    Const C_STYLENAME_SUR As String = "stySur"
    Const C_STYLENAME_INTEGER As String = "styInteger"

    ''' <summary>
    ''' Sheet names for the two list kinds, used both as on-screen sheet names and as design sheet
    ''' names in the Excel template; the stocktake-list name is also the report name passed to
    ''' Report.Start and GetDocument.
    ''' </summary>
    Const C_XLS_SHEET_NM_TANA As String = "棚卸リスト"
    Const C_XLS_SHEET_NM_TANAMAE As String = "棚卸前リスト"

    ''' <summary>
    ''' Data rows start 8 rows into the design page, each record takes 1 row and the page repeat
    ''' covers 44 rows, so KaiPage starts a new page after 36 records (offsets 0 to 35 give rows 8
    ''' to 43).
    ''' </summary>
    Const C_DSN_START_ROW As Integer = 8
    Const C_DSN_ROWS As Integer = 1
    Const C_DSN_PAGEROW As Integer = 44
    ''' <summary>
    ''' Bordered column counts for PrintKeisen: 10 columns on the stocktake list, 9 on the
    ''' pre-stocktake list.
    ''' </summary>
    Const C_DSN_COLS_TANA As Integer = 10
    Const C_DSN_COLS_TANAMAE As Integer = 9

    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Current screen state, set at the end of every SubChangeMode call.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Search result filled by GetTanaListData: one table per output sheet, read by ShowData for
    ''' the screen and by PrintData for the report.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Condition text printed in the report header; PrintCommon rebuilds it on one line and
    ''' SubF11Syori on several lines, just before each use.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder

    ''' <summary>
    ''' Offset of the next data row on the current report page; KaiPage resets it to 0 on each new
    ''' page and PrintData adds m_Design_Rows after each record.
    ''' </summary>
    Private m_xlsOutRowCount As Integer

    ' デザインファイルの位置情報を保持する
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Layout values copied from the C_DSN constants by PrintCommon and read by KaiPage and
    ''' PrintKeisen while the report is written.
    ''' </summary>
    Dim m_Design_StartRow As Integer
    Dim m_Design_Rows As Integer
    Dim m_Design_Cols As Integer
    Dim m_Design_PageRow As Integer
    Dim m_Design_ShtNm As String

    '------------------------------------------------------------------------------------------------------------------
    ' 機能      :コンストラクタ処理
    '
    ' 返り数    :なし
    '
    ' 機能説明  :
    '------------------------------------------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Any exception is turned into a message in the Finally block and sets DialogResult to
        ' Abort; a failing SetSpdDefine leaves the constructor early after showing its own
        ' message.
        Dim strErrMsg As String = ""
        Dim strIniVal As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            ' ウィンドウサイズ、位置を復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strIniVal) = 0 And strIniVal <> "" Then
                If strIniVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strIniVal <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Width = CInt(strIniVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Height = CInt(strIniVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Top = CInt(strIniVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Left = CInt(strIniVal)
                    End If
                End If
            End If

            ' プレビューON/OFF
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strIniVal) = 0 And strIniVal = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            ' For example, with gstrPgID "LZ31" and gstrPgNm "List" this gives
            ' "SeldaFen_ListFmtLZ31_List.xlsx".
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' グローバル変数等の初期化
            m_Joken.Initialize()

            ' INIファイル読込み
            Call ReadIni()

            ' Puts pnlTitle at the back of the z-order, then pnlFoot, then pnl1; WinForms docks
            ' controls in reverse z-order, so the title and footer panels claim their edges before
            ' pnl1 fills the rest.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()


            ' SPREAD初期設定（これはここまで）
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill
            If SetSpdDefine() <> 0 Then Exit Sub

            Me.cboTyohyo.SelectedIndex = 0

            ' The stocktake date defaults to today as yyyyMMdd, formatted with the invariant
            ' culture so the digits do not depend on the user's calendar settings.
            Me.txtTanaYmd.Text = Today.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtSoukoCd.Text = ""
            Me.txtSoukoCd.CdCheck()
            'INI取得した商品分類１名称を設定
            Me.lblTitle_HinBnr1.Text = gstrHIN_BNR1
            Me.txtHinBnrCd1.Text = ""
            Me.txtHinBnrCd1.CdCheck()

            ' Default exclusion flags; GetTanaListData copies all three into m_Joken on each
            ' search.
            Me.chkJogai_All0.Checked = True
            Me.chkJogai_Sur0.Checked = False
            Me.chkJogai_Tyobo0.Checked = False

            Me.txtHinCdFr.Text = ""
            Me.txtHinCdFr.CdCheck()
            Me.txtHinCdTo.Text = ""
            Me.txtHinCdTo.CdCheck()

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' FK01_UpdateActivePG returning a negative value ends the load without switching mode; any
    ''' exception shows a message and switches to InitErr, hiding the input panel.
    ''' </summary>
    Private Sub FRM_LZ31_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""

        Try
            If FK01_UpdateActivePG(gstrPgID, Handle, strMsg) < 0 Then
                Exit Sub
            End If

            'ボタンの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtSoukoCd"}, True)
            '画面の初期化


            Call Me.SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call Me.SubChangeMode(MyMode.InitErr)

            End If
        End Try

    End Sub

    ''' <summary>
    ''' State, size and position are saved on every close; while minimized or maximized, the
    ''' normal size and position. The constructor decides which of them to reuse.
    ''' </summary>
    Private Sub FRM_LZ31_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' 操作ログ
        FK01_WriteOpeLog("終了", "")

        ' ウィンドウサイズ、位置を保持
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        ' プレビューON/OFF
        If Me.chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' INIファイル書込み
        Call WriteIni()

    End Sub

    Private Sub FRM_LZ31_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Ignores F1 while a drop-down is open or while the form is disabled during a search or
        ' print, so a second search cannot start inside the first.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                ' F1 runs the same search as the search button; the handler does not use its
                ' arguments.
                Call btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub

    ''' <summary>
    ''' Prepares spdMain and its hidden template sheet 0, whose columns and styles ShowData copies
    ''' onto each result sheet. It returns 0 on success and -255 if a style cannot be registered or
    ''' an exception occurs, and it shows the message itself.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            Me.spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            ' フォーカスインジケータへ置き換え
            Call SpdComm.SetFocusIndicator(Me.spdMain)
            Call SpdComm.ChangeInputmap(Me.spdMain)

            ' R1C1 references and no row header on the template carry over to every sheet copied
            ' from it.
            Me.spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            Me.spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            Me.spdMain.Sheets(0).RowHeader.Visible = False

            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") _
            <> 0 Then
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") _
            <> 0 Then
                Exit Try
            End If

            ' Quantity style: decimal places come from gKetaSUR_SYOSU_DISP and the range is plus
            ' or minus 9999999.
            If SpdComm.AddNamedStyle_Currency(Me.spdMain _
                                                 , C_STYLENAME_SUR _
                                                 , gKetaSUR_SYOSU_DISP _
                                                 , -9999999.0 _
                                                 , 9999999.0 _
                                                 , True _
                                                 , strMsg _
                                                 , True _
                                                 , True _
                                                 , True _
                                                 , FarPoint.Win.Spread.CellHorizontalAlignment.Right _
                                                 , FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                                 , LeadingZero.UseRegional _
                                                 ) <> 0 Then
                Exit Try
            End If

            ' Whole-number style with no decimals and a range of plus or minus 99999999999999.
            If SpdComm.AddNamedStyle_Currency(Me.spdMain _
                                                 , C_STYLENAME_INTEGER _
                                                 , 0 _
                                                 , -99999999999999.0 _
                                                 , 99999999999999.0 _
                                                 , True _
                                                 , strMsg _
                                                 , True _
                                                 , True _
                                                 , True _
                                                 , FarPoint.Win.Spread.CellHorizontalAlignment.Right _
                                                 , FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                                 , LeadingZero.UseRegional _
                                                 ) <> 0 Then
                Exit Try
            End If

            ' The template sheet is hidden and emptied; result sheets are appended after it at
            ' index 1 onward.
            With Me.spdMain.Sheets(0)
                .Visible = False
                .RowCount = 0
            End With

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Opens the details dialog FRM_LZ31_002 and, if it closes with OK, reruns the search. The
    ''' dialog is disposed in Finally whether it was cancelled, confirmed or failed.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim strMsg As String = ""
        Dim frm2 As FRM_LZ31_002 = Nothing

        Try
            frm2 = New FRM_LZ31_002

            ' With the first report kind selected, the mark radio buttons are disabled and m_Joken
            ' is reset to all marks with no zero-quantity exclusion before the dialog opens.
            If Me.cboTyohyo.SelectedIndex = 0 Then
                'チェック２・３の場合に条件を設定
                frm2.radMarkAll.Enabled = False
                frm2.radMarkOn.Enabled = False
                frm2.radMarkOff.Enabled = False
                m_Joken.Mark = StocktakeQueries.Mark.MarkAll
                m_Joken.Jogai_Sur0 = False
            Else
                frm2.radMarkAll.Enabled = True
                frm2.radMarkOn.Enabled = True
                frm2.radMarkOff.Enabled = True
            End If

            ' Cancel leaves the current results untouched; the Finally block still disposes the
            ' dialog.
            If frm2.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                'キャンセル時の戻り処理
                Exit Sub
            End If
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm2 IsNot Nothing Then
                frm2.Dispose()
                frm2 = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs a full search: validate, log, clear old result sheets, fetch data, then build sheets
    ''' under a progress window. Any failure or cancel exits early; Finally closes the progress
    ''' window, re-enables the form and shows any message, and the mode stays as it was.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim strMsg As String = ""

        Dim i As Integer

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck shows its own message and re-enables the form, so an invalid input just
            ' returns here.
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            ' 操作ログ
            FK01_WriteOpeLog("集計", Me.cboTyohyo.Text & ", 倉庫コード: " & Me.txtSoukoCd.Text & _
                             ", 棚卸日: " & Me.txtTanaYmd.Text)

            Me.spdMain.Visible = False

            ' 集計　前に　クリア処理
            For i = 1 To Me.spdMain.Sheets.Count - 1
                Call Me.spdMain.Sheets.RemoveAt(1)
            Next

            '全集計開始前に処理小窓を表示する
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' データ取得
            If GetTanaListData() < 0 Then Exit Sub

            If ShowData() < 0 Then Exit Sub

            ' When at least one result sheet exists, the first one is activated; the cell is set
            ' to column 1 and then column 0 so the view scrolls to the top-left corner.
            If Me.spdMain.Sheets.Count > 1 Then
                Me.spdMain.ActiveSheet = Me.spdMain.Sheets(1)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
                Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
                Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                ' No result sheet was added, so the empty template is shown instead.
                Me.spdMain.Sheets(0).Visible = True
                Me.spdMain.ActiveSheet = Me.spdMain.Sheets(0)
            End If

            Me.spdMain.Visible = True

            Call FK01_FncToTopGamen(Me.Handle, strMsg)

            ' Closing here and clearing m_frmSyori keeps the Finally block from closing it a
            ' second time.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call Me.SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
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
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks the search inputs in order: stocktake date, warehouse, then product range. The first
    ''' failure focuses its control, re-enables the form and shows the message. It returns -255 on
    ''' any failure and 0 when the inputs pass.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            '倉庫の指定が入っていない場合

            If Trim(Me.txtTanaYmd.Text) = "" Then
                Me.ActiveControl = Me.txtTanaYmd
                strMsg = "棚卸日を指定してください"
            ElseIf Trim(Me.txtSoukoCd.Text) = "" Then
                Me.ActiveControl = Me.txtSoukoCd
                strMsg = "倉庫を指定してください"
            ElseIf Trim(Me.txtHinCdFr.Text) <> "" And Trim(Me.txtHinCdTo.Text) <> "" Then
                If Me.txtHinCdFr.Text > Me.txtHinCdTo.Text Then
                    Me.ActiveControl = Me.txtHinCdFr
                    strMsg = "商品の範囲指定が不正です"
                End If
            End If

            If strMsg <> "" Then

                ' The caller disabled the form before calling, so it is re-enabled here before the
                ' message is shown.
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The message is cleared so the Finally block does not show it a second time.
                strMsg = ""
                Exit Function
            End If

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn

    End Function

    ''' <summary>
    ''' Copies the screen inputs into m_Joken, replaces m_ds with a new DataSet filled by
    ''' StocktakeQueries.GetData_TanaList, then advances the progress bar and honours cancel. The
    ''' no-data message is shown as information and all other messages as warnings.
    ''' </summary>
    Private Function GetTanaListData() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try


            ' 検索情報をセット
            m_Joken.ReportType = CType(Me.cboTyohyo.SelectedIndex, StocktakeQueries.ReportKind)
            m_Joken.TanaYmd = Trim(Me.txtTanaYmd.Text)
            m_Joken.SoukoCd = Trim(Me.txtSoukoCd.Text)
            ' The warehouse name is taken from the label next to the code box.
            m_Joken.SoukoRm = Trim(Me.lblSoukoNm.Text)
            m_Joken.ProductGroupCode1 = Trim(Me.txtHinBnrCd1.Text)
            m_Joken.ProductCodeFrom = Trim(Me.txtHinCdFr.Text)
            m_Joken.ProductCodeTo = Trim(Me.txtHinCdTo.Text)

            m_Joken.Jogai_All0 = Me.chkJogai_All0.Checked
            m_Joken.Jogai_Tyobo0 = Me.chkJogai_Tyobo0.Checked
            m_Joken.Jogai_Sur0 = Me.chkJogai_Sur0.Checked

            ' A new DataSet each time means no tables from an earlier search remain.
            m_ds = New DataSet

            ' Returns -255 without a message of its own; any text GetData_TanaList put in strMsg
            ' is shown by Finally.
            If StocktakeQueries.GetData_TanaList(m_ds, strMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress window process the cancel button click before
            ' CancelClicked is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                If strMsg = "指定した倉庫、棚卸日の棚卸データはありませんでした" Then
                    MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Builds one result sheet per non-empty table in m_ds by serializing the hidden template sheet
    ''' 0 to XML and loading it back as a new SheetView. Quantities go into cells as values and
    ''' codes and names as text. Empty tables add no sheet but still move the progress bar and allow
    ''' cancel.
    ''' </summary>
    Private Function ShowData() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim sheetNo As Integer
        Dim j As Integer
        Dim rowIdx As Integer

        Try
            With Me.spdMain.Sheets(0)
                .Visible = False

                ' 列の非表示
                If m_Joken.ReportType = StocktakeQueries.ReportKind.TanaMaeList Then
                    ' チェックリストでは
                    .Columns(enmCol.JittiSur).Visible = False
                    .Columns(enmCol.SaiSur).Visible = False
                    .Columns(enmCol.Bikou).Visible = False
                    .Columns(enmCol.Mark).Visible = False
                Else
                    ' 列の表示
                    .Columns(enmCol.JittiSur).Visible = True
                    .Columns(enmCol.SaiSur).Visible = True
                    .Columns(enmCol.Bikou).Visible = True
                    .Columns(enmCol.Mark).Visible = True
                End If
            End With

            m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

            ' sheetNo counts only added sheets, so Sheets(sheetNo) is the sheet just appended
            ' after the template at index 0.
            sheetNo = 0
            For i As Integer = 0 To m_ds.Tables.Count - 1

                If m_ds.Tables(i).Rows.Count <> 0 Then

                    sheetNo += 1

                    ' シートのコピー
                    Dim nSheet As FarPoint.Win.Spread.SheetView = Nothing
                    ' The XML round trip copies the template's columns, styles and visibility into
                    ' a separate SheetView.
                    nSheet = DirectCast(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(Me.spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                    If nSheet Is Nothing Then
                        strMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If

                    ' 棚卸前リストか棚卸リストか
                    If m_Joken.ReportType = StocktakeQueries.ReportKind.TanaMaeList Then
                        ' The sheet name comes from SpdComm.CheckSameSheetNm given the list name
                        ' and the sheets already in spdMain.
                        nSheet.SheetName = SpdComm.CheckSameSheetNm(Me.spdMain, C_XLS_SHEET_NM_TANAMAE, False, 0)
                    Else
                        nSheet.SheetName = SpdComm.CheckSameSheetNm(Me.spdMain, C_XLS_SHEET_NM_TANA, False, 0)
                    End If
                    nSheet.Visible = True
                    ' シートの追加
                    Me.spdMain.Sheets.Add(nSheet)

                    With Me.spdMain.Sheets(sheetNo)

                        Dim dt As DataTable = m_ds.Tables(i)

                        rowIdx = 0

                        For j = 0 To dt.Rows.Count - 1

                            ' データ行の追加
                            .AddRows(.RowCount, 1)
                            rowIdx = .RowCount - 1

                            ' Each row gets the cell styles first; the style decides number
                            ' formatting for the quantity values written below.
                            .Cells(rowIdx, 0, rowIdx, 2).StyleName = C_STYLENAME_TEXT
                            .Cells(rowIdx, enmCol.Bikou).StyleName = C_STYLENAME_TEXT
                            .Cells(rowIdx, enmCol.Mark).StyleName = C_STYLENAME_TEXT

                            .Cells(rowIdx, enmCol.TyoboSur).StyleName = C_STYLENAME_SUR
                            .Cells(rowIdx, enmCol.KasiSur).StyleName = C_STYLENAME_SUR
                            .Cells(rowIdx, enmCol.EigyoSur).StyleName = C_STYLENAME_SUR
                            .Cells(rowIdx, enmCol.JittiSur).StyleName = C_STYLENAME_SUR
                            .Cells(rowIdx, enmCol.SaiSur).StyleName = C_STYLENAME_SUR

                            .Cells(rowIdx, enmCol.HinCd).Text = dt.Rows(j).Item("HIN_CD").ToString
                            .Cells(rowIdx, enmCol.HinNm).Text = dt.Rows(j).Item("HIN_NM").ToString
                            .Cells(rowIdx, enmCol.KanriNo).Text = dt.Rows(j).Item("KANRI_NO").ToString

                            .Cells(rowIdx, enmCol.TyoboSur).Value = dt.Rows(j).Item("TYOBO_SUR")
                            ' Amount on loan is book quantity minus sales-stock quantity; for
                            ' example TYOBO_SUR 10 and EIGYO_SUR 7 give 3. A DBNull in either
                            ' field makes CDec throw, and the message is shown by Finally.
                            .Cells(rowIdx, enmCol.KasiSur).Value = CDec(dt.Rows(j).Item("TYOBO_SUR")) - CDec(dt.Rows(j).Item("EIGYO_SUR"))
                            .Cells(rowIdx, enmCol.EigyoSur).Value = dt.Rows(j).Item("EIGYO_SUR")

                            ' Only the stocktake list fills the actual count, difference, remarks
                            ' and mark; on the pre-stocktake list these cells stay empty and their
                            ' columns are hidden.
                            If m_Joken.ReportType = StocktakeQueries.ReportKind.TanaList Then ' 棚卸リスト
                                .Cells(rowIdx, enmCol.JittiSur).Value = dt.Rows(j).Item("JITTI_SUR")
                                ' The difference is shown negated; a SAI_SUR of 2 displays as -2.
                                .Cells(rowIdx, enmCol.SaiSur).Value = CDec(dt.Rows(j).Item("SAI_SUR")) * -1
                                .Cells(rowIdx, enmCol.Bikou).Value = dt.Rows(j).Item("BIKOU")
                                If dt.Rows(j).Item("CHECK_MK").ToString = "1" Then
                                    .Cells(rowIdx, enmCol.Mark).Value = "○"
                                Else
                                    ' それ以外は空文字をセット
                                    .Cells(rowIdx, enmCol.Mark).Value = " "
                                End If
                            End If
                        Next j
                    End With
                End If

                ' Step 2 of the progress window advances once per table, whether or not it had
                ' rows.
                m_frmSyori.CountUp(2)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Sets the panel, the function buttons and the focused control for the given state, then
    ''' records it in m_mode. F5 to F9 are out of use in every state; F10 and F11 become usable only
    ''' in Hyoji.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try
            Select Case PI_Mode
                ' After a load failure the input panel is hidden as well as the buttons being
                ' disabled.
                Case MyMode.InitErr

                    Me.pnl1.Visible = False

                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    Me.pnl1.Visible = True

                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    ' Focus goes to the report kind combo box, the first search input.
                    Me.ActiveControl = Me.cboTyohyo

                Case MyMode.Hyoji

                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    ' Shows the results and moves focus to them.
                    Me.spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain

                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Empty handler; SubChangeMode keeps this button out of use in every state.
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
    ''' Prints the current results. It picks a printer from the INI or the default, fills the report
    ''' through PrintCommon, then previews or prints it directly depending on chkPreview. Finally
    ''' restores the default printer to gstrDefaultPrinterNm, closes any progress window left open,
    ''' re-enables the form and shows any message.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' 操作ログ
            FK01_WriteOpeLog("印刷", Me.cboTyohyo.Text & ", 倉庫コード: " & Me.txtSoukoCd.Text & _
                             ", 棚卸日: " & Me.txtTanaYmd.Text)

            ' プリンターの存在チェック
            Dim prtName As String = ""
            Dim bolVirtualPrinter As Boolean = False
            Dim strDefPrinter As String = ""
            ' The printer used last time is read from ZenkaiPrinterName; Com02_CheckWanPrinter
            ' returns the usable printer name, or an empty string and the default printer in
            ' strDefPrinter.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", prtName)
            Dim strPrinter As String = ""
            strPrinter = Com02_CheckWanPrinter(prtName, strDefPrinter, bolVirtualPrinter)
            If strPrinter = "" Then
                strPrinter = strDefPrinter
                ' With preview on, the run continues even when no printer was found, so the report
                ' can still be viewed.
                If Me.chkPreview.Checked = False And strPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "棚卸リスト", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The chosen printer becomes the default for this run; the Finally block puts
            ' gstrDefaultPrinterNm back.
            FK01_SetDefaultPrinter(strPrinter)

            ' Passing False makes PrintData skip the Excel sheet name cell. On failure PrintCommon
            ' fills strMsg for the Finally block to show, or leaves it empty when PrintData has
            ' already shown its own message.
            If PrintCommon(False, strMsg) < 0 Then
                ' PrintCommon()内でMessageBox出力したいため
                Exit Try
            End If

            Dim fp As New FRM_COM01_Preview(C_XLS_SHEET_NM_TANA _
                                            , gstrMyTmpDirNm & "\棚卸リスト" _
                                            , strPrinter, True)
            Try
                ' GetDocument uses the stocktake-list name because PrintData always starts the
                ' report under that name, even for the pre-stocktake list.
                fp.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM_TANA))
                If Me.chkPreview.Checked Then
                    fp.ShowDialog(Me)
                Else
                    fp.PrintDirect()
                End If
            Finally
                ' The preview form is disposed whether showing or printing succeeds or throws.
                Call fp.Dispose()
                fp = Nothing
            End Try

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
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
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports the displayed results to Excel through SetExceDirectOut with a multi-line condition
    ''' text. An empty active sheet stops the run with a message that the Finally block shows.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strMsg As String = ""

        Try
            ' Exit Sub still runs the Finally block, which shows the no-data message and
            ' re-enables the form.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Sub
            End If

            ' 操作ログ
            FK01_WriteOpeLog("エクセル", Me.cboTyohyo.Text & ", 倉庫コード: " & Me.txtSoukoCd.Text & _
                             ", 棚卸日: " & Me.txtTanaYmd.Text)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Setting Length to 0 empties the shared builder before the text for this export is
            ' written.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(Me.cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("棚卸日: " & Com06_DayFmt(m_Joken.TanaYmd))
            m_prtJoken.AppendLine(" 倉庫: " & Me.lblSoukoNm.Text)
            m_prtJoken.AppendLine(" 商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & _
                                  "～" & Me.txtHinCdTo.Text & " " & Me.lblTokskRmTo.Text)

            Dim tmpText As String
            ' The sheet name passed to SetExceDirectOut follows the combo box: index 0 uses the
            ' pre-stocktake list name and any other index the stocktake list name.
            If Me.cboTyohyo.SelectedIndex = 0 Then
                tmpText = C_XLS_SHEET_NM_TANAMAE
            Else
                tmpText = C_XLS_SHEET_NM_TANA
            End If

            Call SetExceDirectOut(Me, tmpText, Me.spdMain, m_prtJoken, strMsg)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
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
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' プレビュー印刷、直接印刷共通処理関数
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' On failure the progress window is left open here; the callers' Finally blocks close
        ' it. Printing uses m_ds and m_Joken.ReportType from the last search.
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' A missing design file stops printing before the progress window opens; the message
            ' includes the full path looked for.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '全集計開始前に処理小窓を表示する
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Single-line condition text for the report header, rebuilt on each print so changes
            ' to the inputs since the search show up.
            m_prtJoken.Length = 0
            m_prtJoken.Append(Me.cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.Append("棚卸日: " & Com06_DayFmt(m_Joken.TanaYmd))
            m_prtJoken.Append(" 倉庫: " & Me.lblSoukoNm.Text)
            m_prtJoken.Append(" 商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & _
                              "～" & Me.txtHinCdTo.Text & " " & Me.lblTokskRmTo.Text)

            ' Selects the design sheet and bordered column count for the report kind: 10 columns
            ' for the stocktake list and 9 for the pre-stocktake list. The start row, rows per
            ' record and page rows are the same for both.
            m_Design_StartRow = C_DSN_START_ROW
            If m_Joken.ReportType = StocktakeQueries.ReportKind.TanaMaeList Then
                m_Design_ShtNm = C_XLS_SHEET_NM_TANAMAE
                m_Design_Cols = C_DSN_COLS_TANAMAE
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM_TANA
                m_Design_Cols = C_DSN_COLS_TANA
            End If
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW

            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            ' Brings this screen back to the front before the progress window is closed.
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            Call m_frmSyori.Close()
            m_frmSyori = Nothing

            rtn = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                          & objStackFrame.GetMethod.Name
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' Writes every non-empty table of m_ds into the design sheet: the header cells, then one
    ''' record per row with number formats, values and borders. KaiPage breaks pages as rows fill
    ''' up. It returns 0 on success and -255 on error or cancel, and shows its own message.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Dim dt As DataTable
        Dim j As Integer

        Dim rowIdx As Integer

        Try

            With Me.XlsxReport1

                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)
                ' The template is the file checked by PrintCommon; the report is named after the
                ' stocktake list whichever design sheet is used.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM_TANA) '棚卸リスト
                '' デザインシート・改シート共通固定項目（開始）
                .Report.File()
                ' Starts page output from the design sheet chosen in PrintCommon; Repeat(1,
                ' m_Design_PageRow) repeats rows 1 to 44 of that sheet for each page.
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                '罫線を描画せず連続で印刷するため、改ページでクリア
                m_xlsOutRowCount = 0

                For i As Integer = 0 To m_ds.Tables.Count - 1

                    dt = m_ds.Tables(i)

                    If dt.Rows.Count <> 0 Then
                        ' 改シートをひとつのシートにするならば、
                        ' フォーマットシートで「ページ毎」選択ー
                        ' 印刷条件指定「改ページ指定」Page.Repeat()
                        '------------------------------------------------------
                        ' データシートのループ場所変更
                        ' データのループは改シート・改ページ処理後

                        ' デザインシートの条件部（ヘッダー部）に項目出力．改シート・改ページで使われる領域
                        ' **会社コード
                        ' **印刷日時など
                        .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                        .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                        .Cell("**倉庫コード", 0, 0).Value = Me.txtSoukoCd.Text
                        .Cell("**倉庫略名", 0, 0).Value = Me.lblSoukoNm.Text
                        .Cell("**条件", 0, 0).Value = m_prtJoken.ToString()
                        .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                        ' The sheet name cell is filled only for Excel output; F10 passes False.
                        If PI_ForExcel Then
                            .Cell("**エクセル出力時改シート名", 0, 0).Value = Me.lblSoukoNm.Text
                        End If
                        .Cell("**単品管理番号_タイトル", 0, 0).Value = gstrKIKAKU_TITLE

                        'PrintData()（旧）内のループ 開始
                        For j = 0 To dt.Rows.Count - 1

                            ' 改シート判定（改ページも処理）
                            Call KaiPage(False, PI_ForExcel)

                            rowIdx = m_xlsOutRowCount

                            ' 書式
                            .Cell("**帳簿在庫数量", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**営業在庫数量", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**実地棚卸数量", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**差異数量", 0, rowIdx).Attr.Format = gstrFmtSurSyosuDisp

                            ' データセット
                            .Cell("**商品コード", 0, rowIdx).Value = dt.Rows(j).Item("HIN_CD")
                            .Cell("**商品名", 0, rowIdx).Value = dt.Rows(j).Item("HIN_NM")
                            .Cell("**単品管理番号", 0, rowIdx).Value = dt.Rows(j).Item("KANRI_NO")
                            .Cell("**帳簿在庫数量", 0, rowIdx).Value = dt.Rows(j).Item("TYOBO_SUR")
                            ' Same amount-on-loan formula as on screen: book quantity minus
                            ' sales-stock quantity.
                            .Cell("**貸出中数量", 0, rowIdx).Value = CDec(dt.Rows(j).Item("TYOBO_SUR")) - CDec(dt.Rows(j).Item("EIGYO_SUR"))
                            .Cell("**営業在庫数量", 0, rowIdx).Value = dt.Rows(j).Item("EIGYO_SUR")
                            If m_Joken.ReportType = StocktakeQueries.ReportKind.TanaList Then ' 棚卸リスト
                                .Cell("**実地棚卸数量", 0, rowIdx).Value = dt.Rows(j).Item("JITTI_SUR")
                                ' The difference is negated as on screen; unlike the screen, the
                                ' mark cell receives the raw CHECK_MK value.
                                .Cell("**差異数量", 0, rowIdx).Value = CDec(dt.Rows(j).Item("SAI_SUR")) * -1
                                .Cell("**備考", 0, rowIdx).Value = dt.Rows(j).Item("BIKOU")
                                .Cell("**マーク", 0, rowIdx).Value = dt.Rows(j).Item("CHECK_MK")
                            End If

                            ' 罫線描画処理
                            If PrintKeisen() < 0 Then
                                Exit Try
                            End If

                            m_xlsOutRowCount += m_Design_Rows

                        Next j
                        'PrintData()（旧）内のループ 終了
                    End If

                    'データシートループ終了

                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                ' Ends the page and report so the document can be read through GetDocument.
                .Page.End()
                .Report.End()

            End With

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            Try
                ' Ending the page and report here closes the report when the loop exits early.
                ' After a normal run they have already been ended, and the empty Catch ignores any
                ' error from ending them a second time.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Starts a new report page when told to, or when the next record would not fit: its row is the
    ''' offset plus m_Design_StartRow, so offset 36 gives row 44, which reaches m_Design_PageRow.
    ''' The new page gets its header cells and the offset is reset to 0. Returns True when a page
    ''' was started.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim bolRtn As Boolean = False

        Dim rowIdx As Integer = m_xlsOutRowCount + m_Design_StartRow
        With Me.XlsxReport1

            ' The second test checks that a multi-row record would fit; with 1 row per record it
            ' adds nothing beyond the first test.
            If (PI_MustKaiPage Or rowIdx >= m_Design_PageRow) Or _
                (rowIdx + (m_Design_Rows - 1)) > m_Design_PageRow Then

                .Page.Next(True)
                'VBRにページ追加通知しないとマルチシートにならないため．
                .Page.Repeat(1, m_Design_PageRow)
                'デザインシート［***］改ページ定義に必要（個別・条件部）（開始）
                '
                ' デザインシートの条件部（ヘッダー部）に項目出力．改シート・改ページで使われる領域
                ' **会社コード
                ' **印刷日時など
                '
                ' データシートは【条件・処理タブ】-[印刷処理]欄-[ページ毎]

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**倉庫コード", 0, 0).Value = Me.txtSoukoCd.Text
                .Cell("**倉庫略名", 0, 0).Value = Me.lblSoukoNm.Text
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString()
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' The Excel sheet name cell is written only when both a break was forced and a
                ' sheet name was requested.
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = Me.lblSoukoNm.Text
                End If
                .Cell("**単品管理番号_タイトル", 0, 0).Value = gstrKIKAKU_TITLE
                ' 罫線を描画せず連続で印刷
                m_xlsOutRowCount = 0
                bolRtn = True

            End If

        End With

        Return bolRtn

    End Function

    '
    ' 罫線印字
    '
    Private Function PrintKeisen() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            With XlsxReport1
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, _
                     1 + m_Design_Cols - 1, _
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                    .Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, _
                     1 + m_Design_Cols - 1, _
                     m_Design_StartRow + m_xlsOutRowCount - 1) _
                    .Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                ' With 1 row per record the bottom line sits on the same row as the top line.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), _
                     1 + m_Design_Cols - 1, _
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                    .Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, _
                     1, _
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                    .Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                .Pos(1 + m_Design_Cols - 1, m_Design_StartRow + m_xlsOutRowCount - 1, _
                     1 + m_Design_Cols - 1, _
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                    .Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
            End With

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Errors raised by the report component are passed to Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' After the start product code is confirmed, an end code that compares lower is replaced by
    ''' the start code and its name label. An empty end code compares lower than any filled start
    ''' code, so leaving it blank copies the start code into it.
    ''' </summary>
    Private Sub txtTokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated

        If Me.txtHinCdTo.Text < Me.txtHinCdFr.Text Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.lblTokskRmTo.Text = Me.lblHinRmFr.Text
        End If

    End Sub

    ''' <summary>
    ''' INIファイル読込み
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim strMsg As String = ""
        Dim strIniVal As String = ""
        Dim intRtn As Integer = -255

        Try
            ' マーク選択
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Mark", strIniVal) = 0 And strIniVal <> "" Then
                m_Joken.Mark = CType(CInt(strIniVal), StocktakeQueries.Mark)
            End If
            ' 数量含む
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Sur0", strIniVal) = 0 And strIniVal = "1" Then
                m_Joken.Jogai_Sur0 = True
            Else
                m_Joken.Jogai_Sur0 = False
            End If


            intRtn = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' INIファイル書込み
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            ' INIファイル書込み
            ' マーク選択
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Mark", CStr(CInt(m_Joken.Mark)))

            ' 数量含む
            If m_Joken.Jogai_Sur0 Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Sur0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Sur0", "0")
            End If

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' Enter with a warehouse code moves to the next control; Enter on an empty code opens the
    ''' lookup as if F4 were pressed, so the user can pick a warehouse.
    ''' </summary>
    Private Sub txtSoukoCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSoukoCd.KeyDown

        If e.KeyCode = Keys.Enter Then
            If Me.txtSoukoCd.Text <> "" Then
                Me.SelectNextControl(Me.txtSoukoCd, True, True, True, True)
            Else
                Me.txtSoukoCd.ShowSansyo(New System.Windows.Forms.KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

End Class
