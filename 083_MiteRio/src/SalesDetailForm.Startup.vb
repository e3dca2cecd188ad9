' Sets up the sales-detail report form. The constructor restores the window size and preview
' choice from the program's INI file, builds the print spread and checks launch permission. It
' then fills the sort and business-division combos, registers the six default condition names,
' loads the last-used condition and seeds the range boxes. The Load handler registers the form as
' the active page and switches it to its initial mode. Both routines collect any failure into a
' message string that their Finally blocks show.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001

    ''－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
    ''定数定義

    ''－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
    ''変数定義
    ''入力画面に関する情報

    Dim m_cellList As New List(Of CellDefinitions.CellDef)

    '集計データ
    Dim _subtotalGroups(4) As KeiStruct

    Dim m_prtJoken As New System.Text.StringBuilder

    'データ取得時のキー項目別堅牢名称(1)～(5)
    '2018/09/26 引数が配列になっている関数で、配列の要素指定の相違を考慮していない箇所を修正
    Dim m_preKey() As String = {"", "", "", ""}
    ''' <summary>
    ''' Previous and current key values, held next to m_keyNm; all three arrays have four entries,
    ''' so an index valid in one is valid in the others.
    ''' </summary>
    Dim m_curKey() As String = {"", "", "", ""}
    Dim m_keyNm() As String = {FK01.gstrKaiRyk, "", "", ""}

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    ''' <hist>
    '''  2018/05/28 初版
    ''' </hist>
    Public Sub New()

        InitializeComponent()

        ' Shared by Try and Finally: any non-empty value left here, from a callee or the Catch,
        ' shows a dialog and sets DialogResult to Abort.
        Dim msg As String = ""
        Dim wkData As String = ""

        Try
            ''○フォーム項目設定
            Me.Text = Me.lblFrmTitle.Text
            ''○フォームが複数画面あるときは、ほかの画面を隠す

            pnl1.Visible = False
            ' The main panel fills the client area but stays hidden until a later mode change
            ' shows it.
            pnl1.Dock = DockStyle.Fill

            ''○画面初期サイズ取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkData) = 0 And wkData <> "" Then

                'ウィンドウサイズで表示
                If wkData = CStr(FormWindowState.Maximized) Then
                    'ウィンドウサイズ指定 最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkData = CStr(FormWindowState.Normal) Then
                    '初期寸法取得
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkData) = 0 And wkData <> "" Then
                        ' Each dimension is applied only when its own key reads back with status 0
                        ' and is non-empty, so a missing key keeps the designer size; a
                        ' non-numeric value makes CInt throw into the Catch.
                        Me.Width = CInt(wkData)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkData) = 0 And wkData <> "" Then
                        Me.Height = CInt(wkData)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkData) = 0 And wkData <> "" Then
                        Me.Top = CInt(wkData)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkData) = 0 And wkData <> "" Then
                        Me.Left = CInt(wkData)
                    End If
                End If

            End If

            'プレビュー有無(設定ファイルから)
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", wkData) = 0 And wkData = "0" Then
                ' Preview is off only when the key is read and equals "0"; a missing key or any
                ' other value leaves it on.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'テンプレートファイル名
            ' 2016/06/21 INSERT START  
            MDL_LU01_Main.m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
            ' 2016/06/21 INSERT E N D 

            '' ○フォームコントロール位置調整
            pnl1.SendToBack()
            ' WinForms docks from the back of the z-order forward, so sending pnlTitle back last
            ' lets it and pnlFoot claim their edges before the Fill panel takes what remains.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'スプレッド以外、必要な個所見えるようにしすること
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            '印刷時のスプレッド
            If SetSpdDefine() <> 0 Then Exit Sub

            ''○起動許可チェック
            If FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, msg) <> 0 Then Exit Sub

            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)

            'ソート指定コンボボックスの設定
            CellDefinitions.SetSortCombo(cboKey1, cboKey2, cboKey3)

            '事業区分選択
            FK04.FK04_SetCombo_Jigyou(True, msg, cboJigyou)

            '初期条件
            MDL_LU01_Main.m_defaultJoken.Clear()
            ' Order matters: entry 0 is the name whose last-used condition is read just below.
            MDL_LU01_Main.m_defaultJoken.Add("得意先別売上明細表")
            MDL_LU01_Main.m_defaultJoken.Add("商品別売上明細表")
            MDL_LU01_Main.m_defaultJoken.Add("担当者別売上明細表")
            MDL_LU01_Main.m_defaultJoken.Add("現場別売上明細表　(２行形式)")
            MDL_LU01_Main.m_defaultJoken.Add("売上合計表")
            MDL_LU01_Main.m_defaultJoken.Add("売上合計表(消費税集計)")

            Dim zenkai As String = ""
            ' Only a negative result stops start-up; zero or positive continues with whatever name
            ' was read.
            If FK12_Joken.ReadZenkaiNm(zenkai, MDL_LU01_Main.m_defaultJoken(0), msg) < 0 Then Exit Sub
            JokenSelectChanged(zenkai)


            ' Invariant culture forces Gregorian digits whatever the user's calendar, giving a
            ' yyyyMM01 first-of-month start.
            txtDenYmdFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtDenYmdTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            ' Values come from m_Joken as it stands after JokenSelectChanged, and CdCheck runs
            ' after each assignment so the box re-evaluates the new code.
            txtHinCdTo.Text = MDL_LU01_Main.m_Joken.HinCdTo
            txtHinCdTo.CdCheck()

            txtHinCdFr.Text = MDL_LU01_Main.m_Joken.HinCdFr
            txtHinCdFr.CdCheck()

            ' Closing dates start blank, so no closing-date range is applied by default.
            txtSimeYmdFr.Text = ""
            txtSimeYmdTo.Text = ""

            txtTokskCdFr.Text = MDL_LU01_Main.m_Joken.TokskCdFr
            txtTokskCdFr.CdCheck()

            txtTokskCdTo.Text = MDL_LU01_Main.m_Joken.TokskCdTo
            txtTokskCdTo.CdCheck()

            txtGenbaNm.Text = MDL_LU01_Main.m_Joken.GenbaNm_Like

        Catch ex As Exception

            ' Frame 0 of a fresh StackTrace is this method, so the message names this class and
            ' method, not where the exception arose.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            If msg <> "" Then
                MessageBox.Show(msg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' フォームロード時、画面モードを初期化する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <hist>
    '''  2018/05/28 初版
    ''' </hist>
    Private Sub FRM_LU01_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim msg As String = ""

        Try
            ''▼画面共通処理　******************************************************
            ''○アクティブページ更新（ここで初期カーソル位置も設定される）
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, msg) < 0 Then
                Exit Sub
            End If

            ''○画面制御（初期処理）
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On failure the form is put into its error mode rather than being aborted as the
                ' constructor does.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

End Class
