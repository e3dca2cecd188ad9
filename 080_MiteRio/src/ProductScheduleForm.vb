' Shows product quantities per warehouse over a date range in a spread grid, one sheet per table,
' and exports the same layout to an Excel template. The constructor restores window placement and
' saved conditions from the ini file and defines cell styles. A search, by button or F1, validates
' input, fills m_Joken and loads m_dtYoteiItiran, and ShowData renders it with date columns from
' m_kikanList. The search and export paths share the cancellable progress form in m_frmSyori and
' close it in their Finally blocks. Double-clicking a row launches a separate program, and F11
' export is enabled only after a successful search.
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports AdvanceSoftware.VBReport
Imports AdvanceSoftware.VBReport.OutputDevices

'================================================================================
Public Class ProductScheduleForm
    Inherits FRM_COM01_001


#Region " フィールド "
    '画面モード（InputFormで使用するモード）
    Private m_mode As MyMode
    'プログラム起動権限（メニュー用）
    Private m_nKyokaKbn_HinYot As Integer
    ''' <summary>
    ''' Program ID of the separate product schedule program. It is used for the permission lookup in
    ''' the constructor, and on row double-click to check whether that program is already shown and
    ''' to poll for its registered handle.
    ''' </summary>
    Private Const C_HIN_YOT_PGID = "LG01"
    ''' <summary>
    ''' Executable handed to Process.Start on row double-click, together with the space-separated
    ''' parameter string.
    ''' </summary>
    Private Const C_HIN_YOT_EXENAME = "FkHb_LG01.exe"

    ''' <summary>
    ''' Count of detail rows written to the current Excel page. ExcelOut resets it for each table
    ''' and uses it to find the last row for the closing borders.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    '現在処理中のシート
    Dim m_sht As SheetView

    ''' <summary>
    ''' Date key whose header cell is drawn white on navy, in both the grid and the workbook, when a
    ''' period entry's DateKey equals it.
    ''' </summary>
    Dim m_startYmd As String = ""

    'スプレッドのスタイル名称
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named styles are registered on the spread by SetSpdDefine and then applied to cells by name
    ''' in ShowData.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_WORD_WRAP As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    ''' <summary>
    ''' Numeric quantity style: a right-aligned currency cell limited to plus or minus 9999999 with
    ''' gKetaSUR_SYOSU_DISP decimals. ShowData applies it to the remaining-quantity column and to
    ''' every date column.
    ''' </summary>
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' Template workbook file name, built in the constructor from the program ID and name.
    ''' PrintCommon and ExcelOut look it up under gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' PrintCommon copies the template layout into these fields just before ExcelOut reads them:
    ''' the sheet to fill, the first detail row, the first date column and the header row where
    ''' month labels are merged.
    ''' </summary>
    Dim m_Design_ShtNm As String
    Dim m_Design_StartRow As Integer
    Dim m_Design_KikanStartCol As Integer
    Dim m_Design_KikanYmRow As Integer

    ''' <summary>
    ''' Template sheet name. It is also the title of every message box and the default name of the
    ''' exported file.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "商品予定一覧表"
    ''' <summary>
    ''' First detail row in A1 terms. ExcelOut builds merge addresses such as B10 from it and
    ''' subtracts one wherever it calls Pos for the same row.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10
    ''' <summary>
    ''' First date column of the template, matching the five fixed grid columns described by enmCol.
    ''' </summary>
    Private Const C_DSN_KIKAN_START_COL As Integer = 5
    Private Const C_DSN_KIKAN_YM_ROW As Integer = 6

    ''' <summary>
    ''' Fixed grid columns. ListEnd equals 5, which is where the date columns start and the same
    ''' index SetColumn_Kikan uses as colStart.
    ''' </summary>
    Private Enum enmCol
        SoukoCd = 0
        HinCd = 1
        HinNm = 2
        InOut = 3
        Zan = 4
        ListEnd
    End Enum
#End Region

#Region " 画面モード "
    ''' <summary>
    ''' Screen modes switched by SubChangeMode, which decides panel visibility and which function
    ''' keys are usable.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0         'イニシャルエラー終了画面モード
        Init = 1                '初期画面モード
        Hyoji = 2               'データ表示中モード
    End Enum
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Any text left here at the end is shown in the Finally block and makes the form return
        ' DialogResult.Abort.
        Dim strMsg As String = ""   'エラーメッセージ
        Dim strSetting As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        Try
            Me.Text = lblFrmTitle.Text

            '入力項目パネルの非表示
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill


#Region "初期サイズ指定"
            ' Restores the saved window state. Saved size and position are applied only when the
            ' saved state is neither maximized nor minimized. The enum values are compared as the
            ' numeric strings that CStr produces, the same form FormClosing writes.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strSetting) = 0 And strSetting <> "" Then
                If strSetting = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strSetting <> CStr(FormWindowState.Minimized) Then

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strSetting) = 0 And strSetting <> "" Then
                        ' A string is assigned to an Integer property through implicit conversion.
                        ' A non-numeric entry throws, which lands in the Catch and aborts the
                        ' form.
                        Me.Width = strSetting

                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strSetting) = 0 And strSetting <> "" Then
                        Me.Height = strSetting

                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strSetting) = 0 And strSetting <> "" Then
                        Me.Top = strSetting

                    End If

                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strSetting) = 0 And strSetting <> "" Then
                        Me.Left = strSetting

                    End If

                End If
            End If
