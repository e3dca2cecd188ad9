''' <summary>
''' Gathers sales-result criteria (period 1, an optional period 2, a report type and up to two code
''' ranges), loads the aggregated figures through MDL_LU43_001.GetData into m_ds, and shows each
''' DataTable as one tab of spd1 with two grid rows per record. F10 and F11 reuse that same DataSet:
''' PrintCommon and PrintData fill an Excel template through XlsxReport1, and the result is then
''' either previewed or printed, or saved as xlsx and handed to a conversion macro. The criteria
''' live in the shared object MDL_LU43_Main.m_Joken. GetJissekiData writes them, and ShowData,
''' SetTiltle_Spread, PrintData and MakeNewPage read them, so printing always reflects the last
''' search rather than the current inputs. Window bounds, KaiSheet and the preview choice are kept
''' in the program's ini file between sessions.
''' </summary>
Public Class FRM_LU43_001
    Inherits FRM_COM01_001
#Region "定数定義（VBReport用）"
    ''' <summary>
    ''' Named cell styles. SetSpdDefine registers the text, right-aligned text, currency and ratio
    ''' styles on spd1 under these names. ShowData then assigns them to cell ranges by name, so any
    ''' name used there must be registered first.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_RITU As String = "styRitu"

    ''' <summary>
    ''' Sheet names inside the Excel template. PrintData uses the first sheet for single-key
    ''' reports, and for two-key reports when KaiSheet is on. It uses the second sheet, which has
    ''' two code/name columns, for two-key reports without KaiSheet.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_1 As String = "売上実績表_集計１"
    Private Const C_XLS_SHEET_NM_2 As String = "売上実績表_集計２"
    ''' <summary>
    ''' First detail row of the template design. PrintKeisen places each record's borders at this
    ''' row plus m_xlsOutRowCount minus one. PrintData adds it to the row count to decide when a
    ''' page is full.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10
    ''' <summary>
    ''' Each record takes two template rows, an upper line and a lower line. PrintData adds this
    ''' value to m_xlsOutRowCount after every record.
    ''' </summary>
    Private Const C_DSN_ROWS_1 As Integer = 2

    ''' <summary>
    ''' Row limit of one page for design 1 and design 2. PrintData starts a new page once start row
    ''' plus rows already written reaches this value. With 52 and a start row of 10, record k (k ≥
    ''' 1) checks 2k + 10 ≥ 52, so records 0 to 20 (21 records) fit on a page. With 50 the limit is
    ''' 20 records.
    ''' </summary>
    Private Const C_DSN_PAGEROW_1 As Integer = 52
    Private Const C_DSN_PAGEROW_2 As Integer = 50
#End Region

    ''' <summary>
    ''' Workbook holding the conversion macro. It is appended to FK01.gstrXlsDirNm, which is why the
    ''' leading backslash is part of the name.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    ''' <summary>
    ''' Macro run by SubF11Syori on the saved xlsx. Its arguments are the file path, then the page
    ''' row count, then the start row, all passed as strings.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' このプログラムのフォームモード
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides both the criteria panel and the grid. Init shows the panel with the grid
        ''' hidden. Hyoji shows the grid and unlocks printing and Excel output. SubChangeMode
        ''' applies each mode and records it in m_mode.
        ''' </summary>
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' シートに出力するグリッドの列位置
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmCol
        ''' <summary>
        ''' Grid column indexes used by SetSpdDefine and ShowData. Syukei1 and Syukei2 hold the
        ''' codes and names, Kikan1_1 to Kikan1_4 are columns 2 to 5 for period 1, and Kikan2_1 to
        ''' Kikan2_4 are columns 6 to 9 for period 2. SetTiltle_Spread refers to 6 to 9 as literals,
        ''' so moving these columns means updating it as well.
        ''' </summary>
        Syukei1 = 0      'SYUKEI_1
        Syukei2         'SYUKEI_2
        Kikan1_1
        Kikan1_2
        Kikan1_3
        Kikan1_4
        Kikan2_1
        Kikan2_2
        Kikan2_3
        Kikan2_4
    End Enum

    ''' <summary>
    ''' シートの構成区分
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmSheet
        Normal = 0      'シート最初の帳票
        Normal_Hin      '　　　　−商品別用
        Two_KaiNasi     'シート最初の帳票
        Two_KaiNasi_Hin '　　　　−商品別用
        Two_KaiAri      'シート2つ目以降の帳票（改シートあり）
        Two_KaiAri_Hin  '　　　　−商品別用
    End Enum

#Region "メンバー変数定義"
    ''' <summary>
    ''' Last mode passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Search result with one DataTable per tab. GetJissekiData rebuilds it on every search, while
    ''' ShowData and PrintData only read it. Row 0 of each table supplies the tab or sheet name, and
    ''' the last row of each table is coloured as the total.
    ''' </summary>
    Private m_ds As DataSet

    Private m_outPageCount As Integer
    ''' <summary>
    ''' Template rows written on the current page. MakeNewPage resets it to 0, PrintData adds
    ''' C_DSN_ROWS_1 after each record, and PrintKeisen reads it to find the record's rows.
    ''' </summary>
    Private m_xlsOutRowCount As Integer

    ''' <summary>
    ''' Template file name, built in New from the program ID and name. PrintCommon checks that it
    ''' exists under FK01.gstrXlsDirNm, and PrintData loads it from there.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Design values chosen at the start of every PrintData call. SubF11Syori passes
    ''' m_Design_PageRow and m_Design_StartRow to the macro afterwards, so they must come from the
    ''' same run.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_PageRow As Integer

    ''' <summary>
    ''' Template sheet chosen by PrintData. MakeNewPage starts the first page on it, and PrintData
    ''' and PrintKeisen switch column layout on it.
    ''' </summary>
    Private m_Design_ShtNm As String
#End Region
    ''' <summary>
    ''' Prepares the hidden form before it is shown. In order, it restores window placement, defines
    ''' the grid styles, builds the template name, resets and reloads the shared criteria, and fills
    ''' default periods and the report list. If SetSpdDefine fails, setup stops there. An exception
    ''' shows a message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strTitle As String
        Dim lngRtn As Integer
        Dim strKessanKbn As String
        Dim strErrInfo As String = ""
        Dim windowState As String
        Dim wHanbInfo As FK01.gtypHanbInfo
        wHanbInfo = New FK01.gtypHanbInfo
        strKessanKbn = ""
        strTitle = ""
        windowState = ""

        Try
            '初期画面表示（フォームは非表示だが初期化だけ行う）
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '最大化、位置・サイズを復元
            lngRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", windowState)
            ' A single string receives each ini value in turn. WindowState is compared with CStr
            ' of the enum because FormClosing stores it in that same form. A saved Minimized state
            ' is ignored, so the form opens in its designer state. For Normal, each of width,
            ' height, top and left is applied only if that key was read, and a non-numeric value
            ' makes CInt throw into the Catch below.
            If lngRtn = 0 And windowState <> "" Then
                If windowState = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf windowState = CStr(FormWindowState.Minimized) Then
                    'Do nothing
                Else
                    lngRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", windowState)
                    If lngRtn = 0 And windowState <> "" Then
                        Me.Width = CInt(windowState)
                    End If
                    lngRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", windowState)
                    If lngRtn = 0 And windowState <> "" Then
                        Me.Height = CInt(windowState)
                    End If
                    lngRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", windowState)
                    If lngRtn = 0 And windowState <> "" Then
                        Me.Top = CInt(windowState)
                    End If
                    lngRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", windowState)
                    If lngRtn = 0 And windowState <> "" Then
                        Me.Left = CInt(windowState)
                    End If
                End If
            End If

            ' SetSpdDefine returns 0 only after every named style is registered. ShowData relies
            ' on those names, so nothing past this point runs without them.
            lngRtn = SetSpdDefine()
            If lngRtn <> 0 Then
                Exit Sub
            End If

            ' Program ID and program name are joined by an underscore between a fixed prefix and
            ' the xlsx extension.
            Me.m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' 条件オブジェクトの初期化
            MDL_LU43_Main.m_Joken.Initialize()

            ' Runs after m_Joken.Initialize, so the KaiSheet value read from the ini is not
            ' overwritten by the reset.
            ReadIni()

            ' The fill-docked pnl1 takes whatever space remains after controls deeper in the
            ' z-order have docked. The order of these three calls leaves pnlTitle deepest, then
            ' pnlFoot, then pnl1.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The invariant culture keeps a Gregorian yyyyMM regardless of the user's calendar
            ' settings. The period starts on day 01 of the current month.
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"

            ' The end date is built from the same year and month with day 99, and the result of
            ' Com06_99toDD is used as the end of the month.
            txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            'FK01.FK01_GetHanbInfoの戻り値を初期化する
            wHanbInfo.Initialize()
            '指定した年月を含む当期の精算情報を取得
            lngRtn = FK01.FK01_CalcKessanYmd(Trim(txtKikanFr.Text), strKessanKbn)
            '指定された月度を含む販売情報を返す
            lngRtn = FK01.FK01_GetHanbInfo(strKessanKbn, wHanbInfo, strTitle)
            ' Period 2 defaults to the sales period that FK01 finds for period 1's start. Only the
            ' return of FK01_GetHanbInfo and its message are checked. If either fails, period 2
            ' falls back to the current month, exactly like period 1.
            If lngRtn = 0 And strTitle = "" Then
                txtKikanFr2.Text = wHanbInfo.FROM_YMD
                txtKikanTo2.Text = wHanbInfo.TO_YMD
            Else
                txtKikanFr2.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
                txtKikanTo2.Text = Com06.Com06_99toDD(txtKikanFr2.Text.Substring(0, 6) & "99")
            End If

            ' Item order must match MDL_LU43_001.enmTyohyo, because SelectedIndex is stored in
            ' m_Joken.Tyohyo and compared against it. The first four entries are the single-key
            ' reports, up to Tanto. Everything after Tanto is treated as a two-key report
            ' throughout this form.
            cboTyohyo.Items.Clear()
            cboTyohyo.AddList("得意先別", "")
            cboTyohyo.AddList("商品分類１別", "")
            cboTyohyo.AddList("商品別", "")
            cboTyohyo.AddList("担当者別", "")
            cboTyohyo.AddList("得意先・商品別", "")
            cboTyohyo.AddList("商品分類１・商品別", "")
            cboTyohyo.AddList("担当者・得意先別", "")
            cboTyohyo.AddList("担当者・商品分類１別", "")
            cboTyohyo.AddList("担当者・商品別", "")
            cboTyohyo.SelectedIndex = 0

            ' The check box starts from the reset criteria. Its CheckedChanged handler enables or
            ' disables the period 2 inputs.
            chkKikanSiyo.Checked = MDL_LU43_Main.m_Joken.UseKikan2

        Catch ex As Exception
            ' Error text consists of the exception message, a blank line, and then the declaring
            ' type and name of stack frame 0, which is the method running this Catch. Every method
            ' in the form uses the same pattern.
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                   New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                   System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then

                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the code that shows this form that initialisation failed.
                Me.DialogResult = DialogResult.Abort

            End If
        End Try

    End Sub

    '＜イベント＞フォームロード
    Private Sub FRM_LU43_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers the form with the FK01 menu, then applies the shortcut keys and enters Init
        ' mode. Any exception puts the form into InitErr instead.
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer
        Try

            ' DO NOT remove (Top most form from FK01 menu).
            lngRtn = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrInfo)
            ' A negative result leaves before SubChangeMode runs. pnl1 then stays hidden, as the
            ' constructor left it.
            If lngRtn < 0 Then
                Exit Sub
            End If

            ' キーマッピングを設定。
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'モード制御
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                    System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ' フォームクロージング
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU43_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves placement for the constructor to restore next time, then persists KaiSheet and the
        ' preview choice through WriteIni.
        Dim strErrInfo As String = ""

        '位置とサイズを保存
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' RestoreBounds is used when maximised or minimised so the saved size and position are
        ' those of the normal window. The state itself goes into its own key.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        WriteIni()

    End Sub

    Private Sub FRM_LU43_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'DropDownList中は動作させない
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            ' While a custom drop-down list is open, its keys are left to the control, so F1
            ' cannot start a search mid-selection.
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F1
                ' Marking the key as handled stops further processing of F1. The search runs
                ' through the same handler as the button, with no sender.
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Returns 0 only when every step succeeds, and keeps -255 otherwise. When a style helper
    ''' returns nonzero, Exit Try skips the remaining steps, and the Finally shows whatever text the
    ''' helper put into strErrInfo.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim lngRtn As Integer
        Dim strErrInfo As String = ""

        SetSpdDefine = -255
        Try
            'スプレッドの汎用設定

            ' フォーカスインジケータの初期化。
            SpdComm.SetFocusIndicator(spd1)


            ' スペース、vbクリア、F2入力用のカスタムキーマッピングを設定。
            SpdComm.ChangeInputmap(spd1)

            spd1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            spd1_Sheet1.RowHeader.Visible = False

            'スタイル設定
            lngRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, strErrInfo, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
            If lngRtn <> 0 Then Exit Try
            lngRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, strErrInfo, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
            If lngRtn <> 0 Then Exit Try
            ' Currency style with 0 decimal places and a range of ±99999999999999, used for all
            ' period amounts. The ratio style below is the same but allows one decimal place, to
            ' match Calc_ArariRitu's result.
            lngRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrInfo, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            If lngRtn <> 0 Then Exit Try
            lngRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_RITU, 1, -99999999999999.9, 99999999999999.9, True, strErrInfo, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero))
            If lngRtn <> 0 Then Exit Try

            'スプレッド色
            spd1_Sheet1.ColumnHeader.Columns(enmCol.Syukei2).BackColor = FK01.gcolorLightBlue
            ' Header colour marks the second key column and the four period 2 columns, so they
            ' stand apart from period 1.
            spd1_Sheet1.ColumnHeader.Columns(enmCol.Kikan2_1, enmCol.Kikan2_4).BackColor = FK01.gcolorLightBlue

            SetSpdDefine = 0
        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                   New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                   System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    ''' <summary>
    ''' Opens FRM_LU43_002 modally and searches again only when it closes with OK. The dialog is
    ''' disposed in the Finally whether it was confirmed, cancelled or failed.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strErrInfo As String = ""
        Dim frmJyoken As FRM_LU43_002
        frmJyoken = Nothing

        Try
            frmJyoken = New FRM_LU43_002
            If frmJyoken.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                     System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frmJyoken IsNot Nothing Then
                frmJyoken.Dispose()
                frmJyoken = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates the inputs, loads the data, fills the grid and enters Hyoji. The form is disabled
    ''' and the grid hidden while this runs. Exit Sub and Exit Try both still pass through the
    ''' Finally, which closes the progress dialog and re-enables the form on every path.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer

        Try
            ' Disabling the form blocks a second search while DoEvents in ShowData processes the
            ' message queue.
            Me.Enabled = False

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            spd1.Visible = False

            'データチェック
            lngRtn = FncErrCheck()
            ' FncErrCheck has already shown its own message, so this exit adds none.
            If lngRtn < 0 Then
                Exit Sub
            End If

            '処理中画面表示（プログレスバーあり）
            MDL_LU43_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")
            ' The progress dialog is kept in the shared field so ShowData can count up and poll
            ' for cancellation, and so the Finally can close it.
            MDL_LU43_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '実績データ取得
            lngRtn = GetJissekiData()
            If lngRtn < 0 Then
                Exit Try
            End If
            ' A first table with at most one row is reported as zero results. Because the last row
            ' of each table is the total, such a table holds nothing but that row.
            If m_ds.Tables(0).Rows.Count <= 1 Then
                strErrInfo = "集計結果は０件でした。"
                Exit Try
            End If

            '実績データ表示
            lngRtn = ShowData()
            If lngRtn < 0 Then
                Exit Try
            End If

            spd1.Visible = True

            ' Making cell (0,1) active and showing it at the top-left scrolls the grid fully up
            ' and left. Moving to (0,0) with Nearest then changes the active cell without
            ' scrolling again.
            spd1.ActiveSheet.SetActiveCell(0, 1)
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            spd1.ActiveSheet.SetActiveCell(0, 0)
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            '前面画面（表示画面）に戻す
            FK01.FK01_FncToTopGamen(Me.Handle, strErrInfo)
            '処理中画面を閉じる
            MDL_LU43_Main.m_frmSyori.Close()
            MDL_LU43_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' Hyoji unlocks F10 and F11 now that the grid holds data. ShowData has already set it,
            ' so calling it again keeps the same state.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                     System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Try
                ' Closes the progress dialog if any exit path left it open. Errors while closing
                ' are swallowed so the message below is still shown.
                If MDL_LU43_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LU43_Main.m_frmSyori.Close()
                    MDL_LU43_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when every range is in order. Otherwise it moves focus to the offending box, shows
    ''' the message, and returns -255. Dates are compared as yyyyMMdd text, which sorts the same as
    ''' the dates. An end date of eight spaces counts as blank and skips its check.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strErrInfo As String = ""

        FncErrCheck = -255

        Try
            If txtKikanTo.Text <> "        " AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                strErrInfo = "期間1の範囲指定が不正です"
            ElseIf chkKikanSiyo.Checked AndAlso txtKikanTo2.Text <> "        " AndAlso txtKikanFr2.Text > txtKikanTo2.Text Then
                Me.ActiveControl = txtKikanTo2
                strErrInfo = "期間2の範囲指定が不正です"
            ElseIf Trim(txtTitleCdFr.Text) <> "" And Trim(txtTitleCdTo.Text) <> "" AndAlso txtTitleCdFr.Text > txtTitleCdTo.Text Then
                Me.ActiveControl = txtTitleCdFr
                strErrInfo = lblTitle.Text & "の範囲指定が不正です"
            ElseIf Trim(txtTitleCdFr2.Text) <> "" And Trim(txtTitleCdTo2.Text) <> "" AndAlso txtTitleCdFr2.Text > txtTitleCdTo2.Text Then
                Me.ActiveControl = txtTitleCdFr2
                strErrInfo = lblTitle2.Text & "の範囲指定が不正です"
            Else
                Return 0
            End If

            ' The message is shown here, then strErrInfo is cleared so the Finally does not show
            ' it a second time. The return value stays -255.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrInfo = ""

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                    System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the screen inputs into the shared criteria, then refills m_ds through
    ''' MDL_LU43_001.GetData. ShowData, SetTiltle_Spread, PrintData and MakeNewPage read the
    ''' criteria from m_Joken later. Printing therefore follows this copy and not later edits on
    ''' screen.
    ''' </summary>
    Private Function GetJissekiData() As Integer
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer

        GetJissekiData = -255

        Try
            '出力条件の保持
            MDL_LU43_Main.m_Joken.Tyohyo = cboTyohyo.SelectedIndex
            MDL_LU43_Main.m_Joken.TitleCdFr = Trim(txtTitleCdFr.Text)
            ' Names are taken from the labels beside the code boxes. MakeNewPage prints them as
            ' the range in the page header.
            MDL_LU43_Main.m_Joken.TitleNmFr = Trim(lblTitleRmFr.Text)
            MDL_LU43_Main.m_Joken.TitleCdTo = Trim(txtTitleCdTo.Text)
            MDL_LU43_Main.m_Joken.TitleNmTo = Trim(lblTitleRmTo.Text)
            MDL_LU43_Main.m_Joken.TitleCdFr2 = Trim(txtTitleCdFr2.Text)
            MDL_LU43_Main.m_Joken.TitleNmFr2 = Trim(lblTitleRmFr2.Text)
            MDL_LU43_Main.m_Joken.TitleCdTo2 = Trim(txtTitleCdTo2.Text)
            MDL_LU43_Main.m_Joken.TitleNmTo2 = Trim(lblTitleRmTo2.Text)
            MDL_LU43_Main.m_Joken.KikanFr = txtKikanFr.Text
            MDL_LU43_Main.m_Joken.KikanTo = txtKikanTo.Text
            MDL_LU43_Main.m_Joken.KikanFr2 = txtKikanFr2.Text
            MDL_LU43_Main.m_Joken.KikanTo2 = txtKikanTo2.Text
            MDL_LU43_Main.m_Joken.UseKikan2 = chkKikanSiyo.Checked

            'データセットがNothingでなければ一度クリア
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet()
            '実績情報データセット読込
            lngRtn = MDL_LU43_001.GetData(m_ds, strErrInfo)
            If lngRtn < 0 Then
                Exit Try
            End If

            GetJissekiData = 0

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                     System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the tabs, one per DataTable. Sheet 0 is reused, and every other tab is a copy of it
    ''' so it inherits styles and headers. Each record becomes two grid rows with a bottom border.
    ''' If the next record has the same SYUKEI_1, the border starts at the second column so the
    ''' group reads as one block. The last record of a group gets a border across all columns.
    ''' Cancelling in the progress dialog stops with -255.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer
        Dim dt As DataTable
        Dim lngTabIdx As Integer
        Dim intSpdRow As Integer
        Dim SetSheet As FarPoint.Win.Spread.SheetView
        Dim dr As DataRow
        ShowData = -255

        intSpdRow = 0

        Try
            'タブクリア
            For i As Integer = spd1.Sheets.Count - 1 To 1 Step -1
                spd1.Sheets.RemoveAt(i)
            Next i

            'スプレッドタイトル設定
            SetTiltle_Spread()

            ' Headers were set on sheet 0 just before this loop, so each copy made from it carries
            ' them.
            For lngTabIdx = 0 To m_ds.Tables.Count - 1
                dt = m_ds.Tables(lngTabIdx)
                If lngTabIdx = 0 Then
                    ' Tab names are cut to their first 10 characters. An empty name becomes a
                    ' full-width space.
                    If CStr(dt.Rows(0)("SYUKEI_NM_1")).Length > 10 Then
                        spd1_Sheet1.SheetName = CStr(dt.Rows(0)("SYUKEI_NM_1")).Substring(0, 10)
                    ElseIf CStr(dt.Rows(0)("SYUKEI_NM_1")) = "" Then
                        spd1_Sheet1.SheetName = "　"
                    Else
                        spd1_Sheet1.SheetName = CStr(dt.Rows(0)("SYUKEI_NM_1"))
                    End If
                Else
                    '新シート追加
                    SetSheet = Nothing
                    ' The copy is made by serialising sheet 0 to XML and loading it back as a new
                    ' SheetView. Styles, headers, column visibility and frozen rows come with it.
                    ' Old rows are discarded when RowCount is reset below.
                    SetSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spd1.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                    If SetSheet Is Nothing Then
                        strErrInfo = "シートのコピーに失敗しました"
                        Exit Try
                    End If
                    'シート名は重複しない名称に変換して設定
                    If CStr(dt.Rows(0)("SYUKEI_NM_1")).Length > 10 Then
                        ' CheckSameSheetNm returns a name not yet used in spd1. Two tables whose
                        ' SYUKEI_NM_1 share the first 10 characters still get distinct tabs.
                        SetSheet.SheetName = SpdComm.CheckSameSheetNm(spd1, CStr(dt.Rows(0)("SYUKEI_NM_1")).Substring(0, 10), False, 0)
                    Else
                        SetSheet.SheetName = SpdComm.CheckSameSheetNm(spd1, CStr(dt.Rows(0)("SYUKEI_NM_1")), False, 0)
                    End If
                    spd1.Sheets.Add(SetSheet)
                    intSpdRow = 0

                End If
                ' Always the last sheet: the copy just added, or sheet 0 on the first pass.
                ' SpdWriteKeisen assumes the same sheet.
                With spd1.Sheets(spd1.Sheets.Count - 1)
                    '行数の指定（行クリア込み）
                    .RowCount = 0
                    ' Setting the count to 0 first discards previous cells. Five records give 10
                    ' grid rows.
                    .RowCount = dt.Rows.Count * 2

                    '文字セル書式の設定
                    .Cells(0, enmCol.Syukei1, .RowCount - 1, enmCol.Syukei2).StyleName = C_STYLENAME_TEXT
                    ' Every period cell first gets the currency style. The upper row of each
                    ' record (even row) in both ratio columns then switches to the one-decimal
                    ' ratio style, while the lower row keeps currency for the gross-profit amount.
                    .Cells(0, enmCol.Kikan1_1, .RowCount - 1, enmCol.Kikan2_4).StyleName = C_STYLENAME_CURRENCY
                    For row As Integer = 0 To .RowCount - 1 Step 2
                        .Cells(row, enmCol.Kikan1_4).StyleName = C_STYLENAME_RITU
                        .Cells(row, enmCol.Kikan2_4).StyleName = C_STYLENAME_RITU
                    Next
                    ' intSpdRow is the record's upper grid row, always 2 × row. It starts at 0 for
                    ' sheet 0 and is reset to 0 for each added tab.
                    For row As Integer = 0 To dt.Rows.Count - 1
                        'セルへのデータ設定
                        dr = dt.Rows(row)

                        '合計背景色の設定
                        If CStr(dr.Item("SYUKEI_NM_2")).EndsWith("合計 *") Then
                            ' A record whose SYUKEI_NM_2 ends with "合計 *" is a subtotal. Both of
                            ' its rows get a grey background, and its name is written without the
                            ' indent.
                            .Rows(intSpdRow, intSpdRow + 1).BackColor = Color.LightGray
                        End If

                        '大分類の表示データ設定
                        If row <> 0 AndAlso CStr(dt.Rows(row - 1)("SYUKEI_1")) = CStr(dr.Item("SYUKEI_1")) Then
                            '何もしない
                        Else
                            ' The SYUKEI_1 code and name appear only on a group's first record, so
                            ' repeated keys are left blank. The name sits on the lower row with a
                            ' full-width space in front.
                            .Cells(intSpdRow, enmCol.Syukei1).Text = CStr(dr.Item("SYUKEI_1"))
                            .Cells(intSpdRow + 1, enmCol.Syukei1).Text = "　" & CStr(dr.Item("SYUKEI_NM_1"))
                        End If

                        '中分類の表示データ設定（全てのレコード行に入れる）
                        .Cells(intSpdRow, enmCol.Syukei2).Text = CStr(dr.Item("SYUKEI_2"))
                        If CStr(dr.Item("SYUKEI_NM_2")).EndsWith("合計 *") Then
                            .Cells(intSpdRow + 1, enmCol.Syukei2).Text = CStr(dr.Item("SYUKEI_NM_2"))
                        Else
                            .Cells(intSpdRow + 1, enmCol.Syukei2).Text = "　" & CStr(dr.Item("SYUKEI_NM_2"))
                        End If
                        '金額データ設定（全ての行に入れる）
                        If MDL_LU43_Main.m_Joken.Hyoji_HinType Then
                            '商品単位作成表示時
                            .Cells(intSpdRow, enmCol.Kikan1_1).Value = CDec(dr.Item("1_SUR_URI"))
                            ' In the goods-unit layout, the upper row carries sales, return and
                            ' net quantities, and the lower row carries sales, other and net
                            ' amounts. Each period thus uses both rows of the four columns.
                            .Cells(intSpdRow + 1, enmCol.Kikan1_1).Value = CDec(dr.Item("1_URI"))
                            .Cells(intSpdRow, enmCol.Kikan1_2).Value = CDec(dr.Item("1_SUR_HEN"))
                            .Cells(intSpdRow + 1, enmCol.Kikan1_2).Value = CDec(dr.Item("1_URI_IGAI"))
                            .Cells(intSpdRow, enmCol.Kikan1_3).Value = CDec(dr.Item("1_SUR_JUN"))
                            .Cells(intSpdRow + 1, enmCol.Kikan1_3).Value = CDec(dr.Item("1_JUN_URI"))
                            ' The upper cell of the fourth column takes the gross-profit ratio
                            ' from profit and net sales. A profit of 1234 on net sales of 5000
                            ' gives 24.68, which is truncated to 24.6.
                            .Cells(intSpdRow, enmCol.Kikan1_4).Value = Calc_ArariRitu(CDec(dr.Item("1_ARA")), CDec(dr.Item("1_JUN_URI")))  '粗利率
                            .Cells(intSpdRow + 1, enmCol.Kikan1_4).Value = CDec(dr.Item("1_ARA"))
                            ' Period 2 cells are filled only when it is in use. Otherwise they
                            ' stay empty, and SetTiltle_Spread hides columns 6 to 9.
                            If MDL_LU43_Main.m_Joken.UseKikan2 Then
                                '期間２使用時
                                .Cells(intSpdRow, enmCol.Kikan2_1).Value = CDec(dr.Item("2_SUR_URI"))
                                .Cells(intSpdRow + 1, enmCol.Kikan2_1).Value = CDec(dr.Item("2_URI"))
                                .Cells(intSpdRow, enmCol.Kikan2_2).Value = CDec(dr.Item("2_SUR_HEN"))
                                .Cells(intSpdRow + 1, enmCol.Kikan2_2).Value = CDec(dr.Item("2_URI_IGAI"))
                                .Cells(intSpdRow, enmCol.Kikan2_3).Value = CDec(dr.Item("2_SUR_JUN"))
                                .Cells(intSpdRow + 1, enmCol.Kikan2_3).Value = CDec(dr.Item("2_JUN_URI"))
                                .Cells(intSpdRow, enmCol.Kikan2_4).Value = Calc_ArariRitu(CDec(dr.Item("2_ARA")), CDec(dr.Item("2_JUN_URI")))  '粗利率
                                .Cells(intSpdRow + 1, enmCol.Kikan2_4).Value = CDec(dr.Item("2_ARA"))
                            End If
                        Else
                            '通常時
                            .Cells(intSpdRow + 1, enmCol.Kikan1_1).Value = CDec(dr.Item("1_URI"))
                            ' In the normal layout, the upper row holds returns, expenses and the
                            ' ratio, and the lower row holds sales, discount, net sales and gross
                            ' profit. The first column's upper cell receives no value, which
                            ' matches its blank header in SetTiltle_Spread.
                            .Cells(intSpdRow, enmCol.Kikan1_2).Value = CDec(dr.Item("1_HEN"))
                            .Cells(intSpdRow + 1, enmCol.Kikan1_2).Value = CDec(dr.Item("1_NEB"))
                            .Cells(intSpdRow, enmCol.Kikan1_3).Value = CDec(dr.Item("1_KEI"))
                            .Cells(intSpdRow + 1, enmCol.Kikan1_3).Value = CDec(dr.Item("1_JUN_URI"))
                            .Cells(intSpdRow, enmCol.Kikan1_4).Value = Calc_ArariRitu(CDec(dr.Item("1_ARA")), CDec(dr.Item("1_JUN_URI")))  '粗利率
                            .Cells(intSpdRow + 1, enmCol.Kikan1_4).Value = CDec(dr.Item("1_ARA"))
                            If MDL_LU43_Main.m_Joken.UseKikan2 Then
                                '期間２使用時
                                .Cells(intSpdRow + 1, enmCol.Kikan2_1).Value = CDec(dr.Item("2_URI"))
                                .Cells(intSpdRow, enmCol.Kikan2_2).Value = CDec(dr.Item("2_HEN"))
                                .Cells(intSpdRow + 1, enmCol.Kikan2_2).Value = CDec(dr.Item("2_NEB"))
                                .Cells(intSpdRow, enmCol.Kikan2_3).Value = CDec(dr.Item("2_KEI"))
                                .Cells(intSpdRow + 1, enmCol.Kikan2_3).Value = CDec(dr.Item("2_JUN_URI"))
                                .Cells(intSpdRow, enmCol.Kikan2_4).Value = Calc_ArariRitu(CDec(dr.Item("2_ARA")), CDec(dr.Item("2_JUN_URI")))   '粗利率
                                .Cells(intSpdRow + 1, enmCol.Kikan2_4).Value = CDec(dr.Item("2_ARA"))
                            End If
                        End If

                        '罫線描画（グリッドの2行をひとつのデータとみなす）
                        If row <> dt.Rows.Count - 1 AndAlso CStr(dr.Item("SYUKEI_1")) = CStr(dt.Rows(row + 1)("SYUKEI_1")) Then
                            '最終行以外でキーが前後の行で同じなら中分類以降のみ描画
                            SpdWriteKeisen(intSpdRow, enmCol.Syukei2, 2, .ColumnCount - 1, False, False, False, True, False, False)
                        Else
                            'それ以外なら全列に描画
                            SpdWriteKeisen(intSpdRow, enmCol.Syukei1, 2, .ColumnCount, False, False, False, True, False, False)
                        End If

                        '進捗表示
                        MDL_LU43_Main.m_frmSyori.CountUp(1)
                        ' DoEvents lets the progress dialog repaint and register a click on its
                        ' cancel button between records.
                        Application.DoEvents()

                        '途中キャンセル
                        If MDL_LU43_Main.m_frmSyori.CancelClicked Then
                            ' Cancellation is checked once per record. Leaving through Exit Try
                            ' returns -255, so btnSearch_Click keeps the grid hidden and shows
                            ' this message.
                            strErrInfo = "処理を中止しました。"
                            Exit Try
                        End If

                        intSpdRow += 2
                    Next
                    '合計行背景色設定
                    .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    ' The last record of every table is the grand total. Its two rows are held at
                    ' the bottom by the two frozen trailing rows from SetTiltle_Spread, and they
                    ' get the total colours.
                    .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                End With
            Next

            ' For two-key reports split by sheet, the last tab freezes four trailing rows and
            ' colours them as totals, so its last two records stay in view together.
            If MDL_LU43_Main.m_Joken.Tyohyo > MDL_LU43_001.enmTyohyo.Tanto AndAlso MDL_LU43_Main.m_Joken.KaiSheet = True Then
                With spd1.Sheets(spd1.Sheets.Count - 1)
                    .FrozenTrailingRowCount = 4
                    .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                End With
            End If

            ' Enters Hyoji here as well as in the caller, so printing is unlocked as soon as the
            ' grid is filled.
            SubChangeMode(MyMode.Hyoji)
            ShowData = 0

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                     System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Draws borders around one block of the last sheet. The block starts at the given row and
    ''' column and spans the given numbers of rows and columns. Each outline side and each inside
    ''' direction is drawn only when its flag is true, and a side left as Nothing gets no line.
    ''' Every line uses the same grey style.
    ''' </summary>
    Private Function SpdWriteKeisen(ByVal PI_TopRow As Integer, ByVal PI_LeftCol As Integer, ByVal PI_RowCount As Integer, _
                                    ByVal PI_ColCoount As Integer, ByVal PI_LineTop As Boolean, ByVal PI_LineLeft As Boolean, _
                                    ByVal PI_LineRight As Boolean, ByVal PI_LineBottom As Boolean, ByVal PI_InnerV As Boolean, _
                                    ByVal PI_InnerH As Boolean) As Integer
        Dim strErrInfo As String = ""

        SpdWriteKeisen = -255

        Try
            Dim UpBorder As FarPoint.Win.ComplexBorderSide
            Dim LeftBorder As FarPoint.Win.ComplexBorderSide
            Dim RightBorder As FarPoint.Win.ComplexBorderSide
            Dim BottomBorder As FarPoint.Win.ComplexBorderSide

            UpBorder = Nothing
            LeftBorder = Nothing
            RightBorder = Nothing
            BottomBorder = Nothing

            Dim objSheet As FarPoint.Win.Spread.SheetView
            Dim CellRange As FarPoint.Win.Spread.Model.CellRange

            ' Always the last sheet, which during ShowData is the tab currently being filled.
            objSheet = spd1.Sheets(spd1.Sheets.Count - 1)

            CellRange = New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

            '外枠罫線
            If PI_LineTop = True Then
                UpBorder = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray)
            End If

            If PI_LineLeft = True Then
                LeftBorder = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray)
            End If

            If PI_LineRight = True Then
                RightBorder = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray)
            End If

            If PI_LineBottom = True Then
                BottomBorder = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray)
            End If

            objSheet.SetOutlineBorder(CellRange, New FarPoint.Win.ComplexBorder(LeftBorder, UpBorder, RightBorder, BottomBorder))

            '内罫線(垂直)
            Dim VerticalInsideBorder As FarPoint.Win.ComplexBorderSide
            VerticalInsideBorder = Nothing
            If PI_InnerV = True Then
                VerticalInsideBorder = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray)
            End If

            '内罫線(水平)
            Dim HorizontalInsideBorder As FarPoint.Win.ComplexBorderSide
            HorizontalInsideBorder = Nothing
            If PI_InnerH = True Then
                HorizontalInsideBorder = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Gray)
            End If

            objSheet.SetInsideBorder(CellRange, New FarPoint.Win.ComplexBorder(VerticalInsideBorder, Nothing, Nothing, HorizontalInsideBorder))
            objSheet = Nothing

            SpdWriteKeisen = 0
        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                            New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                            System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    '**********************************************************
    '* モード制御
    '**********************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrInfo As String = ""

        Try

            ' F5 to F9 remain out of use in every mode. F10 (print) and F11 (Excel) become usable
            ' only in Hyoji, after a search has filled the grid.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    spd1.Visible = False

                    '-------------------------------------------------------------
                    'ボタン制御
                    '-------------------------------------------------------------
                    'データなし
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init
                    pnl1.Visible = True
                    spd1.Visible = False

                    '-------------------------------------------------------------
                    'ボタン制御
                    '-------------------------------------------------------------
                    'データなし
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' In Init mode, focus starts on period 1's start date.
                    Me.ActiveControl = txtKikanFr

                Case MyMode.Hyoji
                    spd1.Visible = True

                    '-------------------------------------------------------------
                    'ボタン制御
                    '-------------------------------------------------------------
                    'データあり
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case Else
                    ' A mode outside the enum produces a message that names the value.
                    strErrInfo = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                    System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フッダF5ファンクション呼び出し
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
    End Sub
    ''' <summary>
    ''' フッダF6ファンクション呼び出し
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
    End Sub


    ''' <summary>
    ''' フッダF8ファンクション呼び出し
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' フッダF9ファンクション呼び出し
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' フッダF10ファンクション呼び出し
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' Looks up the printer used last time from the ini and makes it the Windows default,
        ' because the report prints through Windows settings. It then builds the report with
        ' PrintCommon and either previews it or prints it directly. The Finally restores the saved
        ' default printer on every path, including the early Exit Sub.
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer

        Dim strDefaultPrinter As String
        Dim blnWanPrn As Boolean
        Dim strErrPrinter As String
        Dim PreMod As FRM_COM01_Preview
        Dim strPreviewErr As String
        Try
            '印刷処理
            Me.Enabled = False

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '前回使用したプリンタの確認
            strDefaultPrinter = ""
            blnWanPrn = False
            strPreviewErr = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strDefaultPrinter)
            strErrPrinter = ""
            ' The checker's return value is used as the printer name. When it is empty, the name
            ' returned through strPreviewErr is used instead. If that is also empty and preview is
            ' off, printing stops with a message.
            strErrPrinter = Com02.Com02_CheckWanPrinter(strDefaultPrinter, strPreviewErr, blnWanPrn)
            If strErrPrinter = "" Then
                strErrPrinter = strPreviewErr
                If Not chkPreview.Checked And strErrPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "売上実績表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            'デフォルトプリンターを設定する(帳票の印刷はWindowsの機能を使うため印刷設定から行う）
            FK01.FK01_SetDefaultPrinter(strErrPrinter)

            ' 印刷処理
            lngRtn = PrintCommon(False, strErrInfo)
            If lngRtn < 0 Then
                Exit Try
            End If

            ' The document name "売上実績表" must match the name passed to Report.Start in PrintData so
            ' GetDocument can find it. The preview also receives a temp-folder path and the chosen
            ' printer.
            PreMod = New FRM_COM01_Preview("売上実績表", FK01.gstrMyTmpDirNm & "\" & "売上実績表", strErrPrinter, True)
            PreMod.SetDocument(Me.XlsxReport1.GetDocument("売上実績表"))
            If chkPreview.Checked Then
                PreMod.ShowDialog(Me)
            Else
                PreMod.PrintDirect()
            End If

            PreMod.Dispose()
            PreMod = Nothing

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                     System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Restores the default printer saved in FK01.gstrDefaultPrinterNm, even when printing
            ' failed or stopped early.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                If MDL_LU43_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LU43_Main.m_frmSyori.Close()
                    MDL_LU43_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フッダF11ファンクション呼び出し
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        ' Asks for the target file, builds the report with PrintCommon(True) so each first page
        ' carries a sheet-name cell, and writes it as xlsx. It then runs the conversion macro on
        ' that file with the page row count and start row from the same run. Finally, it opens the
        ' result with the application associated with xlsx.
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer
        Dim strXlsxFileNm As String

        Dim PreMod As FRM_COM01_Preview

        Try
            ' Only sheet 0 is checked. It is empty until a search has filled it.
            If spd1_Sheet1.RowCount = 0 Then
                strErrInfo = "出力するデータがありません"
                Exit Try
            End If

            '保存先ファイルの指定
            strXlsxFileNm = ""
            ' A negative result leaves before anything is written. Any text the dialog helper
            ' returned is shown by the Finally.
            lngRtn = Com08.COM08_ShowOpenFileDialog("保存先のファイルを指定してください", "売上実績表.xlsx", FK01.gstrMyTmpDirNm, strXlsxFileNm, strErrInfo)
            If lngRtn < 0 Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' 印刷処理
            lngRtn = PrintCommon(True, strErrInfo)
            If lngRtn < 0 Then
                Exit Try
            End If

            PreMod = New FRM_COM01_Preview("売上実績表", strXlsxFileNm, "", True)
            PreMod.SetDocument(Me.XlsxReport1.GetDocument("売上実績表"))
            PreMod.ExcelOutDirect()

            PreMod.Dispose()
            PreMod = Nothing

            '前面画面（表示画面）に戻す
            FK01.FK01_FncToTopGamen(Me.Handle, "")

            'エクセル編集中画面表示
            MDL_LU43_Main.m_frmSyori = New FRM_COM09_001(Me, True, "エクセル編集中")
            MDL_LU43_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'Excel形式に変換するVBAを起動する
            lngRtn = Com08.COM08_RunMacro2(FK01.gstrXlsDirNm, C_XLS_CONVERT_FILENM, C_XLS_CONVERT_MACRONM, _
                                                strXlsxFileNm, strErrInfo, _
                                                {strXlsxFileNm, CStr(m_Design_PageRow), CStr(m_Design_StartRow)})
            ' A nonzero macro result exits with the helper's message, and the finished file is
            ' then not opened. The Finally closes the editing dialog.
            If lngRtn <> 0 Then
                Exit Try
            End If
            MDL_LU43_Main.m_frmSyori.CountUp(0)

            '前面画面（表示画面）に戻す
            FK01.FK01_FncToTopGamen(Me.Handle, strErrInfo)
            MDL_LU43_Main.m_frmSyori.Close()
            MDL_LU43_Main.m_frmSyori = Nothing

            ' Starting the xlsx path through the shell opens it in the associated application.
            System.Diagnostics.Process.Start(strXlsxFileNm)

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                 New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                 System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            Try
                If MDL_LU43_Main.m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LU43_Main.m_frmSyori.Close()
                    MDL_LU43_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Preview：印刷共通処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Shared first half of F10 and F11. It checks that the template exists, opens a progress
        ' dialog, and fills XlsxReport1 through PrintData. It returns 0 on success and -255
        ' otherwise. When PrintData fails, the dialog is left open for the callers' Finally blocks
        ' to close.
        Dim lngRtn As Integer
        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            'デザインファイルのチェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                ' The message includes the full template path so the missing file can be located.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理中画面表示（プログレスバーあり）
            MDL_LU43_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            MDL_LU43_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'データ出力
            lngRtn = PrintData(PI_ForExcel)
            If lngRtn < 0 Then
                Exit Try
            End If


            '前面画面（表示画面）に戻す
            FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            '処理中画面を閉じる
            MDL_LU43_Main.m_frmSyori.Close()
            MDL_LU43_Main.m_frmSyori = Nothing

            PrintCommon = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                    System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        Finally
        End Try
    End Function

    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Chooses the design, opens the template, and writes every record of every table. Each
        ' table starts on a new page, and full pages break to the next. Two template rows are
        ' filled per record, its borders are drawn, and the row count is advanced. Page and report
        ' are ended on success, and again in the Finally when something fails.
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer
        Dim dr As DataRow
        Dim lngTab As Integer
        Dim intGridRowIdx As Integer
        Dim intPageRowIdx As Integer
        Dim wXlsRow As Integer

        PrintData = -255

        Try
            With Me.XlsxReport1
                '出力条件により使用するデザインを判定
                m_Design_StartRow = C_DSN_START_ROW
                m_Design_Rows = C_DSN_ROWS_1
                ' Single-key reports, and two-key reports with KaiSheet, use sheet 1 with 52 rows
                ' per page. Two-key reports without KaiSheet need two code/name columns, so they
                ' use sheet 2 with 50 rows.
                If MDL_LU43_Main.m_Joken.Tyohyo <= MDL_LU43_001.enmTyohyo.Tanto Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_1
                    m_Design_PageRow = C_DSN_PAGEROW_1
                ElseIf MDL_LU43_Main.m_Joken.KaiSheet Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_1
                    m_Design_PageRow = C_DSN_PAGEROW_1
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_2
                    m_Design_PageRow = C_DSN_PAGEROW_2
                End If

                .FileName = (FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm)

                .Report.Start("売上実績表")
                .Report.File()

                '*** タブ単位で処理 ***
                For lngTab = 0 To m_ds.Tables.Count - 1
                    ' wXlsRow is the record's row offset within the page's detail area: 0, 2, 4
                    ' and so on. It is reset for each table and after each page break.
                    wXlsRow = 0
                    '*** 改ページ ***
                    If lngTab = 0 Then
                        'シート初
                        MakeNewPage(True, m_ds.Tables(lngTab).Rows(0), PI_ForExcel)
                    Else
                        'シート初以外
                        MakeNewPage(False, m_ds.Tables(lngTab).Rows(0), PI_ForExcel)
                    End If

                    '*** 明細の出力 ***
                    For intGridRowIdx = 0 To m_ds.Tables(lngTab).Rows.Count - 1
                        dr = m_ds.Tables(lngTab).Rows(intGridRowIdx)

                        'ページ内の出力位置を判定
                        If intGridRowIdx <> 0 Then
                            ' From the second record on, the rows already written plus the start
                            ' row are compared with the page limit. On sheet 1, record 21 of a
                            ' page checks 42 + 10 = 52, which starts a new page.
                            intPageRowIdx = m_xlsOutRowCount + m_Design_StartRow
                            If intPageRowIdx >= m_Design_PageRow Then
                                ' Breaks within a table pass False for Excel output, so only the
                                ' first page of each table gets the Excel sheet-name cell.
                                MakeNewPage(False, dr, False)
                                wXlsRow = 0
                            Else
                                wXlsRow = wXlsRow + 2
                            End If
                        End If

                        'コード・名称の出力
                        If m_Design_ShtNm = C_XLS_SHEET_NM_1 Then
                            ' On sheet 1, single-key reports print SYUKEI_1. Two-key reports print
                            ' SYUKEI_2 here, because MakeNewPage already put SYUKEI_1 in the page
                            ' header.
                            If MDL_LU43_Main.m_Joken.Tyohyo <= MDL_LU43_001.enmTyohyo.Tanto Then
                                .Cell("**コード1", 0, wXlsRow).Value = CStr(dr.Item("SYUKEI_1"))
                                .Cell("**名称1", 0, wXlsRow).Value = CStr(dr.Item("SYUKEI_NM_1"))
                            Else
                                .Cell("**コード1", 0, wXlsRow).Value = CStr(dr.Item("SYUKEI_2"))
                                .Cell("**名称1", 0, wXlsRow).Value = CStr(dr.Item("SYUKEI_NM_2"))
                            End If
                        Else
                            ' On sheet 2, key 1 is printed at the top of each page and whenever it
                            ' changes. The count is 0 for a table's first record because
                            ' MakeNewPage reset it, so OrElse never reaches row -1.
                            If m_xlsOutRowCount = 0 OrElse CStr(m_ds.Tables(lngTab).Rows(intGridRowIdx - 1)("SYUKEI_1")) <> CStr(dr.Item("SYUKEI_1")) Then
                                '大分類はページ先頭もしくはキーのブレイク時のみ出力
                                .Cell("**コード1", 0, wXlsRow).Value = CStr(dr.Item("SYUKEI_1"))
                                .Cell("**名称1", 0, wXlsRow).Value = CStr(dr.Item("SYUKEI_NM_1"))
                            End If
                            .Cell("**コード2", 0, wXlsRow).Value = CStr(dr.Item("SYUKEI_2"))
                            .Cell("**名称2", 0, wXlsRow).Value = CStr(dr.Item("SYUKEI_NM_2"))
                        End If

                        ' Values go to the named template cells, shifted by column 0 to 3 and by
                        ' wXlsRow rows. The upper line is at wXlsRow and the lower line at wXlsRow
                        ' + 1, with the same field split as the grid for each layout.
                        If MDL_LU43_Main.m_Joken.Hyoji_HinType Then
                            '上行データ
                            .Cell("**集計項目1", 0, wXlsRow).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 0, wXlsRow).Value = CDec(dr.Item("1_SUR_URI")) '売上数量
                            .Cell("**集計項目1", 1, wXlsRow).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 1, wXlsRow).Value = CDec(dr.Item("1_SUR_HEN")) '返品数量
                            .Cell("**集計項目1", 2, wXlsRow).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 2, wXlsRow).Value = CDec(dr.Item("1_SUR_JUN")) '純売上数量
                            .Cell("**集計項目1", 3, wXlsRow).Attr.Format = "#,##0.0"
                            ' The ratio uses one decimal place, like the grid's ratio style. The
                            ' amounts use whole numbers.
                            .Cell("**集計項目1", 3, wXlsRow).Value = Calc_ArariRitu(CDec(dr.Item("1_ARA")), CDec(dr.Item("1_JUN_URI")))  '粗利率
                            '下行データ
                            .Cell("**集計項目1", 0, wXlsRow + 1).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 0, wXlsRow + 1).Value = CDec(dr.Item("1_URI")) '売上額
                            .Cell("**集計項目1", 1, wXlsRow + 1).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 1, wXlsRow + 1).Value = CDec(dr.Item("1_URI_IGAI")) '返品値引経費額
                            .Cell("**集計項目1", 2, wXlsRow + 1).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 2, wXlsRow + 1).Value = CDec(dr.Item("1_JUN_URI")) '純売上額
                            .Cell("**集計項目1", 3, wXlsRow + 1).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 3, wXlsRow + 1).Value = CDec(dr.Item("1_ARA")) '粗利額

                            '集計期間２データ出力
                            If MDL_LU43_Main.m_Joken.UseKikan2 Then
                                ' Period 2 cells are written only when period 2 is in use.
                                .Cell("**集計項目2", 0, wXlsRow).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 0, wXlsRow).Value = CDec(dr.Item("2_SUR_URI")) '売上数量
                                .Cell("**集計項目2", 1, wXlsRow).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 1, wXlsRow).Value = CDec(dr.Item("2_SUR_HEN")) '返品数量
                                .Cell("**集計項目2", 2, wXlsRow).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 2, wXlsRow).Value = CDec(dr.Item("2_SUR_JUN")) '純売上数量
                                .Cell("**集計項目2", 3, wXlsRow).Attr.Format = "#,##0.0"
                                .Cell("**集計項目2", 3, wXlsRow).Value = Calc_ArariRitu(CDec(dr.Item("2_ARA")), CDec(dr.Item("2_JUN_URI")))  '粗利率
                                '下行データ
                                .Cell("**集計項目2", 0, wXlsRow + 1).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 0, wXlsRow + 1).Value = CDec(dr.Item("2_URI")) '売上額
                                .Cell("**集計項目2", 1, wXlsRow + 1).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 1, wXlsRow + 1).Value = CDec(dr.Item("2_URI_IGAI")) '返品値引経費額
                                .Cell("**集計項目2", 2, wXlsRow + 1).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 2, wXlsRow + 1).Value = CDec(dr.Item("2_JUN_URI")) '純売上額
                                .Cell("**集計項目2", 3, wXlsRow + 1).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 3, wXlsRow + 1).Value = CDec(dr.Item("2_ARA")) '粗利額
                            End If
                        Else
                            '上行データ
                            .Cell("**集計項目1", 0, wXlsRow).Attr.Format = "#,##0"
                            ' In the normal layout, the upper cell of the first column gets a
                            ' number format but no value, as in the grid.
                            .Cell("**集計項目1", 1, wXlsRow).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 1, wXlsRow).Value = CDec(dr.Item("1_HEN")) '返品額
                            .Cell("**集計項目1", 2, wXlsRow).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 2, wXlsRow).Value = CDec(dr.Item("1_KEI")) '経費額
                            .Cell("**集計項目1", 3, wXlsRow).Attr.Format = "#,##0.0"
                            .Cell("**集計項目1", 3, wXlsRow).Value = Calc_ArariRitu(CDec(dr.Item("1_ARA")), CDec(dr.Item("1_JUN_URI")))  '粗利率
                            '下行データ
                            .Cell("**集計項目1", 0, wXlsRow + 1).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 0, wXlsRow + 1).Value = CDec(dr.Item("1_URI")) '売上額
                            .Cell("**集計項目1", 1, wXlsRow + 1).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 1, wXlsRow + 1).Value = CDec(dr.Item("1_NEB")) '値引額
                            .Cell("**集計項目1", 2, wXlsRow + 1).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 2, wXlsRow + 1).Value = CDec(dr.Item("1_JUN_URI")) '純売上額
                            .Cell("**集計項目1", 3, wXlsRow + 1).Attr.Format = "#,##0"
                            .Cell("**集計項目1", 3, wXlsRow + 1).Value = CDec(dr.Item("1_ARA")) '粗利額
                            '集計期間２データ出力
                            If MDL_LU43_Main.m_Joken.UseKikan2 Then
                                .Cell("**集計項目2", 0, wXlsRow).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 1, wXlsRow).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 1, wXlsRow).Value = CDec(dr.Item("2_HEN")) '返品額
                                .Cell("**集計項目2", 2, wXlsRow).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 2, wXlsRow).Value = CDec(dr.Item("2_KEI")) '経費額
                                .Cell("**集計項目2", 3, wXlsRow).Attr.Format = "#,##0.0"
                                .Cell("**集計項目2", 3, wXlsRow).Value = Calc_ArariRitu(CDec(dr.Item("2_ARA")), CDec(dr.Item("2_JUN_URI")))  '粗利率
                                '下行データ
                                .Cell("**集計項目2", 0, wXlsRow + 1).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 0, wXlsRow + 1).Value = CDec(dr.Item("2_URI")) '売上額
                                .Cell("**集計項目2", 1, wXlsRow + 1).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 1, wXlsRow + 1).Value = CDec(dr.Item("2_NEB")) '値引額
                                .Cell("**集計項目2", 2, wXlsRow + 1).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 2, wXlsRow + 1).Value = CDec(dr.Item("2_JUN_URI")) '純売上額
                                .Cell("**集計項目2", 3, wXlsRow + 1).Attr.Format = "#,##0"
                                .Cell("**集計項目2", 3, wXlsRow + 1).Value = CDec(dr.Item("2_ARA")) '粗利額
                            End If
                        End If
                        '詳細行罫線
                        lngRtn = PrintKeisen()
                        If lngRtn < 0 Then
                            Exit Try
                        End If

                        ' The count advances only after PrintKeisen has used the old value to
                        ' place this record's borders. Reversing the two steps would shift the
                        ' borders down by one record.
                        m_xlsOutRowCount = m_xlsOutRowCount + m_Design_Rows
                    Next intGridRowIdx
                Next lngTab
                .Page.End()
                .Report.End()

            End With
            PrintData = 0

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                     System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            Try
                ' Ends page and report again when the main path failed before reaching them.
                ' Errors while ending are swallowed so the message below is still shown.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Function MakeNewPage(ByVal PI_IsFirst As Boolean, ByVal PI_dr As DataRow, ByVal PI_ForExcel As Boolean) As Boolean
        ' Opens a page, fills the header cells from the shared criteria and the given record, and
        ' resets m_xlsOutRowCount for the new page.
        MakeNewPage = False

        With Me.XlsxReport1
            If PI_IsFirst Then
                ' The first call starts output on the chosen design sheet. Every later call moves
                ' on with Page.Next. Repeat uses the design's page row count.
                .Page.Start(m_Design_ShtNm, "1")
            Else
                .Page.Next(True)
            End If
            .Page.Repeat(1, m_Design_PageRow)

            .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiMei
            ' The title uses the list text at the stored report index, which is the type of the
            ' last search, not the current selection.
            .Cell("**タイトル", 0, 0).Value = "売上実績表(" & Me.cboTyohyo.Items(MDL_LU43_Main.m_Joken.Tyohyo).Text & ")"
            ' The key 1 header appears only for two-key reports with KaiSheet, where each sheet
            ' covers one SYUKEI_1 value.
            If MDL_LU43_Main.m_Joken.Tyohyo > MDL_LU43_001.enmTyohyo.Tanto And MDL_LU43_Main.m_Joken.KaiSheet Then
                '帳票分類が得意先を含まない1番目の現場や、改シートなしの場合は、
                '改行コードがある列区分でも連続で出力する必要ありなので出力しない
                .Cell("**集計1", 0, 0).Value = CStr(PI_dr.Item("SYUKEI_1")) & " : " & CStr(PI_dr.Item("SYUKEI_NM_1"))
            End If

            ' Blank range names still produce the label and the "～" separator.
            .Cell("**範囲FromTo1", 0, 0).Value = "範囲 ： " & MDL_LU43_Main.m_Joken.TitleNmFr & "～" & MDL_LU43_Main.m_Joken.TitleNmTo
            .Cell("**範囲FromTo2", 0, 0).Value = "範囲 ： " & MDL_LU43_Main.m_Joken.TitleNmFr2 & "～" & MDL_LU43_Main.m_Joken.TitleNmTo2
            .Cell("**集計期間1", 0, 0).Value = "集計期間1" & " : " & Com06.Com06_DayFmt(MDL_LU43_Main.m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(MDL_LU43_Main.m_Joken.KikanTo)
            If MDL_LU43_Main.m_Joken.UseKikan2 Then
                .Cell("**集計期間2", 0, 0).Value = "集計期間2" & " : " & Com06.Com06_DayFmt(MDL_LU43_Main.m_Joken.KikanFr2) & "～" & Com06.Com06_DayFmt(MDL_LU43_Main.m_Joken.KikanTo2)
            End If

            ' Written only for Excel output. Two-key reports with KaiSheet get the record's
            ' SYUKEI_NM_1, and all other reports get the fixed report name.
            If PI_ForExcel Then
                If MDL_LU43_Main.m_Joken.Tyohyo > MDL_LU43_001.enmTyohyo.Tanto AndAlso MDL_LU43_Main.m_Joken.KaiSheet Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_dr.Item("SYUKEI_NM_1")
                Else
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = "売上実績表"
                End If
            End If

            ' The invariant culture keeps the creation date in yyyy/MM/dd on the Gregorian
            ' calendar.
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
        End With

        ' With the count back at 0, the next record writes at offset 0 and PrintData's break check
        ' restarts.
        m_xlsOutRowCount = 0

    End Function


    Private Function PrintKeisen() As Integer
        ' Boxes the two template rows of the record just written. The row is start row plus count
        ' minus one, so with a start row of 10 the first record of a page uses rows 9 and 10 and
        ' the second uses 11 and 12. Sheet 1 draws boxes over columns 1–5 and 6–13, and sheet 2
        ' over columns 1–4, 5–6 and 7–14. Every side uses the same border style and colour values.
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer
        PrintKeisen = -255

        Try
            Dim lngBegin As Integer
            Dim lngEnd As Integer
            Dim lnsBrd As AdvanceSoftware.VBReport7.BorderStyle
            Dim lngCol As Integer
            Dim lngToCol As Integer
            Dim lngRow As Integer

            With Me.XlsxReport1
                lnsBrd = CType(16777216, AdvanceSoftware.VBReport7.BorderStyle)

                lngRow = m_Design_StartRow + Me.m_xlsOutRowCount - 1
                lngBegin = lngRow
                lngEnd = lngRow + 1

                If m_Design_ShtNm = C_XLS_SHEET_NM_1 Then

                    '上横線
                    lngCol = 1
                    lngToCol = 5
                    .Pos(lngCol, lngBegin, lngToCol, lngBegin).Attr.LineTop(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '下横線
                    .Pos(lngCol, lngEnd, lngToCol, lngEnd).Attr.LineBottom(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '左縦線，右縦線
                    .Pos(lngCol, lngBegin, lngCol, lngEnd).Attr.LineLeft(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    .Pos(lngToCol, lngBegin, lngToCol, lngEnd).Attr.LineRight(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))

                    lngCol = 6
                    lngToCol = 13
                    .Pos(lngCol, lngBegin, lngToCol, lngEnd).Attr.LineRight(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))

                    '上横線
                    .Pos(lngCol, lngBegin, lngToCol, lngBegin).Attr.LineTop(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '下横線
                    .Pos(lngCol, lngEnd, lngToCol, lngEnd).Attr.LineBottom(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '左縦線，右縦線
                    .Pos(lngCol, lngBegin, lngCol, lngEnd).Attr.LineLeft(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    .Pos(lngToCol, lngBegin, lngToCol, lngEnd).Attr.LineRight(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                Else

                    '上横線
                    lngCol = 1
                    lngToCol = 4
                    .Pos(lngCol, lngBegin, lngToCol, lngBegin).Attr.LineTop(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '下横線
                    .Pos(lngCol, lngEnd, lngToCol, lngEnd).Attr.LineBottom(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '左縦線，右縦線
                    .Pos(lngCol, lngBegin, lngCol, lngEnd).Attr.LineLeft(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    .Pos(lngToCol, lngBegin, lngToCol, lngEnd).Attr.LineRight(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))

                    lngCol = 5
                    lngToCol = 6
                    '上横線
                    .Pos(lngCol, lngBegin, lngToCol, lngBegin).Attr.LineTop(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '下横線
                    .Pos(lngCol, lngEnd, lngToCol, lngEnd).Attr.LineBottom(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '左縦線，右縦線
                    .Pos(lngCol, lngBegin, lngCol, lngEnd).Attr.LineLeft(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    .Pos(lngToCol, lngBegin, lngToCol, lngEnd).Attr.LineRight(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))

                    lngCol = 7
                    lngToCol = 14
                    .Pos(lngCol, lngBegin, lngToCol, lngEnd).Attr.LineRight(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))

                    '上横線
                    .Pos(lngCol, lngBegin, lngToCol, lngBegin).Attr.LineTop(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '下横線
                    .Pos(lngCol, lngEnd, lngToCol, lngEnd).Attr.LineBottom(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    '左縦線，右縦線
                    .Pos(lngCol, lngBegin, lngCol, lngEnd).Attr.LineLeft(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                    .Pos(lngToCol, lngBegin, lngToCol, lngEnd).Attr.LineRight(lnsBrd, CType(1879048200, AdvanceSoftware.VBReport7.xlColor))
                End If
            End With

            PrintKeisen = 0

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                     System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Public Function CalcArariRitu(ByVal PI_Kin As Decimal, ByVal PI_Genka As Decimal) As Decimal
        ' Margin from an amount and a cost, truncated to three decimals and then times 100. 5000
        ' and 3766 give 0.2468, then 0.246, then 24.6. An amount of 0 returns 0 instead of
        ' dividing.
        If PI_Kin = 0 Then
            Return 0
        Else
            Return CDec(Com07.COM07_RoundDecimal((PI_Kin - PI_Genka) / PI_Kin, 3, Com07.Com07_RoundKbn.Down, False)) * 100
        End If

    End Function

    Private Function ReadIni() As Integer
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer
        Dim strValue As String = ""

        ReadIni = -255

        Try
            ' Only a stored "0" turns KaiSheet off. A missing key or any other value turns it on,
            ' and the preview check box is handled the same way.
            lngRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiSheet", strValue)
            If lngRtn = 0 And strValue = "0" Then
                MDL_LU43_Main.m_Joken.KaiSheet = False
            Else
                MDL_LU43_Main.m_Joken.KaiSheet = True
            End If

            lngRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkPreview", strValue)
            If lngRtn = 0 And strValue = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ReadIni = 0

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                    System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Function WriteIni() As Integer
        Dim strErrInfo As String = ""
        Dim lngRtn As Integer

        WriteIni = -255

        Try
            ' Values are written as "1" or "0", which ReadIni maps back to the same settings.
            If MDL_LU43_Main.m_Joken.KaiSheet Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiSheet", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiSheet", "0")
            End If
            If chkPreview.Checked Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkPreview", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkPreview", "0")
            End If

            WriteIni = 0

        Catch ex As Exception
            strErrInfo = ex.Message & vbCrLf & vbCrLf & _
                    New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New _
                    System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function



    Private Sub cboTyohyo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTyohyo.SelectedIndexChanged
        ' Clears both code ranges and their names, so no code of the previous type survives a
        ' change of report type.
        txtTitleCdFr.Text = ""
        lblTitleRmFr.Text = ""
        txtTitleCdTo.Text = ""
        lblTitleRmTo.Text = ""
        txtTitleCdFr2.Text = ""
        lblTitleRmFr2.Text = ""
        txtTitleCdTo2.Text = ""
        lblTitleRmTo2.Text = ""

        ' Each type sets the label and the master used by the code boxes. Single-key types make
        ' the second range read-only, take it out of the tab order and blank its label. Two-key
        ' types enable both ranges. lblTitle and lblTitle2 feed the grid headers and the range
        ' error messages.
        Select Case cboTyohyo.SelectedIndex
            Case MDL_LU43_001.enmTyohyo.Toksk
                lblTitle.Text = "得意先"
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = ""
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTitleCdFr2.ReadOnly = True
                Me.txtTitleCdFr2.TabStop = False
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTitleCdTo2.ReadOnly = True
                Me.txtTitleCdTo2.TabStop = False
            Case MDL_LU43_001.enmTyohyo.HinBnr
                lblTitle.Text = FK01.gstrHIN_BNR1
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = ""
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.txtTitleCdFr2.ReadOnly = True
                Me.txtTitleCdFr2.TabStop = False
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.txtTitleCdTo2.ReadOnly = True
                Me.txtTitleCdTo2.TabStop = False
            Case MDL_LU43_001.enmTyohyo.Hin
                lblTitle.Text = "商品"
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = ""
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdFr2.ReadOnly = True
                Me.txtTitleCdFr2.TabStop = False
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdTo2.ReadOnly = True
                Me.txtTitleCdTo2.TabStop = False
            Case MDL_LU43_001.enmTyohyo.Tanto
                lblTitle.Text = "担当者"
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = ""
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdFr2.ReadOnly = True
                Me.txtTitleCdFr2.TabStop = False
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdTo2.ReadOnly = True
                Me.txtTitleCdTo2.TabStop = False
            Case MDL_LU43_001.enmTyohyo.TokHin
                lblTitle.Text = "得意先"
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = "商品"
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdFr2.ReadOnly = False
                Me.txtTitleCdFr2.TabStop = True
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdTo2.ReadOnly = False
                Me.txtTitleCdTo2.TabStop = True
            Case MDL_LU43_001.enmTyohyo.HinBnrHin
                lblTitle.Text = FK01.gstrHIN_BNR1
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = "商品"
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdFr2.ReadOnly = False
                Me.txtTitleCdFr2.TabStop = True
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdTo2.ReadOnly = False
                Me.txtTitleCdTo2.TabStop = True
            Case MDL_LU43_001.enmTyohyo.TanToksk
                lblTitle.Text = "担当者"
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = "得意先"
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTitleCdFr2.ReadOnly = False
                Me.txtTitleCdFr2.TabStop = True
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                Me.txtTitleCdTo2.ReadOnly = False
                Me.txtTitleCdTo2.TabStop = True
            Case MDL_LU43_001.enmTyohyo.TanHinBnr
                lblTitle.Text = "担当者"
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = FK01.gstrHIN_BNR1
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.txtTitleCdFr2.ReadOnly = False
                Me.txtTitleCdFr2.TabStop = True
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                Me.txtTitleCdTo2.ReadOnly = False
                Me.txtTitleCdTo2.TabStop = True
            Case MDL_LU43_001.enmTyohyo.TanHin
                lblTitle.Text = "担当者"
                Me.txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdFr.ReadOnly = False
                Me.txtTitleCdFr.TabStop = True
                Me.txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                Me.txtTitleCdTo.ReadOnly = False
                Me.txtTitleCdTo.TabStop = True
                lblTitle2.Text = "商品"
                Me.txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdFr2.ReadOnly = False
                Me.txtTitleCdFr2.TabStop = True
                Me.txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                Me.txtTitleCdTo2.ReadOnly = False
                Me.txtTitleCdTo2.TabStop = True

        End Select
    End Sub

    Private Sub radTyohyo_SelectedKikanChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKikanSiyo.CheckedChanged
        ' The period 2 inputs are editable only while period 2 is in use.
        If chkKikanSiyo.Checked Then
            '集計期間２使用
            Me.txtKikanFr2.Enabled = True
            Me.txtKikanTo2.Enabled = True
        Else
            Me.txtKikanFr2.Enabled = False
            Me.txtKikanTo2.Enabled = False
        End If
    End Sub

    Private Sub XlsxReport1_Error(sender As System.Object, e As AdvanceSoftware.VBReport7.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised during output are handed to Com02_JudgeVBReportError.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    Private Sub txtTitleCdFr_Validated(sender As System.Object, e As System.EventArgs) Handles txtTitleCdFr.Validated
        ' After leaving the start code, the end code is pulled up to it when smaller as text,
        ' along with its name. A blank end code always counts as smaller, so it takes the start
        ' code.
        If txtTitleCdTo.Text < txtTitleCdFr.Text Then
            txtTitleCdTo.Text = txtTitleCdFr.Text
            lblTitleRmTo.Text = lblTitleRmFr.Text
        End If
    End Sub

    Private Sub txtTitleCdFr2_Validated(sender As System.Object, e As System.EventArgs) Handles txtTitleCdFr2.Validated
        If txtTitleCdTo2.Text < txtTitleCdFr2.Text Then
            txtTitleCdTo2.Text = txtTitleCdFr2.Text
            lblTitleRmTo2.Text = lblTitleRmFr2.Text
        End If
    End Sub

    ''' <summary>
    ''' Raises the end date to the start date when it is earlier. It then looks up the sales period
    ''' containing the end date and, only on success, uses that period for period 2. Lookup failures
    ''' leave period 2 unchanged.
    ''' </summary>
    Private Sub txtKikanCdFr_Validated(sender As System.Object, e As System.EventArgs) Handles txtKikanFr.Validated
        Dim lngRtn As Integer
        Dim strKessanKbn As String
        Dim strErr As String = ""
        Dim wHanbInfo As FK01.gtypHanbInfo
        wHanbInfo = New FK01.gtypHanbInfo
        strKessanKbn = ""

        If txtKikanTo.Text < txtKikanFr.Text Then
            txtKikanTo.Text = txtKikanFr.Text
        End If

        'FK01.FK01_GetHanbInfoの戻り値を初期化する
        wHanbInfo.Initialize()
        '指定した年月を含む当期の精算情報を取得
        lngRtn = FK01.FK01_CalcKessanYmd(Trim(txtKikanTo.Text), strKessanKbn)
        '指定された月度を含む販売情報を返す
        lngRtn = FK01.FK01_GetHanbInfo(strKessanKbn, wHanbInfo, strErr)
        If lngRtn = 0 And strErr = "" Then
            txtKikanFr2.Text = wHanbInfo.FROM_YMD
            txtKikanTo2.Text = wHanbInfo.TO_YMD
        End If

    End Sub

    Private Sub txtKikanCd2Fr_Validated(sender As System.Object, e As System.EventArgs) Handles txtKikanFr2.Validated
        ' The end of period 2 is raised to its start when it falls before it.
        If txtKikanTo2.Text < txtKikanFr2.Text Then
            txtKikanTo2.Text = txtKikanFr2.Text
        End If
    End Sub

    '---------------------------------------------------------------
    'SHEET1のタイトル等を設定します。
    '---------------------------------------------------------------
    Private Sub SetTiltle_Spread()
        ' Sets headers and visibility on sheet 0 only. ShowData copies the other tabs from it
        ' afterwards, so this must run before them. The codes use the labels set by
        ' cboTyohyo_SelectedIndexChanged, and visibility follows m_Joken. Both match here because
        ' GetJissekiData copied the report type just before.
        Dim objSheet As FarPoint.Win.Spread.SheetView

        objSheet = spd1_Sheet1

        '各シートで出力内容が異なるためタイトルを設定します。

        '大分類を出力するか出力条件により設定を行う。
        If MDL_LU43_Main.m_Joken.Tyohyo > MDL_LU43_001.enmTyohyo.Tanto AndAlso MDL_LU43_Main.m_Joken.KaiSheet Then
            '帳票分類が得意先を含まない1番目の現場や、改シートなしの場合は、
            '改行コードがある列区分でも連続で出力する必要ありなので出力しない
            objSheet.Columns(0).Visible = False
        Else
            objSheet.Columns(0).Visible = True
        End If

        ' The two frozen trailing rows are the total record, so it stays visible while scrolling.
        objSheet.FrozenTrailingRowCount = 2

        '中分類１出力行は帳票種類ごとに設定
        objSheet.ColumnHeader.Cells(1, 0).Text = lblTitle.Text & "コード"
        objSheet.ColumnHeader.Cells(2, 0).Text = lblTitle.Text & "名"
        '中分類２出力行は帳票種類ごとに設定
        If MDL_LU43_Main.m_Joken.Tyohyo <= MDL_LU43_001.enmTyohyo.Tanto Then
            '得意先、商品分類１，商品，担当者別帳票　の場合、中分類２は無い為スプレッドをたたむ
            objSheet.Columns(1).Visible = False
        Else
            '得意先・、商品分類１・、担当者・得意先・、担当者・商品分類１帳票　の場合スプレッド表示→タイトルは帳票種類ごとに設定
            objSheet.Columns(1).Visible = True
            objSheet.ColumnHeader.Cells(1, 1).Text = lblTitle2.Text & "コード"
            objSheet.ColumnHeader.Cells(2, 1).Text = lblTitle2.Text & "名"
        End If

        If MDL_LU43_Main.m_Joken.UseKikan2 Then
            objSheet.Columns(6, 9).Visible = True
        Else
            objSheet.Columns(6, 9).Visible = False
        End If

        ' Header texts follow the same upper and lower row split that ShowData uses for each
        ' layout, for both periods.
        If MDL_LU43_Main.m_Joken.Hyoji_HinType Then
            '商品単位作成表示時
            objSheet.ColumnHeader.Cells(1, 2).Text = "売上数量"
            objSheet.ColumnHeader.Cells(1, 3).Text = "返品数量"
            objSheet.ColumnHeader.Cells(1, 4).Text = "純売上数量"
            objSheet.ColumnHeader.Cells(2, 2).Text = "売上額"
            objSheet.ColumnHeader.Cells(2, 3).Text = "返品値引経費額"
            objSheet.ColumnHeader.Cells(2, 4).Text = "純売上額"

            objSheet.ColumnHeader.Cells(1, 6).Text = "売上数量"
            objSheet.ColumnHeader.Cells(1, 7).Text = "返品数量"
            objSheet.ColumnHeader.Cells(1, 8).Text = "純売上数量"
            objSheet.ColumnHeader.Cells(2, 6).Text = "売上額"
            objSheet.ColumnHeader.Cells(2, 7).Text = "返品値引経費額"
            objSheet.ColumnHeader.Cells(2, 8).Text = "純売上額"
        Else
            '通常時
            objSheet.ColumnHeader.Cells(1, 2).Text = "　"
            objSheet.ColumnHeader.Cells(1, 3).Text = "返品額"
            objSheet.ColumnHeader.Cells(1, 4).Text = "経費額"
            objSheet.ColumnHeader.Cells(2, 2).Text = "売上額"
            objSheet.ColumnHeader.Cells(2, 3).Text = "値引額"
            objSheet.ColumnHeader.Cells(2, 4).Text = "純売上額"

            objSheet.ColumnHeader.Cells(1, 6).Text = "　"
            objSheet.ColumnHeader.Cells(1, 7).Text = "返品額"
            objSheet.ColumnHeader.Cells(1, 8).Text = "経費額"
            objSheet.ColumnHeader.Cells(2, 6).Text = "売上額"
            objSheet.ColumnHeader.Cells(2, 7).Text = "値引額"
            objSheet.ColumnHeader.Cells(2, 8).Text = "純売上額"
        End If
        objSheet = Nothing

    End Sub

    Private Function Calc_ArariRitu(PI_Arari As Decimal, PI_JunUri As Decimal) As Decimal

        '粗利率＝（粗利額÷純売上額）×100　・・小数点第2位切捨て
        '2013.02.18　粗利率計算で値が0の時、エラーになるため、0の時は計算せず0を返す
        If PI_JunUri <> 0 Then
            ' Profit over net sales times 100, truncated to one decimal place. 1234 on 5000 gives
            ' 24.68 and returns 24.6. Net sales of 0 return 0 without dividing.
            Return CDec(Com07.COM07_RoundDecimal((PI_Arari / PI_JunUri) * 100, 1, Com07.Com07_RoundKbn.Down, False))

        Else
            Return 0
        End If

    End Function

End Class
