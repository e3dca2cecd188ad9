' Shows inspection (検収) data that still needs loss or repair handling, or the repair-sales records
' already made from it, in a grid, and prints or exports the same list. A search copies the inputs
' into the shared m_Joken conditions. GetKensyuItiranData then fills m_ds, and ShowData lays out
' one coloured header row per inspection data number followed by one row per detail. PrintData
' walks m_ds again to fill an Excel design template page by page through XlsxReport1. The
' unprocessed/processed radio choice decides the visible columns, the template sheet, and which
' input program a double-click launches with the row's number. F10 and F11 become usable only
' after a search has shown data.
Option Explicit On

Imports System.IO
Imports System.Data.SqlClient
Imports AdvanceSoftware

Imports MiteRio.Com01Def
Imports MiteRio.CtlDef
Imports FarPoint.Win.Spread

Public Class FRM_LU05_001
    Inherits FRM_COM01_001

#Region "定数・変数"
    ''' <summary>
    ''' Screen states applied by SubChangeMode. InitErr hides the condition panel after a failed
    ''' load. Init shows the panel with every function key off. Hyoji enables F10 and F11 once a
    ''' search has shown data.
    ''' </summary>
    Private Enum MyMode
        InitErr   '入力エラー
        Init      'コントロール初期状態
        Hyoji     '表示
    End Enum

    '未処理シート列ヘッダー
    Private Enum enmCol
        ''' <summary>
        ''' Grid column indices. Header rows and detail rows put different content in the same
        ''' columns: on a detail row TokskRm holds the item code, GenbaNm the item name, and
        ''' KensyuNo the sub-item name spanning two columns. DataNo is hidden and carries the number
        ''' the double-click handler passes to the input program.
        ''' </summary>
        DataNo = 0     '0:滅失表示用検収No.
        TokskCd        '1:得意先コード
        TokskRm        '2:得意先略名
        GenbaNm        '3:現場名
        TanRm          '4:検収担当者
        SeibiUriYmd    '5:整備売上日
        SeibiUriNo     '6:整備売上No.
        Syurui         '7:種類
        KensyuNo       '8:検収No.
        HenkYmd        '9:返却日
        Sur            '10:数量
        Tanka          '11:単価
        GenTanka       '12:原単価
        Bikou          '13:備考
        SirskRm        '14:仕入先略名
        ListEnd        '15:行末ダミー
    End Enum

    ''' <summary>
    ''' Style names registered in SetSpdDefine and assigned per column in ShowData; the names must
    ''' match in both places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    '権限プログラムＩＤ・実行ファイル名
    Private Const C_KENINP_PGID As String = "D53"              '検収入力
    ''' <summary>
    ''' Each program ID pairs with its executable name. The ID is used for the permission lookup,
    ''' the running-program check and the active-program table query. The executable name is joined
    ''' to gstrExeDirNm in the constructor.
    ''' </summary>
    Private Const C_KENINP_EXENAME As String = "FkHb_D53.exe"
    Private Const C_SEUINP_PGID As String = "D57"              '整備・売上入力
    Private Const C_SEUINP_EXENAME As String = "FkHb_D57.exe"

    ''' <summary>
    ''' Template sheet names; PrintCommon picks one from the search mode.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_MI As String = "整備売上確認表_未処理"
    Private Const C_XLS_SHEET_NM_SUMI As String = "整備売上確認表_処理済"

    '明細の設定
    Private Const C_DSN_START_ROW As Integer = 9    '開始行
    ''' <summary>
    ''' Template layout used by PrintData and KaiPage: details start at row 9, each takes one row, a
    ''' page reaches up to row 38, and borders span 12 columns on the unprocessed sheet and 14 on
    ''' the processed one. With these values KaiPage breaks the page once the counter reaches 29,
    ''' because 29 + 9 reaches 38.
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 1         '1明細の行数
    Private Const C_DSN_COLS As Integer = 12        '未処理
    Private Const C_DSN_PAGEROW As Integer = 38     '1ページの最大行
    Private Const C_DSN_COLS_SUMI As Integer = 14   '処理済

    '項目列
    Private Const C_COL_SEIBI_NM_MI As Integer = 6
    ''' <summary>
    ''' Column positions that match the cells PrintData merges for the sub-item name: 6 and 7 on the
    ''' unprocessed sheet, 8 and 9 on the processed sheet.
    ''' </summary>
    Private Const C_COL_SEIBI_NM_SUMI As Integer = 8

    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"          '変換マクロのあるファイル
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"       '変換マクロ名称

    ''' <summary>
    ''' Last mode passed to SubChangeMode, stored even when the mode was not recognised.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Result of the latest search. GetKensyuItiranData disposes and recreates it, ShowData reads
    ''' it, and PrintData reads it again, so printing reflects the last search rather than the
    ''' inputs as currently typed.
    ''' </summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' Permission levels read by FK01_GetKengen in the constructor and tested with
    ''' FK01_Kengen_CanUse before a double-click launches an input program.
    ''' </summary>
    Private m_nKyokaKbn_KenInp As Integer   '検収入力の権限
    Private m_nKyokaKbn_SeuInp As Integer   '整備売上入力の権限

    ''' <summary>
    ''' Full executable paths built in the constructor from gstrExeDirNm and the executable name
    ''' constants.
    ''' </summary>
    Private m_exePath_KenInp As String      '検収入力の実行ファイルパス
    Private m_exePath_SeuInp As String      '整備売上入力の実行ファイルパス

    ''' <summary>
    ''' Condition summary shared by printing and Excel output; each user clears it with Length = 0
    ''' before rebuilding. PrintCommon joins the parts on one line with Append, while SubF11Syori
    ''' puts each part on its own line with AppendLine.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder()
    ''' <summary>
    ''' Detail rows written on the current report page. PrintData adds m_Design_Rows after each
    ''' block, and KaiPage resets it to 0 on a new page.
    ''' </summary>
    Private m_xlsOutRowCount As Integer

    ''' <summary>
    ''' Design template file name, built in the constructor from the program ID and name and looked
    ''' up under gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Layout values copied from the constants by PrintCommon before PrintData runs; KaiPage and
    ''' PrintKeisen read them as well.
    ''' </summary>
    Private m_Design_StartRow As Integer        'Excel 開始行
    Private m_Design_Rows As Integer            'Excel Rows
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer         'Excel 最終行
    Private m_Design_ShtNm As String            'Excel シート名

#End Region