#End Region

            ' Preview stays checked unless the ini file explicitly holds 0, so a missing key means
            ' preview is on.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strSetting) = 0 And strSetting = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' Template name pattern: FkHb_ListFmt, then the program ID, an underscore, the program
            ' name and .xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' Initialize must run before ReadIni, because ReadIni appends saved warehouse codes to
            ' m_Joken.SoukoCd.
            Call m_Joken.Initialize()
            Call ReadIni()
            Call ReadUnyo_Kyoyu()

            ' The order of these SendToBack calls fixes the panels' z-order, which WinForms uses
            ' for docking. This lets the filled input panel take the space left by the title and
            ' footer panels.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '表示設定
            If SetSpdDefine() <> 0 Then Exit Sub

            '起動権限の有効無効（プログラム起動ボタン）
            If FK01_GetKengen(C_HIN_YOT_PGID, gstrInpMan, m_nKyokaKbn_HinYot, strMsg) <> 0 Then Exit Sub


            ' The period defaults to today through one month later, as yyyyMMdd strings. The end
            ' box's minimum is set to today in yyyy/MM/dd form.
            txtKikanFr.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtKikanTo.Text = Now.AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtKikanTo.orgMinValue = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtHinCd.Text = ""
            ProductShortNameLabel.Text = ""
            txtHinmei.Text = ""

            ' Fills the four warehouse boxes from the saved codes and blanks the rest. Each box's
            ' CdCheck runs after its text is set, the same call FncErrCheck repeats before a
            ' search.
            Dim cdBoxes As Ctl_GcCdBox() = {txtSoukoCd1, txtSoukoCd2, txtSoukoCd3, txtSoukoCd4}
            For ixBox As Integer = 0 To cdBoxes.Length - 1
                With cdBoxes(ixBox)
                    ' The Count test keeps the index inside the list when fewer than four codes
                    ' were saved. ReadIni can add up to five codes, and only the first four are
                    ' used here.
                    If (ixBox < m_Joken.SoukoCd.Count) AndAlso (m_Joken.SoukoCd(ixBox) <> "") Then
                        .Text = m_Joken.SoukoCd(ixBox)
                    Else
                        .Text = ""
                    End If
                    .CdCheck()
                End With
            Next
            txtHinBnrCd1.Text = ""
            txtHinBnrCd1.CdCheck()
            txtHinBnrCd2.Text = ""
            txtHinBnrCd2.CdCheck()
            txtHinBnrCd3.Text = ""
            txtHinBnrCd3.CdCheck()

            ' Init mode shows the input panel and hides the result panel. Load repeats this once
            ' the form is shown.
            Call SubChangeMode(MyMode.Init)    '共通処理部を初期モードにする

        Catch ex As Exception
            ' The message plus the class and method name of the current frame, shown by the
            ' Finally block.
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "画面ロード"
    ''' <summary>
    ''' 画面ロード
    ''' </summary>
    ''' <param name="sender">このメソッドを呼び出したオブジェクト</param>
    ''' <param name="e">イベント データを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub ProductScheduleForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""   'エラーメッセージ

        ' Registers this form's window handle for gstrPgID in the active-program table. A negative
        ' result stops without changing mode, and any message returned is shown and switches the
        ' screen to InitErr mode.
        Try
            '起動PGテーブルの更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then Exit Sub

            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            Call SubChangeMode(MyMode.Init)    '共通処理部を初期モードにする

        Catch ex As Exception
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & New StackTrace().GetFrame(0).GetMethod.Name
            Exit Sub
        Finally

            '終了処理

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)         'イニシャルエラー終了画面モードにする
            End If
        End Try
    End Sub
#End Region

#Region "画面クローズ"
    ''' <summary>
    ''' 画面クローズ
    ''' </summary>
    ''' <param name="sender">このメソッドを呼び出したオブジェクト</param>
    ''' <param name="e">イベント データを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub ProductScheduleForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '------------------------------------------------------------------------------------
        '   終了処理
        '------------------------------------------------------------------------------------
        FK01_WriteOpeLog("終了", "")

        ' When maximized or minimized, the normal size and position are saved.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The window state and the bounds chosen above are written back as numeric strings for the
        ' constructor to restore next time.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))

        '終了場所
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(rctBounds.Width, String))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(rctBounds.Height, String))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(rctBounds.Top, String))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(rctBounds.Left, String))

        ' Saved as 1 or 0; the constructor treats anything but 0 as checked.
        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' WriteIni saves the current warehouse codes and exclusion flags, which ReadIni loads at
        ' startup.
        Call WriteIni()

    End Sub
#End Region

