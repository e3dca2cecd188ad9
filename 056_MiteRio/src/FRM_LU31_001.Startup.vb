' Sets up and tears down the form. The constructor restores window geometry and option choices
' from the program's INI file, resets the shared search conditions and defines the grid. It also
' looks up permissions and executable paths for two entry programs, then fills in default period,
' code range and combo values. Load registers the running program and binds shortcuts; when
' exactly ten added parameters were passed, it overwrites the conditions from them and searches at
' once. FormClosing writes back the same INI keys the constructor reads, so key names and value
' meanings must change together.
Imports System.Globalization

Partial Public Class FRM_LU31_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Each file name is joined to FK01.gstrExeDirNm in the constructor to give the full launch
    ''' path of an entry program.
    ''' </summary>
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"
    Private Const C_NYKINP_EXENAME As String = "FkHb_D71.exe"

    Private m_prtJoken As New Text.StringBuilder

    Public Sub New()

        InitializeComponent()

        ' Acts as the error flag: any non-empty value at Finally shows a message box and sets
        ' DialogResult to Abort.
        Dim g_message As String = ""
        ' Reused buffer for every INI read; each read is accepted only when the call returns 0 and
        ' the text is non-empty.
        Dim g_FRM_ReadIni_Moji As String = ""

        Try

            Me.Text = lblFrmTitle.Text
            '画面の初期化
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' WindowState is saved as the enum's number, so it is compared with CStr of the enum.
            ' Size and position are applied only when the saved state is neither maximized nor
            ' minimized. The string-to-integer assignments below rely on implicit conversion.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", g_FRM_ReadIni_Moji) = 0 And g_FRM_ReadIni_Moji <> "") Then
                If (g_FRM_ReadIni_Moji = CStr(FormWindowState.Maximized)) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf (g_FRM_ReadIni_Moji <> CStr(FormWindowState.Minimized)) Then
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", g_FRM_ReadIni_Moji) = 0 And g_FRM_ReadIni_Moji <> "") Then
                        Me.Width = g_FRM_ReadIni_Moji
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", g_FRM_ReadIni_Moji) = 0 And g_FRM_ReadIni_Moji <> "") Then
                        Me.Height = g_FRM_ReadIni_Moji
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", g_FRM_ReadIni_Moji) = 0 And g_FRM_ReadIni_Moji <> "") Then
                        Me.Top = g_FRM_ReadIni_Moji
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", g_FRM_ReadIni_Moji) = 0 And g_FRM_ReadIni_Moji <> "") Then
                        Me.Left = g_FRM_ReadIni_Moji
                    End If
                End If
            End If

            ' Preview stays checked unless the read succeeds with exactly "0"; a missing key or
            ' any other value leaves it checked.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", g_FRM_ReadIni_Moji) = 0 And g_FRM_ReadIni_Moji = "0") Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' Only "0" selects radSimeKikan_Uri, which matches FormClosing writing "0" for that
            ' button; a missing key selects the other button.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Uri", g_FRM_ReadIni_Moji) = 0 And g_FRM_ReadIni_Moji = "0") Then
                radSimeKikan_Uri.Checked = True
            Else
                radUriKikan_Uri.Checked = True
            End If

            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Nyu", g_FRM_ReadIni_Moji) = 0 And g_FRM_ReadIni_Moji = "0") Then
                radSimeKikan_Nyu.Checked = True
            Else
                radUriKikan_Nyu.Checked = True
            End If

            ' 「検索条件保持クラス」初期化
            ' 全プロパティは書替発生時の初期値にする
            MDL_LU31_Main.m_Joken.Initialize()

            ReadIni()

            ' Built from program ID and name; for example, ID LU31 and name List give
            ' FkHb_ListFmtLU31_List.xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' WinForms lays out docked controls starting from the back of the z-order. Sending
            ' pnlTitle back last lets it dock first, then pnlFoot, and pnl1 with Fill takes the
            ' space left over.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            spdMain.Visible = False                                 '使用データによって表示、非表示を行うためVisible=Falseとする
            spdMain.Dock = DockStyle.Fill                           'ウィンドウサイズにスプレッドサイズも連動させる

            ' Each setup step returns on a nonzero result. The Finally block still runs, but a
            ' message appears only if the callee set g_message, and every default below is
            ' skipped.
            If (SetSpdDefine() <> 0) Then Return        '一覧の項目定義処理
            ' The permission result and its path are kept per entry program, one pair for
            ' C_URIINP_PGID and one for C_NYKINP_PGID.
            If (FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, g_message) <> 0) Then Return
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)
            If (FK01.FK01_GetKengen(C_NYKINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_NykInp, g_message) <> 0) Then Return
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_NYKINP_EXENAME, m_exePath_NykInp)

            ' 期間開始・終了(開始/月初日付、終了/月末日付)
            txtKikanFr.Text = System.DateTime.Now.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & "01"
            ' The end date reuses the start text's first six characters with day 99 and converts
            ' that through Com06_99toDD, so both fields always name the same month.
            txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")
            txtSeqskCdFr.Text = ""
            ' CdCheck runs after clearing so each code box re-evaluates its now-empty value.
            txtSeqskCdFr.CdCheck()
            txtSeqskCdTo.Text = ""
            txtSeqskCdTo.CdCheck()
            chkToksk_Out.Checked = False
            chkGenbaJun.Checked = False

            'ｺﾝﾎﾞﾎﾞｯｸｽの使用準備
            FK04.FK04_SetCombo_Jigyou(True, g_message, cboTokJigyou)
            FK04.FK04_GetComboSelectIndex(cboTokJigyou, MDL_LU31_Main.m_Joken.TokJigyouCd, True, -1, 0)

            ' With ten parameters, index 7 decides the tax method directly: "0" gives index 0 and
            ' anything else gives index 1. Otherwise the stored condition is used, mapping 0 to
            ' index 0 and any other value to index 1.
            If FK01.gstrAddParam.Length = 10 Then
                Dim stZeiSyutu As String = FK01.gstrAddParam(7)
                If stZeiSyutu = "0" Then
                    cboZeiSyutuHou.SelectedIndex = 0
                Else
                    cboZeiSyutuHou.SelectedIndex = 1
                End If
            Else
                If CInt(MDL_LU31_Main.m_Joken.ZeiSyutuHou) = 0 Then
                    cboZeiSyutuHou.SelectedIndex = 0
                Else
                    cboZeiSyutuHou.SelectedIndex = 1
                End If
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 is the method creating the trace, so the message names this class and
            ' method.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            g_message = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            If g_message <> "" Then
                MessageBox.Show(g_message, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LU31_001_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Dim g_message As String = ""

        Try

            ' Unlike the constructor's checks, only a negative result aborts here. Returning
            ' leaves the form in whatever mode it already has.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, g_message) < 0 Then
                Return
            End If

            'ショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Parameter layout used: 2 is the code placed in both range ends, and 3 and 4 are
            ' period ends passed through Com06_99toDD. Index 6 is the combo code, with "Blank"
            ' meaning empty, and 7 is the tax method. For 8 and 9, 1 selects the Uri period
            ' button. Non-numeric text in 8 or 9 fails CInt-style conversion and is caught below.
            If FK01.gstrAddParam.Length = 10 Then
                Dim seikyusaki = FK01.gstrAddParam(2)
                txtSeqskCdFr.Text = seikyusaki
                txtSeqskCdFr.CdCheck()
                txtSeqskCdTo.Text = seikyusaki
                txtSeqskCdTo.CdCheck()

                txtKikanFr.Text = Com06.Com06_99toDD(FK01.gstrAddParam(3))
                txtKikanTo.Text = Com06.Com06_99toDD(FK01.gstrAddParam(4))


                ' The literal "Blank" stands for an empty code, since the parameter slot itself is
                ' not left empty.
                If FK01.gstrAddParam(6) = "Blank" Then
                    MDL_LU31_Main.m_Joken.TokJigyouCd = ""
                Else
                    MDL_LU31_Main.m_Joken.TokJigyouCd = FK01.gstrAddParam(6)
                End If
                FK04.FK04_GetComboSelectIndex(cboTokJigyou, MDL_LU31_Main.m_Joken.TokJigyouCd, True, -1, 0)
                Dim stZeiSyutu As String = FK01.gstrAddParam(7)
                If stZeiSyutu = "0" Then
                    MDL_LU31_Main.m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo
                Else
                    MDL_LU31_Main.m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou
                End If

                Dim kikan_Uri As Integer = FK01.gstrAddParam(8)
                If kikan_Uri = 1 Then
                    radUriKikan_Uri.Checked = True
                Else
                    radSimeKikan_Uri.Checked = True
                End If

                Dim kikan_Nyu As Integer = FK01.gstrAddParam(9)
                If kikan_Nyu = 1 Then
                    radUriKikan_Nyu.Checked = True
                Else
                    radSimeKikan_Nyu.Checked = True
                End If

                ' The mode is set to Init before the automatic search, so the search starts from
                ' the same state as a manual one.
                SubChangeMode(MyMode.Init)
                btnSearch_Click(Nothing, Nothing)
            Else
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            g_message = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            '異常終了時処理
            If g_message <> "" Then
                MessageBox.Show(g_message, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Moves the screen to its error mode so later actions see startup as failed.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    Private Sub FRM_LU31_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01.FK01_WriteOpeLog("終了", "")

        ' When maximized or minimized, RestoreBounds gives the normal-state rectangle, so the
        ' saved size and position are never the maximized or minimized ones.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Write failures are ignored, and closing continues whatever these calls return.
        If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState)) <> 0) Then
        End If
        If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width)) <> 0) Then
        End If
        If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height)) <> 0) Then
        End If
        If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top)) <> 0) Then
        End If
        If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left)) <> 0) Then
        End If
        If (chkPreview.Checked = True) Then
            If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1") <> 0) Then
            End If
        Else
            If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0") <> 0) Then
            End If
        End If
        ' Writes "0" for the closing-period button and "1" otherwise, the values the constructor
        ' expects.
        If (radSimeKikan_Uri.Checked = True) Then
            If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Uri", "0") <> 0) Then
            End If
        Else
            If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Uri", "1") <> 0) Then
            End If
        End If
        If (radSimeKikan_Nyu.Checked = True) Then
            If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Nyu", "0") <> 0) Then
            End If
        Else
            If (Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Simekikan_Nyu", "1") <> 0) Then
            End If
        End If
        ' Runs after the window settings are saved.
        WriteIni()

    End Sub

    Private Sub FRM_LU31_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 searches only when the active control has no open drop-down and the form is enabled,
        ' so the key is not taken while a list is open.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.F1        '検索
                    e.Handled = True
                    btnSearch_Click(Nothing, Nothing)
                Case Else
            End Select
        End If
    End Sub

    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click
        Dim g_message As String = ""
        Dim selfrm As FRM_LU31_002 = Nothing
        Try
            selfrm = New FRM_LU31_002
            ' The detail form is modal. Only OK leads to a new search; any other result leaves the
            ' current list unchanged.
            Dim g_DialogResult As DialogResult = selfrm.ShowDialog(Me)              'ボタン押下処理
            If g_DialogResult <> Windows.Forms.DialogResult.OK Then Exit Try

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            g_message = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
            ' Restores the form and cursor in case an error left them disabled or busy.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Finally
            If g_message <> "" Then
                MessageBox.Show(g_message, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If selfrm IsNot Nothing Then
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here on every path.
                selfrm.Dispose()
                selfrm = Nothing
            End If
        End Try

    End Sub
End Class