#Region "初期処理"
    ''' <summary>
    ''' Sets up the form, restores the saved window and preview settings, reads permissions and
    ''' executable paths for both input programs, and fills the default search inputs. Any error is
    ''' collected in strErrMsg and shown in Finally, which also sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strTemp As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.pnl1.Visible = False                     '後で表示します
            Me.pnl1.Dock = DockStyle.Fill

            '子コントロールにDropを許可
            InitChildCtrlAllowDrop(Me.Panel1)

            '前回の起動状態で開始(ウィンドウサイズ)----------------------------------------------
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strTemp) = 0) And (strTemp <> "") Then
                ' A saved minimized state restores neither state nor bounds, so the form opens at
                ' its designer size. Any state other than maximized or minimized applies the saved
                ' width, height, top and left, each only when its key reads successfully and is
                ' not empty.
                If (strTemp = CStr(FormWindowState.Maximized)) Then
                    '最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf (strTemp <> CStr(FormWindowState.Minimized)) Then
                    '通常
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTemp) = 0) And (strTemp <> "") Then
                        '幅
                        Me.Width = strTemp
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTemp) = 0) And (strTemp <> "") Then
                        '高さ
                        Me.Height = strTemp
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strTemp) = 0) And (strTemp <> "") Then
                        '上
                        Me.Top = strTemp
                    End If
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTemp) = 0) And (strTemp <> "") Then
                        '左
                        Me.Left = strTemp
                    End If
                End If
            End If
            '-------------------------------------------------------------------------------------

            'Iniファイル
            '印刷プレビュー有無
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strTemp) = 0) And (strTemp = "0") Then
                ' Preview stays on unless the key reads back exactly "0", so a missing or
                ' unreadable key means preview.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' The file is checked for existence under gstrXlsDirNm by PrintCommon before each
            ' print.
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"  'デザインファイル名

            ' m_Joken is initialised before ReadIni and before the combo selection below reads
            ' m_Joken.JigyouCd.
            m_Joken.Initialize()
            '設定読込
            Call ReadIni()

            ' Sets the z-order that docking works from: after these three calls the title panel is
            ' rearmost, then the footer, then pnl1.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid stays hidden until a search has data to show, and then fills the form.
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            'スプレッド設定
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown any message, so strErrMsg stays empty here and
                ' DialogResult is not set to Abort. The permission, path and default-input steps
                ' below are skipped.
                Exit Sub
            End If

            '検収入力の権限取得
            If FK01_GetKengen(C_KENINP_PGID, gstrInpMan, Me.m_nKyokaKbn_KenInp, strErrMsg) <> 0 Then
                ' FK01_GetKengen fills strErrMsg on failure; Finally then shows it and sets
                ' DialogResult to Abort.
                Exit Sub
            End If
            '実行パス取得
            Com05_PathBuild(gstrExeDirNm, C_KENINP_EXENAME, Me.m_exePath_KenInp)

            '整備売上入力の権限取得
            If FK01_GetKengen(C_SEUINP_PGID, gstrInpMan, Me.m_nKyokaKbn_SeuInp, strErrMsg) <> 0 Then
                Exit Sub
            End If
            '実行パス取得
            Com05_PathBuild(gstrExeDirNm, C_SEUINP_EXENAME, Me.m_exePath_SeuInp)

            ' Checking it raises radSeibiUri_Mi_CheckedChanged, which clears and disables the
            ' repair-sales number and date fields; the lines below then reset every other input.
            radSeibiUri_Mi.Checked = True                                           'マスク処理のため先にチェックして初期化しておく
            txtHenkYmdFr.Text = Format(Now, "yyyyMM") & "01"                        '返却日(自)初期値は当月１日
            txtHenkYmdTo.Text = Com06_99toDD(txtHenkYmdFr.Text.Substring(0, 6) & "99")  '返却日(至)初期値は当月末日
            txtKensyuNo.Text = ""
            txtSeibiUriNo.Text = ""
            txtSeibiUriYmdFr.Text = ""
            txtSeibiUriYmdTo.Text = ""
            txtTokskCd.Text = ""
            lblTokskRm.Text = ""
            txtGenbaNm.Text = ""

            ' Fills the business-unit combo, then selects the entry that matches m_Joken.JigyouCd.
            ' GetKensyuItiranData later reads the code back from the selected item's Tag.
            Call FK04_SetCombo_Jigyou(True, strErrMsg, Me.cboJigyou)
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, 0, 0)

        Catch ex As Exception
            ' Every Catch in this form builds its message the same way: the exception text, then
            ' the type and name of the method in frame 0 of a new stack trace, which is the method
            ' running the Catch.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------
    'フォームロード
    '------------------------------------------------------------------------------------------------
    Private Sub FRM_LU05_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A negative result from FK01_UpdateActivePG exits through Finally. If that call filled
        ' strErrMsg, the message is shown and the form drops into InitErr, with the condition
        ' panel hidden and every function key off.
        Dim strErrMsg As String = ""

        Try
            'アクティブPG更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            'ショートカットキーの上書き設定
            SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            'コントロールの初期化
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
#End Region

#Region "終了処理"
    '------------------------------------------------------------------------------------------------
    'フォームクロース時の処理(×ボタン)
    '------------------------------------------------------------------------------------------------
    Private Sub FRM_LU05_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '操作ログ
        FK01_WriteOpeLog("終了", "")

        'ウィンドウサイズ
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        ' When minimized or maximized, the normal size and position are saved. On the next start
        ' they are applied only if the saved state is normal.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        '印刷プレビュー有無
        If chkPreview.Checked Then
            ' Read back by the constructor; only "0" turns preview off there.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '設定書込
        Call WriteIni()
    End Sub

#End Region

    '------------------------------------------------------------------------------------------------
    'KeyDownイベント
    '------------------------------------------------------------------------------------------------
    Private Sub FRM_LU05_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' A key press is left to any open dropdown, so F1 does not start a search while a list is
        ' open.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = True Then
            ' F1 runs the same search as the search button; e.Handled keeps the key from reaching
            ' the active control.
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    Call btnSearch_Click(Nothing, Nothing)
                Case Else

            End Select
        End If
    End Sub
