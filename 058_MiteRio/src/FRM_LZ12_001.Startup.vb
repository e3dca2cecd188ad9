' Builds this form on construction and load, and saves its settings on closing. Window state,
' size, position and the preview flag are kept in the program INI file under a section named after
' the form. The constructor restores them, calls ReadIni, builds the spread, gets a permission
' value and launch path for six external programs, and sets default criteria. Load registers the
' active program and, when started with a nine-element parameter array, puts those values into the
' criteria and runs the search at once. FormClosing writes the state back and calls WriteIni.
Option Strict On

Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Globalization
Imports MiteRio.MDL_LZ12_Main

Partial Public Class FRM_LZ12_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数"

    'メニュー用定数
    Private Const C_JYUINP_EXENAME As String = "FkHb_D06.exe"

    ''' <summary>
    ''' Each executable name is joined with gstrExeDirNm in the constructor, which stores the result
    ''' in the matching m_exePath field.
    ''' </summary>
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"

    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"

    Private Const C_NSKINP_EXENAME As String = "FkHb_D41.exe"

    Private Const C_KENINP_EXENAME As String = "FkHb_D53.exe"

    Private Const C_SEBINP_EXENAME As String = "FkHb_D55.exe"

#End Region

    '変数

    Private m_prtJoken As New System.Text.StringBuilder    'プレビュー条件

    'コントロール


