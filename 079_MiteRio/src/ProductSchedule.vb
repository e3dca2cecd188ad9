' Shows a per-day forecast grid for one product, optionally limited to one warehouse, over a date
' period, and exports the same view to an Excel report. A search validates the inputs and copies
' them into m_Joken. RentalForecastModule.GetData then fills its shared lists, and ShowData
' rebuilds the date columns and writes one row per order line followed by seven totals rows.
' ExcelOut later reads the same module lists to fill a template sheet. Both paths share the
' progress window held in m_frmSyori, which whichever method finishes or fails closes and sets to
' Nothing; window bounds, the preview choice, the export path and two exclusion flags persist in
' the program's ini file.
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports FarPoint

''' <summary>
''' Inherits the common form base, whose function-key hooks are overridden near the end; of those
''' shown, only F11 does any work.
''' </summary>
Public Class ProductSchedule
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Names under which SetSpdDefine registers cell styles; ShowData applies them to whole columns
    ''' by these names, so both places must use the same strings.
    ''' </summary>
    Const C_STYLENAME_TEXT As String = "styText"
    Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Const C_STYLENAME_SUR As String = "stySur"
    ''' <summary>
    ''' Program id and executable of the order-entry screen opened on double-click; the id is also
    ''' used for the permission lookup in the constructor and for the running-program checks.
    ''' </summary>
    Const C_JYU_PGID As String = "D06"
    Const C_JYU_EXENAME As String = "FkHb_D06.exe"

    ''' <summary>
    ''' Number of totals rows appended after the order rows. It equals enmRow_Gokei.ListEnd and is
    ''' also the grid's frozen trailing row count, so adding a totals line means changing both.
    ''' </summary>
    Const C_LINES_GOKEI As Integer = 7
    ''' <summary>
    ''' Also used as the report document name, the preview title and the caption of every message
    ''' box on this form.
    ''' </summary>
    Const C_XLS_SHEET_NM As String = "商品予定表"

    ''' <summary>
    ''' Grid column indices. ListEnd is not a real column but the index of the first date column:
    ''' date column k sits at ListEnd + k, matching index k of m_kikanList and of each line's SUR
    ''' array.
    ''' </summary>
    Private Enum enmCol
        JDataNo = 0
        JyuNo = 1
        TokskCd = 2
        TokskRm = 3
        HaitYmd = 4
        HaitTime = 5
        HenkYmd = 6
        SoukoRm = 7
        DataSyu = 8
        KasiSur = 9
        ListEnd = 10
    End Enum

    ''' <summary>
    ''' Order of the totals rows below the order rows; ShowData and ExcelOut write them in exactly
    ''' this order, and their colouring loops pick rows by these positions.
    ''' </summary>
    Private Enum enmRow_Gokei
        Rent = 0
        Kasi = 1
        Sale = 2
        Henk = 3
        Seibi = 4
        Hoka = 5
        Yotei = 6
        ListEnd = 7
    End Enum

    ''' <summary>
    ''' Screen state set by SubChangeMode; it decides panel visibility and which function keys are
    ''' usable.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum


    ''' <summary>
    ''' Template layout for ExcelOut: first detail row, first date column and the row holding month
    ''' headings. PrintCommon copies them into the m_Design_ fields before export.
    ''' </summary>
    Const C_DSN_START_ROW As Integer = 10
    Const C_DSN_KIKAN_START_COL As Integer = 10
    Const C_DSN_KIKAN_YM_ROW As Integer = 6

    Dim m_mode As MyMode
    ''' <summary>
    ''' Permission level for the order-entry program, read once in the constructor and checked on
    ''' every double-click.
    ''' </summary>
    Dim m_nKyokaKbn_Jyu As Integer
    ''' <summary>
    ''' Reset to zero at the start of ExcelOut and advanced by ExcelAddRow after each written row;
    ''' it is both the row offset of the next row and the count used to find the last row.
    ''' </summary>
    Dim m_xlsOutRowCount As Integer   'エクセル出力行数
    ''' <summary>
    ''' Sheet 0 of spdMain, through which all grid writes go; set in SetSpdDefine and again in
    ''' ShowData.
    ''' </summary>
    Dim m_sht As SheetView

    ''' <summary>
    ''' Optional date taken from the fifth start-up argument; the date column whose Ymd equals it
    ''' gets a navy day header in the grid and in the report. Empty means no column is marked.
    ''' </summary>
    Dim m_startYmd As String = ""
    Public m_ExcelTemplateNm As String  'テンプレートのファイル名

    ''' <summary>
    ''' Filled by PrintCommon from the C_DSN_ constants; ExcelOut reads only these fields.
    ''' </summary>
    Dim m_Design_ShtNm As String
    Dim m_Design_StartRow As Integer
    Dim m_Design_KikanStartCol As Integer
    Dim m_Design_KikanYmRow As Integer

    ''' <summary>
    ''' NEW 
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strRtn As String = ""
        Dim strWk As String = ""

        Try

            Me.Text = lblFrmTitle.Text
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            ' Restores the saved window. The state was stored as the FormWindowState number, so
            ' Maximized maximizes, Minimized leaves the designer default, and any other value
            ' restores width, height, top and left, each only when its entry is present.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0) And (strWk <> "") Then
                Select Case strWk
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case FormWindowState.Minimized
                    Case Else
                        If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0) And (strWk <> "") Then
                            Me.Width = CInt(strWk)
                        End If

                        If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0) And (strWk <> "") Then
                            Me.Height = CInt(strWk)
                        End If

                        If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0) And (strWk <> "") Then
                            Me.Top = CInt(strWk)
                        End If

                        If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0) And (strWk <> "") Then
                            Me.Left = CInt(strWk)
                        End If
                End Select
            End If

            ' Preview stays on unless the ini holds exactly "0", so a missing entry gives a
            ' checked box.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWk) = 0) And (strWk = "0") Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            ' Template file name built from the global program id and name; PrintCommon looks for
            ' it in gstrXlsDirNm.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' m_Joken is initialised first because ReadIni stores the exclusion flags into it.
            Call m_Joken.Initialize()
            Call ReadIni()

            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' SetSpdDefine shows its own message on failure, so the constructor only stops here
            ' and the screen mode is never set.
            If Me.SetSpdDefine() <> 0 Then Exit Sub

            ' On failure any message left in strRtn is shown in Finally and the dialog result
            ' becomes Abort.
            If FK01_GetKengen(C_JYU_PGID, gstrInpMan, m_nKyokaKbn_Jyu, strRtn) <> 0 Then Exit Sub

            ' Default period runs from today to the same day next month as yyyyMMdd text; the end
            ' date may not be set earlier than today.
            Me.txtKikanFr.Text = Now.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtKikanTo.Text = Now.AddMonths(1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtKikanTo.orgMinValue = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo)

            Me.txtHinCd.Text = ""
            Me.lblHinRm.Text = ""
            Me.txtSoukoCd.Text = ""
            Me.lblSoukoRm.Text = ""

            Call SubChangeMode(MyMode.Init)


        Catch ex As Exception
            ' The error text combines the exception message with the declaring type and name of
            ' the current method; the same pattern recurs in each method below.
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            ' Any error text ends construction with DialogResult Abort after the message.
            If strRtn <> "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub ProductSchedule_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strRtn As String = ""

        Try

            ' Registers this window as the active program; on a negative result the rest of
            ' loading, including the automatic search, is skipped.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strRtn) < 0 Then Exit Sub

            'Shortcut設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            For ix As Integer = 0 To gstrAddParam.Length - 1
                FK01_WriteJikkoLog("引数" & ix & " [" & gstrAddParam(ix) & "] ")
            Next

            ' Start-up arguments from index 2 onward are product code, warehouse code and the date
            ' to highlight. With at least a product code the search runs at once; otherwise the
            ' form waits in Init mode. Example: four arguments fill product and warehouse, leave
            ' m_startYmd empty, then search.
            If gstrAddParam.Length >= 3 Then
                Me.txtHinCd.Text = gstrAddParam(2)
                Me.txtHinCd.CdCheck()
                If gstrAddParam.Length >= 4 Then
                    Me.txtSoukoCd.Text = gstrAddParam(3)
                    Me.txtSoukoCd.CdCheck()

                    If gstrAddParam.Length >= 5 Then
                        Me.m_startYmd = gstrAddParam(4)
                    End If
                End If
                ' Called directly with Nothing arguments; the handler does not use sender or e.
                Call btnSearch_Click(Nothing, Nothing)
            Else
                Call SubChangeMode(MyMode.Init)
                Exit Sub
            End If


        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' An exception during loading hides the main panel and turns every function key
                ' off.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    Private Sub ProductSchedule_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01_WriteOpeLog("終了", "")

        '終了時にサイズ設定をしまっておく
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' RestoreBounds is used when the window is maximized or minimized so the stored size is
        ' that of the normal window; WindowState is stored as its number, which the constructor
        ' compares against.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)
        ' Stored as "1" or "0", the only value the constructor treats as unchecked being "0".
        If Me.chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' The exclusion flags held in m_Joken are written last.
        Call WriteIni()

    End Sub

    Private Sub ProductSchedule_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Ignored while a drop-down is open, so the key stays with that control, and while the
        ' form is disabled during a search or export; this keeps F1 from starting a second search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' スプレッドの表示設定を行う
    ''' </summary>
    ''' <returns></returns>
    Private Function SetSpdDefine() As Integer

        Dim strRtn As String = ""
        ' Stays -255 unless every step succeeds; the constructor stops on any nonzero result.
        Dim intRtn As Integer = -255


        Try


            Me.spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            Dim intSheetIndex As Integer = 0
            m_sht = Me.spdMain.Sheets(intSheetIndex)

            Me.spdMain.SetCursor(CType(3, FarPoint.Win.Spread.CursorType), Cursors.Default)

            m_sht.Rows.Default.Height = 18

            Me.spdMain.TabStripPlacement = TabStripPlacement.Top
            'スプレッドのフォーカスの表示を消す
            SpdComm.SetFocusIndicator(Me.spdMain)

            Call SpdComm.ChangeInputmap(Me.spdMain)


            'スプレッドの設定 ----------------------------------
            m_sht.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            '「丸囲い」選択
            m_sht.Models.Selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

            m_sht.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            'RowHeader非表示
            m_sht.RowHeader.Visible = False

            ' The style helpers return True on failure, leaving the text in strRtn for Finally to
            ' show; leaving here keeps the result at -255. The three text styles differ only in
            ' alignment.
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strRtn, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") Then
                Exit Function
            End If
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strRtn, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") Then
                Exit Function
            End If
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_CENTER, strRtn, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") Then
                Exit Function
            End If
            ' Quantity style with gKetaSUR_SYOSU_DISP and a range of -9999999 to 9999999; ShowData
            ' uses it for the current-loan column and every date column.
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strRtn, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) Then
                Exit Function
            End If

            With spdMain.Sheets(0)
                ' The header text of the KasiSur column is split over three lines to
                ' fit the narrow column.
                .ColumnHeader.Cells(0, enmCol.KasiSur).Text = "本日" _
                    & vbCrLf & "貸出中" _
                    & vbCrLf & "数量"

                ' Keeps the seven totals rows pinned at the bottom while order rows scroll;
                ' ShowData relies on them being the last rows.
                .FrozenTrailingRowCount = C_LINES_GOKEI
                ' The hidden column still holds each row's number, which spdMain_CellDoubleClick
                ' reads to open the order.
                .Columns(enmCol.JDataNo).Visible = False
            End With

            intRtn = 0
        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>検索ボタン押下</summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim strRtn As String = ""
        Dim intMatiHnd As IntPtr 'OnTop制御用

        Try
            FK01_WriteOpeLog("検索", "期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text _
                & ", 商品コード: " & Me.txtHinCd.Text.Trim & ", 倉庫コード: " & Me.txtSoukoCd.Text.Trim)

            ' The form stays disabled for the whole search; Finally always re-enables it and
            ' restores the cursor, whichever path is taken.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck shows its own message and re-enables the form, so this exit adds no
            ' second message.
            If FncErrCheck() < 0 Then Exit Sub

            ' pnl2 stays hidden until SubChangeMode(Hyoji) shows it again after a successful
            ' search.
            Me.pnl2.Visible = False


            ' GetHinYoteiData creates the progress window; ShowData advances it and this method
            ' closes it.
            If GetHinYoteiData() < 0 Then Exit Sub

            If ShowData() < 0 Then
                Exit Sub
            End If

            Me.pnl2.Visible = False
            Application.DoEvents()

            ' A cancel pressed during the last DoEvents is still honoured here, before the grid is
            ' activated.
            If m_frmSyori.CancelClicked Then
                strRtn = "処理を中止しました。"
                Exit Sub
            End If

            ' The two SetActiveCell and ShowActiveCell pairs leave the grid scrolled to its
            ' top-left corner with the active cell in row 0.
            Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
            Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
            Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)

            ' This window is brought to the top before the progress window is closed.
            intMatiHnd = Me.Handle
            Call FK01_FncToTopGamen(intMatiHnd, strRtn)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Try

                ' Closes a progress window left open by an early exit or error; errors while
                ' closing are ignored so the form is still re-enabled below.
                If m_frmSyori IsNot Nothing Then
                    intMatiHnd = Me.Handle
                    Call FK01_FncToTopGamen(intMatiHnd, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Function FncErrCheck() As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Try
            ' Both codes are checked before the rules below test their text.
            Me.txtSoukoCd.CdCheck()
            Me.txtHinCd.CdCheck()

            ' Rules in order: end date required, start date not after end date, product code
            ' required; the first that fails moves focus to its field. Dates are yyyyMMdd text, so
            ' string comparison follows date order, and an empty start date passes.
            If Trim(Me.txtKikanTo.Text) = "" Then
                Me.ActiveControl = Me.txtKikanTo
                strRtn = "期間の終了日を入力してください"
            ElseIf (Trim(Me.txtKikanFr.Text) <> "") And (Trim(Me.txtKikanTo.Text) <> "") AndAlso Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                Me.ActiveControl = Me.txtKikanFr
                strRtn = "期間の範囲指定が不正です"
            ElseIf Trim(Me.txtHinCd.Text) = "" Then
                Me.ActiveControl = Me.txtHinCd
                strRtn = "商品コードを指定してください"
            Else
                ' Valid input returns 0 at once; Finally then has nothing to show.
                intRtn = 0
                Exit Function
            End If


            ' The form is re-enabled before the message appears; strRtn is cleared so Finally does
            ' not show it twice, and the result stays -255.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strRtn = ""

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    Private Function GetHinYoteiData() As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Try

            ' Search conditions go into m_Joken for RentalForecastModule.GetData; codes are
            ' trimmed, dates passed as typed.
            m_Joken.SetKikanFr(Me.txtKikanFr.Text)
            m_Joken.SetKikanTo(Me.txtKikanTo.Text)
            m_Joken.HinCd = Trim(Me.txtHinCd.Text)
            m_Joken.SoukoCd = Trim(Me.txtSoukoCd.Text)


            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ編集中", "データ表示中"})
            ' The progress window lists three stages; SetBarValue(1, 0, 0) pairs with the single
            ' CountUp(0) after the fetch, as ShowData pairs its own SetBarValue with one
            ' CountUp(1) per order line.
            m_frmSyori.SetBarValue(1, 0, 0)
            ' GetData fills the shared lists read by ShowData and ExcelOut: order lines in
            ' m_meiRent, days in m_kikanList and the totals lines. Its message in strRtn is shown
            ' in Finally.
            If RentalForecastModule.GetData(strRtn) < 0 Then Exit Function

            m_frmSyori.CountUp(0)
            Application.DoEvents()

            If m_frmSyori.CancelClicked Then
                strRtn = "処理を中止しました。"
                Exit Function
            End If

            intRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    Private Function ShowData() As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Dim sunColList As New List(Of Integer)
        Dim satColList As New List(Of Integer)

        Try


            ' One step per order line plus one more.
            m_frmSyori.SetBarValue(RentalForecastModule.m_meiRent.Count + 1, 0, 0)

            spdMain.ActiveSheetIndex = 0
            m_sht = spdMain.ActiveSheet

            ' Rows are cleared before the date columns are rebuilt, so no styled cells from a
            ' previous search remain.
            m_sht.RowCount = 0
            ' Also collects the Sunday and Saturday column indices used for the borders below.
            If SetColumn_Kikan(sunColList, satColList) < 0 Then Exit Function

            m_sht.RowHeader.Visible = False
            ' Order rows come first, and the C_LINES_GOKEI totals rows follow in enmRow_Gokei order,
            ' as many as FrozenTrailingRowCount, so the totals stay pinned at the bottom.
            m_sht.RowCount = RentalForecastModule.m_meiRent.Count + C_LINES_GOKEI

            ' Styles cover whole columns including the totals rows: text for the fixed columns,
            ' right-aligned text for the order number, and the quantity style for the current-loan
            ' column and every date column from ListEnd on.
            m_sht.Cells(0, enmCol.TokskCd, m_sht.RowCount - 1, enmCol.TokskCd).StyleName = C_STYLENAME_TEXT
            m_sht.Cells(0, enmCol.TokskRm, m_sht.RowCount - 1, enmCol.TokskRm).StyleName = C_STYLENAME_TEXT
            m_sht.Cells(0, enmCol.HaitYmd, m_sht.RowCount - 1, enmCol.HaitYmd).StyleName = C_STYLENAME_TEXT
            m_sht.Cells(0, enmCol.HaitTime, m_sht.RowCount - 1, enmCol.HaitTime).StyleName = C_STYLENAME_TEXT
            m_sht.Cells(0, enmCol.HenkYmd, m_sht.RowCount - 1, enmCol.HenkYmd).StyleName = C_STYLENAME_TEXT
            m_sht.Cells(0, enmCol.SoukoRm, m_sht.RowCount - 1, enmCol.SoukoRm).StyleName = C_STYLENAME_TEXT
            m_sht.Cells(0, enmCol.DataSyu, m_sht.RowCount - 1, enmCol.DataSyu).StyleName = C_STYLENAME_TEXT

            m_sht.Cells(0, enmCol.JyuNo, m_sht.RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT

            m_sht.Cells(0, enmCol.KasiSur, m_sht.RowCount - 1, enmCol.KasiSur).StyleName = C_STYLENAME_SUR

            m_sht.Cells(0, enmCol.ListEnd, m_sht.RowCount - 1, m_sht.Columns.Count - 1).StyleName = C_STYLENAME_SUR

            ' One row per order line at rows 0 to Count - 1; each advances the progress bar, and a
            ' cancel ends the method with -255, leaving a partly filled grid.
            For ix As Integer = 0 To RentalForecastModule.m_meiRent.Count - 1

                If SpdSetRow(ix, RentalForecastModule.m_meiRent(ix), True, False) < 0 Then Exit Function

                m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strRtn = "処理を中止しました。"
                    Exit Function
                End If
            Next

            Dim iy As Integer = 0
            Dim ixRow As Integer = 0

            ' Totals lines follow at rows Count to Count + 6 in enmRow_Gokei order. m_ftKasi and
            ' the last line pass showZero True, so their zero days show 0; the other lines leave
            ' zero days blank.
            If SpdSetRow(RentalForecastModule.m_meiRent.Count + ixRow, RentalForecastModule.m_ftRent, False, False) < 0 Then Exit Function
            ixRow += 1

            If SpdSetRow(RentalForecastModule.m_meiRent.Count + ixRow, RentalForecastModule.m_ftKasi, False, True) < 0 Then Exit Function
            ixRow += 1
            If SpdSetRow(RentalForecastModule.m_meiRent.Count + ixRow, RentalForecastModule.m_ftSale, False, False) < 0 Then Exit Function
            ixRow += 1
            If SpdSetRow(RentalForecastModule.m_meiRent.Count + ixRow, RentalForecastModule.m_ftHenk, False, False) < 0 Then Exit Function
            ixRow += 1
            If SpdSetRow(RentalForecastModule.m_meiRent.Count + ixRow, RentalForecastModule.m_ftSeibi, False, False) < 0 Then Exit Function
            ixRow += 1
            If SpdSetRow(RentalForecastModule.m_meiRent.Count + ixRow, RentalForecastModule.m_ftHoka, False, False) < 0 Then Exit Function
            ixRow += 1
            If SpdSetRow(RentalForecastModule.m_meiRent.Count + ixRow, RentalForecastModule.AvailableForecastLine, False, True) < 0 Then Exit Function

            ' The last row, AvailableForecastLine, is bold from the status column to the last date
            ' column.
            Me.m_sht.Cells(Me.m_sht.RowCount - 1, enmCol.DataSyu, Me.m_sht.RowCount - 1, Me.m_sht.ColumnCount - 1).Font = New Font(Me.Font.Name, 10, FontStyle.Bold)

            ' Each weekend column gets one coloured line from its border, red for Sundays and blue
            ' for Saturdays; the range starts at row 0 and spans RowCount rows and one column.
            For ix As Integer = 0 To sunColList.Count - 1
                Dim objRange As New Model.CellRange(0, sunColList(ix), m_sht.RowCount, 1)
                '//複数セルに外枠の罫線を設定する
                Dim objBorder As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Red)
                Me.m_sht.SetOutlineBorder(objRange, New FarPoint.Win.ComplexBorder(objBorder, Nothing, Nothing, Nothing))
            Next

            For ix As Integer = 0 To satColList.Count - 1
                Dim objRange As New Model.CellRange(0, satColList(ix), m_sht.RowCount, 1)
                '//複数セルに外枠の罫線を設定する
                Dim objBorder As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Blue)
                Me.m_sht.SetOutlineBorder(objRange, New FarPoint.Win.ComplexBorder(objBorder, Nothing, Nothing, Nothing))
            Next

            ' All seven totals rows get the totals background first; the loop below overrides some
            ' of them.
            m_sht.Cells(m_sht.RowCount - C_LINES_GOKEI, 0, m_sht.RowCount - 1, m_sht.ColumnCount - 1).BackColor = gcolorGokeiBack

            ' Colours row RowCount - (7 - ix) for ix 0, 2, 3, 4 and 5, the totals rows Rent, Sale,
            ' Henk, Seibi and Hoka; Kasi and Yotei keep the totals colour. With 3 order rows
            ' RowCount is 10, so ix 0 gives row 3 and ix 5 gives row 8.
            For ix As Integer = 0 To 6 '無効日付分の色
                If ix <> 0 AndAlso ix <> 2 AndAlso ix <> 3 AndAlso ix <> 4 AndAlso ix <> 5 Then
                    Continue For
                Else
                    iy = C_LINES_GOKEI - ix
                    m_sht.Cells(m_sht.RowCount - iy, 0, m_sht.RowCount - iy, m_sht.ColumnCount - 1).BackColor = Color.Khaki
                End If
            Next


            intRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Writes one line into grid row PI_spdRow. PI_rental True marks an order line, whose date
    ''' cells are coloured from its delivery, return and maintenance dates; False marks a totals
    ''' line, which only shows numbers. PI_showZero lets a totals line print zero days.
    ''' </summary>
    Private Function SpdSetRow(PI_spdRow As Integer, ByRef PI_Data As RentalForecastModule.OneLine, PI_rental As Boolean, PI_showZero As Boolean) As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Try

            ' Stored as a value in the hidden column; the double-click handler reads it back.
            m_sht.Cells(PI_spdRow, enmCol.JDataNo).Value = PI_Data.JDATA_NO
            m_sht.Cells(PI_spdRow, enmCol.JyuNo).Text = PI_Data.JYU_NO
            m_sht.Cells(PI_spdRow, enmCol.TokskCd).Text = PI_Data.TOKSK_CD
            m_sht.Cells(PI_spdRow, enmCol.TokskRm).Text = PI_Data.TOKSK_RM
            m_sht.Cells(PI_spdRow, enmCol.HaitYmd).Text = Com06_DayFmt(PI_Data.HAIT_YMD)
            m_sht.Cells(PI_spdRow, enmCol.HaitTime).Text = PI_Data.HAIT_TIME
            m_sht.Cells(PI_spdRow, enmCol.HenkYmd).Value = Com06_DayFmt(PI_Data.HENK_YMD)

            ' For "返却遅" lines the return column shows HENK_YMD_Okure instead of HENK_YMD; the
            ' date-column colouring below still uses HENK_YMD.
            If PI_Data.DATA_SYU = "返却遅" Then
                m_sht.Cells(PI_spdRow, enmCol.HenkYmd).Value = Com06_DayFmt(PI_Data.HENK_YMD_Okure)
            End If

            m_sht.Cells(PI_spdRow, enmCol.SoukoRm).Value = PI_Data.SOUKO_RM
            m_sht.Cells(PI_spdRow, enmCol.DataSyu).Text = PI_Data.DATA_SYU

            ' Order lines always fill the current-loan column, totals lines only when KASI_SUR is
            ' nonzero; for "出荷遅" lines JYU_SUR is shown in place of KASI_SUR.
            If PI_rental OrElse (PI_rental = False And PI_Data.KASI_SUR <> 0) Then
                If PI_Data.DATA_SYU = "出荷遅" Then
                    m_sht.Cells(PI_spdRow, enmCol.KasiSur).Value = PI_Data.JYU_SUR
                Else
                    m_sht.Cells(PI_spdRow, enmCol.KasiSur).Value = PI_Data.KASI_SUR
                End If
            End If

            ' The status sets the text colour of the whole row from column 1, the first visible
            ' column; other statuses keep the default colour.
            Select Case PI_Data.DATA_SYU
                Case "受注残"
                    m_sht.Cells(PI_spdRow, 1, PI_spdRow, m_sht.ColumnCount - 1).ForeColor = m_colorJyuZan
                Case "出荷遅"
                    m_sht.Cells(PI_spdRow, 1, PI_spdRow, m_sht.ColumnCount - 1).ForeColor = m_colorSyukkaOkure
                Case "出荷済"
                    m_sht.Cells(PI_spdRow, 1, PI_spdRow, m_sht.ColumnCount - 1).ForeColor = m_colorSyukka
                Case "返却遅"
                    m_sht.Cells(PI_spdRow, 1, PI_spdRow, m_sht.ColumnCount - 1).ForeColor = m_colorOkure
            End Select

            ' Date column ix maps to SUR and memo index ix - ListEnd; with 31 days the columns run
            ' 10 to 40 and the indexes 0 to 30.
            Dim startIx As Integer = enmCol.ListEnd
            Dim endIx As Integer = enmCol.ListEnd - 1 + RentalForecastModule.m_kikanList.Count

            For ix As Integer = startIx To endIx
                If PI_rental Then

                    Dim col As Integer = ix
                    Dim kkYmd As String = RentalForecastModule.m_kikanList(col - enmCol.ListEnd).Ymd

                    ' Nonzero quantities are written as formatted text; zeros stay blank unless
                    ' the date rules below write a value.
                    If PI_Data.SUR(col - startIx) <> 0 Then
                        m_sht.Cells(PI_spdRow, ix).Text = PI_Data.SUR(col - startIx).ToString(gstrFmtSurSyosuDisp)
                    End If


                    ' The memo list may be shorter than the period, so only indexes it holds are
                    ' read; non-empty memos become cell notes, shown as tips through
                    ' spdMain_TextTipFetch.
                    If PI_Data.memo.Count > ix - startIx Then
                        If PI_Data.memo(ix - startIx) <> "" Then
                            m_sht.Cells(PI_spdRow, ix).Note = PI_Data.memo(ix - startIx)
                        End If
                    End If

                    ' Rental span runs from HAIT_YMD through HENK_YMD, open-ended when HENK_YMD is
                    ' blank; the first and last day get the quantity as a value even when zero,
                    ' and when both fall on one day the first Case matches. Example: delivery on
                    ' period day 3 and return on day 6 colours days 3 to 6 and writes values on
                    ' days 3 and 6.
                    If PI_Data.HAIT_YMD <= kkYmd AndAlso (PI_Data.HENK_YMD.Trim = "" OrElse kkYmd <= PI_Data.HENK_YMD) Then   'HAIT_YMD <= KkYmd かつ KkYmd <= HENK_YMD
                        m_sht.Cells(PI_spdRow, ix).BackColor = m_colorRental

                        Select Case kkYmd
                            Case PI_Data.HAIT_YMD
                                m_sht.Cells(PI_spdRow, ix).Value = PI_Data.SUR(col - startIx)
                            Case PI_Data.HENK_YMD
                                m_sht.Cells(PI_spdRow, ix).Value = PI_Data.SUR(col - startIx)
                            Case Else

                        End Select

                    ElseIf PI_Data.HAIT_YMD <= kkYmd AndAlso kkYmd <= PI_Data.SEIBI_YMD Then   '整備中（債権とのダブルブッキング）
                        m_sht.Cells(PI_spdRow, ix).BackColor = m_colorSeibi
                        If kkYmd = PI_Data.SEIBI_YMD Then
                            m_sht.Cells(PI_spdRow, ix).Value = PI_Data.SUR(col - startIx)
                        End If

                    End If
                Else

                    ' Totals lines write a value only for nonzero days unless PI_showZero is set;
                    ' notes are attached only to cells that were written.
                    If PI_Data.SUR(ix - startIx) <> 0 OrElse PI_showZero Then
                        m_sht.Cells(PI_spdRow, ix).Value = PI_Data.SUR(ix - startIx)

                        If PI_Data.memo.Count > ix - startIx Then
                            If PI_Data.memo(ix - startIx) <> "" Then
                                m_sht.Cells(PI_spdRow, ix).Note = PI_Data.memo(ix - startIx)
                            End If
                        End If

                    End If

                    ' Totals lines right-align the customer-name column; it is set on every loop
                    ' pass with the same result.
                    m_sht.Cells(PI_spdRow, enmCol.TokskRm).HorizontalAlignment = CellHorizontalAlignment.Right
                End If
            Next

            intRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Rebuilds the date columns from m_kikanList and hands back new lists of Sunday and Saturday
    ''' column indices; the lists passed in are replaced, not appended to.
    ''' </summary>
    Private Function SetColumn_Kikan(ByRef PO_sunCol As List(Of Integer), ByRef PO_satCol As List(Of Integer)) As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255


        Try

            PO_sunCol = New List(Of Integer)
            PO_satCol = New List(Of Integer)


            Dim totalStartCol As Integer = enmCol.ListEnd
            Dim totalEndCol As Integer = totalStartCol - 1 + RentalForecastModule.m_kikanList.Count

            ' Every column after the fixed ones is dropped, then one column of width 45 per period
            ' day is inserted at ListEnd, so a shorter period leaves no leftover columns.
            If m_sht.Columns.Count > totalStartCol Then
                m_sht.Columns.Remove(totalStartCol, m_sht.Columns.Count - totalStartCol)
            End If

            m_sht.Columns.Add(totalStartCol, RentalForecastModule.m_kikanList.Count)

            m_sht.Columns(totalStartCol, totalEndCol).Width = 45

            For ix As Integer = 0 To RentalForecastModule.m_kikanList.Count - 1
                ' Header row 0 holds month headings. A ColSpan of -1 means the day lies under an
                ' earlier span and gets no heading; a span of more than one column shows year and
                ' month, a single column only the month.
                If RentalForecastModule.m_kikanList(ix).ColSpan <> -1 Then
                    m_sht.ColumnHeader.Cells(0, ix + totalStartCol).ColumnSpan = RentalForecastModule.m_kikanList(ix).ColSpan

                    If RentalForecastModule.m_kikanList(ix).ColSpan > 1 Then
                        m_sht.ColumnHeader.Cells(0, ix + totalStartCol).Text = RentalForecastModule.m_kikanList(ix).dateYmd.ToString("yyyy年MM月", Globalization.DateTimeFormatInfo.InvariantInfo)
                    Else
                        m_sht.ColumnHeader.Cells(0, ix + totalStartCol).Text = RentalForecastModule.m_kikanList(ix).dateYmd.ToString("MM月", Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                End If

                ' Row 1 holds the day of month and row 2 the weekday text; Sundays and Saturdays
                ' are coloured and their column indices recorded for ShowData's borders.
                m_sht.ColumnHeader.Cells(1, ix + totalStartCol).Text = RentalForecastModule.m_kikanList(ix).dateYmd.ToString("dd")
                m_sht.ColumnHeader.Cells(2, ix + totalStartCol).Text = RentalForecastModule.m_kikanList(ix).Youbi
                Select Case RentalForecastModule.m_kikanList(ix).Youbi
                    Case "日"
                        m_sht.ColumnHeader.Cells(2, ix + totalStartCol).ForeColor = Color.Red
                        PO_sunCol.Add(ix + totalStartCol)
                    Case "土"
                        m_sht.ColumnHeader.Cells(2, ix + totalStartCol).ForeColor = Color.Blue
                        PO_satCol.Add(ix + totalStartCol)
                End Select

                ' The day matching the start-up date gets a navy header cell.
                If RentalForecastModule.m_kikanList(ix).Ymd = Me.m_startYmd Then
                    m_sht.ColumnHeader.Cells(1, ix + totalStartCol).ForeColor = Color.White
                    m_sht.ColumnHeader.Cells(1, ix + totalStartCol).BackColor = Color.Navy
                End If

                ' Events are pumped per column so the progress window's cancel button can be
                ' pressed; a cancel returns -255.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strRtn = "処理を中止しました。"
                    Exit Function
                End If
            Next

            intRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' 画面表示モードに応じた制御を行います。
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strWork As String = "" 'Work用

        Try

            'ボタンの使用制御def
            Select Case PI_Mode
                ' Each of the three modes turns F5 to F10 off; only Hyoji enables F11, the Excel
                ' export, so export is offered only after a search has filled the grid.
                Case MyMode.InitErr

                    pnl1.Visible = False
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Init shows the search panel, hides pnl2 and puts focus on the product code.
                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = Me.txtHinCd
                    Me.pnl2.Visible = False

                Case MyMode.Hyoji

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Me.pnl2.Visible = True
                    Me.ActiveControl = Me.spdMain
                ' An unknown mode only produces a message; no control is changed.
                Case Else
                    'ここには来ないハズ
                    strWork = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CType(PI_Mode, String) & "  SubChangeModeプロシージャ"

            End Select

            ' The mode is stored even for an unknown value.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strWork = "" Then
                MessageBox.Show(strWork, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spdMain_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strRtn As String = ""
        Dim intRtn As Integer = -255
        Dim jyuNo As Integer = 0
        Dim pgId As String = ""
        Dim exeName As String = ""
        Dim gmNm As String = ""
        Dim prm As String = ""
        Dim hPg As IntPtr 'FK01_FncCheckHyojiPG関数用

        Try


            ' Without use permission for the order-entry program the double-click does nothing.
            If FK01_Kengen_CanUse(m_nKyokaKbn_Jyu) = False Then Exit Sub

            pgId = C_JYU_PGID
            exeName = C_JYU_EXENAME
            gmNm = "受注入力"

            ' Reads the number from the hidden column; an empty cell converts to 0, and rows with
            ' 0 are ignored.
            jyuNo = Me.m_sht.Cells(e.Row, enmCol.JDataNo).Value
            If jyuNo = 0 Then Exit Sub


            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            ' Arguments, space separated: company code, user, terminal, terminal name, "0", the
            ' mode text and the number last.
            prm = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & "0" & " " & "即時修正" & " " & jyuNo

            ' The code treats 15 as the order-entry screen already being shown, and asks the user
            ' to close it first.
            intRtn = FK01_FncCheckHyojiPG(pgId, hPg, strRtn)
            If intRtn < 0 Then Exit Sub
            If intRtn = 15 Then
                MessageBox.Show(gmNm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim eDay As String = ""
            Dim eTime As String = ""
            ' A positive result means the program is registered elsewhere, named in the message
            ' through eTime; a negative result keeps strRtn from the call.
            intRtn = FK01_FncEntry_PGID(pgId, eDay, eTime, strRtn, False)
            If intRtn <> 0 Then
                If intRtn > 0 Then
                    strRtn = "他の端末で 『" & eTime & "』 が起動されているため、" & vbCrLf & _
                        "この端末で 『" & gmNm & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            'パッケージとしてプロセス起動
            Dim jobID As System.Diagnostics.Process = System.Diagnostics.Process.Start(exeName, prm)
            ' Process.Start returns Nothing when no new process was started.
            If jobID Is Nothing Then
                strRtn = "プログラムの起動に失敗しました。" & vbCrLf & strRtn
                Exit Sub
            End If


            ' Polls every 100 ms until the started program has registered a window handle (result
            ' 0), giving up quietly after 51 further "not yet" answers, about five seconds; the
            ' form stays disabled meanwhile. Any other result ends the handler, and strRtn is
            ' cleared because ReadPgHandle has already shown its message.
            Dim i As Integer = 0
            Do
                System.Threading.Thread.Sleep(100)

                intRtn = ReadPgHandle(pgId, strRtn)
                If intRtn = 0 Then
                    Exit Do                 '実行継続 
                ElseIf intRtn = 15 Then
                    '起動中
                    i = i + 1
                    If i > 50 Then
                        Exit Do
                    End If
                Else
                    strRtn = ""
                    Exit Sub
                End If
            Loop

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strRtn = "" Then
            Else
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 when C14_ACTIVE_PG has a row with a nonzero handle for the program on this
    ''' terminal and company, 15 when no such row exists, and -255 on empty input or a query error,
    ''' showing that message itself.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim rtData As DataSet = Nothing
        Dim intRtn As Integer = -255


        Dim strSql As String = ""
        Dim Ret As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            ' Exit Try goes straight to Finally, which shows the message.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If


            strSql = ""
            ' Single quotes in each value are doubled so they stay inside the SQL string literals.
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "


            '****************************************************************
            'SELECTの実行
            '****************************************************************
            rtData = New DataSet
            ' A negative return is a read failure; Com01Err.Inv is treated as no matching row.
            Ret = gcnnMain.ExecuteAdapter(strSql, rtData, "")
            If Ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            '該当データなし
            If Ret = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            End If

            intRtn = 0


        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally

            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' F5, F6, F8, F9 and F10 do nothing here; SubChangeMode keeps those keys out of use in every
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

    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()

        Dim strRtn As String = ""
        Dim strWk As String = ""
        Dim strDir As String = ""
        Dim strFl As String = ""

        Try

            ' Nothing is exported when the grid has no rows.
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                strRtn = "出力するデータがありません"
                Exit Sub
            End If

            Dim initFilePath As String = ""
            ' The saved export path supplies the folder, but the file name is always reset to the
            ' default. If the path cannot be split, or nothing is saved, the temp folder is used.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strWk) = 0) And (strWk <> "") Then
                initFilePath = strWk

                Dim intSepRtn As Integer = Com05_PathSeparate(initFilePath, strDir, strFl)
                strFl = "商品予定表.xlsx"
                If intSepRtn < 0 Then
                    strDir = gstrMyTmpDirNm
                    strFl = "商品予定表.xlsx"
                End If
            Else
                initFilePath = gstrMyTmpDirNm & "\商品予定表.xlsx"
                strDir = gstrMyTmpDirNm
                strFl = "商品予定表.xlsx"
            End If


            ' A negative result ends the export and any text in strRtn is shown; initFilePath as
            ' left after the call is saved as the next default.
            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", strFl, strDir, initFilePath, strRtn) < 0 Then Exit Sub

            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", initFilePath)

            FK01_WriteOpeLog("エクセル", "期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text _
                & ", 商品コード: " & Me.txtHinCd.Text.Trim & ", 倉庫コード: " & Me.txtSoukoCd.Text.Trim)


            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The return value is not checked; a failure reaches the user through the message
            ' PrintCommon puts into strRtn.
            PrintCommon(initFilePath, strRtn)

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            Try

                ' Closes a progress window still open after an early exit or error; close errors
                ' are ignored so the form is re-enabled below.
                If m_frmSyori IsNot Nothing Then
                    Dim intMatiHnd As IntPtr
                    intMatiHnd = Me.Handle
                    Call FK01_FncToTopGamen(intMatiHnd, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Protected Function PrintCommon(PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Try

            ' Fails with a message naming the template path when Com05_CheckFileExist returns
            ' nonzero for the template.
            PO_ErrMsg = ""

            'Excelテンプレートが存在するか
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理中画面の表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' One progress stage with one step for the whole export.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The layout fields are filled here because ExcelOut reads them rather than the
            ' constants.
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_KikanStartCol = C_DSN_KIKAN_START_COL
            m_Design_KikanYmRow = C_DSN_KIKAN_YM_ROW

            ' ExcelOut shows its own errors, so an exit here leaves PO_ErrMsg empty and returns
            ' -255.
            If Me.ExcelOut(PI_FilePath) < 0 Then Exit Try

            intRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally


            '処理中画面を閉じる
            If m_frmSyori IsNot Nothing Then
                ' ExcelOut normally closes the progress window itself; this runs only when it did
                ' not.
                Dim intMatiHnd As IntPtr
                intMatiHnd = Me.Handle
                Call FK01_FncToTopGamen(intMatiHnd, PO_ErrMsg)

                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

        End Try

        Return intRtn

    End Function

    Private Function ExcelOut(PI_FilePath As String) As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Try

            With Me.XlsxReport1
                ' Reset so ExcelAddRow starts at row offset 0.
                m_xlsOutRowCount = 0

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), C_XLS_SHEET_NM)

                .Report.File()
                ' Starts a page from the design sheet; cells below are found by their "**" marker
                ' names, with the calls passing the day index and the output row as the two
                ' offsets.
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1)
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**条件", 0, 0).Value = "期間：" & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " 商品：" & Me.txtHinCd.Text & " " & Me.lblHinRm.Text & "倉庫：" & Me.txtSoukoCd.Text & " " & Me.lblSoukoRm.Text

                ' The template's first date column is copied once per day, so each day column
                ' carries its formatting before values are written.
                For ix As Integer = 0 To RentalForecastModule.m_kikanList.Count - 1
                    .ColumnCopy(m_Design_KikanStartCol)
                    .ColumnPaste(m_Design_KikanStartCol + ix)
                Next

                For idx As Integer = 0 To RentalForecastModule.m_kikanList.Count - 1

                    ' Same month-heading rule as SetColumn_Kikan: -1 skips, a span over one column
                    ' is merged across ColSpan cells of the month row and shows year and month,
                    ' and a single column shows only the month. Example: ColSpan 3 on day 0 merges
                    ' columns 10 to 12.
                    If RentalForecastModule.m_kikanList(idx).ColSpan <> -1 Then

                        If RentalForecastModule.m_kikanList(idx).ColSpan > 1 Then
                            .Pos(m_Design_KikanStartCol + idx, m_Design_KikanYmRow, m_Design_KikanStartCol + idx + CInt(RentalForecastModule.m_kikanList(idx).ColSpan) - 1, m_Design_KikanYmRow).Attr.MergeCells = True
                            .Cell("**期間月", idx, 0).Value = RentalForecastModule.m_kikanList(idx).dateYmd.ToString("yyyy年MM月", Globalization.DateTimeFormatInfo.InvariantInfo)
                        Else
                            .Cell("**期間月", idx, 0).Value = RentalForecastModule.m_kikanList(idx).dateYmd.ToString("MM月", Globalization.DateTimeFormatInfo.InvariantInfo)
                        End If
                    End If

                    .Cell("**期間日", idx, 0).Value = RentalForecastModule.m_kikanList(idx).dateYmd.ToString("dd")
                    .Cell("**期間曜日", idx, 0).Value = RentalForecastModule.m_kikanList(idx).Youbi
                    Select Case RentalForecastModule.m_kikanList(idx).Youbi
                        Case "日"
                            .Cell("**期間曜日", idx, 0).Attr.FontColor = Color.Red
                        Case "土"
                            .Cell("**期間曜日", idx, 0).Attr.FontColor = Color.Blue
                    End Select

                    If RentalForecastModule.m_kikanList(idx).Ymd = Me.m_startYmd Then
                        .Cell("**期間日", idx, 0).Attr.FontColor = Color.White
                        .Cell("**期間日", idx, 0).Attr.BackColor = Color.Navy
                    End If
                Next


                ' Order lines first, then totals in enmRow_Gokei order; each call writes one row
                ' and advances m_xlsOutRowCount. Here only the last totals line passes showZero
                ' True.
                For ix As Integer = 0 To RentalForecastModule.m_meiRent.Count - 1
                    If ExcelAddRow(RentalForecastModule.m_meiRent(ix), True, False) < 0 Then Exit Function
                Next

                Dim iy As Integer = 0

                If ExcelAddRow(RentalForecastModule.m_ftRent, False, False) < 0 Then Exit Function
                If ExcelAddRow(RentalForecastModule.m_ftKasi, False, False) < 0 Then Exit Function
                If ExcelAddRow(RentalForecastModule.m_ftSale, False, False) < 0 Then Exit Function
                If ExcelAddRow(RentalForecastModule.m_ftHenk, False, False) < 0 Then Exit Function
                If ExcelAddRow(RentalForecastModule.m_ftSeibi, False, False) < 0 Then Exit Function
                If ExcelAddRow(RentalForecastModule.m_ftHoka, False, False) < 0 Then Exit Function
                If ExcelAddRow(RentalForecastModule.AvailableForecastLine, False, True) < 0 Then Exit Function

                ' maxRow is StartRow - 1 plus the rows written minus one, matching the A1 row
                ' StartRow + offset that ExcelAddRow uses; maxCol is the last date column.
                ' Example: 3 order rows and 7 totals give 10 rows, maxRow 18 and totals rows 12 to
                ' 18.
                Dim maxRow As Integer = m_Design_StartRow - 1 + m_xlsOutRowCount - 1
                Dim maxCol As Integer = m_Design_KikanStartCol + RentalForecastModule.m_kikanList.Count - 1
                .Pos(1, maxRow - C_LINES_GOKEI + 1, maxCol, maxRow).Attr.BackColor = gcolorGokeiBack

                ' Colours rows maxRow - (7 - ix) for ix 1, 3, 4, 5 and 6, the totals rows Rent,
                ' Sale, Henk, Seibi and Hoka, the same rows ShowData colours khaki; with maxRow 18
                ' these are rows 12, 14, 15, 16 and 17.
                For ix As Integer = 0 To C_LINES_GOKEI - 1 '無効日付分の色
                    If ix <> 1 AndAlso ix <> 3 AndAlso ix <> 4 AndAlso ix <> 5 AndAlso ix <> 6 Then
                        Continue For
                    Else
                        iy = C_LINES_GOKEI - ix
                        .Pos(1, maxRow - iy, maxCol, maxRow - iy).Attr.BackColor = Color.Khaki
                    End If
                Next

                ' Borders over the whole body from the first detail row to maxRow, then the outer
                ' left and right edges, and last a line under the final order row at maxRow - 7,
                ' separating orders from totals.
                .Pos(1, m_Design_StartRow - 1, maxCol, maxRow).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))
                .Pos(1, m_Design_StartRow - 1, maxCol, maxRow).Attr.LineRight(CType(117440512, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))
                .Pos(1, m_Design_StartRow - 1, 1, maxRow).Attr.LineLeft(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))
                .Pos(maxCol, m_Design_StartRow - 1, maxCol, maxRow).Attr.LineRight(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))
                .Pos(1, maxRow - C_LINES_GOKEI, maxCol, maxRow - C_LINES_GOKEI).Attr.LineBottom(CType(100663296, AdvanceSoftware.VBReport.BorderStyle), CType(1879048200, AdvanceSoftware.VBReport.xlColor))

                .Page.End()
                .Report.End()

                Dim intMatiHnd As IntPtr
                intMatiHnd = Me.Handle
                ' This window comes to the top and the progress window is closed before the
                ' preview form is created.
                Call FK01_FncToTopGamen(intMatiHnd, strRtn)

                '処理中画面を閉じる
                m_frmSyori.Close()
                m_frmSyori = Nothing

                'プレビュー
                Dim vFrmPreview As New FRM_COM01_Preview(C_XLS_SHEET_NM, PI_FilePath, "", True)
                ' The preview form is handed the finished document and PI_FilePath; after
                ' ExcelOutDirect the file is opened with its associated program when it exists.
                vFrmPreview.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                vFrmPreview.ExcelOutDirect()

                vFrmPreview.Dispose()

            End With

            If Com05_CheckFileExist(PI_FilePath, False) = 0 Then
                System.Diagnostics.Process.Start(PI_FilePath)
            End If

            intRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            Try
                ' Page and report are ended again here so an early exit also closes them; errors
                ' from ending a second time are ignored.
                Me.XlsxReport1.Page.End()
            Catch ex As Exception

            End Try
            Try
                Me.XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Writes one line at row offset m_xlsOutRowCount and advances the counter only on success; the
    ''' flags mean the same as in SpdSetRow.
    ''' </summary>
    Private Function ExcelAddRow(ByRef PI_Data As RentalForecastModule.OneLine, PI_rental As Boolean, PI_showZero As Boolean) As Integer

        Dim strRtn As String = ""
        Dim intStartRow As Integer 'エクセル出力開始行
        Dim intRtn As Integer = -255

        Try

            intStartRow = m_xlsOutRowCount

            With Me.XlsxReport1
                '罫線、文字種、文字色などすべて設定するためセルから取得


                'フィールドをセル
                .Cell("**伝票No", 0, intStartRow).Attr.HorizontalAlignment = CType(23, AdvanceSoftware.VBReport.HorizontalAlignment)

                .Cell("**受注No", 0, intStartRow).Value = PI_Data.JYU_NO
                .Cell("**得意先コード", 0, intStartRow).Value = PI_Data.TOKSK_CD
                .Cell("**得意先略名", 0, intStartRow).Value = PI_Data.TOKSK_RM
                .Cell("**配達日", 0, intStartRow).Value = Com06_DayFmt(PI_Data.HAIT_YMD)
                .Cell("**配達時刻", 0, intStartRow).Value = PI_Data.HAIT_TIME
                .Cell("**返却予定日", 0, intStartRow).Value = Com06_DayFmt(PI_Data.HENK_YMD)

                ' For "返却遅" lines the return date comes from HENK_YMD_Okure, as in the grid.
                If PI_Data.DATA_SYU = "返却遅" Then
                    .Cell("**返却予定日", 0, intStartRow).Value = Com06_DayFmt(PI_Data.HENK_YMD_Okure)
                End If


                .Cell("**倉庫", 0, intStartRow).Value = PI_Data.SOUKO_RM
                .Cell("**状況", 0, intStartRow).Value = PI_Data.DATA_SYU

                ' Same current-loan rule as SpdSetRow: order lines always, totals lines only when
                ' nonzero, JYU_SUR for "出荷遅".
                If PI_rental OrElse (PI_rental = False And PI_Data.KASI_SUR <> 0) Then
                    If PI_Data.DATA_SYU = "出荷遅" Then
                        .Cell("**貸出数量", 0, intStartRow).Value = PI_Data.JYU_SUR
                    Else
                        .Cell("**貸出数量", 0, intStartRow).Value = PI_Data.KASI_SUR
                    End If
                End If
                ' Row number in A1 form, the first output row being StartRow itself, e.g. B10:J10
                ' with the default layout; the status colour covers columns B to J only.
                Dim maxRow As String = CType((m_Design_StartRow + intStartRow), String)

                Select Case PI_Data.DATA_SYU
                    Case "受注残"
                        .Cell("B" & maxRow & ":J" & maxRow).Attr.FontColor = m_colorJyuZan
                    Case "出荷遅"
                        .Cell("B" & maxRow & ":J" & maxRow).Attr.FontColor = m_colorSyukkaOkure
                    Case "出荷済"
                        .Cell("B" & maxRow & ":J" & maxRow).Attr.FontColor = m_colorSyukka
                    Case "返却遅"
                        .Cell("B" & maxRow & ":J" & maxRow).Attr.FontColor = m_colorOkure
                End Select

                For ix As Integer = 0 To RentalForecastModule.m_kikanList.Count - 1

                    If PI_rental Then

                        Dim kkYmd As String = RentalForecastModule.m_kikanList(ix).Ymd

                        ' Nonzero quantities are written for each order-line day; zeros are
                        ' written only on the span boundaries below.
                        If PI_Data.SUR(ix) <> 0 Then
                            .Cell("**数量", ix, intStartRow).Value = PI_Data.SUR(ix)
                        End If

                        ' Same rental-span rule as in the grid. Unlike the grid, the maintenance
                        ' span below is only coloured and gets no quantity on SEIBI_YMD.
                        If PI_Data.HAIT_YMD <= kkYmd AndAlso (PI_Data.HENK_YMD.Trim = "" OrElse kkYmd <= PI_Data.HENK_YMD) Then   'HAIT_YMD <= KkYmd かつ KkYmd <= HENK_YMD
                            .Cell("**数量", ix, intStartRow).Attr.BackColor = m_colorRental

                            Select Case kkYmd
                                Case PI_Data.HAIT_YMD
                                    .Cell("**数量", ix, intStartRow).Value = PI_Data.SUR(ix)
                                Case PI_Data.HENK_YMD
                                    .Cell("**数量", ix, intStartRow).Value = PI_Data.SUR(ix)
                                Case Else

                            End Select

                        ElseIf PI_Data.HAIT_YMD <= kkYmd AndAlso kkYmd <= PI_Data.SEIBI_YMD Then   '整備中（債権とのダブルブッキング）
                            .Cell("**数量", ix, intStartRow).Attr.BackColor = m_colorSeibi

                        End If
                    Else

                        ' Totals lines write a value only for nonzero days unless PI_showZero is
                        ' set.
                        If PI_Data.SUR(ix) <> 0 OrElse PI_showZero Then
                            .Cell("**数量", ix, intStartRow).Value = PI_Data.SUR(ix)
                        End If
                        .Cell("**得意先略名", 0, intStartRow).Attr.HorizontalAlignment = CType(23, AdvanceSoftware.VBReport.HorizontalAlignment)
                    End If


                    ' Every day cell gets the quantity format, font and size, whether or not a
                    ' value was written.
                    .Cell("**数量", ix, intStartRow).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**数量", ix, intStartRow).Attr.FontName = "ＭＳ ゴシック"
                    .Cell("**数量", ix, intStartRow).Attr.FontPoint = 10

                    ' Order lines also colour their day cells by status, matching the fixed
                    ' columns.
                    If PI_rental Then
                        Select Case PI_Data.DATA_SYU
                            Case "受注残"
                                .Cell("**数量", ix, intStartRow).Attr.FontColor = m_colorJyuZan
                            Case "出荷遅"
                                .Cell("**数量", ix, intStartRow).Attr.FontColor = m_colorSyukkaOkure
                            Case "出荷済"
                                .Cell("**数量", ix, intStartRow).Attr.FontColor = m_colorSyukka
                            Case "返却遅"
                                .Cell("**数量", ix, intStartRow).Attr.FontColor = m_colorOkure
                        End Select
                    End If
                Next

            End With

            ' Reached only when the row was written without error, so a failed row is not counted.
            m_xlsOutRowCount += 1

            intRtn = 0


        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors are passed to the shared handler with the report object.
        Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    Private Function ReadIni() As Integer

        Dim strRtn As String = ""
        Dim strWk As String = ""
        Dim intRtn As Integer = -255

        Try

            ' Each flag is True only when the ini holds exactly "1"; a missing entry or any other
            ' value gives False.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strWk) = 0) And (strWk = "1") Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If

            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strWk) = 0) And (strWk = "1") Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            intRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    Private Function WriteIni() As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Try

            ' Written as "1" or "0" so ReadIni reads them back unchanged on the next start.
            If m_Joken.Jogai_Hassei0 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If

            If m_Joken.Jogai_All0 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            intRtn = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If Not strRtn = "" Then
                MessageBox.Show(strRtn, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    Private Sub spdMain_TextTipFetch(sender As Object, e As TextTipFetchEventArgs) Handles spdMain.TextTipFetch
        ' Tips for cell notes wrap at a width of 400 so long memos stay readable.
        e.WrapText = True
        e.TipWidth = 400
    End Sub
End Class