#Region "子コントロールにDropを許可"
    '------------------------------------------------------------------------------------------------
    '子コントロールにDropを許可
    '------------------------------------------------------------------------------------------------
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Walks each given container and recurses into panels and group boxes that have children.
        ' Only Ctl_GcColorText controls whose first side button is visible get AllowDrop on their
        ' dropdown; controls with no side buttons or a hidden first one are left as they are.
        Dim intLoop As Integer
        Dim ctr As Control

        For intLoop = 0 To PI_Container.Length - 1
            For Each ctr In PI_Container(intLoop).Controls
                Select Case True
                    Case TypeOf ctr Is Ctl_GcColorText
                        If DirectCast(ctr, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If DirectCast(ctr, Ctl_GcColorText).SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                'サイドボタンが見えてない場合は、対象外
                            Else
                                DirectCast(ctr, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    Case TypeOf ctr Is Panel, TypeOf ctr Is GroupBox
                        '子コントロールがある場合は、再帰する
                        If ctr.HasChildren Then InitChildCtrlAllowDrop(ctr)
                    Case Else
                End Select
            Next
        Next
    End Sub
#End Region

#Region "スプレッド設定"
    ''' <summary>
    ''' Prepares sheet 0 of the grid and registers the four named styles that ShowData assigns.
    ''' Returns 0 on success and -255 otherwise. Each style helper reports failure with a non-zero
    ''' result and its message in strErrMsg, and Exit Try carries that message to the box in
    ''' Finally.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            Dim rtnSpd As Integer
            '画面項目定義(セル結合範囲定義前に行うこと)
            Me.spdMain.TabStripPlacement = TabStripPlacement.Bottom
            SetFocusIndicator(Me.spdMain)
            ChangeInputmap(Me.spdMain)
            '初期設定
            Me.spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            Me.spdMain.Sheets(0).OperationMode = OperationMode.Normal
            Me.spdMain.Sheets(0).RowHeader.Visible = False

            'セルスタイル
            rtnSpd = AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "")
            If rtnSpd <> 0 Then Exit Try
            rtnSpd = AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "")
            If rtnSpd <> 0 Then Exit Try
            ' Quantity and price styles take their decimal places from gKetaSUR_SYOSU_DISP and
            ' gKetaTANKA_SYOSU_DISP. The quantity range is plus or minus 9,999,999 and both price
            ' styles allow plus or minus 999,999,999.
            rtnSpd = AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
            If rtnSpd <> 0 Then Exit Try
            rtnSpd = AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes)
            If rtnSpd <> 0 Then Exit Try

            '画面表示していない項目を非表示にする
            Me.spdMain.Sheets(0).Columns(enmCol.DataNo).Visible = False

            'Freeze範囲
            With Me.spdMain.Sheets(0)

            End With
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
#End Region

#Region "ボタンイベント"
    '------------------------------------------------------------------------------------------------
    '詳細設定ボタン
    '------------------------------------------------------------------------------------------------
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        ' m_Joken.SyoriType is refreshed from the radio buttons before the dialog opens, so the
        ' shared conditions match the current choice while the dialog is up.
        Dim frm As FRM_LU05_002 = Nothing

        Try
            '処理区分
            m_Joken.SyoriType = If(radSeibiUri_Mi.Checked, enmSeibiUriType.Mi, enmSeibiUriType.Sumi)

            '詳細設定画面
            frm = New FRM_LU05_002
            ' Only OK from the detail dialog reruns the search; any other result leaves the grid
            ' as it was. Finally disposes the dialog either way.
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs a search: it validates, logs, hides the grid, opens a two-step progress form, fetches
    ''' into m_ds and shows the result. Every Exit Sub and Exit Try still passes through Finally.
    ''' Finally closes the progress form and re-enables the form. If a message is pending it shows
    ''' it and returns to Init, so F10 and F11 stay off after a failed or empty search.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Dim strTemp As String = ""

        Try
            ' The form stays disabled for the whole run. FncErrCheck re-enables it before showing
            ' its own message, and Finally re-enables it on every path.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '入力チェック
            If FncErrCheck() < 0 Then Exit Sub


            '操作ログ
            strTemp = ""
            ' Takes the text of whichever radio is checked for the log entry; the entry also
            ' records the return-date range and customer code as typed.
            Select Case True
                Case radSeibiUri_Mi.Checked  '未処理
                    strTemp = radSeibiUri_Mi.Text
                Case radSeibiUri_Sumi.Checked   '処理済
                    strTemp = radSeibiUri_Sumi.Text
            End Select
            FK01_WriteOpeLog("集計", strTemp & ", 返却日: " & txtHenkYmdFr.Text & " ～ " & txtHenkYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            Me.spdMain.Visible = False
            Call SubChangeMode(MyMode.Init)
            ' The progress form is shared by the steps below: GetKensyuItiranData advances it with
            ' CountUp(2), and ShowData resizes it to the row count and advances it with
            ' CountUp(1). Both check its cancel flag.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得
            If GetKensyuItiranData() < 0 Then Exit Sub

            '検収入力データがゼロ件
            If m_DenpyoSu = 0 Then
                ' No inspection groups means nothing to show. The message is left in strErrMsg so
                ' Finally shows it and resets to Init; in processed mode only the first sentence
                ' is used.
                strErrMsg = "集計結果は０件でした。" & vbCrLf
                Select Case m_Joken.SyoriType
                    Case enmSeibiUriType.Mi
                        strErrMsg = strErrMsg & "指定された条件で滅失および整備が必要な検収データはありません。"
                    Case enmSeibiUriType.Sumi

                End Select
                Exit Try
            End If

            ' Guards ShowData against an empty table even when the group count is non-zero.
            If Me.m_ds.Tables(0).Rows.Count <> 0 Then
                'データ表示
                If ShowData() < 0 Then Exit Sub

                'アクティブシート
                Me.spdMain.ActiveSheetIndex = 1
                '表示
                Me.spdMain.Visible = True
                '先頭セルへ
                Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
                ' Column 0 is the hidden DataNo column, so the visible column 1 is made active
                ' first and scrolled to the top-left. Column 0 is then made active again with
                ' nearest positioning, so the view does not move.
                Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
                Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            '前面表示
            FK01_FncToTopGamen(Me.Handle, strErrMsg)
            ' Closing the progress form here leaves m_frmSyori Nothing, so the Finally block skips
            ' its own close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            'コントロールの初期化
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Errors while closing the progress form are discarded so they cannot replace the
            ' message being reported.
            Try
                If m_frmSyori IsNot Nothing Then
                    '前面表示
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.Init)
            End If
        End Try
    End Sub
#End Region

#Region "入力チェック"
    '------------------------------------------------------------------------------------------------
    'エラーチェック
    '   RETURN：０以上=正常、−２５５=エラー
    '------------------------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        ' Returns 0 when both date ranges are in order and -255 otherwise. Dates are compared as
        ' text, which matches date order because the fields hold same-length digit strings in
        ' year-month-day order. A range is checked only when both ends are non-blank. On an error,
        ' focus goes to the 'to' field and the form is re-enabled for the message. strErrMsg is
        ' then cleared so Finally does not show the message a second time.
        Dim strErrMsg As String = ""
        Dim rtnVal As Integer = -255

        Try
            '-------------------------------------------------
            Call Me.txtTokskCd.CdCheck()                                        '得意先名再表示
            ' CdCheck refreshes the customer short-name label, which PrintCommon and SubF11Syori
            ' later copy into the condition text.
            txtGenbaNm.Text = txtGenbaNm.Text.Trim()
            '-------------------------------------------------
            If Trim(Me.txtHenkYmdFr.Text) <> "" And Trim(Me.txtHenkYmdTo.Text) <> "" AndAlso Me.txtHenkYmdFr.Text > Me.txtHenkYmdTo.Text Then
                Me.ActiveControl = Me.txtHenkYmdTo
                strErrMsg = "返却日の範囲指定が不正です"
            ElseIf Trim(Me.txtSeibiUriYmdFr.Text) <> "" And Trim(Me.txtSeibiUriYmdTo.Text) <> "" AndAlso Me.txtSeibiUriYmdFr.Text > Me.txtSeibiUriYmdTo.Text Then
                Me.ActiveControl = Me.txtSeibiUriYmdTo
                strErrMsg = "整備売上日の範囲指定が不正です"
            Else
                rtnVal = 0
                Exit Try
            End If
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrMsg = ""
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtnVal
    End Function
#End Region

#Region "データ取得"

    '＝＝＝滅失検収データ取得＝＝＝
    Private Function GetKensyuItiranData() As Integer
        ' Copies the screen inputs into m_Joken, replaces m_ds with a fresh DataSet and fills it
        ' with GetData. Returns 0 on success and -255 on a fetch error or a cancel click. Any
        ' message is shown here, so the caller only exits.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            '処理区分
            m_Joken.SyoriType = If(radSeibiUri_Mi.Checked, enmSeibiUriType.Mi, enmSeibiUriType.Sumi)

            m_Joken.HenkYmdFr = Trim(Me.txtHenkYmdFr.Text)
            m_Joken.HenkYmdTo = Trim(Me.txtHenkYmdTo.Text)
            m_Joken.SeibUriYmdFr = Trim(Me.txtSeibiUriYmdFr.Text)
            m_Joken.SeibUriYmdTo = Trim(Me.txtSeibiUriYmdTo.Text)
            m_Joken.KensyuNo = Trim(Me.txtKensyuNo.Text)
            m_Joken.SeibiUriNo = Trim(Me.txtSeibiUriNo.Text)
            m_Joken.TokskCd = Me.txtTokskCd.Text.Trim()
            m_Joken.GenbaNm = Me.txtGenbaNm.Text.Trim()
            ' In unprocessed mode the repair-sales staff condition is blanked; in processed mode
            ' any value already in m_Joken.SeibiUriTanCd is kept for the query.
            If m_Joken.SyoriType = enmSeibiUriType.Mi Then
                m_Joken.SeibiUriTanCd = ""
            End If
            ' Relies on an item being selected in cboJigyou; the constructor selects one from
            ' m_Joken.JigyouCd.
            m_Joken.JigyouCd = Me.cboJigyou.SelectedItem.Tag

            m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous result is disposed before the new DataSet is created, so the form holds
            ' one result at a time.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetData(m_ds, strErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(2)
            ' DoEvents lets the progress form repaint and register a cancel click before the flag
            ' is tested.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
#End Region

#Region "データ表示"
    '------------------------------------------------------------------------------------------------
    'データ表示
    '------------------------------------------------------------------------------------------------
    Private Function ShowData() As Integer
        ' Fills the active sheet from m_ds. Rows are expected grouped by KENSYU_DATA_NO. Whenever
        ' the number differs from the previous row, a header row is written first, then one detail
        ' row per data row. Example: numbers 5, 5, 7 give header, detail, detail, header, detail,
        ' so 3 data rows plus 2 headers fill 5 sheet rows.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            m_frmSyori.SetBarValue(m_ds.Tables(0).Rows.Count, 0, 0)

            With Me.spdMain.ActiveSheet
                .RowCount = 0
                ' Setting RowCount to 0 first clears the previous content. The new count is the
                ' data rows plus m_DenpyoSu, which has to match the number of header rows the loop
                ' writes.
                .RowCount = m_ds.Tables(0).Rows.Count + m_DenpyoSu
                ' Repair-sales date and number columns appear only in processed mode.
                If m_Joken.SyoriType = enmSeibiUriType.Mi Then
                    .Columns(enmCol.SeibiUriNo).Visible = False
                    .Columns(enmCol.SeibiUriYmd).Visible = False
                Else
                    .Columns(enmCol.SeibiUriNo).Visible = True
                    .Columns(enmCol.SeibiUriYmd).Visible = True
                End If

                Dim intSeq As Integer = 0   '行管理
                Dim dr As DataRow, drPre As DataRow
                For intRow As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                    dr = m_ds.Tables(0).Rows(intRow)
                    ' drPre stays Nothing on the first row; each comparison below starts with
                    ' intRow = 0 OrElse, so it is never read there.
                    drPre = Nothing
                    If intRow <> 0 Then                                         '２行目以降
                        drPre = m_ds.Tables(0).Rows(intRow - 1)
                    End If

                    ' Styles are applied from the current row to the end of the sheet on every
                    ' pass, and later passes overwrite the lower part. Each row therefore keeps
                    ' the base text style plus the right-aligned, quantity and price styles in
                    ' their columns. The exception is a detail row's KensyuNo cell, which is
                    ' switched back to plain text below.
                    .Cells(intSeq, enmCol.DataNo, .RowCount - 1, enmCol.SirskRm).StyleName = C_STYLENAME_TEXT
                    '---各項目のスタイル設定
                    .Cells(intSeq, enmCol.KensyuNo, .RowCount - 1, enmCol.KensyuNo).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSeq, enmCol.SeibiUriNo, .RowCount - 1, enmCol.SeibiUriNo).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSeq, enmCol.Sur, .RowCount - 1, enmCol.Sur).StyleName = C_STYLENAME_SUR
                    .Cells(intSeq, enmCol.Tanka, .RowCount - 1, enmCol.Tanka).StyleName = C_STYLENAME_TANKA
                    .Cells(intSeq, enmCol.GenTanka, .RowCount - 1, enmCol.GenTanka).StyleName = C_STYLENAME_TANKA

                    '検収先出力
                    If intRow = 0 OrElse CInt(drPre.Item("KENSYU_DATA_NO")) <> CInt(dr.Item("KENSYU_DATA_NO")) Then
                        ' Header row. In unprocessed mode it carries the inspection data number in
                        ' the hidden DataNo column, so a double-click opens that inspection. In
                        ' processed mode it gets "0", which the double-click handler ignores.
                        If m_Joken.SyoriType = enmSeibiUriType.Mi Then
                            .Cells(intSeq, enmCol.DataNo).Text = dr("KENSYU_DATA_NO").ToString()
                        Else
                            .Cells(intSeq, enmCol.DataNo).Text = "0"
                        End If
                        .Cells(intSeq, enmCol.TokskCd).Text = dr("TOKSK_CD").ToString()
                        .Cells(intSeq, enmCol.TokskRm).Text = dr("TOKSK_RM").ToString()
                        .Cells(intSeq, enmCol.GenbaNm).Text = dr("GENBA_NM1").ToString & " " & dr("GENBA_NM2").ToString
                        .Cells(intSeq, enmCol.TanRm).Text = dr("KENSYU_TAN_RM").ToString()
                        .Cells(intSeq, enmCol.KensyuNo).Text = dr("KENSYU_NO").ToString() & "  "
                        .Cells(intSeq, enmCol.HenkYmd).Text = Com06_DayFmt(dr("HENK_YMD").ToString)
                        ' Lavender background and blue text mark header rows.
                        .Rows(intSeq).BackColor = System.Drawing.Color.Lavender
                        .Rows(intSeq).ForeColor = System.Drawing.Color.Blue
                        intSeq += 1
                    End If

                    '行見出し
                    If m_Joken.SyoriType = enmSeibiUriType.Mi Then
                        ' Detail rows carry the inspection data number in unprocessed mode and the
                        ' repair-sales data number in processed mode; the double-click handler
                        ' passes this value to the matching input program.
                        .Cells(intSeq, enmCol.DataNo).Text = dr("KENSYU_DATA_NO").ToString()
                    Else
                        .Cells(intSeq, enmCol.DataNo).Text = dr("SEIBIURI_DATA_NO").ToString()
                    End If

                    ' Item code and name are written only on the first detail of each
                    ' KENSYU_MEI_SEQ within an inspection. Following rows with the same sequence
                    ' leave those cells empty, so one item's sub-lines read as a block.
                    If intRow = 0 OrElse
                       CInt(drPre.Item("KENSYU_DATA_NO")) <> CInt(dr.Item("KENSYU_DATA_NO")) OrElse
                       CInt(drPre.Item("KENSYU_MEI_SEQ")) <> CInt(dr.Item("KENSYU_MEI_SEQ")) Then

                        .Cells(intSeq, enmCol.TokskRm).Text = dr("HIN_CD").ToString()
                        ' Specification is appended in parentheses only when it is non-blank after
                        ' trimming.
                        If dr("KIKAKU").ToString.Trim <> "" Then
                            .Cells(intSeq, enmCol.GenbaNm).Text = dr("HIN_NM1").ToString & "(" & dr("KIKAKU").ToString.Trim & ")"
                        Else
                            .Cells(intSeq, enmCol.GenbaNm).Text = dr("HIN_NM1").ToString
                        End If
                    End If

                    ' In processed mode the detail row's TanRm cell shows the repair-sales staff,
                    ' while the header row keeps the inspection staff.
                    If m_Joken.SyoriType <> enmSeibiUriType.Mi Then
                        .Cells(intSeq, enmCol.TanRm).Text = dr("SEIBIURI_TAN_RM").ToString()
                        .Cells(intSeq, enmCol.SeibiUriYmd).Text = Com06_DayFmt(dr("SEIBIURI_YMD").ToString)
                        .Cells(intSeq, enmCol.SeibiUriNo).Text = dr("SEIBIURI_NO").ToString()
                    End If

                    '種類
                    If CInt(dr.Item("SeibiKbn")) = 0 Then
                        ' SeibiKbn 0 shows 滅失, 1 shows 全損, and any other value shows 整備.
                        .Cells(intSeq, enmCol.Syurui).Text = "滅失"
                    ElseIf CInt(dr.Item("SeibiKbn")) = 1 Then
                        .Cells(intSeq, enmCol.Syurui).Text = "全損"
                    Else
                        .Cells(intSeq, enmCol.Syurui).Text = "整備"
                    End If

                    ' The detail row's KensyuNo cell holds the sub-item name, so the right-aligned
                    ' style set above is replaced by plain text and the cell spans into the
                    ' HenkYmd column.
                    .Cells(intSeq, enmCol.KensyuNo).StyleName = C_STYLENAME_TEXT
                    .Cells(intSeq, enmCol.KensyuNo).Text = dr("SUB_HIN_NM").ToString
                    .Cells(intSeq, enmCol.KensyuNo).ColumnSpan = 2

                    ' Values are written as text; the named quantity and price styles format them.
                    .Cells(intSeq, enmCol.Sur).Text = dr("SUB_SUR").ToString()
                    .Cells(intSeq, enmCol.Tanka).Text = dr("SUB_TANKA").ToString()
                    .Cells(intSeq, enmCol.GenTanka).Text = dr("SUB_GENTANKA").ToString()
                    .Cells(intSeq, enmCol.Bikou).Text = dr("SUB_BIKOU").ToString()
                    .Cells(intSeq, enmCol.SirskRm).Text = dr("SUB_SIRSK_RM").ToString()
                    intSeq += 1

                    ' A cancel leaves the rows written so far on the sheet and returns -255. The
                    ' caller then exits with the grid still hidden.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

            End With

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
#End Region