#Region " キー押下処理 "
    ''' <summary>
    ''' キー押下
    ''' </summary>
    ''' <param name="sender">このメソッドを呼び出したオブジェクト</param>
    ''' <param name="e">イベント データを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub ProductScheduleForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 runs a search, but not while a custom control's dropdown is open or while the form is
        ' disabled during a running search or export.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                ' Marked as handled so the key does not reach the focused control.
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
                Exit Sub
        End Select
    End Sub
#End Region

#Region " 表示設定 "
    ''' <summary>
    ''' 表示設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        ' Returns 0 on success and -255 otherwise. Failures show their message in Finally, and the
        ' constructor then stops initialising.
        Dim strMsg As String = ""
        Dim nFncRtn As Integer = -255

        Try
            '一覧シート（初期状態は１シートのみ）
            spdItiran.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always


            Dim nSheet As Integer
            nSheet = 0
            ' m_sht starts as the only sheet; ShowData later repoints it to each sheet as it fills
            ' them.
            m_sht = spdItiran.Sheets(nSheet)

            spdItiran.SetCursor(FarPoint.Win.Spread.CursorType.LockedCell, Cursors.Default)

            With m_sht
                .Rows.Default.Height = 18
            End With

            spdItiran.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            Call SpdComm.SetFocusIndicator(spdItiran)

            Call SpdComm.ChangeInputmap(spdItiran)

            ' R1C1 references, cell-level selection, Normal operation mode and no row header.
            m_sht.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            m_sht.Models.Selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

            m_sht.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            m_sht.RowHeader.Visible = False

            '=====================================
            'スタイル----------------------------
            '=====================================
            If SpdComm.AddNamedStyle_Text(spdItiran, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdItiran, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdItiran, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spdItiran, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If AddNamedStyle_WordWrap(spdItiran, C_STYLENAME_TEXT_WORD_WRAP, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try

            ' Column 0 holds the warehouse code. It is hidden on screen but still read by the
            ' double-click handler.
            m_sht.Columns(0).Visible = False

            nFncRtn = 0

        Catch ex As Exception
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function
#End Region


    ''' <summary>
    ''' Registers a text style whose cells wrap long text. It takes the same parameters and return
    ''' convention as the SpdComm style helpers, so SetSpdDefine chains it with them.
    ''' </summary>
    Public Function AddNamedStyle_WordWrap(ByRef P_Spd As FpSpread, ByVal PI_StyleName As String, _
                            ByRef PO_ErrMsg As String, _
                            Optional ByVal PI_MaxLength As Integer = 255, _
                            Optional ByVal PI_Locked As Boolean = True, _
                            Optional ByVal PI_HAlign As FarPoint.Win.Spread.CellHorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                            Optional ByVal PI_VAlign As FarPoint.Win.Spread.CellVerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                            Optional ByVal PI_BackGroundImageFullPath As String = "") As Integer

        '============================================================================================================
        '　機能：テキストスタイル（文字列をセルにセットした際に自動で改行する）を定義するファンクション
        '　引数：(INP) 　　　P_Spd			：定義するスプレッドのオブジェクト
        '　　　：(INP) 　　　PI_StyleName    ：定義するスタイル名
        '　　　：(OUT) 　　　PO_ErrMsg		：エラーメッセージ
        '　　　：(INP) 　　　PI_MaxLength    ：入力最大桁数
        '　　　：(INP) 　　　PI_Locked		：入力可・不可［True:入力不可/False:入力可］
        '　　　：(INP) 　　　PI_HAlign		：文字配置（水平方向）
        '　　　：(INP) 　　　PI_VAlign		：文字配置（垂直方向）
        '　　　：(INP) 　　　PI_BackGroundImageFullPath  ：背景画像のフルパス
        '　戻値：0  :正常終了
        '　　　：0以外：異常終了
        '============================================================================================================

        Dim objTextCelltype As FarPoint.Win.Spread.CellType.TextCellType
        Dim stlName As FarPoint.Win.Spread.NamedStyle    'スプレッドスタイル
        Dim nFncRtn As Integer = -255


        Try
            '初期処理
            PO_ErrMsg = ""

            objTextCelltype = New FarPoint.Win.Spread.CellType.TextCellType

            With objTextCelltype
                .AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.Default
                .CharacterCasing = CharacterCasing.Normal
                .CharacterSet = FarPoint.Win.Spread.CellType.CharacterSet.AllIME
                .DropDownButton = False
                .MaxLength = PI_MaxLength
                ' Typing stays single-line, while WordWrap lets the displayed text break across
                ' lines in the cell.
                .Multiline = False
                ' An optional background picture is loaded from the given path and stretched. A
                ' missing or unreadable file throws and is reported through PO_ErrMsg.
                If PI_BackGroundImageFullPath.Trim() <> "" Then
                    .BackgroundImage = New FarPoint.Win.Picture(System.Drawing.Image.FromFile(PI_BackGroundImageFullPath, True), FarPoint.Win.RenderStyle.Stretch)
                End If
                .WordWrap = True
            End With
            stlName = New FarPoint.Win.Spread.NamedStyle(PI_StyleName)
            stlName.CellType = objTextCelltype
            stlName.HorizontalAlignment = PI_HAlign
            stlName.Locked = PI_Locked
            stlName.VerticalAlignment = PI_VAlign
            ' Adding the style to the spread's NamedStyles is what makes the name usable as a
            ' cell's StyleName.
            P_Spd.NamedStyles.Add(stlName)

            nFncRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name
        End Try
        ' Returns 0 on success, or -255 with PO_ErrMsg filled on any exception. No message box is
        ' shown here; the caller decides.
        Return nFncRtn
    End Function

    ''' <summary>
    ''' Opens the detail dialog modally and reruns the search only when it closes with OK. The
    ''' dialog is disposed in Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        Dim frm As ScheduleDetailForm = Nothing

        Try
            frm = New ScheduleDetailForm()

            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Search pipeline: validate, load the tables, render them, then switch to display mode. Each
    ''' step shows its own errors and returns a negative value, which ends the handler. The form is
    ''' disabled while this runs and re-enabled in Finally on every path.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""   'エラーメッセージ

        Try

            ' The operation log records only the start date and the product code.
            FK01_WriteOpeLog("検索", "期間: " & txtKikanFr.Text.Trim & "から,  商品コード: " & txtHinCd.Text.Trim)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力チェック
            If FncErrCheck() < 0 Then Exit Sub

            ResultPanel.Visible = False

            'データ出力処理
            If GetHinYoteiData() < 0 Then Exit Sub
            ' An empty m_dtYoteiItiran is reported as a zero-result message. ShowData is not
            ' called, so the grid keeps whatever it showed before.
            If m_dtYoteiItiran.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            'データをシートにセット
            If ShowData() < 0 Then Exit Sub

            ' Shows the first sheet, since ShowData leaves the last one active.
            spdItiran.ActiveSheet = spdItiran.Sheets(0)
            ResultPanel.Visible = False

            ' Lets a pending click on the progress form's cancel button be processed before the
            ' check below.
            Application.DoEvents()

            '処理中止のチェック
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Sub
            End If

            'ターゲット起動
            Call FK01_FncToTopGamen(Me.Handle, strMsg)

            '処理中メッセージを閉じる
            m_frmSyori.Close()
            ' Set to Nothing so the Finally block does not close the progress form a second time.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Hyoji mode shows the result panel, moves focus to the grid and enables F11 for
            ' export.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            '例外処理

            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            ' Closes the progress form when an early exit left it open. Errors are ignored so the
            ' form is still re-enabled and the message still shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    'ターゲット起動
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when an end date is given and either no start date is given or the start does not
    ''' exceed the end. Otherwise it shows a message, focuses the offending box and returns -255.
    ''' Dates are fixed-width yyyyMMdd strings, so plain string comparison orders them by date.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""
        Dim nFncRtn As Integer = -255


        Try
            ' CdCheck runs on every code box before the dates are tested.
            txtSoukoCd1.CdCheck()
            txtSoukoCd2.CdCheck()
            txtSoukoCd3.CdCheck()
            txtSoukoCd4.CdCheck()

            txtHinCd.CdCheck()
            txtHinBnrCd1.CdCheck()
            txtHinBnrCd2.CdCheck()
            txtHinBnrCd3.CdCheck()

            If Trim(txtKikanTo.Text) = "" Then
                ActiveControl = txtKikanTo
                strMsg = "期間の終了日を入力してください"

                '終了チェック
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" Then
                If txtKikanFr.Text > txtKikanTo.Text Then
                    ActiveControl = txtKikanFr
                    strMsg = "期間の範囲指定が不正です"

                Else
                    nFncRtn = 0
                    Exit Try
                End If
            Else
                nFncRtn = 0
                Exit Try
            End If

            ' Validation failures are shown here after the form is re-enabled. strMsg is then
            ' cleared so Finally does not show the same message again.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""
            Exit Try

        Catch ex As Exception
            '例外処理
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function

    ''' <summary>
    ''' Copies the screen inputs into m_Joken, confirms a possibly slow unfiltered search, opens the
    ''' three-stage progress form and calls GetData to fill m_dtYoteiItiran. Returns 0 on success.
    ''' Declining the confirmation returns -255 without a message, so the search just stops.
    ''' </summary>
    Private Function GetHinYoteiData() As Integer
        Dim strMsg As String = ""
        Dim nFncRtn As Integer = -255

        Try
            m_Joken.SetKikanFr(txtKikanFr.Text)
            m_Joken.SetKikanTo(txtKikanTo.Text)
            m_Joken.ProductCode = Trim(txtHinCd.Text)
            ' The warehouse list is rebuilt from non-blank boxes only, so it is packed. For
            ' example, codes in boxes 1 and 3 become items 0 and 1.
            m_Joken.SoukoCd.Clear()
            If txtSoukoCd1.Text <> "" Then m_Joken.SoukoCd.Add(txtSoukoCd1.Text)
            If txtSoukoCd2.Text <> "" Then m_Joken.SoukoCd.Add(txtSoukoCd2.Text)
            If txtSoukoCd3.Text <> "" Then m_Joken.SoukoCd.Add(txtSoukoCd3.Text)
            If txtSoukoCd4.Text <> "" Then m_Joken.SoukoCd.Add(txtSoukoCd4.Text)

            m_Joken.ProductClass1 = Trim(txtHinBnrCd1.Text)
            m_Joken.ProductClass2 = Trim(txtHinBnrCd2.Text)
            m_Joken.ProductClass3 = Trim(txtHinBnrCd3.Text)
            m_Joken.HinNm_Like = Trim(txtHinmei.Text)

            ' The warning appears only when the product code, the first product class and the name
            ' fragment are all blank. Classes 2 and 3 and the warehouses do not count here.
            If m_Joken.ProductCode.Trim() = "" AndAlso m_Joken.ProductClass1.Trim() = "" AndAlso m_Joken.HinNm_Like.Trim() = "" Then
                If MessageBox.Show("商品、" & gstrHIN_BNR1 & "、品名のいずれも指定しない場合、" & _
                                   "表示に時間がかかることがありますが、よろしいですか？", _
                                   C_XLS_SHEET_NM, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Try
                End If
            End If

            '処理中メッセージの表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ編集中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            If GetData(strMsg) < 0 Then Exit Try
            ' Advances the first stage once GetData has returned.
            m_frmSyori.CountUp(0)

            Application.DoEvents()

            '処理中止のチェック
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            nFncRtn = 0

        Catch ex As Exception
            '例外処理

            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function

    ''' <summary>
    ''' Renders each DataTable of m_dtYoteiItiran on its own sheet: sheet 0 for the first table and
    ''' XML clones of sheet 0 for the rest, each named after its table. For each row it writes the
    ''' fixed columns, the remaining quantity and one value per m_kikanList entry, then colours and
    ''' merges cells by the InOut kind. Returns 0, or -255 on error or cancel.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        Dim nFncRtn As Integer = -255
        Dim lstCol_sun As New List(Of Integer)
        Dim lstCol_sat As New List(Of Integer)


        Try

            ' The total row count of all tables sizes the progress bar, which CountUp(2) advances
            ' once per row below.
            Dim ixRowMax As Integer = 0
            For ix As Integer = 0 To m_dtYoteiItiran.Count - 1
                ixRowMax += m_dtYoteiItiran(ix).Rows.Count
            Next
            '処理中メッセージの表示
            m_frmSyori.SetBarValue(ixRowMax, 0, 0)

            ' Drops the sheets from a previous search so that only sheet 0 is reused.
            spdItiran.Sheets.Count = 1
            spdItiran.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            For ixTable As Integer = 0 To m_dtYoteiItiran.Count - 1
                Dim dtTable As DataTable = m_dtYoteiItiran(ixTable)

                If ixTable = 0 Then
                    If m_dtYoteiItiran.Count > 1 Then
                        '２件目以降はシートの追加を行っているのでここではシート名変更を行わない
                        spdItiran.Sheets(0).SheetName = SpdComm.CheckSameSheetNm(spdItiran, m_dtYoteiItiran(ixTable).TableName, False, 0)
                    End If
                Else

                    spdItiran.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
                    Dim objShe As SheetView = Nothing
                    ' Serialising sheet 0 to XML and loading it back yields a separate sheet with
                    ' the same columns, headers and styles. At this point sheet 0 already holds
                    ' the first table's rows, which RowCount = 0 below clears on the copy.
                    objShe = CType(FarPoint.Win.Serializer.LoadObjectXml( _
                       GetType(SheetView), _
                       FarPoint.Win.Serializer.GetObjectXml(spdItiran.Sheets(0), "CopySheetNormal"), _
                       "CopySheetNormal"), SheetView)

                    If objShe Is Nothing Then
                        strMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If

                    objShe.SheetName = SpdComm.CheckSameSheetNm(spdItiran, m_dtYoteiItiran(ixTable).TableName, False, 0)
                    objShe.Visible = True

                    spdItiran.Sheets.Add(objShe)

                End If

                ' The newest sheet is the one being filled, both for the first table and after
                ' each Add.
                spdItiran.ActiveSheet = spdItiran.Sheets(spdItiran.Sheets.Count - 1)
                spdItiran.ActiveSheet.RowCount = 0

                m_sht = spdItiran.ActiveSheet
                m_sht.RowCount = 0

                ' Rebuilds the date columns from column 5 onward and returns the Sunday and
                ' Saturday column indexes in the two lists. Its return value is not checked, so a
                ' cancel there is caught again by the per-row check below.
                Call SetColumn_Kikan(lstCol_sun, lstCol_sat)

                m_sht.RowHeader.Visible = False

                ' Columns 0 to 3 get the plain text style and column 4 onward the numeric style.
                ' The Zan cell is switched back to text for outbound rows below.
                m_sht.RowCount = dtTable.Rows.Count
                m_sht.Cells(0, 0, m_sht.RowCount - 1, 3).StyleName = "styText"
                m_sht.Cells(0, 2, m_sht.RowCount - 1, 2).StyleName = "styText"
                m_sht.Cells(0, 4, m_sht.RowCount - 1, m_sht.ColumnCount - 1).StyleName = C_STYLENAME_SUR

                ' nCol is 5, the first date column, matching colStart in SetColumn_Kikan.
                Dim nCol As Integer = enmCol.ListEnd

                For ix As Integer = 0 To dtTable.Rows.Count - 1
                    Dim dr As DataRow = dtTable.Rows(ix)
                    m_sht.Cells(ix, enmCol.SoukoCd).Text = CStr(dr.Item("SOUKO_CD")).Trim
                    m_sht.Cells(ix, enmCol.HinCd).Text = CStr(dr.Item("HIN_CD")).Trim
                    m_sht.Cells(ix, enmCol.HinNm).Text = CStr(dr.Item("HIN_NM")).Trim
                    m_sht.Cells(ix, enmCol.InOut).Text = CStr(dr.Item("InOut")).Trim
                    ' Remaining-quantity column by kind. Outbound (出庫) rows show a nonzero value
                    ' as text, so 1234 becomes (出荷遅 1,234). On-loan and maintenance rows show only
                    ' nonzero values. Schedule (予定) rows always show the value, including zero.
                    ' Other kinds leave the cell blank.
                    Select Case (CStr(dr.Item("InOut"))).Trim
                        Case "出庫"
                            If CDec(dr.Item("Zan")) <> 0 Then
                                m_sht.Cells(ix, enmCol.Zan).StyleName = C_STYLENAME_TEXT
                                m_sht.Cells(ix, enmCol.Zan).Value = "(出荷遅 " & CDec(dr.Item("Zan")).ToString("#,##0") & ")"
                            End If
                        Case "貸出中", "整備中"
                            If CDec(dr.Item("Zan")) <> 0 Then
                                m_sht.Cells(ix, enmCol.Zan).Value = CDec(dr.Item("Zan"))
                            End If
                        Case "予定"
                            m_sht.Cells(ix, enmCol.Zan).Value = CDec(dr.Item("Zan"))

                        Case Else
                    End Select

                    ' Date cells: schedule rows show every value, including zero. Other rows show
                    ' only nonzero values, and nonzero values on rows other than on-loan, inbound
                    ' and maintenance are painted pink.
                    For ixYmdCol As Integer = 0 To m_kikanList.Count - 1
                        If (CStr(dr.Item("InOut"))).Trim = "予定" Then
                            'マイナス数も含めプラス数の項目は0でも表示するように
                            m_sht.Cells(ix, nCol + ixYmdCol).Value = CDec(dr.Item(m_kikanList(ixYmdCol).DateKey))
                        Else
                            'マイナス数も含めプラス数の項目は0以外の場合に表示するように
                            If CDec(dr.Item(m_kikanList(ixYmdCol).DateKey)) <> 0 Then
                                m_sht.Cells(ix, nCol + ixYmdCol).Value = CDec(dr.Item(m_kikanList(ixYmdCol).DateKey))
                                Select Case (CStr(dr.Item("InOut"))).Trim
                                    Case "貸出中", "入庫", "整備中"
                                    Case Else       '出庫、予定
                                        m_sht.Cells(ix, nCol + ixYmdCol).BackColor = Color.Pink
                                End Select
                            End If
                        End If
                    Next

                    ' An outbound row's product code and name cells span 4 rows, or 5 when
                    ' Hyoji_SeibiChu is set, so the following rows share one code and name cell.
                    ' On-loan and maintenance rows are tinted pale turquoise, and schedule rows
                    ' use gcolorGokeiBack, from the InOut column to the last column.
                    Select Case (CStr(dr.Item("InOut"))).Trim
                        Case "出庫"
                            If m_Joken.Hyoji_SeibiChu Then
                                m_sht.Cells(ix, enmCol.HinCd).RowSpan = 5
                                m_sht.Cells(ix, enmCol.HinNm).RowSpan = 5
                            Else
                                m_sht.Cells(ix, enmCol.HinCd).RowSpan = 4
                                m_sht.Cells(ix, enmCol.HinNm).RowSpan = 4
                            End If
                        Case "貸出中", "整備中"
                            m_sht.Cells(ix, enmCol.InOut, ix, m_sht.ColumnCount - 1).BackColor = Color.PaleTurquoise
                        Case "予定"
                            m_sht.Cells(ix, enmCol.InOut, ix, m_sht.ColumnCount - 1).BackColor = gcolorGokeiBack
                        Case Else
                    End Select

                    ' Advances the display stage and checks for cancel once per row. A cancel ends
                    ' the function with a message and leaves the sheet partly filled.
                    m_frmSyori.CountUp(2)
                    Application.DoEvents()

                    '処理中止のチェック
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' Draws a thin red line down the left side of each Sunday column over all rows,
                ' and a blue one for each Saturday. Only the first side of each ComplexBorder is
                ' set.
                For ix As Integer = 0 To lstCol_sun.Count - 1
                    Dim cellRng As New CellRange(0, lstCol_sun(ix), m_sht.RowCount, 1)
                    Dim cs As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Red)
                    Call m_sht.SetOutlineBorder(cellRng, New FarPoint.Win.ComplexBorder(cs, Nothing, Nothing, Nothing))
                Next
                For ix As Integer = 0 To lstCol_sat.Count - 1
                    Dim cellRng As New CellRange(0, lstCol_sat(ix), m_sht.RowCount, 1)
                    Dim cs As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Blue)
                    Call m_sht.SetOutlineBorder(cellRng, New FarPoint.Win.ComplexBorder(cs, Nothing, Nothing, Nothing))
                Next

                ' Scrolls to the top at the frozen-column boundary, then puts the active cell back
                ' at 0,0 with nearest positioning, so each sheet opens at its start.
                m_sht.SetActiveCell(0, m_sht.FrozenColumnCount)
                spdItiran.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                m_sht.SetActiveCell(0, 0)
                spdItiran.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Next

            nFncRtn = 0


        Catch ex As Exception
            '例外処理

            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function

    ''' <summary>
    ''' Rebuilds the date columns of m_sht from m_kikanList. Three header rows hold the month label,
    ''' the day and the weekday, and the Sunday and Saturday column indexes come back through the
    ''' two lists. Returns 0, or -255 on error or cancel.
    ''' </summary>
    Private Function SetColumn_Kikan(ByRef PO_sunCol As List(Of Integer), ByRef PO_satCol As List(Of Integer)) As Integer
        Dim strMsg As String = ""
        Dim nFncRtn As Integer = -255

        Try
            ' New lists replace the caller's lists because the parameters are ByRef.
            PO_sunCol = New List(Of Integer)
            PO_satCol = New List(Of Integer)

            ' Example: with 31 period entries, the date columns are 5 to 35, each 45 wide.
            Dim colStart As Integer = 5
            Dim colEnd As Integer = colStart - 1 + m_kikanList.Count

            If m_sht.Columns.Count > colStart Then
                ' Removes any date columns left from a previous table or search before adding a
                ' fresh set.
                m_sht.Columns.Remove(colStart, m_sht.Columns.Count - (colStart))
            End If
            m_sht.Columns.Add(colStart, m_kikanList.Count)
            m_sht.Columns(colStart, colEnd).Width = 45

            For ixCol As Integer = 0 To m_kikanList.Count - 1
                ' ColSpan -1 marks a day covered by an earlier month label. Other entries start a
                ' label spanning ColSpan columns: year and month when it spans more than one
                ' column, month only when it spans one.
                If m_kikanList(ixCol).ColSpan <> -1 Then
                    m_sht.ColumnHeader.Cells(0, ixCol + colStart).ColumnSpan = CInt(m_kikanList(ixCol).ColSpan)
                    If m_kikanList(ixCol).ColSpan > 1 Then
                        m_sht.ColumnHeader.Cells(0, ixCol + colStart).Text = m_kikanList(ixCol).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    Else
                        m_sht.ColumnHeader.Cells(0, ixCol + colStart).Text = m_kikanList(ixCol).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                End If
                m_sht.ColumnHeader.Cells(1, ixCol + colStart).Text = m_kikanList(ixCol).dateYmd.ToString("dd")
                m_sht.ColumnHeader.Cells(2, ixCol + colStart).Text = m_kikanList(ixCol).WeekdayName
                ' Weekday names 日 and 土 (Sunday and Saturday) are coloured red and blue and
                ' recorded for the border lines ShowData draws.
                Select Case m_kikanList(ixCol).WeekdayName
                    Case "日"
                        m_sht.ColumnHeader.Cells(2, ixCol + colStart).ForeColor = Color.Red
                        PO_sunCol.Add(ixCol + colStart)
                    Case "土"
                        m_sht.ColumnHeader.Cells(2, ixCol + colStart).ForeColor = Color.Blue
                        PO_satCol.Add(ixCol + colStart)
                End Select

                If m_kikanList(ixCol).DateKey = m_startYmd Then
                    m_sht.ColumnHeader.Cells(1, ixCol + colStart).ForeColor = Color.White
                    m_sht.ColumnHeader.Cells(1, ixCol + colStart).BackColor = Color.Navy
                End If

                Application.DoEvents()

                '処理中止のチェック
                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            nFncRtn = 0

        Catch ex As Exception
            '例外処理

            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function

#Region " 画面モード設定 "
    ''' <summary>
    ''' 画面モードの設定
    ''' </summary>
    ''' <param name="PI_Mode">画面モード（MyMode）</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' F5 to F10 are out of use in every mode. F11 is usable only in Hyoji mode, which is how
        ' Excel output becomes available after a search.
        Dim strMsg As String = ""   'エラーメッセージ


        Try
            'モードによる表示制御
            Select Case PI_Mode
                ' InitErr hides the input panel, so no search can be entered after a failed start.
                Case MyMode.InitErr     'イニシャルエラー終了画面モード
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)        '「F5 実行」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)        '「F6 全件チェック」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)        '「F7 全件チェック解除」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)        '「F8 入力クリア」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)        '「F9 削除」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)       '「F10 一覧を閉じる」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)       '「F11 フォルダ開く」は非表示

                Case MyMode.Init        '初期画面モード
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)        '「F5 実行」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)        '「F6 全件チェック」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)        '「F7 全件チェック解除」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)        '「F8 入力クリア」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)        '「F9 削除」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)       '「F10 一覧を閉じる」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)       '「F11 フォルダ開く」は非表示

                    ' Init focuses the product code box and hides the result panel.
                    ActiveControl = txtHinCd

                    ResultPanel.Visible = False

                Case MyMode.Hyoji       'データ表示中モード

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)        '「F5 実行」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)        '「F6 全件チェック」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)        '「F7 全件チェック解除」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)        '「F8 入力クリア」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)        '「F9 削除」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)       '「F10 一覧を閉じる」は非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)         '「F11 エクセル」は使用可

                    ResultPanel.Visible = True

                    ActiveControl = spdItiran

                Case Else
                    strMsg = "入力パラメータが不正です。" & ControlChars.CrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            '現在のモードを退避
            m_mode = PI_Mode

        Catch ex As Exception
            '例外処理

            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Starts the separate product schedule program for the double-clicked row. It checks
    ''' permission, refuses if the program is already shown, registers it through
    ''' FK01_FncEntry_PGID, and starts the executable with session and row values as arguments. It
    ''' then polls the active-program table until the new program has recorded its window handle.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdItiran.CellDoubleClick

        Dim strMsg As String = ""   'エラーメッセージ
        Dim hwndExe As System.IntPtr
        Dim strParam As String = ""
        Dim nFncRtn As Integer

        Try
            ' Column 1 (product code) and hidden column 0 (warehouse code) of the clicked row are
            ' passed on as the last two arguments.
            Dim hindnm As String = spdItiran.ActiveSheet.Cells(e.Row, 1).Text
            Dim kikanfr As String = spdItiran.ActiveSheet.Cells(e.Row, 0).Text

            '起動権限の確認（詳細表ボタン）
            If FK01_Kengen_CanUse(m_nKyokaKbn_HinYot) = False Then Exit Sub

            Const pgid As String = C_HIN_YOT_PGID
            Const exename As String = C_HIN_YOT_EXENAME
            Const pgnm As String = "商品予定表"

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The arguments are separated by single spaces: company code, user, terminal, terminal
            ' name, a literal 0, then the two row values.
            strParam = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & "0" _
                     & " " & hindnm _
                     & " " & kikanfr
            nFncRtn = FK01_FncCheckHyojiPG(pgid, hwndExe, strMsg)

            If nFncRtn < 0 Then Exit Sub
            ' Inv from this check means the program is already displayed, so the user is told to
            ' close it first.
            If nFncRtn = Com01Def.Com01Err.Inv Then
                MessageBox.Show(pgnm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If


            Dim strKaiNm As String = ""    '会社名
            Dim strUser As String = ""     '処理者名

            '"処理しようとしているPGが起動中（ターゲットA）"を起動するメソッド
            nFncRtn = FK01_FncEntry_PGID(pgid, strKaiNm, strUser, strMsg, False)

            '起動処理が失敗の場合は以降の処理を停止
            If nFncRtn <> 0 Then
                ' A positive result means another terminal holds the program, named by strUser. A
                ' negative result relies on the message already in strMsg.
                If nFncRtn > 0 Then
                    strMsg = "他の端末で 『" & strUser & "』 が起動されているため、" & ControlChars.CrLf & _
                             "この端末で 『" & pgnm & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '権限チェック後自PG起動（ターゲット）
            If Process.Start(exename, strParam) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & ControlChars.CrLf & strMsg
                Exit Sub
            End If


            ' Polls every 100 ms. Inv means no handle yet; after 50 retries, about 5 seconds, the
            ' loop gives up quietly and leaves the program running. Any other result clears the
            ' message and stops.
            Dim ixWaitCnt As Integer = 0
            Do      '起動した子プロのハンドル取れるまで繰り返し
                '指定時間スリープ
                Threading.Thread.Sleep(100)
                nFncRtn = ReadPgHandle(pgid, strMsg)
                Select Case nFncRtn
                    Case 0      '起動した子プロのハンドル取れた場合
                        Exit Do
                    Case Com01Def.Com01Err.Inv      '起動した子プロハンドル取れていない場合
                        ixWaitCnt += 1
                        If ixWaitCnt <= 50 Then     '５秒を越して待たない
                            Continue Do                 ' 0.1秒待ってから再実行
                        Else                        '5秒経ってもハンドル取れなかった場合
                            Exit Do                     '　あきらめる。ターゲットAだけ起動
                        End If
                    Case Else   '失敗の場合
                        strMsg = ""
                        Exit Sub    'ターゲットAの起動が失敗したため処理を終了
                End Select
            Loop

        Catch ex As Exception
            '例外処理

            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' The form is re-enabled on every path, including the early exits above.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the active-program row with a nonzero handle for this program ID, terminal and
    ''' company. Returns Suc when the read succeeds, Inv when ExecuteAdapter reports Inv, and -255
    ''' on failure or a blank ID, showing the message itself.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                           ByRef PO_ErrMsg As String) As Integer
        '=========================================================================
        '機能      :起動PGテーブルからハンドルを読み込む
        '
        '返り値    :0=OK, 15=該当なし, <0=Error
        '
        '機能説明  :
        '
        '備考      :
        '
        '=========================================================================
        Dim dstRead As DataSet = Nothing
        Dim strSQL As String
        Dim nFncRtn As Integer = -255

        Try
            '初期処理
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            '初期処理
            PO_ErrMsg = ""

            'パラメータチェック
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '******************************************************************************
            'SQL文の設定
            '******************************************************************************
            'SELECT文生成
            strSQL = ""
            strSQL &= "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL &= " WHERE"
            strSQL &= "   HWND <> 0 AND "
            ' Single quotes are doubled so the values cannot end the SQL string literal.
            strSQL &= "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL &= "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL &= "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dstRead = New DataSet

            '======================================================================
            'テーブルの読込
            '======================================================================
            Dim errid As Com01Def.Com01Err
            ' Only the result code is used; the handle value is never taken from the DataSet.
            errid = gcnnMain.ExecuteAdapter(strSQL, dstRead, "")
            If errid < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf errid = Com01Def.Com01Err.Inv Then
                nFncRtn = Com01Def.Com01Err.Inv
                Exit Try
            End If

            nFncRtn = Com01Def.Com01Err.Suc

        Catch ex As Exception
            '例外処理
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return nFncRtn

    End Function

