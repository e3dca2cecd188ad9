' Shows a maintenance ledger. The user enters conditions: a period, a warehouse, ranges of item
' code and inspection number, and two item class codes. GetSeibiData fills m_Joken from those
' fields and loads m_ds through InventoryReportData.GetData_Meisai, and ShowData turns each
' non-empty table into a copy of hidden template sheet 0 in spdMain. F10 prints the same m_ds
' through the XlsxReport1 template: PrintCommon picks the design layout, PrintData writes the
' rows, and KaiPage and PrintKeisen handle page breaks and borders. F11 exports the grid.
' Double-clicking a row starts one of two external input programs, and window size and the m_Joken
' flags are kept in the program's ini file between runs.
Option Explicit On

Imports System.Text
Imports AdvanceSoftware
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

''' <summary>
''' LZ04_整備台帳
''' </summary>
''' <remarks></remarks>
Public Class MaintenanceLedgerForm
    Inherits FRM_COM01_001

#Region "定数定義"
    '定数定義
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Each style name is registered on spdMain by SetSpdDefine and then assigned to cells by
    ''' ShowData, so a name changed in one place must be changed in the other or the cell assignment
    ''' will not find the style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"

    ''' <summary>
    ''' The program IDs go to FK01_GetKengen for the permission lookup and to the already-running
    ''' and entry checks in the double-click handler. The exe names are joined to gstrExeDirNm in
    ''' the constructor to build the paths that Process.Start launches.
    ''' </summary>
    Private Const C_KENINP_PGID As String = "D53"
    Private Const C_KENINP_EXENAME As String = "FkHb_D53.exe"
    Private Const C_SEBINP_PGID As String = "D55"
    Private Const C_SEBINP_EXENAME As String = "FkHb_D55.exe"

    ''' <summary>
    ''' C_XLS_SHEET_NM is also the caption of every message box, the report name given to
    ''' Report.Start and GetDocument, and the fallback spread sheet name. PrintCommon uses the
    ''' _SYANAI design sheet when any of the three in-house titles is non-empty.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "整備台帳"
    Private Const C_XLS_SHEET_NM_SYANAI As String = "整備台帳_社内整備"
    ''' <summary>
    ''' Layout of the print design. Records start at row 8, each record takes 1 row, a page holds
    ''' rows up to 42, and the design is 11 columns wide, or 14 when the three in-house columns are
    ''' printed. KaiPage and PrintKeisen both derive their row positions from these values.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 8
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_PAGEROW As Integer = 42
    Private Const C_DSN_COLS As Integer = 11
    Private Const C_DSN_COLS_SYANAI As Integer = 14

    Public Const C_XLS_CONVERT_FILENM = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM = "gSubConvert_FromVBReport"
#End Region

#Region "enum定義"
    ''' <summary>
    ''' 画面動作モード
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr hides the condition panel after a load error, Init shows it with only F1
        ''' searching, and Hyoji follows a successful search and enables F10 and F11.
        ''' </summary>
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    Private Enum enmCol As Integer
        ''' <summary>
        ''' Each value is a spread column index. DataNo works out to 1 - 1 = 0, the hidden column
        ''' that holds the record key. ShowData also writes several columns by literal index (1 to 9
        ''' and 12 to 14), so renumbering this enum means changing those literals too.
        ''' </summary>
        DataNo = MaintenanceLedgerForm.enmCol.DenYmd - 1
        DenYmd = 1
        DepyoBnr = 2
        DenNo = 3
        KensyuNo = 4
        Kikaku = 5
        MiseibiHassei = 6
        MiseibiZan = 7
        Bikou = 8
        TanRm = 9
        SeibiSur = 10
        SeibiNm = 11
        SyanaiSeibi1Sur = 12
        SyanaiSeibi2Sur = 13
        SyanaiSeibi3Sur = 14
    End Enum
#End Region

#Region "メンバー変数"

    ''' <summary>
    ''' m_mode is assigned at the end of SubChangeMode. m_ds is replaced on every search by
    ''' GetSeibiData and read by ShowData and PrintData, so printing uses the result of the last
    ''' search, not the current text boxes.
    ''' </summary>
    Private m_mode As MyMode
    Private m_ds As System.Data.DataSet
    ''' <summary>
    ''' Permission codes from FK01_GetKengen. The double-click handler passes them to
    ''' FK01_Kengen_CanEdit and FK01_Kengen_CanSyokai, and if both return False no child program is
    ''' started.
    ''' </summary>
    Private m_nKyokaKbn_KenInp As Integer            '許可区分（検収入力PG）
    Private m_nKyokaKbn_SebInp As Integer            '許可区分（整備完了入力PG）
    Private m_exePath_KenInp As String               '検収入力EXEファイルパス
    Private m_exePath_SebInp As String               '整備完了入力EXEファイルパス
    ''' <summary>
    ''' The condition text printed on the report or export. PrintCommon rebuilds it as one line
    ''' joined by spaces, and SubF11Syori rebuilds it with one line per condition.
    ''' </summary>
    Private m_prtJoken As New StringBuilder

#Region "プリントに関するメンバ"
    ''' <summary>
    ''' Number of design rows already written on the current report page. PrintData resets it to 0
    ''' at the start and adds m_Design_Rows after each record, and KaiPage resets it to 0 on each
    ''' page break.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Set in the constructor from gstrPgID and gstrPgNm. For example, the values "X" and "Y" give
    ''' "FkHb_ListFmtX_Y.xlsx", which PrintCommon expects to find in gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' PrintCommon copies the layout constants into these fields before calling PrintData. KaiPage
    ''' and PrintKeisen read them, so they are only valid during a print run.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String
#End Region

#End Region

#Region "初期処理"
    ''' <summary>
    ''' Short name of the product gstrSEIBI_HIN_CD. It labels the SeibiSur column (with 数 appended)
    ''' and fills the 整備１タイトル cell of every report page.
    ''' </summary>
    Private m_SeibiRm As String

    ''' <summary>
    ''' 初期コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        Dim strWork As String = ""

        ' Any failure leaves strMsg set, and the Finally block then shows it and sets DialogResult
        ' to Abort. The early Exit Sub paths also pass through that Finally, so a message returned
        ' by FK01_GetKengen is shown as well.
        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False                'データ部を隠す
            pnl1.Dock = DockStyle.Fill

            'フォームサイズ(直前の状態に戻す)
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 And strWork <> "" Then
                If strWork = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWork <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 And strWork <> "" Then
                        Me.Width = CInt(strWork)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 And strWork <> "" Then
                        Me.Height = CInt(strWork)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 And strWork <> "" Then
                        Me.Top = CInt(strWork)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 And strWork <> "" Then
                        Me.Left = CInt(strWork)
                    End If
                End If
            End If
            '印刷プレビュー
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWork) = 0 And strWork = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            Me.m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' ReadIni runs after Initialize, so the flags stored in the ini file are the last
            ' values written into m_Joken before the first search.
            m_Joken.Initialize()

            '-----------------------------------------
            '各種集計条件の初期値設定
            ReadIni()
            Dim seibiHinCd As String = gstrSEIBI_HIN_CD
            ' Must run before SetSpdDefine below, which labels the SeibiSur column with m_SeibiRm.
            ' The short name is read from the shared FK02.gusrFK02_Hin result, so no
            ' other product lookup may run in between.
            FK02.FK02_Search_Hin(seibiHinCd, False, Nothing, FK02.FK02Siyokbn.SiyoAll)
            m_SeibiRm = FK02.gusrFK02_Hin.HIN_RM

            '-----------------------------------------
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            '
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill
            '
            If Me.SetSpdDefine <> 0 Then Exit Sub
            '
            If FK01_GetKengen(C_KENINP_PGID, gstrInpMan, m_nKyokaKbn_KenInp, strMsg) <> 0 Then
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_KENINP_EXENAME, m_exePath_KenInp)

            If FK01_GetKengen(C_SEBINP_PGID, gstrInpMan, m_nKyokaKbn_SebInp, strMsg) <> 0 Then
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_SEBINP_EXENAME, m_exePath_SebInp)
            '
            lblHinBnr1_Title.Text = gstrHIN_BNR1
            lblHinBnr2_Title.Text = gstrHIN_BNR2
            '
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")
            ' The warehouse code comes from m_Joken, and the other codes are cleared. CdCheck is
            ' called after each assignment so every code field is checked against its new value,
            ' as FncErrCheck also does before a search.
            txtSoukoCd.Text = m_Joken.SoukoCd
            txtSoukoCd.CdCheck()
            txtKensyuNo_Fr.Text = ""
            txtKensyuNo_To.Text = ""
            txtHinCdFr.Text = ""
            txtHinCdFr.CdCheck()
            txtHinCdTo.Text = ""
            txtHinCdTo.CdCheck()
            txtHinBnrCd1.Text = ""
            txtHinBnrCd1.CdCheck()
            txtHinBnrCd2.Text = ""
            txtHinBnrCd2.CdCheck()

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Load時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MaintenanceLedgerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '
        Dim strMsg As String = ""

        Try
            '起動中PG状態に反映
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            'ショートカットキー定義
            Call SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            ' When the form is started with more than six extra parameters, indexes 2 to 6 preset
            ' the conditions. Index 3 fills both ends of the item code range and index 6 both ends
            ' of the inspection number range, so the search is limited to one item and one number.
            ' Init is set before the search so that a successful search leaves the form in Hyoji
            ' mode.
            If gstrAddParam.Length > 6 Then
                txtSoukoCd.Text = gstrAddParam(2)
                txtSoukoCd.CdCheck()
                txtHinCdFr.Text = gstrAddParam(3)
                txtHinCdFr.CdCheck()
                txtHinCdTo.Text = gstrAddParam(3)
                txtHinCdTo.CdCheck()
                txtKikanFr.Text = gstrAddParam(4)
                txtKikanTo.Text = gstrAddParam(5)
                Me.txtKensyuNo_Fr.Text = gstrAddParam(6)
                Me.txtKensyuNo_To.Text = gstrAddParam(6)

                Call SubChangeMode(MyMode.Init)
                Me.btnSearch_Click(Nothing, Nothing)
            Else

                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After a load error the form switches to InitErr, which hides the condition panel
                ' and disables every function button.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームクローズ時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MaintenanceLedgerForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'ログ出力
        FK01_WriteOpeLog("終了", "")

        'フォームサイズ
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        '印刷プレビュー
        If chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Saves the m_Joken flags that ReadIni loads at the next start.
        Call WriteIni()

    End Sub

    ''' <summary>
    ''' KeyDown
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MaintenanceLedgerForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'フォーカスがコンボボックス上の場合は処理しない
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        '*************************************************************************************************
        'F1、集計実行
        Select Case e.KeyCode
            ' F1 runs the same search as the search button, and Handled stops the key from also
            ' reaching the focused control.
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