#Region "初期処理"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        '初期処理
        Dim strErrMsg As String = ""
        ' strReturn is reused by every Com05_IniGet call, and each value is used only when the
        ' call returns 0 and the string is not empty, so a missing key leaves the designer value
        ' in place.
        Dim strReturn As String = ""

        ' Every exit from this block passes through Finally, so a message put into strErrMsg by a
        ' called routine is shown and the dialog is aborted, just like a caught exception.
        Try

            '画面タイトル
            Me.Text = lblFrmTitle.Text

            'ウィンドウ状態復元　★他の処理より当処理が先である必要がある
            pnl1.Visible = False
            ' pnl1 stays hidden and is docked to fill before the saved window state is applied.
            pnl1.Dock = DockStyle.Fill
            ' WindowState is stored as the numeric enum value written by CStr in FormClosing. A
            ' saved Minimized value does nothing, so the form opens in its designer state and the
            ' saved bounds are not applied.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strReturn) = 0 And strReturn <> "" Then
                If strReturn = CStr(FormWindowState.Maximized) Then         '最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strReturn = CStr(FormWindowState.Minimized) Then     '最小化
                Else                                                      '通常
                    '通常時は保存した座標を復旧
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strReturn) = 0 And strReturn <> "" Then
                        ' CInt throws on a non-numeric value, and the Catch block then reports it
                        ' and aborts the form.
                        Me.Width = CInt(strReturn)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strReturn) = 0 And strReturn <> "" Then
                        Me.Height = CInt(strReturn)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strReturn) = 0 And strReturn <> "" Then
                        Me.Top = CInt(strReturn)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strReturn) = 0 And strReturn <> "" Then
                        Me.Left = CInt(strReturn)
                    End If
                End If
            End If

            'プレビュー
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strReturn) = 0 And strReturn = "0" Then
                ' Only an explicit "0" turns preview off. A missing key or any other value leaves
                ' it on.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' The Excel template file name is built from the program ID and program name globals.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '定義情報クリア
            MDL_LZ12_Main.m_Joken.Initialize()
            'INIファイルから設定
            ReadIni()

            ' WinForms docks the control furthest back first, so this order gives pnlTitle first
            ' claim on the edges, then pnlFoot, and pnl1 fills what is left.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill
            ' A nonzero result ends initialization without a message, because strErrMsg is still
            ' empty, and the permission and path setup below is skipped.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '外部アプリ
            '-----受注入力-----
            If FK01_GetKengen(C_JYUINP_PGID, gstrInpMan, m_nKyokaKbn_JyuInp, strErrMsg) <> 0 Then      '権限取得
                ' Exiting here skips the programs that follow. Any text FK01_GetKengen left in
                ' strErrMsg is shown by Finally.
                Exit Sub
            End If
            ' Com05_PathBuild returns the joined path through its third argument.
            Call Com05_PathBuild(gstrExeDirNm, C_JYUINP_EXENAME, m_exePath_JyuInp)                     '実行パス＆ファイル名
            '-----売上入力-----
            If FK01_GetKengen(C_URIINP_PGID, gstrInpMan, m_nKyokaKbn_UriInp, strErrMsg) <> 0 Then      '権限取得
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)                     '実行パス＆ファイル名
            '-----仕入入力-----
            If FK01_GetKengen(C_SIRINP_PGID, gstrInpMan, m_nKyokaKbn_SirInp, strErrMsg) <> 0 Then      '権限取得
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_SIRINP_EXENAME, m_exePath_SirInp)                     '実行パス＆ファイル名
            '-----入金入力-----
            If FK01_GetKengen(C_NSKINP_PGID, gstrInpMan, m_nKyokaKbn_NskInp, strErrMsg) <> 0 Then      '権限取得
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_NSKINP_EXENAME, m_exePath_NskInp)                     '実行パス＆ファイル名
            '-----検収入力-----
            If FK01_GetKengen(C_KENINP_PGID, gstrInpMan, m_nKyokaKbn_KenInp, strErrMsg) <> 0 Then      '権限取得
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_KENINP_EXENAME, m_exePath_KenInp)                     '実行パス＆ファイル名
            '-----請求書発行-----
            If FK01_GetKengen(C_SEBINP_PGID, gstrInpMan, m_nKyokaKbn_SebInp, strErrMsg) <> 0 Then      '権限取得
                Exit Sub
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_SEBINP_EXENAME, m_exePath_SebInp)                     '実行パス＆ファイル名

            '帳票種類
            cboTyohyoSyu.SelectedIndex = 0

            '期間
            txtKikanFr.Text = Now.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & "01"
            ' The From date is the first day of the current month. Its yyyyMM part with "99" as
            ' the day is passed to Com06_99toDD, and the result becomes the To date.
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            '在庫表示
            If m_Joken.ZaikoHyoji = MDL_LZ12_001.ZaikoHyouji.CyoboZaiko Then
                radCyoboZaiko.Checked = True
            Else
                radEigyoZaiko.Checked = True
            End If

            '倉庫
            txtSoukoCd.Text = ""
            ' CdCheck runs after each code is cleared, so its related display matches the empty
            ' code.
            txtSoukoCd.CdCheck()
            '品名
            txtHinCd.Text = ""
            txtHinCd.CdCheck()
            '管理No
            Me.cboKanriNo.Items.Clear()
            Me.cboKanriNo.Text = ""
            ' The management number combo starts empty and takes its caption from
            ' gstrKIKAKU_TITLE.
            Me.lblKanriNoTitle.Text = gstrKIKAKU_TITLE

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' A StackTrace created here has this constructor as frame 0, so the message names the
            ' constructor, not the method that threw.
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the code that opened this form that initialization failed.
                DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LZ12_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""

        Try

            'Active制御
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' A negative result stops the load. The mode is set to InitErr only if strErrMsg
                ' was filled.
                Exit Sub
            End If

            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            '出力枠呼出からの起動時
            If gstrAddParam.Length = 9 Then
                '帳票種類
                If gstrAddParam(7) = CStr(0) Or gstrAddParam(7) = CStr(1) Then       '直接出力時、帳票種類を復元
                    ' Only "0" or "1" restores the report type, where 0 is normal and 1 is CSV.
                    ' Any other value falls back to index 0.
                    cboTyohyoSyu.SelectedIndex = CInt(gstrAddParam(7))        '0:通常　1:CSV
                Else
                    cboTyohyoSyu.SelectedIndex = 0
                End If
                '倉庫
                txtSoukoCd.Text = gstrAddParam(2)
                txtSoukoCd.CdCheck()

                '品名
                txtHinCd.Text = gstrAddParam(3)
                txtHinCd.CdCheck()
                '管理No
                Me.cboKanriNo.Items.Clear()
                ' The combo is refilled for the passed product code before index 4 is applied. The
                ' text is set even if it is not one of the listed items.
                Call FK04_SetCombo_KanriNo(txtHinCd.Text, "", Me.cboKanriNo, Nothing)
                If gstrAddParam(4) <> "" Then                               '直接出力時、管理台帳Noを復元
                    cboKanriNo.Text = gstrAddParam(4)
                End If
                '期間
                txtKikanFr.Text = gstrAddParam(5)
                ' The period values are copied as passed, with no check here.
                txtKikanTo.Text = gstrAddParam(6)

                '在庫表示
                If gstrAddParam(8) = "LZ11" Then
                    ' "LZ11" in index 8 selects ledger stock and anything else selects sales
                    ' stock. The search then runs right after the mode is set to Init, with no
                    ' user action.
                    radCyoboZaiko.Checked = True
                Else
                    radEigyoZaiko.Checked = True
                End If

                'モード変更
                Call SubChangeMode(MyMode.Init)

                'ボタン選択
                Call btnSearch_Click(Nothing, Nothing)
            Else
                'モード変更
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' If any error occurs during load, the form is left in InitErr mode.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' フォームクロージング
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LZ12_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'OPEログ出力
        Call FK01_WriteOpeLog("終了", "")

        '画面の位置を保存
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' RestoreBounds is saved when the form is maximized or minimized, so the normal size is
        ' kept. The constructor applies these bounds only for the Normal state.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        'プレビュー
        If chkPreview.Checked = True Then
            ' The preview flag is saved as "1" or "0", which matches the check for "0" in the
            ' constructor.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'INIファイル書込
        Call WriteIni()

    End Sub

End Class
