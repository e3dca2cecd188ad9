' Restores the form's saved window state, size, position and preview setting from the program's
' INI file, clears the search fields and loads permission, launch-path and combo data in the
' constructor, then registers the window and enters initial mode on Load. FormClosing writes the
' same INI keys back, so key names in the constructor and in FormClosing must match. Errors in the
' constructor and Load are gathered into strStpNm and shown in each Finally block: the constructor
' then sets DialogResult to Abort, while Load switches to InitErr mode. F1 runs the search.
Imports FarPoint.Win.Spread
Imports AdvanceSoftware.VBReport

Partial Public Class FRM_LG05_001
    Inherits MiteRio.FRM_COM01_001

    '----------------------------------------------------------------------------
    ' ﾌﾟﾛﾊﾟﾃｨ
    '----------------------------------------------------------------------------
    '受入一覧表から呼ばれた時のデータ
    Const C_JYU_EXENAME As String = "FkHb_D06.exe"
    Dim m_prtJoken As New System.Text.StringBuilder



    '----------------------------------------------------------------------------
    ' 初期処理
    '----------------------------------------------------------------------------
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strStpNm As String = ""
        ' Reused as the output buffer for every INI read below, so each read overwrites the
        ' previous value.
        Dim wkstr As String = ""
        Dim rtn As Integer

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill '全画面表示(FREAKは最初オーバーラップ)

            '許可エリアの中に存在するコントロールをドロップ（通知）可能にする
            InitChildCtrlAllowDrop(New Control() {Panel1})

            'ウィンドウ位置情報の取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkstr) = 0 And wkstr <> "" Then
                ' WindowState is saved as the enum's number, so the saved value is compared with
                ' CStr of the enum, for example "2" for Maximized. A saved Minimized state matches
                ' the empty branch, so the form opens in its default state with default bounds.
                If wkstr = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkstr = CStr(FormWindowState.Minimized) Then
                Else
                    ' Size and position are restored only for a normal window, and each key is
                    ' applied on its own. A non-numeric value makes CInt throw, which ends in the
                    ' Catch block and aborts the form.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkstr) = 0 And wkstr <> "" Then
                        Me.Width = CInt(wkstr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkstr) = 0 And wkstr <> "" Then
                        Me.Height = CInt(wkstr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkstr) = 0 And wkstr <> "" Then
                        Me.Top = CInt(wkstr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkstr) = 0 And wkstr <> "" Then
                        Me.Left = CInt(wkstr)
                    End If
                End If
            End If

            ' Preview defaults to checked. Only an explicit "0" unchecks it, so a missing key or a
            ' failed read leaves it on.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", wkstr) = 0 And wkstr = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            '搬入一覧表の検索条件のクリア
            Call m_Joken.Initialize()

            ' The template name is built from the program ID and name. For example, ID "LG05" and
            ' name "List" give "FkHb_ListFmtLG05_List.xlsx".
            Me.m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' Each SendToBack puts a control behind all the others, so pnlTitle ends up rearmost,
            ' then pnlFoot, then pnl1. WinForms docks from the back of the z-order, so the title
            ' and footer take their edges before pnl1 fills the rest.
            Me.pnl1.SendToBack() '一番後ろへ表示する
            Me.pnlFoot.SendToBack() '一番後ろへ表示する
            Me.pnlTitle.SendToBack() '一番後ろへ表示する


            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill      '全画面表示(FREAKは最初オーバーラップ)

            rtn = SetSpdDefine()
            ' A nonzero result stops the remaining setup. Finally shows a message only if strStpNm
            ' was filled.
            If rtn <> 0 Then Exit Sub

            '権限の取得
            rtn = FK01.FK01_GetKengen(C_JYU_PGID, FK01.gstrInpMan, Me.m_nKyokaKbn_Jyu, strStpNm)
            ' strStpNm is passed in here, so any text the call places there is shown and aborts
            ' the form in Finally.
            If rtn <> 0 Then Exit Sub

            ' The receipt list executable's full path is kept in m_exePath_Jyu for later launches.
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_JYU_EXENAME, Me.m_exePath_Jyu)

            '搬出日付
            txtKikanYmdFr.Text = ""
            txtKikanYmdTo.Text = ""

            '受入番号
            txtJyuNo.Text = ""

            '現場
            txtGenbaNm.Text = ""

            '返却予定日付
            txtHenkYoteiYmdFr.Text = ""
            txtHenkYoteiYmdTo.Text = ""

            FK04.FK04_SetCombo_Jigyou(True, strStpNm, Me.cboJigyou)
            ' Selects the entry that matches m_Joken.JigyouCd, which was reset by Initialize
            ' above.
            FK04.FK04_GetComboSelectIndex(Me.cboJigyou, m_Joken.JigyouCd)

            '取引先コード
            txtTokskCd.Text = ""
            Me.txtTokskCd.CdCheck()

            '現場コード
            txtGenbaCd.Text = ""
            Me.txtGenbaCd.CdCheck()

            '品名コード
            txtHinCd.Text = ""
            Me.txtHinCd.CdCheck()

            '倉庫コード
            txtSoukoCd.Text = ""
            Me.txtSoukoCd.CdCheck()

            '運搬業者コード
            txtSirskCd.Text = ""
            Me.txtSirskCd.CdCheck()

            '未返却チェック
            chkMiHenk.Checked = m_Joken.chkMiHenk


        Catch ex As Exception
            '   致命的なエラー
            Dim st As New StackTrace()
            ' Frame 0 is the method that built this trace, so the message names this class and the
            ' constructor.
            Dim sf As StackFrame = st.GetFrame(0)
            Dim CurrentMethodNm As String = sf.GetMethod().ReflectedType.ToString()
            Dim CurrentMethodName As String = sf.GetMethod().Name
            strStpNm = ex.Message _
                    & vbCrLf & vbCrLf & CurrentMethodNm _
                    & vbCrLf & CurrentMethodName
        Finally
            If strStpNm <> "" Then
                MessageBox.Show(strStpNm, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that the form failed to initialise.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LG05_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strStpNm As String = ""
        Dim rtn As Integer

        Try

            ' Only a negative result stops Load; zero and positive values continue.
            rtn = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strStpNm)
            If rtn < 0 Then Exit Sub

            ' ｼｮｰﾄｶｯﾄの登録
            CtlDef.SetShortcuts(Me, GcShortcut1)

            ' フォームの初期化
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            '   致命的なエラー
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            Dim CurrentMethodNm As String = sf.GetMethod().ReflectedType.ToString()
            Dim CurrentMethodName As String = sf.GetMethod().Name
            strStpNm = ex.Message _
                    & vbCrLf & vbCrLf & CurrentMethodNm _
                    & vbCrLf & CurrentMethodName
        Finally
            If strStpNm <> "" Then
                MessageBox.Show(strStpNm, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr mode is entered only when a message was produced, after the user has
                ' seen it.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------------
    ' 終了処理
    '----------------------------------------------------------------------------
    Private Sub FRM_LG05_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call FK01.FK01_WriteOpeLog("終了", "")

        ' When maximized or minimized, the normal bounds are saved.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The enum is written as is, which the constructor reads back as a number string.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        ' Preview is stored as "1" or "0", and the constructor checks only for "0".
        If chkPreview.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

    End Sub
    '----------------------------------------------------------------------------
    ' ｷｰ操作
    '----------------------------------------------------------------------------
    Private Sub FRM_LG05_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a custom control's dropdown is open, so F1 does not run a search
        ' on top of it.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        '[KEY]押下/ｲﾍﾞﾝﾄ発生ｽﾃｰﾀｽ判定
        If Me.Enabled = False Then Exit Sub

        ' Only F1 is handled. Handled stops further processing of the key, and the search handler
        ' is called with Nothing arguments, so it must not rely on sender or e.
        Select Case e.KeyCode
            Case Keys.F1
                'ﾊﾝﾄﾞﾙ設定
                e.Handled = True
                ' 検索ボタン
                Call btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub


End Class