#End Region

#Region "spd関連処理"
    ''' <summary>
    ''' spd表示部初期設定処理
    ''' </summary>
    ''' <returns>0:初期化成功、else:初期化失敗</returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        '
        Dim strMsg As String = ""
        ' -255 stays the result unless every step succeeds. A GoTo PROC_EXIT after a failed style
        ' call still runs the Finally block, which shows the message that call returned.
        Dim nRet As Integer = -255

        Try
            spdMain.TabStripPlacement = TabStripPlacement.Bottom
            '処理モード設定
            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain, New Keys() {})

            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            spdMain.Sheets(0).RowHeader.Visible = False

            ' Four named styles are registered: left-aligned text, right-aligned text, quantities
            ' with gKetaSUR_SYOSU_DISP decimals limited to ±9999999, and whole numbers with 0
            ' decimals limited to ±99999999999999.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then GoTo PROC_EXIT

            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then GoTo PROC_EXIT

            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then GoTo PROC_EXIT

            '数量以外の数値項目を右詰にする
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then GoTo PROC_EXIT

            With spdMain.Sheets(0)
                '非表示項目を指定する

                .Columns(CInt(enmCol.DataNo)).Visible = False

                ' The label uses m_SeibiRm, so the constructor must load that name before calling
                ' this method.
                .Columns(CInt(enmCol.SeibiSur)).Label = m_SeibiRm & "数"

                ' Each in-house column is shown only when its title global is non-empty.
                ' PrintCommon tests the same three titles to choose the 14-column design, so the
                ' grid and the report stay in step.
                If gstrSYANAI_SEIBI1_TITLE = "" Then
                    .Columns(CInt(enmCol.SyanaiSeibi1Sur)).Visible = False
                Else
                    .Columns(CInt(enmCol.SyanaiSeibi1Sur)).Label = gstrSYANAI_SEIBI1_TITLE
                End If
                If gstrSYANAI_SEIBI2_TITLE = "" Then
                    .Columns(CInt(enmCol.SyanaiSeibi2Sur)).Visible = False
                Else
                    .Columns(CInt(enmCol.SyanaiSeibi2Sur)).Label = gstrSYANAI_SEIBI2_TITLE
                End If
                If gstrSYANAI_SEIBI3_TITLE = "" Then
                    .Columns(CInt(enmCol.SyanaiSeibi3Sur)).Visible = False
                Else
                    .Columns(CInt(enmCol.SyanaiSeibi3Sur)).Label = gstrSYANAI_SEIBI3_TITLE
                End If

            End With
            '
            nRet = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_EXIT:
        '
        SetSpdDefine = nRet

    End Function

    ''' <summary>
    ''' spdセルダブルクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMain_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        Dim intHwnd As IntPtr
        Dim strMsg As String = ""
        Dim strParams As String
        Dim nRtn As Integer
        Dim strSEIBI_FINISH As String

        Try
            '①開く対象の入力画面
            Dim strPgId As String
            Dim strPgNm As String
            Dim strExePath As String

            'データ行のセルでない場合、処理しない
            strSEIBI_FINISH = spdMain.ActiveSheet.Cells(e.Row, CInt(enmCol.DataNo)).Text
            If strSEIBI_FINISH = "" Or strSEIBI_FINISH = "0" Or strSEIBI_FINISH = "-1" Then Exit Sub

            Dim DepyouBnr As String = spdMain.ActiveSheet.Cells(e.Row, CInt(enmCol.DepyoBnr)).Text
            ' ShowData writes 検収 only for DEN_BNR_CD "E". Every other row, including 整備完 and blank
            ' ones, opens the completion input program. Either edit or view permission is enough
            ' to open it.
            If DepyouBnr = "検収" Then
                If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_KenInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_KenInp)) Then
                    '変更権限なしの場合
                    Exit Sub
                End If
                strPgId = C_KENINP_PGID
                strPgNm = "検収入力"
                strExePath = m_exePath_KenInp
            Else
                If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_SebInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_SebInp)) Then
                    '変更権限なしの場合
                    Exit Sub
                End If
                strPgId = C_SEBINP_PGID
                strPgNm = "整備完了入力"
                strExePath = m_exePath_SebInp
            End If

            '②プログラム名称(ID)	○	起動元川上ＰＧに設定してあるキー
            strParams = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 即時修正 " & strSEIBI_FINISH

            ' The form stays disabled with a wait cursor while the child starts. The Finally block
            ' restores both on every exit path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '子画面起動前に子画面が表示中でないか確認する
            nRtn = FK01_FncCheckHyojiPG(strPgId, intHwnd, strMsg)
            ' PG_Hyoji means the child program is already displayed and must be closed before another
            ' record is opened.
            If nRtn < 0 Then
                Exit Sub
            ElseIf nRtn = FKDef.genmKidoSts.PG_Hyoji Then
                MessageBox.Show(strPgNm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM,
                                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim strUserID As String = ""
            Dim strPrgID As String = ""
            ' A positive result means the program is already running on another terminal, and the
            ' message names the program ID it returned. A negative result keeps the message the
            ' call set.
            nRtn = FK01_FncEntry_PGID(strPgId, strUserID, strPrgID, strMsg, False)
            '---> 20160401 ログインユーザーID設定追加
            If nRtn <> 0 Then
                If nRtn > 0 Then strMsg = "他の端末で 『" & strPrgID & "』 が起動されているため、" & vbCrLf &
                                            "この端末で 『" & strPgNm & "』 を起動することはできません。"
                Exit Sub
            End If
            '<--- 20160401

            If Process.Start(strExePath, strParams) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If

            ' Polls every 100 ms until ReadPgHandle finds the child's handle. A result of 15 is
            ' retried while nCount is at most 50, about 5 seconds in all; the 51st 15, or any
            ' other non-zero result, ends the wait quietly. strMsg is cleared because ReadPgHandle
            ' already shows its own errors.
            Dim nCount As Integer = 0
            Do
                Threading.Thread.Sleep(100)
                nRtn = ReadPgHandle(strPgId, strMsg)
                Select Case nRtn
                    Case 0
                        Exit Do
                    Case 15
                        nCount = nCount + 1
                        If nCount <= 50 Then Continue Do
                End Select

                strMsg = ""
                Exit Sub
            Loop

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ハンドルの読み込み
    ''' </summary>
    ''' <param name="PI_PgId">呼出元ＰＧＩＤ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果 0:正常、else:異常</returns>
    ''' <remarks>呼び出した子PGのハンドルを読む</remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        '別機能画面の呼出
        Dim objDs As System.Data.DataSet = Nothing
        ' Returns 0 when the query succeeds, 15 when ExecuteAdapter reports Com01Err.Inv, and -255
        ' for a blank ID, a failed read or an exception. Errors are shown here, before the caller
        ' sees the result.
        Dim nRtn As Integer = -255

        Try

            ' Cleared first so the Finally block shows only a message from this call, not text
            ' left by the caller.
            PO_ErrMsg = ""
            '入力項目チェック
            PI_PgId = Trim$(PI_PgId)

            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo PROC_EXIT
            End If

            Dim strSQL As String = ""

            'SQL文の設定
            strSQL = ""
            ' Selects a non-zero window handle for this program ID, terminal and company. Each
            ' value has its single quotes doubled before it is placed inside a quoted SQL literal.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            'DataSetオブジェクトの生成

            objDs = New DataSet
            Dim ret As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(strSQL, objDs, "")
            If ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo PROC_EXIT
            ElseIf ret = Com01Def.Com01Err.Inv Then
                nRtn = 15
                GoTo PROC_EXIT
            End If

            nRtn = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK,
                                                        MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_EXIT:

        Return nRtn

    End Function

#End Region

#Region "集計"
    ''' <summary>
    ''' 詳細設定ボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click

        Dim strMsg As String = ""
        ' Only an OK result from the detail dialog runs the search again. The dialog is disposed
        ' in Finally on every path.
        Dim frmSyosai As FRM_LZ04_002 = Nothing

        Try
            frmSyosai = New FRM_LZ04_002
            If frmSyosai.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '再集計
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
                Me.Enabled = True
                Me.Cursor = Cursors.Default
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not frmSyosai Is Nothing Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 集計F1
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' The log line records the period and item code range as typed, before any checking.
        Dim strMsg As String = ""
        Dim nCurrent As Integer

        Try

            'ログ出力
            FK01_WriteOpeLog("集計", "期間:  " & txtKikanFr.Text.Trim & " ～ " & txtKikanTo.Text.Trim _
                                    & ", 商品コード:  " & txtHinCdFr.Text.Trim & " ～ " & txtHinCdTo.Text.Trim)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力チェック
            If FncErrCheck() < 0 Then Exit Sub

            '処理中画面
            spdMain.Visible = False
            ' Removes every sheet at index 2 and above. Counting down means each RemoveAt leaves
            ' the lower indexes unchanged.
            For nCurrent = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(nCurrent)
            Next
            ' GetSeibiData and ShowData share this progress form: they call CountUp on it and stop
            ' when CancelClicked is set. It is closed here after success, or in the Finally block
            ' on any other path.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得
            If Me.GetSeibiData() < 0 Then
                Exit Sub
            End If
            ' An empty result has no tables at all, so it ends with the zero-count message instead
            ' of a blank grid.
            If m_ds.Tables.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            'データ表示
            If Me.ShowData() < 0 Then Exit Sub

            ' Sheet 0 is the hidden template, so sheet 1 is the first data sheet. Showing cell
            ' (0,1) at the top left and then (0,0) at the nearest position scrolls to the start
            ' while leaving column 0 active. With no data sheet, the template is shown so the grid
            ' is not blank.
            If spdMain.Sheets.Count > 1 Then
                spdMain.ActiveSheet = spdMain.Sheets(1)
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheet = spdMain.Sheets(0)
            End If
            spdMain.Visible = True
            Dim intHwnd As IntPtr = Me.Handle
            FK01_FncToTopGamen(intHwnd, strMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '表示モードに遷移
            Me.SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            ' Closing the progress form is wrapped in its own Try, so a failure there cannot
            ' replace the message that is about to be shown.
            Try
                If Not m_frmSyori Is Nothing Then
                    Dim intHwnd As IntPtr = Me.Handle
                    Call FK01_FncToTopGamen(intHwnd, "")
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
    ''' 集計F1のエラーチェック
    ''' </summary>
    ''' <returns>0:エラーなし、else:エラーあり</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        ' The code fields are checked first so that their state matches the text compared below.
        Dim strMsg As String = ""
        Dim nRet As Integer = -255

        Try
            txtSoukoCd.CdCheck()
            txtHinCdFr.CdCheck()
            txtHinCdTo.CdCheck()
            txtHinBnrCd1.CdCheck()
            txtHinBnrCd2.CdCheck()

            '期間
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strMsg = "期間を指定してください"
                GoTo ERR_EXIT
            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strMsg = "期間を指定してください"
                GoTo ERR_EXIT
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" Then
                If txtKikanFr.Text > txtKikanTo.Text Then
                    Me.ActiveControl = txtKikanTo
                    strMsg = "期間の範囲指定が不正です"
                    GoTo ERR_EXIT
                End If
            End If

            'txtKensyuNo
            If txtKensyuNo_Fr.Text <> "" AndAlso txtKensyuNo_To.Text <> "" Then
                ' Both ends are right-aligned to width 9 before the string compare, so numbers
                ' compare by value. For example, "9" becomes "        9", which sorts before "
                ' 10". This path goes to PROC_EXIT with strMsg still set, so the Finally block
                ' shows the message.
                If txtKensyuNo_Fr.Text.PadLeft(9) > txtKensyuNo_To.Text.PadLeft(9) Then
                    Me.ActiveControl = txtKensyuNo_To
                    strMsg = "検収Noの範囲指定が不正です。"
                    GoTo PROC_EXIT
                End If
            End If

            '商品コード
            If Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "" Then
                ' Item codes are compared as plain strings, without padding.
                If txtHinCdFr.Text > txtHinCdTo.Text Then
                    Me.ActiveControl = txtHinCdFr
                    strMsg = "商品の範囲指定が不正です"
                    GoTo ERR_EXIT
                End If
            End If

            nRet = 0
            GoTo PROC_EXIT

' The form is re-enabled before the message so the dialog is usable. strMsg is then cleared so the
' Finally block does not show it a second time.
ERR_EXIT:
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With
            GoTo PROC_EXIT

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        '
PROC_EXIT:
        Return nRet

    End Function


    ''' <summary>
    ''' 整備台帳各種データ取得
    ''' </summary>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function GetSeibiData() As Integer

        Dim strMsg As String = ""
        Dim nRet As Integer = -255

        Try
            ' The trimmed conditions are copied into m_Joken before GetData_Meisai runs. The
            ' printed condition text also takes the period from m_Joken, so it shows what was
            ' actually searched.
            With m_Joken
                m_Joken.KikanFr = Trim(txtKikanFr.Text)
                m_Joken.KikanTo = Trim(txtKikanTo.Text)
                m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
                m_Joken.KensyuNoFr = Trim(txtKensyuNo_Fr.Text)
                m_Joken.KensyuNoTo = Trim(txtKensyuNo_To.Text)
                m_Joken.ItemCodeFrom = Trim(txtHinCdFr.Text)
                m_Joken.ItemCodeTo = Trim(txtHinCdTo.Text)
                '
                m_Joken.ItemClassCode1 = Trim(txtHinBnrCd1.Text)
                m_Joken.ItemClassCode2 = Trim(txtHinBnrCd2.Text)

            End With

            '検索結果データセット
            m_ds = New DataSet                                  ' 明細返却データセットの作成

            If InventoryReportData.GetData_Meisai(m_ds, strMsg) < 0 Then
                GoTo PROC_EXIT
            End If
            ' The progress form is checked for Cancel once, after the whole fetch. A cancel at
            ' that point discards the result and returns -255.
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                GoTo PROC_EXIT
            End If

            nRet = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                ' This one message is shown as information rather than a warning. Every other
                ' message is shown with the exclamation icon.
                If strMsg = "指定した倉庫、棚卸日の棚卸データはありませんでした" Then
                    Call MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        End Try

PROC_EXIT:

        GetSeibiData = nRet

    End Function

    ''' <summary>
    ''' spd表示
    ''' </summary>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer

        Dim strMsg As String = ""
        Dim nRet As Integer = -255

        Try
            With spdMain
                ' The template sheet is hidden before the copies are added, so only data sheets
                ' are visible.
                .Sheets.Item(0).Visible = False

                If .Sheets.Count > 1 Then
                    For nSheetCount As Integer = .Sheets.Count - 1 To 1
                        .Sheets.RemoveAt(nSheetCount)
                    Next
                End If

            End With

            ' The progress maximum is the table count minus one. CountUp then advances once for
            ' each table, including empty ones.
            m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

            Dim nSheetIdx As Integer = 1
            For nDtCount As Integer = 0 To m_ds.Tables.Count - 1

                '客先毎のデータがあるか？
                If m_ds.Tables.Item(nDtCount).Rows.Count <> 0 Then

                    Dim MotoSheetIdx As Integer = 0

                    ' The Kikaku label is set on the template before each copy, so every copied
                    ' sheet carries gstrKIKAKU_TITLE.
                    spdMain.Sheets(MotoSheetIdx).Columns(CInt(enmCol.Kikaku)).Label = gstrKIKAKU_TITLE

                    nSheetIdx = nSheetIdx + 1

                    Dim copySheet As SheetView = Nothing
                    ' The sheet is copied by serializing sheet 0 to XML and loading it back as a
                    ' new SheetView. The copy keeps the template's columns, labels, visibility and
                    ' named styles.
                    copySheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), _
                                                                    FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(MotoSheetIdx), "CopySheet"), "CopySheet"), SheetView)
                    If copySheet Is Nothing Then
                        strMsg = "シートのコピーに失敗しました"
                        GoTo PROC_EXIT
                    End If

                    '客先コード＋名称から表示スプレッドへ
                    Dim strSoukoNm = m_ds.Tables.Item(nDtCount).Rows(0).Item("SOUKO_RM").ToString.Trim()
                    Dim strHinRm = m_ds.Tables.Item(nDtCount).Rows(0).Item("HIN_RM").ToString.Trim()
                    copySheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, strSoukoNm & "_" & strHinRm, False, 0)
                    If copySheet.SheetName.Trim = "" Then
                        copySheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, C_XLS_SHEET_NM, False, 0)
                    End If
                    copySheet.Visible = True
                    spdMain.Sheets.Add(copySheet)

                    With copySheet
                        '行数の設定
                        .Rows.Count = 0
                        .Rows.Count = m_ds.Tables.Item(nDtCount).Rows.Count

                        '表示行回し
                        With m_ds.Tables.Item(nDtCount)
                            Dim nRow As Integer = 0
                            For nCount As Integer = 0 To .Rows.Count - 1
                                With .Rows(nCount)
                                    '
                                    copySheet.Cells.Item(nRow, 1, nRow, 5).StyleName = C_STYLENAME_TEXT
                                    copySheet.Cells.Item(nRow, 8).StyleName = C_STYLENAME_TEXT
                                    copySheet.Cells.Item(nRow, 9).StyleName = C_STYLENAME_TEXT
                                    copySheet.Cells.Item(nRow, CInt(enmCol.SeibiNm)).StyleName = C_STYLENAME_TEXT
                                    copySheet.Cells.Item(nRow, 3).StyleName = C_STYLENAME_TEXT_RIGHT
                                    copySheet.Cells.Item(nRow, 4).StyleName = C_STYLENAME_TEXT_RIGHT
                                    copySheet.Cells.Item(nRow, 6).StyleName = C_STYLENAME_SUR
                                    copySheet.Cells.Item(nRow, 7).StyleName = C_STYLENAME_SUR
                                    copySheet.Cells.Item(nRow, CInt(enmCol.SeibiSur)).StyleName = C_STYLENAME_SUR
                                    copySheet.Cells.Item(nRow, 12).StyleName = C_STYLENAME_SUR
                                    copySheet.Cells.Item(nRow, 13).StyleName = C_STYLENAME_SUR
                                    copySheet.Cells.Item(nRow, 14).StyleName = C_STYLENAME_SUR

                                    copySheet.Cells.Item(nRow, CInt(enmCol.DataNo)).Text = .Item("DATA_NO").ToString()

                                    ' A row with SYOSAI_LINE_NO above 1 fills only the maintenance
                                    ' quantity and name. Its other columns stay blank, so it reads
                                    ' as a detail line under the row before it.
                                    If CDec(.Item("SYOSAI_LINE_NO")) > 1 Then
                                        '詳細の行で、＞1 である可能性がSQLにはある
                                        copySheet.Cells.Item(nRow, CInt(enmCol.SeibiSur)).Text = .Item("SEIBI_SUR").ToString()
                                        copySheet.Cells.Item(nRow, CInt(enmCol.SeibiNm)).Text = .Item("SEIBI_NM").ToString()

                                    Else

                                        '日付
                                        copySheet.Cells.Item(nRow, 1).Text = Com06_DayFmt(.Item("DEN_YMD"))

                                        ' The double-click handler compares against the 検収 text
                                        ' written here, so these two strings must stay in step.
                                        Select Case CStr(.Item("DEN_BNR_CD")).Trim

                                            Case "E"
                                                copySheet.Cells.Item(nRow, 2).Text = "検収"
                                            Case "F"
                                                copySheet.Cells.Item(nRow, 2).Text = "整備完"
                                            Case Else
                                                copySheet.Cells.Item(nRow, 2).Text = ""
                                        End Select

                                        ' DEN_NO is shown only when it is non-empty and greater
                                        ' than "0" in string order. With binary comparison, "0"
                                        ' and "-1" both fail that test, while "12" passes it. SUR
                                        ' in column 6 uses the same condition.
                                        If .Item("DEN_NO").ToString <> "" AndAlso .Item("DEN_NO").ToString > "0" AndAlso
                                            .Item("DEN_NO").ToString <> "-1" Then _
                                        copySheet.Cells.Item(nRow, 3).Text = .Item("DEN_NO").ToString()
                                        If .Item("KENSYU_NO").ToString <> "" AndAlso .Item("KENSYU_NO").ToString > "0" AndAlso
                                            .Item("KENSYU_NO").ToString <> "-1" Then _
                                        copySheet.Cells.Item(nRow, 4).Text = .Item("KENSYU_NO").ToString()

                                        copySheet.Cells.Item(nRow, 5).Text = .Item("KIKAKU").ToString()

                                        If .Item("DEN_NO").ToString <> "" AndAlso .Item("DEN_NO").ToString > "0" AndAlso
                                            .Item("DEN_NO").ToString <> "-1" Then _
                                        copySheet.Cells.Item(nRow, 6).Text = .Item("SUR").ToString()                 '未整備数

                                        copySheet.Cells.Item(nRow, 7).Text = .Item("MISEIBI_ZAN_SUR").ToString()     '未整備残数
                                        copySheet.Cells.Item(nRow, 8).Text = .Item("BIKOU").ToString()               '備考
                                        copySheet.Cells.Item(nRow, 9).Text = .Item("TAN_RM").ToString()              '担当略名

                                        ' On a header row, the maintenance quantity is shown only
                                        ' for inspection rows ("E"). Completion rows leave that
                                        ' column empty.
                                        If CStr(.Item("DEN_BNR_CD")).Trim = "E" Then _
                                        copySheet.Cells.Item(nRow, CInt(enmCol.SeibiSur)).Text = .Item("SEIBI_SUR").ToString()

                                        copySheet.Cells.Item(nRow, CInt(enmCol.SeibiNm)).Text = .Item("SEIBI_NM").ToString()             '整備名	

                                        copySheet.Cells.Item(nRow, 12).Text = .Item("SYANAI_SEIBI_1_SUR").ToString()
                                        copySheet.Cells.Item(nRow, 13).Text = .Item("SYANAI_SEIBI_2_SUR").ToString()
                                        copySheet.Cells.Item(nRow, 14).Text = .Item("SYANAI_SEIBI_3_SUR").ToString()
                                    End If

                                    nRow = nRow + 1
                                End With
                            Next
                        End With
                        ' The last row stays frozen at the bottom and takes the gcolorGokei
                        ' colors. The Rows.Count <> 0 test above makes RowCount - 1 a valid index
                        ' here.
                        .FrozenTrailingRowCount = 1
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                    End With
                End If

                ' Runs for every table, empty or not, so the progress bar and the Cancel check
                ' advance once per table.
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next

            nRet = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