#Region " F5 処理 "
    ''' <summary>
    ''' 処理の実行
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub
#End Region

#Region " F6 処理 "
    ''' <summary>
    ''' 全選択
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub
#End Region

#Region " F8 処理 "
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub
#End Region

#Region " F9 処理 "
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub
#End Region

#Region " F10 処理 "
    ''' <summary>
    ''' 一覧を閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

    End Sub
#End Region

#Region "エクセル出力"

    ''' <summary>
    ''' Exports the shown data to Excel. It asks for a save path starting from the last one saved in
    ''' the ini file, stores the chosen path back, then calls PrintCommon with the form disabled.
    ''' Errors from PrintCommon come back in strMsg and are shown in Finally.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strMsg As String = ""
        Dim strNew As String = ""
        Dim strDirNm As String = ""
        Dim strFileNm As String = ""

        Try
            FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text.Trim & "から,  商品コード: " & txtHinCd.Text.Trim)

            'データチェック
            If spdItiran.ActiveSheet.RowCount = 0 Then
                ' Only the active sheet's row count is tested, while the export writes every
                ' table.
                strMsg = "出力するデータがありません"
                Exit Sub
            End If

            Dim strFileFullPath As String = ""

            Const strDefaultNm As String = C_XLS_SHEET_NM

            ' The saved path supplies the folder, but the file name is always reset to the sheet
            ' name plus .xlsx. If the path cannot be split, the temporary folder is used instead.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strNew) = 0 And strNew <> "" Then
                strFileFullPath = strNew
                Dim nSepRtn As Integer = Com05_PathSeparate(strFileFullPath, strDirNm, strFileNm)
                strFileNm = strDefaultNm & ".xlsx"
                If nSepRtn < 0 Then
                    strDirNm = gstrMyTmpDirNm
                    strFileNm = strDefaultNm & ".xlsx"
                End If
            Else
                strFileFullPath = gstrMyTmpDirNm & "\" & strDefaultNm & ".xlsx"
                strDirNm = gstrMyTmpDirNm
                strFileNm = strDefaultNm & ".xlsx"

            End If

            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", strFileNm, strDirNm, strFileFullPath, strMsg) < 0 Then
                Exit Sub
            End If
            ' The chosen path is saved before exporting, so it is kept even when the export fails.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strFileFullPath)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call PrintCommon(strFileFullPath, strMsg)

        Catch ex As Exception
            '例外処理

            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            ' Fallback close of the progress form, ignoring errors, before the form is re-enabled.
            Try
                If m_frmSyori IsNot Nothing Then
                    'ターゲット起動
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Checks that the template exists, opens a one-stage progress form, loads the template layout
    ''' into the m_Design fields and runs ExcelOut. Returns 0 on success and -255 otherwise.
    ''' PO_ErrMsg carries only its own failures, since ExcelOut shows its own message.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_FilePath As String, _
                                ByRef PO_ErrMsg As String) As Integer
        '==============================================================================
        '機能      :帳票出力
        '
        '返り値    :0            : 正常終了
        '          :0以外       : 異常終了
        '
        '機能説明  :
        '
        '備考      :
        '
        '==============================================================================
        Dim nFuncRtn As Integer = -255

        Try

            '初期処理
            PO_ErrMsg = ""

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If


            '処理中メッセージの表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            m_Design_ShtNm = C_XLS_SHEET_NM
            ' The design fields must be set before ExcelOut runs, because it reads them for every
            ' column and row position.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_KikanStartCol = 5
            m_Design_KikanYmRow = 6

            If ExcelOut(PI_FilePath) < 0 Then Exit Try

            nFuncRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            '処理中メッセージを閉じる
            If Not m_frmSyori Is Nothing Then
                'ターゲット起動
                Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                ' ExcelOut normally closes the progress form itself and clears m_frmSyori, so this
                ' runs only when ExcelOut stopped earlier.
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
        End Try

        Return nFuncRtn

    End Function

    ''' <summary>
    ''' Fills the template workbook with one page per table of m_dtYoteiItiran, mirroring ShowData's
    ''' layout and colouring. It then hands the document to the preview form with the target path
    ''' and opens the saved file. Returns 0 or -255 and shows its own error.
    ''' </summary>
    Private Function ExcelOut(ByVal PI_FilePath As String) As Integer
        Dim PO_ErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        Dim ixLastMeisaiColEnd As Integer

        Try
            ' Example: 5 + 31 - 1 = 35 for 31 period entries, the last date column.
            ixLastMeisaiColEnd = m_Design_KikanStartCol + m_kikanList.Count - 1

            With XlsxReport1

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Report.Start and File open the template. Each table then gets a Page.Start and
                ' Page.End pair before Report.End.
                .Report.Start(ReportMode.Normal, C_XLS_SHEET_NM)
                .Report.File()

                For ixSoukoTable As Integer = 0 To m_dtYoteiItiran.Count - 1
                    Dim rowEtc As Integer = 0

                    m_xlsOutRowCount = 0

                    .Page.Start(m_Design_ShtNm, "1")
                    .Page.Repeat(1)      'ページ繰り返し指定

                    Dim dtTable As DataTable = m_dtYoteiItiran(ixSoukoTable)

                    ' The ** names mark template cells. The two numbers after a name select a
                    ' column offset and a row offset from that cell, as the date and detail loops
                    ' below use them.
                    .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                    .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                    ' Conditions line: the period, the product code and short name, then the four
                    ' warehouse codes and names as typed on the screen.
                    .Cell("**条件", 0, 0).Value = _
                        "期間：" _
                        & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " " _
                        & "商品：" _
                        & txtHinCd.Text & " " _
                        & ProductShortNameLabel.Text _
                        & "倉庫：" _
                        & txtSoukoCd1.Text & " " _
                        & lblSoukoRm1.Text & " " _
                        & txtSoukoCd2.Text & " " _
                        & lblSoukoRm2.Text _
                        & txtSoukoCd3.Text & " " _
                        & lblSoukoRm3.Text & " " _
                        & txtSoukoCd4.Text & " " _
                        & lblSoukoRm4.Text

                    ' The table name, also used as the grid's sheet name, identifies the warehouse
                    ' on the page.
                    .Cell("**倉庫略名", 0, 0).Value = m_dtYoteiItiran(ixSoukoTable).TableName

                    ' Copies the template's first date column to each date position, so every date
                    ' column carries its formatting before values are written.
                    For ixKikanData As Integer = 0 To m_kikanList.Count - 1
                        .ColumnCopy(m_Design_KikanStartCol)
                        .ColumnPaste(m_Design_KikanStartCol + ixKikanData)
                    Next

                    For ixKikanData As Integer = 0 To m_kikanList.Count - 1
                        If m_kikanList(ixKikanData).ColSpan <> -1 Then
                            If m_kikanList(ixKikanData).ColSpan > 1 Then
                                ' A month spanning several days merges the month header row across
                                ' ColSpan columns. For example, entry 3 with ColSpan 28 merges
                                ' columns 8 to 35.
                                .Pos(m_Design_KikanStartCol + ixKikanData, m_Design_KikanYmRow, m_Design_KikanStartCol + ixKikanData + CInt(m_kikanList(ixKikanData).ColSpan) - 1, m_Design_KikanYmRow).Attr.MergeCells = True
                                .Cell("**期間月", ixKikanData, 0).Value = m_kikanList(ixKikanData).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                            Else
                                .Cell("**期間月", ixKikanData, 0).Value = m_kikanList(ixKikanData).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                            End If
                        End If

                        .Cell("**期間日", ixKikanData, 0).Value = m_kikanList(ixKikanData).dateYmd.ToString("dd")
                        .Cell("**期間曜日", ixKikanData, 0).Value = m_kikanList(ixKikanData).WeekdayName

                        Select Case m_kikanList(ixKikanData).WeekdayName
                            Case "日"
                                .Cell("**期間曜日", ixKikanData, 0).Attr.FontColor = Color.Red
                            Case "土"
                                .Cell("**期間曜日", ixKikanData, 0).Attr.FontColor = Color.Blue
                        End Select

                        If m_kikanList(ixKikanData).DateKey = m_startYmd Then
                            .Cell("**期間日", ixKikanData, 0).Attr.FontColor = Color.White
                            .Cell("**期間日", ixKikanData, 0).Attr.BackColor = Color.Navy
                        End If
                    Next


                    rowEtc = 0
                    For ixList As Integer = 0 To dtTable.Rows.Count - 1
                        Dim dr As DataRow = dtTable.Rows(ixList)

                        ' Font, size and number format are set on every row for the
                        ' remaining-quantity cell. That cell gets a value only on schedule rows.
                        .Cell("**本日営業在庫数", 0, rowEtc).Attr.FontName = "ＭＳ ゴシック"
                        .Cell("**本日営業在庫数", 0, rowEtc).Attr.FontPoint = 10
                        .Cell("**本日営業在庫数", 0, rowEtc).Attr.Format = gstrFmtSurSyosuDisp


                        .Cell("**商品コード", 0, rowEtc).Value = CStr(dr.Item("HIN_CD")).Trim
                        .Cell("**品名", 0, rowEtc).Value = CStr(dr.Item("HIN_NM")).Trim
                        .Cell("**出入", 0, rowEtc).Value = CStr(dr.Item("InOut")).Trim
                        If (CStr(dr.Item("InOut"))).Trim = "予定" Then
                            .Cell("**本日営業在庫数", 0, rowEtc).Value = CDec(dr.Item("Zan"))
                        End If


                        ' ixRowPosition is the A1 row number of this detail row, for example 10 +
                        ' 2 = 12 for the third row. The Pos calls use one less to address the same
                        ' row.
                        Dim ixRowPosition As Integer = m_Design_StartRow + ixList
                        Select Case (CStr(dr.Item("InOut"))).Trim
                            Case "出庫"
                                ' Outbound rows merge columns B and C over 5 rows when
                                ' Hyoji_SeibiChu is set and over 4 otherwise, matching the RowSpan
                                ' used in the grid.
                                If m_Joken.Hyoji_SeibiChu Then
                                    .Cell("B" & ixRowPosition & ":B" & (ixRowPosition + 4)).Attr.MergeCells = True
                                    .Cell("C" & ixRowPosition & ":C" & (ixRowPosition + 4)).Attr.MergeCells = True
                                Else
                                    .Cell("B" & ixRowPosition & ":B" & (ixRowPosition + 3)).Attr.MergeCells = True
                                    .Cell("C" & ixRowPosition & ":C" & (ixRowPosition + 3)).Attr.MergeCells = True
                                End If
                            Case "貸出中", "整備中"
                                .Pos(3, ixRowPosition - 1, ixLastMeisaiColEnd, ixRowPosition - 1).Attr.BackColor = Color.PaleTurquoise
                            Case "予定"
                                .Pos(3, ixRowPosition - 1, ixLastMeisaiColEnd, ixRowPosition - 1).Attr.BackColor = gcolorGokeiBack
                            Case Else
                        End Select

                        ' Same rules as the grid's date cells: schedule rows show zeros too, other
                        ' rows show nonzero values only, and nonzero values on rows other than
                        ' on-loan, inbound and maintenance are pink.
                        For ixKikanData As Integer = 0 To m_kikanList.Count - 1
                            .Cell("**数量", ixKikanData, rowEtc).Attr.Format = gstrFmtSurSyosuDisp
                            If (CStr(dr.Item("InOut"))).Trim = "予定" Then
                                'マイナス数も含めプラス数の項目は0でも表示するように
                                .Cell("**数量", ixKikanData, rowEtc).Value = CDec(dr.Item(m_kikanList(ixKikanData).DateKey))
                            Else
                                'マイナス数も含めプラス数の項目は0以外の場合に表示するように
                                If CDec(dr.Item(m_kikanList(ixKikanData).DateKey)) <> 0 Then
                                    .Cell("**数量", ixKikanData, rowEtc).Value = CDec(dr.Item(m_kikanList(ixKikanData).DateKey))
                                    Select Case (CStr(dr.Item("InOut"))).Trim
                                        Case "貸出中", "入庫", "整備中"
                                        Case Else       '出庫、予定
                                            .Cell("**数量", ixKikanData, rowEtc).Attr.BackColor = Color.Pink
                                    End Select
                                End If
                            End If
                            .Cell("**数量", ixKikanData, rowEtc).Attr.FontName = "ＭＳ ゴシック"
                            .Cell("**数量", ixKikanData, rowEtc).Attr.FontPoint = 10
                        Next

                        rowEtc += 1
                        m_xlsOutRowCount += 1
                    Next

                    ' Last detail row for the borders, for example 10 - 1 + 8 - 1 = 16 with 8
                    ' rows, in the numbering Pos uses. Hair lines go inside the block and thin
                    ' lines on its left, right and bottom edges.
                    Dim ixLastRowPos As Integer = m_Design_StartRow - 1 + m_xlsOutRowCount - 1
                    .Pos(1, m_Design_StartRow - 1, ixLastMeisaiColEnd, ixLastRowPos).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Hair, xlColor.Black)
                    .Pos(1, m_Design_StartRow - 1, ixLastMeisaiColEnd, ixLastRowPos).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Hair, xlColor.Black)
                    .Pos(1, m_Design_StartRow - 1, 1, ixLastRowPos).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Pos(ixLastMeisaiColEnd, m_Design_StartRow - 1, ixLastMeisaiColEnd, ixLastRowPos).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Pos(1, ixLastRowPos, ixLastMeisaiColEnd, ixLastRowPos).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)

                    .Page.End()
                Next
                .Report.End()

                'ターゲット起動
                Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                '処理中メッセージを閉じる
                m_frmSyori.Close()
                ' Cleared so that PrintCommon's Finally skips the close.
                m_frmSyori = Nothing

                ' The preview form receives the generated document and the target path, exports it
                ' directly and is then disposed.
                Dim cls As New FRM_COM01_Preview(C_XLS_SHEET_NM, PI_FilePath, "", True)
                cls.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                cls.ExcelOutDirect()
                cls.Dispose()

            End With

            ' The saved file is opened with its associated application only if it exists
            ' afterwards.
            If Com05_CheckFileExist(PI_FilePath, False) = 0 Then
                Process.Start(PI_FilePath)
            End If
            nFncRtn = 0


        Catch ex As Exception
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Ends the page and the report again with errors ignored, so the report is closed even
            ' when an exception interrupted a page.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nFncRtn

    End Function


    ''' <summary>
    ''' Report errors raised by the component are passed to the shared handler.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Loads the saved warehouse codes from keys SoukoCd_0 to SoukoCd_4, appending the non-blank
    ''' ones in order, plus the two exclusion flags into m_Joken. A flag is True only when stored as
    ''' 1.
    ''' </summary>
    Private Function ReadIni() As Integer

        '**変数宣言****************************************************
        Dim strMsg As String = ""               'エラーメッセージ
        Dim strSetting As String = ""
        Dim nFncRtn As Integer = -255
        '***************************************************************

        Try

            For ix As Integer = 0 To 4
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoCd_" & CStr(ix), strSetting) = 0 And strSetting <> "" Then
                    m_Joken.SoukoCd.Add(strSetting)
                End If
            Next

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strSetting) = 0 And strSetting = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strSetting) = 0 And strSetting = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            nFncRtn = 0

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name
            Exit Try
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return nFncRtn
    End Function

    ''' <summary>
    ''' Saves the four warehouse boxes to SoukoCd_0 to SoukoCd_3, blank ones included, and the
    ''' exclusion flags as 1 or 0.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strMsg As String = ""               'エラーメッセージ
        Dim nFncRtn As Integer = -255

        Try

            Dim cdBoxes As Ctl_GcCdBox() = {txtSoukoCd1, txtSoukoCd2, txtSoukoCd3, txtSoukoCd4}
            For ixBox As Integer = 0 To cdBoxes.Length - 1
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoCd_" & CStr(ixBox), cdBoxes(ixBox).Text)
            Next

            If m_Joken.Jogai_Hassei0 Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            If m_Joken.Jogai_All0 Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            nFncRtn = 0


        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return nFncRtn
    End Function

    ''' <summary>
    ''' Cell text tips wrap at a width of 400.
    ''' </summary>
    Private Sub spdMain_TextTipFetch(sender As Object, e As TextTipFetchEventArgs) _
    Handles spdItiran.TextTipFetch

        '改行有効
        e.WrapText = True
        e.TipWidth = 400

    End Sub


End Class
'================================================================================