#Region "画面コントロール設定"
    '------------------------------------------------------------------------------------------------
    '画面コントロール設定
    '------------------------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Sets panel visibility and function-key states for a mode and records the mode in m_mode.
        ' Only Hyoji enables F10 (print) and F11 (Excel); F5 to F9 are off in every mode. An
        ' unknown mode shows a message but is still stored.
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)

                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    Me.pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)

                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)

                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    ' Hyoji also shows the grid and moves focus to it.
                    Me.spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & PI_Mode & _
                                "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "スプレッドメイン ダブルクリック"

    '------------------------------------------------------------------------------------------------
    'スプレッドダブルクリックイベント
    '------------------------------------------------------------------------------------------------
    Private Sub spdMain_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' Opens an input program for the double-clicked row and passes it the row's hidden DataNo.
        ' The target follows m_Joken.SyoriType from the last search, not the radio currently
        ' checked. A blank or "0" number, as on processed-mode header rows, ends the handler
        ' silently. So does missing permission.
        Dim strErrMsg As String = ""
        Dim ptrHWND As IntPtr
        Dim intRetCd As Integer

        Try
            Const strOpeMode As String = "即時修正"
            Dim strParam As String
            Dim strGamenNm As String
            Dim strExePath As String
            Dim strExeId As String
            Dim strDenNo As String

            If m_Joken.SyoriType = enmSeibiUriType.Mi Then
                strGamenNm = "検収入力"
                strExePath = Me.m_exePath_KenInp
                strExeId = C_KENINP_PGID
                If FK01_Kengen_CanUse(Me.m_nKyokaKbn_KenInp) = False Then Exit Try
            Else
                strGamenNm = "整備売上入力"
                strExePath = Me.m_exePath_SeuInp
                strExeId = C_SEUINP_PGID
                If FK01_Kengen_CanUse(Me.m_nKyokaKbn_SeuInp) = False Then Exit Try
            End If

            strDenNo = Me.spdMain.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text.Trim

            If strDenNo = "" Or strDenNo = "0" Then Exit Try

            Me.Enabled = False
            Cursor = Cursors.WaitCursor

            ' Arguments are joined with single spaces in a fixed order: company code, input
            ' person, terminal, terminal name, a literal 0, the operation mode and the number.
            strParam = gstrKaiCd _
                     & " " & gstrInpMan _
                     & " " & gstrTanmatu _
                     & " " & gstrTanmatuName _
                     & " " & "0" _
                     & " " & strOpeMode _
                     & " " & strDenNo

            ' A result of 15 means the program is already showing; a negative result is an error
            ' with strErrMsg filled.
            intRetCd = FK01_FncCheckHyojiPG(strExeId, ptrHWND, strErrMsg)
            If intRetCd < 0 Then Exit Try
            If intRetCd = 15 Then
                MessageBox.Show(strGamenNm & "は表示中です。先に閉じてください", "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            '--起動中プログラムに登録--
            Dim strTanCd As String = ""
            Dim strTanNm As String = ""
            ' Registers the program as running. A positive result means another terminal holds it,
            ' and strTanNm supplies the name used in the message. A negative result exits with
            ' whatever message the call left.
            intRetCd = FK01_FncEntry_PGID(strExeId, strTanCd, strTanNm, strErrMsg, False)
            If intRetCd <> 0 Then
                If intRetCd > 0 Then
                    '他の端末で既に起動されている
                    strErrMsg = "他の端末で 『" & strTanNm & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『" & strGamenNm & "』 を起動することはできません。"
                End If
                Exit Try
            End If

            'コマンドライン引数を指定して実行する
            If Process.Start(strExePath, strParam) Is Nothing Then
                ' Process.Start returns Nothing when no new process is started. This message is
                ' put in front of anything already in strErrMsg.
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Try
            End If

            '起動を待つ**************************************************************************************
            Dim intRtnCnt As Integer = 0
            ' Polls every 100 ms until the launched program has written a non-zero window handle
            ' for its ID into the active-program table. Result 15 keeps waiting. After the 51st
            ' miss, roughly five seconds, the loop gives up without a message. Any other result
            ' ends the handler with strErrMsg cleared, because ReadPgHandle has already shown its
            ' own message.
            Do
                System.Threading.Thread.Sleep(100)

                intRetCd = ReadPgHandle(strExeId, strErrMsg)
                If intRetCd = 0 Then
                    'アクティブPG更新完了
                    Exit Do
                ElseIf intRetCd = 15 Then
                    'アクティブPG未更新
                    intRtnCnt = intRtnCnt + 1
                    If intRtnCnt > 50 Then
                        'これ以上待つ必要はないだろう。
                        Exit Do
                    Else
                        Continue Do
                    End If
                Else
                    '異常終了
                    strErrMsg = ""
                    Exit Try
                End If
            Loop
            '**********************************************************************************
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Finally re-enables the form and resets the cursor on every path, including exits
            ' taken before the form was disabled.
            Me.Enabled = True
            Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------
    'アクティブPGテーブルのデータを読み込み
    '   IN  ：PI_PgId=プログラムＩＤ
    '   OUT ：PO_ErrMsg=エラーメッセージ
    '   RETURN：０・・・・・・・正常、−２５５・・・・・エラー
    '           １５・・・・・・・データなし
    '------------------------------------------------------------------------------------------------
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Looks for a C14_ACTIVE_PG row for this program ID, terminal and company with a non-zero
        ' HWND. Returns 0 when found, 15 when ExecuteAdapter reports no data (Com01Err.Inv), and
        ' -255 on a blank ID or failed read. Any error message is shown here and also passed back
        ' in PO_ErrMsg.
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes inside each value are doubled so the value stays inside its SQL
            ' literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            Dim objRet As Com01Def.Com01Err
            objRet = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            ' A negative result is a read failure and is tested before the no-data case.
            If objRet < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If objRet = Com01Def.Com01Err.Inv Then
                'データなし
                intRtn = 15
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ReadPgHandle = intRtn
    End Function
#End Region

#Region "追加・一覧ボタンメニュー"
    ''' <summary>
    ''' F5, F6, F8 and F9 are set OutOfUse in every mode of SubChangeMode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

#End Region

#Region "詳細表示ボタンメニュー"
    Protected Overrides Sub SubF8Syori()

    End Sub

#End Region


#Region "単票メニュー"

    Protected Overrides Sub SubF9Syori()

    End Sub

#End Region


#Region "印刷ボタンメニュー"
    '------------------------------------------------------------------------------------------------
    '[F10]印刷
    '   IN  ：なし
    '------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        ' Prints the last search result through the design template, either as a preview or
        ' straight to a printer. FK01_SetDefaultPrinter switches the default printer for the run,
        ' and Finally always sets it back to gstrDefaultPrinterNm.
        Dim strErrMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '操作ログ
            Dim strLog As String = ""
            Select Case True
                Case radSeibiUri_Mi.Checked  '未処理
                    strLog = radSeibiUri_Mi.Text
                Case radSeibiUri_Sumi.Checked   '処理済
                    strLog = radSeibiUri_Sumi.Text
            End Select
            FK01_WriteOpeLog("印刷", strLog & ", 返却日: " & txtHenkYmdFr.Text & " ～ " & txtHenkYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            Dim strZenkaiKyotu As String = ""
            Dim strZenkaiKyotuErrFl As Boolean = False
            Dim strKyotu As String = ""
            Dim strDefaultPrinterSeq As String = ""

            '----前回使用プリンター取得----
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiKyotu)

            '----使える共通プリンター取得----
            strDefaultPrinterSeq = Com02_CheckWanPrinter(strZenkaiKyotu, strKyotu, strZenkaiKyotuErrFl)
            ' Printer choice: the result of Com02_CheckWanPrinter for the printer saved under
            ' ZenkaiPrinterName, or the fallback in strKyotu when that is empty. With neither,
            ' printing stops unless preview is on; the preview form is then opened with an empty
            ' printer.
            If strDefaultPrinterSeq = "" Then
                strDefaultPrinterSeq = strKyotu
                If chkPreview.Checked = False And strDefaultPrinterSeq = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください", "整備売上確認表", MessageBoxButtons.OK)
                    Exit Try
                End If
            End If

            Call FK01_SetDefaultPrinter(strDefaultPrinterSeq)

            ' On failure PrintCommon leaves the progress form open and its message in strErrMsg;
            ' Finally closes the form and shows the message.
            If PrintCommon(False, strErrMsg) < 0 Then Exit Try


            'Print Preview
            Dim frm As New FRM_COM01_Preview("整備売上確認表", gstrMyTmpDirNm & "\整備売上確認表", strDefaultPrinterSeq, True)
            ' The document is fetched by the same name PrintData passed to Report.Start. The
            ' preview form then shows it or prints it directly, depending on chkPreview.
            frm.SetDocument(Me.XlsxReport1.GetDocument("整備売上確認表"))
            If Me.chkPreview.Checked = True Then
                frm.ShowDialog(Me)
            Else
                frm.PrintDirect()
            End If

            frm.Dispose()
            frm = Nothing


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Runs on every path, so a failed or cancelled print still restores the default
            ' printer.
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If Not m_frmSyori Is Nothing Then
                    '前面表示
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "Excelボタンメニュー"
    '------------------------------------------------------------------------------------------------
    '[F11]Excel
    '   IN  ：なし
    '------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
        ' Sends the grid as displayed, with a condition summary, to Excel through
        ' SetExceDirectOut; the design template is not used. An empty sheet stops with a message
        ' before the form is disabled.
        Dim strErrMsg As String = ""

        Try
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '操作ログ
            Dim strLog As String = ""
            Select Case True
                Case radSeibiUri_Mi.Checked  '未処理
                    strLog = radSeibiUri_Mi.Text
                Case radSeibiUri_Sumi.Checked   '処理済
                    strLog = radSeibiUri_Sumi.Text
            End Select
            FK01_WriteOpeLog("エクセル", strLog & ", 返却日: " & txtHenkYmdFr.Text & " ～ " & txtHenkYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            ' Rebuilt from m_Joken, one condition per line; the repair-sales number and date range
            ' are included only in processed mode.
            m_prtJoken.Length = 0

            m_prtJoken.AppendLine(" 検収No：" & m_Joken.KensyuNo & " ")
            If m_Joken.SyoriType = enmSeibiUriType.Sumi Then
                m_prtJoken.AppendLine(" 整備売上No：" & m_Joken.SeibiUriNo & " ")
            End If
            m_prtJoken.AppendLine(" 返却日：" & Com06_DayFmt(m_Joken.HenkYmdFr) & "～" & Com06_DayFmt(m_Joken.HenkYmdTo) & " ")
            If m_Joken.SyoriType = enmSeibiUriType.Sumi Then
                m_prtJoken.AppendLine(" 整備売上日：" & Com06_DayFmt(m_Joken.SeibUriYmdFr) & "～" & Com06_DayFmt(m_Joken.SeibUriYmdTo) & " ")
            End If
            m_prtJoken.AppendLine(" 得意先：" & m_Joken.TokskCd & " " & Me.lblTokskRm.Text & " ")
            m_prtJoken.AppendLine(" 現場：" & m_Joken.GenbaNm & " ")
            Call SetExceDirectOut(Me, "整備売上確認表", spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If Not m_frmSyori Is Nothing Then
                    '前面表示
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    '＝＝＝印刷(Excelデザインファイル使用)＝＝＝
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Checks that the design template exists and opens a one-step progress form. It then
        ' rebuilds m_prtJoken as one line, picks the template sheet and column count by mode,
        ' copies the layout constants and runs PrintData. Returns 0 on success and -255 otherwise;
        ' it shows no message itself and leaves PO_ErrMsg to the caller. PI_ForExcel is only
        ' passed on to PrintData.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If
            '処理中画面
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            m_prtJoken.Length = 0
            m_prtJoken.Append(" 検収No：" & m_Joken.KensyuNo & " ")
            If m_Joken.SyoriType = enmSeibiUriType.Sumi Then
                m_prtJoken.Append(" 整備売上No：" & m_Joken.SeibiUriNo & " ")
            End If
            m_prtJoken.Append(" 返却日：" & Com06_DayFmt(m_Joken.HenkYmdFr) & "～" & Com06_DayFmt(m_Joken.HenkYmdTo) & " ")
            If m_Joken.SyoriType = enmSeibiUriType.Sumi Then
                m_prtJoken.Append(" 整備売上日：" & Com06_DayFmt(m_Joken.SeibUriYmdFr) & "～" & Com06_DayFmt(m_Joken.SeibUriYmdTo) & " ")
            End If
            m_prtJoken.Append(" 得意先：" & m_Joken.TokskCd & " " & Me.lblTokskRm.Text & " ")
            m_prtJoken.Append(" 現場：" & m_Joken.GenbaNm & " ")

            ' Sheet and border width follow the mode of the last search: 12 columns for
            ' unprocessed, 14 for processed.
            If m_Joken.SyoriType = enmSeibiUriType.Mi Then
                m_Design_ShtNm = C_XLS_SHEET_NM_MI
                m_Design_Cols = C_DSN_COLS
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM_SUMI
                m_Design_Cols = C_DSN_COLS_SUMI
            End If

            '定数定義
            m_Design_StartRow = C_DSN_START_ROW    'デザインファイルに書かれている明細開始位置
            m_Design_Rows = C_DSN_ROWS      '明細1行の行数

            m_Design_PageRow = C_DSN_PAGEROW

            If PrintData(PI_ForExcel) < 0 Then Exit Try

            'アクティブウィンドウ変更　念のため。
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' Reached only when PrintData succeeded; on failure the progress form stays open for
            ' the caller to close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return intRtn
    End Function

#Region "印刷処理"
    ''' <summary>
    ''' Writes m_ds into the template through XlsxReport1. Each page starts as a copy of template
    ''' rows 1 to m_Design_PageRow, with the company, condition and creation-date cells filled.
    ''' Detail cells are addressed by their ** names with the page row count as the offset. Grouping
    ''' matches ShowData: a grey bordered header row when KENSYU_DATA_NO changes, then one row per
    ''' data row, with the item code and name only on the first row of each KENSYU_MEI_SEQ.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrMsg As String = ""
        Dim intKamawNo As Integer
        Dim intRow As Integer = 0
        Dim intRtn As Integer = -255

        Try
            With Me.XlsxReport1
                m_frmSyori.SetBarValue(m_ds.Tables(0).Rows.Count, 0, 0)
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' The report name must match the name SubF10Syori passes to GetDocument.
                .Report.Start(VBReport.ReportMode.Speed, "整備売上確認表")
                .Report.File()

                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                m_xlsOutRowCount = 0
                Dim intStartRow As Integer
                Dim dr As DataRow, drPre As DataRow
                For intRow = 0 To m_ds.Tables(0).Rows.Count - 1
                    dr = m_ds.Tables(0).Rows(intRow)
                    drPre = Nothing
                    If intRow <> 0 Then                                         '２行目以降
                        drPre = m_ds.Tables(0).Rows(intRow - 1)
                    End If

                    '改ページチェック
                    Call KaiPage(False)

                    'Excel行設定
                    intStartRow = m_Design_StartRow + m_xlsOutRowCount - 1
                    ' intStartRow is the sheet row used for Pos and border calls, while intKamawNo
                    ' is the offset for the named cells. Both come from m_xlsOutRowCount; a count
                    ' of 0 gives row 9 + 0 - 1 = 8.
                    intKamawNo = m_xlsOutRowCount

                    '前の入力No.と異れば罫線引く
                    If intRow = 0 OrElse CInt(drPre.Item("KENSYU_DATA_NO")) <> CInt(dr.Item("KENSYU_DATA_NO")) Then
                        '検収先出力
                        .Cell("**得意先ｺｰﾄﾞ", , intKamawNo).Value = dr("TOKSK_CD").ToString()
                        .Cell("**得意先略名", , intKamawNo).Value = dr("TOKSK_RM").ToString()
                        .Cell("**現場名", , intKamawNo).Value = dr("GENBA_NM1").ToString & " " & dr("GENBA_NM2").ToString
                        .Cell("**担当者", , intKamawNo).Value = dr("KENSYU_TAN_RM").ToString()
                        .Cell("**検収No", , intKamawNo).Value = dr("KENSYU_NO").ToString()
                        .Cell("**返却日", , intKamawNo).Value = Com06_DayFmt(dr("HENK_YMD").ToString)

                        ' Grey background across columns 1 to m_Design_Cols of the header row.
                        .Pos(1, intStartRow, m_Design_Cols, intStartRow).Attr.BackColor = Color.Gainsboro

                        '罫線
                        If PrintKeisen() < 0 Then Exit Try
                        ' Borders are drawn before the counter advances, because PrintKeisen reads
                        ' the counter to find the row.
                        Me.m_xlsOutRowCount += Me.m_Design_Rows
                    End If

                    '改ページチェック
                    Call KaiPage(False)
                    ' The page check runs again after a header row, so a header that took the last
                    ' row pushes its first detail onto the next page. The offset is re-read
                    ' because KaiPage may have reset the counter to 0.
                    intKamawNo = m_xlsOutRowCount

                    If intRow = 0 OrElse
                       CInt(drPre.Item("KENSYU_DATA_NO")) <> CInt(dr.Item("KENSYU_DATA_NO")) OrElse
                       CInt(drPre.Item("KENSYU_MEI_SEQ")) <> CInt(dr.Item("KENSYU_MEI_SEQ")) Then

                        .Cell("**得意先略名", , intKamawNo).Value = dr("HIN_CD").ToString()
                        If dr("KIKAKU").ToString.Trim <> "" Then
                            .Cell("**現場名", , intKamawNo).Value = dr("HIN_NM1").ToString & "(" & dr("KIKAKU").ToString.Trim & ")"
                        Else
                            .Cell("**現場名", , intKamawNo).Value = dr("HIN_NM1").ToString
                        End If
                    End If

                    If m_Joken.SyoriType <> enmSeibiUriType.Mi Then
                        .Cell("**担当者", , intKamawNo).Value = dr("SEIBIURI_TAN_RM").ToString()
                        .Cell("**整備売上日", , intKamawNo).Value = Com06_DayFmt(dr("SEIBIURI_YMD").ToString)
                        .Cell("**整備売上No", , intKamawNo).Value = dr("SEIBIURI_NO").ToString() & " "
                    End If

                    '滅失／整備判定
                    If (m_Joken.SyoriType = enmSeibiUriType.Mi AndAlso CInt(dr.Item("KENSYU_LINE_NO")) = 0) OrElse _
                       (m_Joken.SyoriType = enmSeibiUriType.Sumi AndAlso CInt(dr.Item("SEIBIURI_LINE_NO")) = 0) Then
                        ' On paper the kind comes from the source line number: KENSYU_LINE_NO in
                        ' unprocessed mode, SEIBIURI_LINE_NO in processed mode. 0 prints 滅失 and
                        ' any other value 整備, so the printout has two kinds where the grid uses
                        ' SeibiKbn and has three.
                        .Cell("**整備種類", , intKamawNo).Value = "滅失"
                    Else
                        .Cell("**整備種類", , intKamawNo).Value = "整備"
                    End If

                    ' On detail rows the **検収No cell holds the sub-item name, right-aligned.
                    .Cell("**検収No", , intKamawNo).Attr.HorizontalAlignment = VBReport.HorizontalAlignment.Right

                    .Cell("**検収No", , intKamawNo).Value = dr("SUB_HIN_NM").ToString

                    Dim intLoopStartRow As Integer
                    ' The row is recomputed from the counter because KaiPage may have moved it
                    ' since intStartRow was taken. The merged pair is columns 6-7 on the
                    ' unprocessed sheet and 8-9 on the processed sheet.
                    intLoopStartRow = m_Design_StartRow + m_xlsOutRowCount - 1
                    If m_Joken.SyoriType = enmSeibiUriType.Mi Then
                        'セル結合
                        .Pos(6, intLoopStartRow, 7, intLoopStartRow).Attr.MergeCells = True
                    Else
                        'セル結合
                        .Pos(8, intLoopStartRow, 9, intLoopStartRow).Attr.MergeCells = True
                    End If

                    ' Number formats come from gstrFmtSurSyosuDisp and gstrFmtTankaSyosuDisp. The
                    ' values below are passed as the raw field objects rather than converted to
                    ' strings.
                    .Cell("**数量", , intKamawNo).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**単価", , intKamawNo).Attr.Format = gstrFmtTankaSyosuDisp
                    .Cell("**原単価", , intKamawNo).Attr.Format = gstrFmtTankaSyosuDisp

                    .Cell("**数量", , intKamawNo).Value = dr("SUB_SUR")
                    .Cell("**単価", , intKamawNo).Value = dr("SUB_TANKA")
                    .Cell("**原単価", , intKamawNo).Value = dr("SUB_GENTANKA")
                    .Cell("**備考", , intKamawNo).Value = dr("SUB_BIKOU").ToString()
                    .Cell("**仕入先", , intKamawNo).Value = dr("SUB_SIRSK_RM").ToString()

                    '罫線
                    If PrintKeisen() < 0 Then Exit Try
                    Me.m_xlsOutRowCount += Me.m_Design_Rows

                    ' A cancel sets the message and leaves through Finally, which ends the page
                    ' and report and shows the message.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' Page and report are ended in this order before success is returned.
                .Page.End()
                .Report.End()
            End With

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' The End calls are repeated so a report left open by an early exit is closed; any
                ' exception from them is discarded.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Starts a new page when forced or when the next row would reach the page limit. The test adds
    ''' m_Design_StartRow to the counter without the minus one used for drawing. With the template
    ''' values a counter of 29 gives 38, which reaches the limit, so a page takes counter values 0
    ''' to 28, drawn on sheet rows 8 to 36. On a break the template rows are repeated, the header
    ''' cells refilled and the counter reset. Returns whether a break happened.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean) As Boolean
        Dim blnKaiPage As Boolean = False
        Dim intXlsStartRow As Integer = m_xlsOutRowCount + m_Design_StartRow
        With Me.XlsxReport1
            If PI_MustKaiPage = True Or intXlsStartRow >= m_Design_PageRow Or _
               (intXlsStartRow + (m_Design_Rows - 1)) > m_Design_PageRow Then


                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)    'デザインファイルの固定部分印刷

                'デフォルトの設定
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                m_xlsOutRowCount = 0

                blnKaiPage = True
            End If
        End With
        Return blnKaiPage
    End Function

    '------------------------------------------------------------------------------------------------
    '罫線出力処理
    '------------------------------------------------------------------------------------------------
    Private Function PrintKeisen() As Integer
        ' Draws the borders of the block at the current counter: top and bottom across columns 1
        ' to m_Design_Cols, left on column 1, and right on each cell and the last column. With one
        ' row per block, top and bottom fall on the same sheet row. Returns 0, or -255 after
        ' showing the error.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            With Me.XlsxReport1
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight(VBReport.BorderStyle.NORMAL, VBReport.xlColor.BLACK)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineTop(VBReport.BorderStyle.NORMAL, VBReport.xlColor.BLACK)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineBottom(VBReport.BorderStyle.NORMAL, VBReport.xlColor.BLACK)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineLeft(VBReport.BorderStyle.NORMAL, VBReport.xlColor.BLACK)
                .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight(VBReport.BorderStyle.NORMAL, VBReport.xlColor.BLACK)
            End With

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    '＝＝＝Reportイベント＝＝＝
    Private Sub XlsxReport1_Error(sender As Object, e As VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report component errors are handed to Com02_JudgeVBReportError for handling.
        Call Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#End Region

    '------------------------------------------------------------------------------------------------
    '設定読込(処理読込、スプレッド列幅は各自)
    '------------------------------------------------------------------------------------------------
    Private Function ReadIni() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function
    '------------------------------------------------------------------------------------------------
    '設定書込(処理書込、スプレッド列幅は各自)
    '------------------------------------------------------------------------------------------------
    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Cancels the control's own dropdown and treats the dropdown button as F4, so the button opens
    ''' the same inspection lookup as the keyboard.
    ''' </summary>
    Private Sub txtKensyuNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtKensyuNo.DropDownOpening
        e.Cancel = True
        txtKensyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' F4 or Space opens the inspection lookup. A zero result means a selection was made, and the
    ''' first entry's number fills the field. Read-only fields ignore both keys.
    ''' </summary>
    Private Sub txtKensyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKensyuNo.KeyDown
        Dim strErrMsg As String = ""
        Try
            Dim ctr As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)
            If ctr.ReadOnly = True Then Exit Sub

            Dim ArrList As New List(Of FK03Ken.gtypFK03Ken)

            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    e.Handled = True
                    If FK03Ken.ShowSansyo(Me, ArrList, False, False, FK03Ken.genmFK03KenInitialCond_LogData.OutOfUse, False, False) = 0 Then
                        ctr.Text = ArrList(0).KENSYU_NO
                    End If
            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same routing as the inspection number field: the dropdown button opens the repair-sales
    ''' lookup through the F4 path.
    ''' </summary>
    Private Sub txtSeibiUriNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtSeibiUriNo.DropDownOpening
        e.Cancel = True
        txtSeibiUriNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' F4 or Space opens the repair-sales lookup, and on a zero result the first entry's number
    ''' fills the field; read-only fields ignore the keys.
    ''' </summary>
    Private Sub txtSeibiUriNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSeibiUriNo.KeyDown
        Dim strErrMsg As String = ""
        Try
            Dim ctr As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)
            If ctr.ReadOnly = True Then Exit Sub

            Dim ArrList As New List(Of FK03SEU.gtypFK03Seu)

            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    e.Handled = True
                    If FK03SEU.ShowSansyo(Me, ArrList, False, False, FK03SEU.genmFK03SeuInitialCond_LogData.OutOfUse) = 0 Then
                        ctr.Text = ArrList(0).SEIBIURI_NO
                    End If
            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "整備売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) _
        Handles txtSeibiUriNo.Validated, txtKensyuNo.Validated
    End Sub

    ''' <summary>
    ''' After a 'from' date field is validated, an earlier 'to' date is raised to match it. The
    ''' comparison is on trimmed text, so a blank 'to' also takes the 'from' value, while a blank
    ''' 'from' changes nothing.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) _
        Handles txtHenkYmdFr.Validated, txtSeibiUriYmdFr.Validated
        Dim txtFr As Ctl_GcColorDate = Nothing
        Dim txtTo As Ctl_GcColorDate = Nothing
        Select Case True
            Case sender Is txtHenkYmdFr
                txtFr = txtHenkYmdFr : txtTo = txtHenkYmdTo
            Case sender Is txtSeibiUriYmdFr
                txtFr = txtSeibiUriYmdFr : txtTo = txtSeibiUriYmdTo
            Case Else
                Exit Sub
        End Select
        If Trim(txtTo.Text) < Trim(txtFr.Text) Then
            txtTo.Text = txtFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of the unprocessed radio, both when it becomes checked and when the
    ''' processed radio takes over. For unprocessed, the return-date range defaults to the current
    ''' month, and the repair-sales number and dates are cleared and disabled. For processed, the
    ''' return dates are cleared, and the repair-sales number and date range are enabled, with the
    ''' date range defaulting to the current month.
    ''' </summary>
    Private Sub radSeibiUri_Mi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSeibiUri_Mi.CheckedChanged
        If radSeibiUri_Mi.Checked = True Then
            txtHenkYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"                        '返却日(自)初期値は当月１日
            txtHenkYmdTo.Text = Com06_99toDD(txtHenkYmdFr.Text.Substring(0, 6) & "99")  '返却日(至)初期値は当月末日
            txtSeibiUriNo.Text = ""
            txtSeibiUriNo.Enabled = False
            txtSeibiUriYmdFr.Text = ""
            txtSeibiUriYmdFr.Enabled = False
            txtSeibiUriYmdTo.Text = ""
            txtSeibiUriYmdTo.Enabled = False
        Else
            txtHenkYmdFr.Text = ""
            txtHenkYmdTo.Text = ""
            txtSeibiUriNo.Text = ""
            txtSeibiUriNo.Enabled = True
            txtSeibiUriYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"                        '整備売上日(自)初期値は当月１日
            txtSeibiUriYmdFr.Enabled = True
            txtSeibiUriYmdTo.Text = Com06_99toDD(txtSeibiUriYmdFr.Text.Substring(0, 6) & "99")  '整備売上日(至)初期値は当月末日
            txtSeibiUriYmdTo.Enabled = True
        End If
    End Sub

End Class