PROC_EXIT:
        Return nRet

    End Function

    ''' <summary>
    ''' 画面モード変更時処理
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        '
        Dim strMsg As String = ""

        Try
            ' F5 to F9 are out of use in every mode. F10 (print) and F11 (Excel) become usable
            ' only in Hyoji, that is, once a search has filled m_ds and the grid.
            Select Case PI_Mode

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
                    'ボタン制御
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = txtKikanFr

                Case MyMode.Hyoji
                    '本体ボタン操作
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain                          '最後にカーソル位置設定

                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf _
                            & "PI_Mode = " & PI_Mode & "  " _
                            & "SubChangeModeプロシージャ"

            End Select

            '最後に設定
            m_mode = PI_Mode

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "共通処理(検索,印刷,Ｅｘｃｅｌ)"
    ''' <summary>
    ''' F5, F6, F8 and F9 do nothing on this screen, matching the out-of-use state SubChangeMode
    ''' gives them.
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
    ''' Prints the ledger built from the last search's m_ds. The preview checkbox chooses between
    ''' showing a preview and printing straight to the printer.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""

        Try
            'ログ出力
            FK01_WriteOpeLog("印刷", "期間:  " & txtKikanFr.Text.Trim & " ～ " & txtKikanTo.Text.Trim _
                                    & ", 商品コード:  " & txtHinCdFr.Text.Trim & " ～ " & txtHinCdTo.Text.Trim)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim strPrintNm As String = ""
            Dim exists As Boolean = False
            Dim strID As String = ""

            'プリンターの選択
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrintNm)
            Dim strPrinter As String = ""
            strPrinter = Com02_CheckWanPrinter(strPrintNm, strID, exists)
            If strPrinter = "" Then
                strPrinter = strID
                If chkPreview.Checked = False And strPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            ' The printer chosen here becomes the default for the print run. The Finally block
            ' sets gstrDefaultPrinterNm back on every path.
            FK01_SetDefaultPrinter(strPrinter)

            '印刷処理
            If PrintCommon(False, strMsg) < 0 Then Exit Sub

            '印刷プレビューフォーム
            Dim frmPreView As New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM, strPrinter, True)

            Try
                ' The document is fetched under C_XLS_SHEET_NM, the same name PrintData passes to
                ' Report.Start.
                frmPreView.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))

                '印刷プレビューの起動
                If chkPreview.Checked = True Then
                    frmPreView.ShowDialog(Me)
                Else
                    frmPreView.PrintDirect()
                End If

            Finally
                ' The inner Finally disposes the preview form even when the preview or the direct
                ' print throws.
                frmPreView.Dispose()
            End Try
            frmPreView = Nothing

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If Not m_frmSyori Is Nothing Then
                    Dim intHwnd As IntPtr = Me.Handle
                    Call FK01_FncToTopGamen(intHwnd, "")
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

    Protected Overrides Sub SubF11Syori()

        '*************************************************************************************************
        Dim strMsg As String = ""

        Try
            'ログ出力
            FK01_WriteOpeLog("エクセル", "期間:  " & txtKikanFr.Text.Trim & " ～ " & txtKikanTo.Text.Trim _
                                    & ", 商品コード:  " & txtHinCdFr.Text.Trim & " ～ " & txtHinCdTo.Text.Trim)

            ' Exports only when the active sheet has rows. The template sheet that appears after
            ' an empty search has none, so nothing is exported from it.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                GoTo PROC_EXIT
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The conditions are rebuilt with one line each for the export. The period comes from
            ' m_Joken, while the warehouse and item code come from the current controls.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(" 期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo))
            m_prtJoken.AppendLine(" 倉庫: " & lblSoukoNm.Text)
            m_prtJoken.AppendLine(" 商品: " & txtHinCdFr.Text & "～" & txtHinCdTo.Text)

            Call SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strMsg)

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            Try
                If Not m_frmSyori Is Nothing Then
                    Dim intHwnd As IntPtr = Me.Handle
                    Call FK01_FncToTopGamen(intHwnd, "")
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
        '
PROC_EXIT:
        Exit Sub

    End Sub

    ''' <summary>
    ''' 整備台帳帳票印刷処理
    ''' </summary>
    ''' <param name="PI_ForExcel">Excel出力なら、改シート名の置き換えをする</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果 0:正常、else:異常</returns>
    ''' <remarks>印刷ボタン押下時の処理</remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success and -255 otherwise. Errors are passed back through PO_ErrMsg
        ' without being shown, except that PrintData shows its own message and leaves PO_ErrMsg
        ' blank.
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            'デザインファイルの存在確認
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf _
                        & "(" & gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"

                GoTo PROC_EXIT
            End If
            ' This progress form is closed here only on success. On failure it is left open for
            ' the caller's Finally block to close.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)

            m_prtJoken.Length = 0
            m_prtJoken.Append("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo))
            m_prtJoken.Append(" 倉庫: " & lblSoukoNm.Text)
            m_prtJoken.Append(" 商品: " & txtHinCdFr.Text & "～" & txtHinCdTo.Text)

            ' The 14-column in-house design is used when any in-house title is set; otherwise the
            ' 11-column design is used. The same titles decide which grid columns are visible.
            If gstrSYANAI_SEIBI1_TITLE <> "" OrElse gstrSYANAI_SEIBI2_TITLE <> "" OrElse gstrSYANAI_SEIBI3_TITLE <> "" Then
                m_Design_ShtNm = C_XLS_SHEET_NM_SYANAI
                m_Design_Cols = C_DSN_COLS_SYANAI
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM
                m_Design_Cols = C_DSN_COLS
            End If
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS '８行あるがそれは作りの話で集計結果から行は1行ずつになる
            m_Design_PageRow = C_DSN_PAGEROW

            '印刷データ取得処理
            If PrintData(PI_ForExcel) < 0 Then GoTo PROC_EXIT

            Dim intHwnd As IntPtr = Me.Handle
            Call FK01_FncToTopGamen(intHwnd, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing
            nRtn = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With
        End Try

PROC_EXIT:
        Return nRtn

    End Function

    ''' <summary>
    ''' 整備台帳帳票印刷データ取得
    ''' </summary>
    ''' <param name="PI_ForExcel">Excel出力なら、改シート名の置き換えをする</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strMsg As String = ""
        Dim nRet As Integer = -255

        Dim dt As System.Data.DataTable
        Dim nRow As Integer

        Try
            ' The report runs in this order: template file, Report.Start, File, Page.Start on the
            ' design sheet, and Page.Repeat for rows 1 to m_Design_PageRow. Rows are then written,
            ' and Page.End and Report.End close the run.
            Dim xlsRpt As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1

            m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

            'デザインを設定する 
            xlsRpt.FileName = gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm        'テンプレートファイル
            xlsRpt.Report.Start(VBReport.ReportMode.Normal, C_XLS_SHEET_NM)                 '帳票オブジェクトの開始
            xlsRpt.Report.File()                                                        'ファイル出力の指定

            xlsRpt.Page.Start(m_Design_ShtNm, "1")                                     '可変ページのセット
            xlsRpt.Page.Repeat(1, m_Design_PageRow)                                    'ページの繰り返し


            m_xlsOutRowCount = 0

            ' Walks every row of every table. The first row overall fills the page header
            ' directly. The first row of each later table calls KaiPage with a forced break, so
            ' each table starts on its own page. Any other row breaks only when the page is full.
            For nCount As Integer = 0 To m_ds.Tables.Count - 1
                dt = m_ds.Tables.Item(nCount)

                For nDataRow As Integer = 0 To dt.Rows.Count - 1

                    With dt.Rows(nDataRow)
                        '客先コード＋名称から表示スプレッドへ
                        Dim strSoukoCd As String = .Item("SOUKO_CD").ToString.Trim()
                        Dim strSoukoRm As String = .Item("SOUKO_RM").ToString.Trim()
                        Dim strHinCd As String = .Item("HIN_CD").ToString.Trim()
                        Dim strHinRm As String = .Item("HIN_RM").ToString.Trim()

                        If nCount = 0 AndAlso nDataRow = 0 Then
                            ' "**" names are cells of the template. Offset (0,0) fills the page
                            ' header, and offset (0, nRow) below picks the current record's row.
                            xlsRpt.Cell("**会社コード", 0, 0).Value = gstrKaiCd
                            xlsRpt.Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                            xlsRpt.Cell("**倉庫コード", 0, 0).Value = strSoukoCd
                            xlsRpt.Cell("**倉庫略名", 0, 0).Value = strSoukoRm
                            xlsRpt.Cell("**商品コード", 0, 0).Value = strHinCd
                            xlsRpt.Cell("**商品略名", 0, 0).Value = strHinRm
                            xlsRpt.Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                            xlsRpt.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                            ' Only for Excel output is the sheet name filled from the warehouse
                            ' and item names. The characters * : \ ? / are replaced with _, since
                            ' a workbook sheet name cannot contain them.
                            If PI_ForExcel Then
                                xlsRpt.Cell("**エクセル出力時改シート名", 0, 0).Value = (strSoukoRm & "_" & strHinRm).Replace("*", "_").Replace(":", "_").Replace("\", "_").Replace("?", "_").Replace("/", "_")
                            End If
                            xlsRpt.Cell("**整備１タイトル", 0, 0).Value = m_SeibiRm
                            xlsRpt.Cell("**社内整備１タイトル", 0, 0).Value = gstrSYANAI_SEIBI1_TITLE
                            xlsRpt.Cell("**社内整備２タイトル", 0, 0).Value = gstrSYANAI_SEIBI2_TITLE
                            xlsRpt.Cell("**社内整備３タイトル", 0, 0).Value = gstrSYANAI_SEIBI3_TITLE

                        ElseIf nDataRow = 0 Then
                            KaiPage(strSoukoCd, strSoukoRm, strHinCd, strHinRm, True, PI_ForExcel)
                        Else
                            KaiPage(strSoukoCd, strSoukoRm, strHinCd, strHinRm, False, PI_ForExcel)
                        End If
                        ' The quantity cells get the display format before any value is written,
                        ' including on detail rows that fill only some of them.
                        nRow = Me.m_xlsOutRowCount
                        xlsRpt.Cell("**未整備数", 0, nRow).Attr.Format = gstrFmtSurSyosuDisp
                        xlsRpt.Cell("**整備詳細数", 0, nRow).Attr.Format = gstrFmtSurSyosuDisp
                        xlsRpt.Cell("**社内整備１数", 0, nRow).Attr.Format = gstrFmtSurSyosuDisp
                        xlsRpt.Cell("**社内整備２数", 0, nRow).Attr.Format = gstrFmtSurSyosuDisp
                        xlsRpt.Cell("**社内整備３数", 0, nRow).Attr.Format = gstrFmtSurSyosuDisp

                        ' Detail rows (SYOSAI_LINE_NO above 1) fill only the maintenance quantity
                        ' and name, the same rule ShowData uses on screen.
                        If CDec(.Item("SYOSAI_LINE_NO")) > 1 Then
                            '詳細の行
                            xlsRpt.Cell("**整備詳細数", 0, nRow).Value = .Item("SEIBI_SUR")
                            xlsRpt.Cell("**整備名", 0, nRow).Value = .Item("SEIBI_NM")

                        Else

                            '日付
                            xlsRpt.Cell("**日付", 0, nRow).Value = Com06_DayFmt(.Item("DEN_YMD"))

                            Select Case CStr(.Item("DEN_BNR_CD")).Trim

                                Case "E"
                                    xlsRpt.Cell("**伝票分類", 0, nRow).Value = "検収"
                                Case "F"
                                    xlsRpt.Cell("**伝票分類", 0, nRow).Value = "整備完"
                                Case Else
                                    xlsRpt.Cell("**伝票分類", 0, nRow).Value = ""
                            End Select

                            ' The same DEN_NO and KENSYU_NO tests as in ShowData decide which
                            ' numbers and which SUR values are printed.
                            If .Item("DEN_NO").ToString <> "" AndAlso .Item("DEN_NO").ToString > "0" AndAlso
                                .Item("DEN_NO").ToString <> "-1" Then _
                            xlsRpt.Cell("**伝票No", 0, nRow).Value = .Item("DEN_NO").ToString()

                            If .Item("KENSYU_NO").ToString <> "" AndAlso .Item("KENSYU_NO").ToString > "0" AndAlso
                                .Item("KENSYU_NO").ToString <> "-1" Then _
                             xlsRpt.Cell("**検収No", 0, nRow).Value = .Item("KENSYU_NO").ToString()

                            xlsRpt.Cell("**単品管理番号", 0, nRow).Value = .Item("KIKAKU")

                            If .Item("DEN_NO").ToString <> "" AndAlso .Item("DEN_NO").ToString > "0" AndAlso
                                .Item("DEN_NO").ToString <> "-1" Then _
                            xlsRpt.Cell("**未整備数", 0, nRow).Value = .Item("SUR")                 '未整備数

                            xlsRpt.Cell("**未整備残数", 0, nRow).Value = .Item("MISEIBI_ZAN_SUR")   '未整備残数
                            xlsRpt.Cell("**備考", 0, nRow).Value = .Item("BIKOU")                   '備考
                            xlsRpt.Cell("**担当略名", 0, nRow).Value = .Item("TAN_RM")              '担当略名
                            If CStr(.Item("DEN_BNR_CD")).Trim = "E" Then _
                            xlsRpt.Cell("**整備詳細数", 0, nRow).Value = .Item("SEIBI_SUR")

                            xlsRpt.Cell("**整備名", 0, nRow).Value = .Item("SEIBI_NM")                '整備名
                            xlsRpt.Cell("**社内整備１数", 0, nRow).Value = .Item("SYANAI_SEIBI_1_SUR") 'SYANAI_SEIBI_1_SUR,
                            xlsRpt.Cell("**社内整備２数", 0, nRow).Value = .Item("SYANAI_SEIBI_2_SUR") 'SYANAI_SEIBI_2_SUR,
                            xlsRpt.Cell("**社内整備３数", 0, nRow).Value = .Item("SYANAI_SEIBI_3_SUR") 'SYANAI_SEIBI_3_SUR,
                        End If

                        ' Rows with DEN_NO "-1" are printed in bold across the design width, with
                        ' columns 5 and 6 merged. Their row is StartRow + count - 1, so the first
                        ' record on a page with StartRow 8 is at 7.
                        If .Item("DEN_NO").ToString = "-1" Then
                            Dim nRow2 As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                            xlsRpt.Pos(1, nRow2, m_Design_Cols, nRow2 + (m_Design_Rows - 1)).Attr.FontStyle = VBReport.FontStyle.Bold
                            xlsRpt.Pos(5, nRow2, 6, nRow2).Attr.MergeCells = True
                        End If

                    End With
                    ' Borders are drawn before the counter advances, so PrintKeisen sees the same
                    ' row position as the values just written.
                    If Me.PrintKeisen() < 0 Then GoTo PROC_EXIT
                    m_xlsOutRowCount += m_Design_Rows

                Next

                ' Cancel is checked once per table. Stopping jumps past Page.End, and the Finally
                ' block then closes the report.
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If

            Next

            xlsRpt.Page.End()
            xlsRpt.Report.End()

            nRet = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally

            ' Page.End and Report.End are repeated in a Try whose errors are ignored, so a run
            ' stopped by Cancel or by an exception still closes the report.
            Try
                Me.XlsxReport1.Page.End()
                Me.XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

PROC_EXIT:
        '
        Return nRet

    End Function

    ''' <summary>
    ''' 改ページ処理
    ''' </summary>
    ''' <param name="PI_SoukoCd"></param>
    ''' <param name="PI_SoukoRm"></param>
    ''' <param name="PI_HinCd"></param>
    ''' <param name="PI_HinRm"></param>
    ''' <param name="PI_MustKaiPage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KaiPage(ByVal PI_SoukoCd As String, ByVal PI_SoukoRm As String, ByVal PI_HinCd As String, ByVal PI_HinRm As String, ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        KaiPage = False

        ' Breaks the page when forced, or when the next record's row would reach m_Design_PageRow.
        ' With StartRow 8 and PageRow 42, a counter of 33 gives 41 and stays on the page, while 34
        ' gives 42 and breaks, so each page holds 34 records. The new page gets the same header
        ' cells as the first page in PrintData.
        Dim nOutputRow As Integer = m_xlsOutRowCount + m_Design_StartRow

        'オブジェクト読込
        With Me.XlsxReport1

            If PI_MustKaiPage = True Or nOutputRow >= m_Design_PageRow Or
                (nOutputRow + (m_Design_Rows - 1) > m_Design_PageRow) Then
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**倉庫コード", 0, 0).Value = PI_SoukoCd
                .Cell("**倉庫略名", 0, 0).Value = PI_SoukoRm
                .Cell("**商品コード", 0, 0).Value = PI_HinCd
                .Cell("**商品略名", 0, 0).Value = PI_HinRm
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString

                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' The Excel sheet-name cell is written only on forced breaks, that is, when a new
                ' table starts, so full-page breaks within one table keep the same sheet name.
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then _
                        .Cell("**エクセル出力時改シート名", 0, 0).Value = (PI_SoukoRm & "_" & PI_HinRm).Replace("*", "_").Replace(":", "_").Replace("\", "_").Replace("?", "_").Replace("/", "_")

                .Cell("**整備１タイトル", 0, 0).Value = m_SeibiRm
                .Cell("**社内整備１タイトル", 0, 0).Value = gstrSYANAI_SEIBI1_TITLE
                .Cell("**社内整備２タイトル", 0, 0).Value = gstrSYANAI_SEIBI2_TITLE
                .Cell("**社内整備３タイトル", 0, 0).Value = gstrSYANAI_SEIBI3_TITLE

                ' Resetting the counter makes the next record start at the new page's first design
                ' row. The True result is returned to the caller.
                Me.m_xlsOutRowCount = 0
                KaiPage = True
            End If
        End With

    End Function

    ''' <summary>
    ''' 罫線OUT
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintKeisen() As Integer

        ' Stays -255 unless the borders are drawn; PrintData stops printing on a negative result.
        PrintKeisen = -255
        Dim strMsg As String = ""
        
        Try
            With Me.XlsxReport1
                ' Draws thin black borders around the current record's rows: right edges across
                ' the block, a top line on its first row, a bottom line on its last row, and left
                ' and right lines on the outer columns. The row is StartRow + count - 1, the same
                ' position PrintData uses, and with one row per record every call hits that single
                ' row.
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                            .Attr.LineRight(VBReport.BorderStyle.Thin, VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1) _
                            .Attr.LineTop(VBReport.BorderStyle.Thin, VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                            .Attr.LineBottom(VBReport.BorderStyle.Thin, VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                            .Attr.LineLeft(VBReport.BorderStyle.Thin, VBReport.xlColor.Black)
                .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                            .Attr.LineRight(VBReport.BorderStyle.Thin, VBReport.xlColor.Black)
            End With

            PrintKeisen = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Report errors raised by XlsxReport1 are passed to Com02_JudgeVBReportError together with the
    ''' report object.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As System.Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#End Region

    Private Sub txtHinCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCdFr.Validated
        ' When the To code sorts before the From code, To and its name label copy the From side.
        ' An empty To sorts before any non-empty From, so it is filled in too.
        If txtHinCdTo.Text < txtHinCdFr.Text Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = lblHinRmFr.Text
        End If
    End Sub

#Region "iniファイル"

    ''' <summary>
    ''' Each flag falls back to its default when the key is missing. Jogai_Hassei0, Jogai_All0 and
    ''' ZaikoYou_All are True only for "1". SoukoKbn_Jisya, SoukoKbn_Azuke and SoukoKbn_Azukari are
    ''' False only for "0". SoukoKbn_ZaikoNotNeed is False only when the value is exactly "01".
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim strMsg As String = ""
        Dim strWork As String = ""
        Dim nRet As Integer = -255

        Try
            'Init.iniから読込み

            '発生0を除くか
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strWork) = 0 And strWork = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If
            '適正数0を除くか
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strWork) = 0 And strWork = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            '倉庫選択
            '区分 自社
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", strWork) = 0 And strWork = "0" Then
                m_Joken.SoukoKbn_Jisya = False
            Else
                m_Joken.SoukoKbn_Jisya = True
            End If
            '在庫商品を除く
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", strWork) = 0 And strWork = "01" Then
                m_Joken.SoukoKbn_ZaikoNotNeed = False
            Else
                m_Joken.SoukoKbn_ZaikoNotNeed = True
            End If
            '区分 預け中
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", strWork) = 0 And strWork = "0" Then
                m_Joken.SoukoKbn_Azuke = False
            Else
                m_Joken.SoukoKbn_Azuke = True
            End If
            '区分 預り中
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", strWork) = 0 And strWork = "0" Then
                m_Joken.SoukoKbn_Azukari = False
            Else
                m_Joken.SoukoKbn_Azukari = True
            End If
            '在庫有
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", strWork) = 0 And strWork = "1" Then
                m_Joken.ZaikoYou_All = True
            Else
                m_Joken.ZaikoYou_All = False
            End If

            nRet = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_EXIT:
        ReadIni = nRet

    End Function
    ''' <summary>
    ''' Writes every m_Joken flag as "1" or "0" under this form's section. It runs from FormClosing,
    ''' so changes made during the session are kept for the next start.
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim strMsg As String = ""
        Dim nRet As Integer = -255

        Try
            '発生0を除くか
            If m_Joken.Jogai_Hassei0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            '適正数0を除くか
            If m_Joken.Jogai_All0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            '倉庫選択
            '区分 自社
            If m_Joken.SoukoKbn_Jisya Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", "0")
            End If
            '在庫商品を除く
            If m_Joken.SoukoKbn_ZaikoNotNeed Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", "0")
            End If
            '区分 預け中
            If m_Joken.SoukoKbn_Azuke Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", "0")
            End If
            '区分 預り中
            If m_Joken.SoukoKbn_Azukari Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", "0")
            End If
            '在庫有
            If m_Joken.ZaikoYou_All Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", "0")
            End If

            nRet = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                        & .GetMethod.ReflectedType.ToString & vbCrLf _
                        & .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_EXIT:
        Return nRet

    End Function

#End Region

    
End Class
