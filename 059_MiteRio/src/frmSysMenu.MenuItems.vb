' Handlers for the main menu form: the side menu buttons, the tab radio buttons, the link labels,
' and the drop-down menu items that open settings dialogs, manuals or the FAQ page, or start
' separate programs. Starting a program follows one path: check through FK01 whether it is already
' shown, register the program ID, start the exe, then poll MDL_Main.ReadPgHandle until it returns
' 0 or a retry limit is reached. The form field mstrPgid is shared between menuItemopelog_Click
' and the bgWorker handlers, and bgWorker_RunWorkerCompleted re-enables the form that the click
' handler disabled. Every handler catches its own exceptions and shows them in a warning box from
' its Finally block.
Imports FarPoint.Win.Spread
Imports System.ComponentModel



Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the address held in the clicked LinkLabel's Tag with the shell's default handler and
    ''' marks the link as visited.
    ''' </summary>
    Private Sub InfoLinkLabel_Click(sender As Object, e As EventArgs)
        Dim strMsg As String = ""
        Try
            Dim LinkLabel1 As System.Windows.Forms.LinkLabel = CType(sender, System.Windows.Forms.LinkLabel)
            ' Tag is converted to String implicitly, so a Tag of Nothing gives Nothing, which VB's
            ' <> treats as equal to "", so no process is started.
            Dim targetUrl As String = LinkLabel1.Tag

            If targetUrl <> "" Then
                'リンクを開く前に、LinkVisitedプロパティをTrueにする
                LinkLabel1.LinkVisited = True
                'WebブラウザでURLを開く
                System.Diagnostics.Process.Start(targetUrl)
            End If

        Catch ex As Exception
            ' The StackTrace is created inside the Catch block, so frame 0 is this handler itself,
            ' and the message names the declaring type and the method that failed.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                    & vbCrLf & "管理者に連絡してください" _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            ' The Finally block shows a box only when the Catch block set strMsg, so a click that
            ' succeeds shows nothing.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' One handler for every side menu button: it highlights the clicked button and brings forward
    ''' the tab pages in tabMenu and TabTyouhyou whose Tag string equals the button's Tag.
    ''' </summary>
    Private Sub btnMenuUri_Click(sender As Object, e As EventArgs) Handles btnMenuRen.Click _
                                                    , btnMenuSeq.Click _
                                                    , btnMenuZai.Click _
                                                    , btnMenuSir.Click _
                                                    , btnMenuKai.Click _
                                                    , btnMenuMst.Click _
                                                    , btnMenuRireki.Click _
                                                    , btnMenuSys.Click _
                                                    , btnMenuHik.Click
        Dim strMsg As String = ""
        Dim intTabNo_kei As Integer = -1
        Dim intTabNo_tyou As Integer = -1
        Try
            Dim btn As Button = CType(sender, Button)
            ' Every control in pnlflowMenu is recoloured, so exactly one button keeps the dark
            ' highlight and any button highlighted earlier goes back to SteelBlue.
            For Each cnt As Control In pnlflowMenu.Controls
                If btn.Name = cnt.Name Then
                    cnt.BackColor = Color.FromArgb(40, 74, 102)
                Else
                    cnt.BackColor = Color.SteelBlue
                End If
            Next
            ' The loops do not stop at the first match, so if two pages share a Tag the last one
            ' is selected; for example, a button Tag "3" with page Tags "1","3","3" gives index 2.
            For intTabCnt As Integer = 0 To tabMenu.TabCount - 1
                If CStr(btn.Tag) = CStr(tabMenu.TabPages(intTabCnt).Tag) Then
                    intTabNo_kei = intTabCnt
                End If
            Next
            For intTabCnt As Integer = 0 To TabTyouhyou.TabCount - 1
                If CStr(btn.Tag) = CStr(TabTyouhyou.TabPages(intTabCnt).Tag) Then
                    intTabNo_tyou = intTabCnt
                End If
            Next
            ' The index stays -1 when no page matches, and that tab control then keeps its current
            ' selection; each tab control is checked on its own.
            If intTabNo_kei <> -1 Then
                tabMenu.SelectedTab = tabMenu.TabPages(intTabNo_kei)
            End If
            If intTabNo_tyou <> -1 Then
                TabTyouhyou.SelectedTab = TabTyouhyou.TabPages(intTabNo_tyou)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Switches tabMenu to the page whose index is stored in the radio button's Tag.
    ''' </summary>
    Private Sub radBunrui_CheckedChanged(sender As Object, e As EventArgs)

        Dim strMsg As String = ""
        Try
            ' CheckedChanged fires both for the button being cleared and for the one being
            ' checked, so the cleared one returns at once and the tab is switched only once.
            If CType(sender, RadioButton).Checked = False Then
                Exit Sub
            End If

            ' The Tag must convert to an Integer index that is in range; a bad value raises an
            ' exception, which is caught and shown.
            tabMenu.SelectedIndex = CInt(CType(sender, RadioButton).Tag)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Runs on the worker thread after menuItemopelog_Click has started a child program, and keeps
    ''' polling for that program's handle under mstrPgid.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        Dim strMsg As String = ""

        Try
            e.Result = -255
            Dim intRtn As Integer = -255

            ' On the terminal "AS01" no PG ID was registered and mstrPgid stays "", so there is
            ' nothing to poll and the worker finishes almost at once.
            If FK01.gstrTanmatu = "AS01" Then
                'デバッグ用
                System.Threading.Thread.Sleep(50)
                Exit Sub
            End If

            Dim intCnt As Integer = 0
            ' Each round sleeps 100 ms before calling ReadPgHandle, so the child gets time to
            ' write its handle before the first read.
            Do
                System.Threading.Thread.Sleep(100)
                intRtn = MDL_Main.ReadPgHandle(mstrPgid, strMsg)
                Select Case intRtn
                    Case 0
                        '起動に成功しました
                        Exit Do
                    ' A return of 15 keeps the loop going; the count only exits after 201 such
                    ' returns, that is about 201 × 100 ms ≈ 20 s plus the time spent in the calls.
                    Case 15
                        intCnt = intCnt + 1
                        If intCnt > 200 Then
                            '起動出来ないと判断し終了（最大20秒）
                            Exit Do
                        End If
                    ' Any other return ends the worker at once, and RunWorkerCompleted still runs
                    ' and re-enables the form.
                    Case Else
                        '問題が色々判断出来ないため失敗とする（所有権を解放出来なかったｶﾞｰﾝ）
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs after DoWork ends, whatever its outcome. It restores the form, cursor and progress
    ''' display, which menuItemopelog_Click leaves for this handler while the worker is busy.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        Dim strMsg As String = ""

        Try
        Finally
            '============================================================
            'この画面の全てのボタンを使用可能にする
            '============================================================
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call Ani_ProgressRev1.EndDsp()
            '============================================================

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks a menu's drop-down items depth first and hides those the current licence settings
    ''' exclude; returns 0 on success or -255 if an exception is caught.
    ''' </summary>
    Private Function SetSyoriToolStrip(ByVal targetMenuItem As System.Windows.Forms.ToolStripMenuItem) As Integer

        Dim intRtn As Integer = -255
        Dim strMsg As String = ""

        Try
            For intCnt As Integer = 0 To targetMenuItem.DropDownItems.Count - 1
                ' The exact runtime type name is compared, so separators, other ToolStrip item
                ' types and subclasses of ToolStripMenuItem are skipped.
                If targetMenuItem.DropDownItems(intCnt).GetType.Name = "ToolStripMenuItem" Then
                    Dim obj_kouMenu As System.Windows.Forms.ToolStripMenuItem = CType(targetMenuItem.DropDownItems(intCnt), System.Windows.Forms.ToolStripMenuItem)
                    ' Submenus are processed before the item's own checks. The recursive result is
                    ' ignored, because a failure deeper down shows its own message box and the
                    ' walk then continues.
                    If obj_kouMenu.DropDownItems.Count <> 0 Then
                        SetSyoriToolStrip(obj_kouMenu)
                    End If
                    If obj_kouMenu.Text = "仕入管理帳票" AndAlso FK01.gunyOPTION_SIR_KANRI = FKDef.genmKyokaKbn.Nashi Then
                        '仕入管理を未導入の場合、仕入管理帳票は見えない
                        obj_kouMenu.Visible = False
                    End If
                    If obj_kouMenu.Tag IsNot Nothing Then
                        Dim strTag As String = obj_kouMenu.Tag.ToString
                        ' When gunyKENSYU_DIRECT_URI is Ari, any item whose Tag string is in
                        ' m_kensyuDirectPgID is hidden. Items are only ever hidden here, never
                        ' made visible again.
                        If FK01.gunyKENSYU_DIRECT_URI = FKDef.genmKyokaKbn.Ari AndAlso m_kensyuDirectPgID.Contains(strTag) Then
                            obj_kouMenu.Visible = False
                        End If
                    End If
                End If
            Next intCnt
            '戻り値の設定
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        ' intRtn is set to 0 only after the whole loop has finished, so an exception at any item
        ' leaves the return value at -255.
        Return intRtn
    End Function
    ''' <summary>
    ''' Same walk as SetSyoriToolStrip, but the visibility rules depend on the database server type
    ''' in FK01.gcnnMain.m_DBServerFl.
    ''' </summary>
    Private Function SetSyoriToolStrip_other(ByVal targetMenuItem As System.Windows.Forms.ToolStripMenuItem) As Integer

        Dim intRtn As Integer = -255
        Dim strMsg As String = ""

        Try
            For intCnt As Integer = 0 To targetMenuItem.DropDownItems.Count - 1
                If targetMenuItem.DropDownItems(intCnt).GetType.Name = "ToolStripMenuItem" Then

                    Dim obj_kouMenu As System.Windows.Forms.ToolStripMenuItem = CType(targetMenuItem.DropDownItems(intCnt), System.Windows.Forms.ToolStripMenuItem)

                    If obj_kouMenu.DropDownItems.Count <> 0 Then
                        ' Nested submenus are passed to SetSyoriToolStrip, so the three text rules
                        ' below are checked only against the direct children of targetMenuItem.
                        SetSyoriToolStrip(obj_kouMenu)
                    End If

                    ' The licence item stays visible only for the Self server type, while the next
                    ' two items are hidden for exactly that type.
                    If obj_kouMenu.Text = "ライセンス追加・延長" AndAlso FK01.gcnnMain.m_DBServerFl <> Com01Def.genmDBServerFl.Self Then
                        obj_kouMenu.Visible = False
                    End If

                    If obj_kouMenu.Text = "自動更新設定(&J)" AndAlso FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                        obj_kouMenu.Visible = False
                    End If

                    If obj_kouMenu.Text = "リモート保守ソフト" AndAlso FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                        obj_kouMenu.Visible = False
                    End If

                End If
            Next intCnt
            '戻り値の設定
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Opens the company settings dialog after checking that no other program screen is open, then
    ''' reloads the operating info, buttons and status bar for the company that may have changed.
    ''' </summary>
    Private Sub menuItemKaisya_Click(sender As Object, e As EventArgs) Handles menuItemKaisya.Click, 処理会社CToolStripMenuItem.Click

        Dim strMsg As String = ""
        Dim intRtn As Integer
        Try
            Dim ptrHandle As IntPtr
            '========================================================================================
            '自己プログラムチェック（自己プログラムが起動中なら、その会社では、会社データ作成・削除等できない仕様とする）
            '========================================================================================

            intRtn = FK01.FK01_FncCheckHyojiPG("", ptrHandle, strMsg)
            ' A negative result shows strMsg with an error icon here. Because strMsg is not
            ' cleared, the Finally block shows it again as a warning.
            If intRtn < 0 Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            ElseIf intRtn = genmKidoSts.PG_Hyoji Then
                MessageBox.Show("表示中の画面があります。" & vbCrLf & "先に全ての画面を閉じてください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '会社情報保守画面表示
            Dim cfrmKaisyaSet As New frmKaisyaSet
            ' ShowDialog blocks until the dialog closes, so everything below runs only afterwards
            ' and picks up the settings it saved.
            cfrmKaisyaSet.ShowDialog()
            cfrmKaisyaSet.Dispose()

            'ディスプレースタイルメニューバー文字変更 2014/06/11
            Me.Text = "ふくろう仮設資材 メインメニュー    " + FK01.gstrFormCaption

            '運用情報取得
            intRtn = FK01.FK01_GetUnyoInfoComm(strMsg)
            ' Each refresh step stops the sequence on a negative return; the message left in
            ' strMsg is then shown by the Finally block.
            If intRtn < 0 Then Exit Sub
            '自分の端末に起動している処理の処理ボタンを使用可能にする
            intRtn = SetSyoriBtn(strMsg)
            If intRtn < 0 Then Exit Sub

            '初期処理呼び出し
            intRtn = Login_InitButton(strMsg)
            If intRtn < 0 Then Exit Sub


            ' The status bar shows the connection type: Cloud and Self each get their own label,
            ' and any other server type is shown as LAN.
            If FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                'ステータスバー表示用　V9.4 2019/07/12
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & FK01.gstrTanmatuName & "  /Connection : SQL Azure"     'V9.4 2019/07/12
            ElseIf FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & FK01.gstrTanmatuName & "  /Connection : SQL Azure(Self)"   'V9.5 2019/08/15
            Else
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & FK01.gstrTanmatuName & "  /Connection : LAN"
            End If
            stlblTanmatu.Text = stlblTanmatu.Text & "  /ﾛｸﾞｲﾝ ： " & FK01.gstrInpMan & " " & MDL_Main.m_InpManNm
            ' For example, a version file name "abc.txt" is shown as "abc".
            stlblTanmatu.Text = stlblTanmatu.Text & "  / " & MDL_Main.m_VerChkFileNm.Replace(".txt", "")


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Colours a processing button green when it is enabled and silver when it is disabled, so the
    ''' colour follows every change to Enabled.
    ''' </summary>
    Private Sub btnSyori0_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim targetBtn As Button = CType(sender, Button)

        If targetBtn.Enabled Then
            targetBtn.BackColor = Color.FromArgb(153, 221, 187)
        Else
            targetBtn.BackColor = Color.Silver
        End If
    End Sub

    ''' <summary>
    ''' Logs the start and then shows the terminal status dialog modally.
    ''' </summary>
    Private Sub menuItemTanmatu_Click(sender As System.Object, e As System.EventArgs) Handles menuItemTanmatu.Click
        Dim strMsg As String = ""
        Dim cfrmTanmatuState As frmTanmatuState
        Try
            'ログ出力（起動）
            FK01.FK01_WriteOpeLog("起動", "端末稼働状況表示")

            ' The dialog is disposed right after ShowDialog returns, because a modal form is not
            ' disposed when it is closed.
            cfrmTanmatuState = New frmTanmatuState
            cfrmTanmatuState.ShowDialog()
            cfrmTanmatuState.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub menuItemAutoUpdate_Click(sender As System.Object, e As System.EventArgs) Handles menuItemAutoUpdate.Click
        Dim strMsg As String = ""
        Dim cfrmAutoUpdate As frmAutoUpdate
        Try
            'ログ出力（起動）
            FK01.FK01_WriteOpeLog("起動", "自動更新設定")

            cfrmAutoUpdate = New frmAutoUpdate
            cfrmAutoUpdate.ShowDialog()
            cfrmAutoUpdate.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts the licence program from the exe directory without any arguments.
    ''' </summary>
    Private Sub menuItemLicense_Click(sender As System.Object, e As System.EventArgs) Handles menuItemLicense.Click
        Dim strMsg As String = ""
        Try
            Dim strExecFileName As String = ""
            Dim strLicense As String = "FkHb_C02.exe"      'V3.0
            ' Com05_PathBuild combines the directory and the file name and writes the result into
            ' strExecFileName through its output parameter.
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, strLicense, strExecFileName)
            Dim ProcessLicense As Process = Nothing

            ProcessLicense = System.Diagnostics.Process.Start(strExecFileName)

            ' Process.Start can return Nothing even when no exception is raised; that case is
            ' reported with the standard start failure message.
            If ProcessLicense Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts the company data creation program with fixed first argument "9999" and the user and
    ''' terminal values, then waits up to about 5 s for it to register its handle.
    ''' </summary>
    Private Sub menuItemInsKaisya_Click(sender As System.Object, e As System.EventArgs) Handles menuItemInsKaisya.Click
        Dim strMsg As String = ""
        Dim strArguments As String
        Dim ptrHandle As IntPtr
        Dim intRtn As Integer

        Try
            'ボタンをすべて使用不可としカーソルを砂時計にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '========================================================================================
            '自己プログラムチェック（自己プログラムが起動中なら、会社データ作成できない仕様とする）
            '========================================================================================
            '<WBツール起動時用／コマンド引数(クライアント関数CL005参照\Include\Lib032.h)> 
            strArguments = "9999 " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName

            ' The check is for program "C01"; an error return leaves the handler silently except
            ' for any message the check wrote into strMsg.
            intRtn = FK01.FK01_FncCheckHyojiPG("C01", ptrHandle, strMsg)
            If intRtn < 0 Then
                '<エラー>
                Exit Sub
            ElseIf intRtn = genmKidoSts.PG_Hyoji Then
                MessageBox.Show("会社データ作成表示中です。先に閉じてください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim eIstart As Process = Nothing
            ' The arguments are one space-separated string, in the same order that the other
            ' launchers here use.
            eIstart = System.Diagnostics.Process.Start(MDL_Main.m_exePath__InsKaisya, strArguments)
            If eIstart Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If

            Dim intCnt As Integer = 0
            ' With the count limit of 50, at most 51 returns of 15 are accepted, about 51 × 100 ms
            ' ≈ 5 s, before the wait gives up and still counts as done.
            Do While True
                System.Threading.Thread.Sleep(100)
                intRtn = MDL_Main.ReadPgHandle("C01", strMsg)
                Select Case intRtn
                    Case 0
                        Exit Do
                    Case 15
                        intCnt = intCnt + 1
                        If intCnt > 50 Then
                            Exit Do
                        End If
                    ' Any return other than 0 or 15 ends the handler, and the Finally block still
                    ' re-enables the form.
                    Case Else
                        '問題が色々判断出来ないため失敗とする（所有権を解放出来なかったｶﾞｰﾝ）
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Re-enabling is in the Finally block, so every early Exit Sub and every exception
            ' restores the form and cursor.
            Me.Enabled = True  'ボタンを使用可能とする
            Me.Cursor = Cursors.Default       'カーソルを通常に戻す
        End Try
    End Sub
    ''' <summary>
    ''' Logs the start and shows the company data deletion dialog modally, disposing it afterwards.
    ''' </summary>
    Private Sub menuItemDelKaisya_Click(sender As System.Object, e As System.EventArgs) Handles menuItemDelKaisya.Click
        Dim strMsg As String = ""
        Dim cfrmDelKaisyaData As frmDelKaisyaData
        Try

            'ログ出力（起動）
            FK01.FK01_WriteOpeLog("起動", "会社データ削除")

            cfrmDelKaisyaData = New frmDelKaisyaData
            cfrmDelKaisyaData.ShowDialog()
            cfrmDelKaisyaData.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Logs the start and shows the test data deletion dialog modally, disposing it afterwards.
    ''' </summary>
    Private Sub menuItemDelDenData_Click(sender As System.Object, e As System.EventArgs) Handles menuItemDelDenData.Click
        Dim strMsg As String = ""
        Dim cfrmDelDenData As frmDelDenData
        Try
            'ログ出力（起動）
            FK01.FK01_WriteOpeLog("起動", "テストデータ削除")

            cfrmDelDenData = New frmDelDenData
            cfrmDelDenData.ShowDialog()
            cfrmDelDenData.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The manual path is relative, so it is resolved against the process's current directory and
    ''' opened with the program the shell associates with .htm files.
    ''' </summary>
    Private Sub ToolStripMenuItem_GyomuManual_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_GyomuManual.Click
        Dim strMsg As String = ""
        Try
            System.Diagnostics.Process.Start("..\Manual\G_mokuji(kasetsu).htm")
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub ToolStripMenuItem_SousaManual_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_SousaManual.Click
        Dim strMsg As String = ""
        Try
            System.Diagnostics.Process.Start("..\Manual\S_mokuji(kasetsu).htm")
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads two operating settings and opens the FAQ address that GetFAQ_Url builds from them
    ''' after trimming.
    ''' </summary>
    Private Sub ToolStripMenuItem_FAQ_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_FAQ.Click
        Dim strMsg As String = ""
        Dim strVerNo As String = ""
        Dim strUserId As String = ""
        Try
            ' The FAQ address is built from the FAQ version and user ID of the running settings (C15).
            If FK01.FK01_GetUnyoInfoOne("", "", "FAQ_VerNo", strVerNo, strMsg) < 0 Then Exit Try
            ' Exit Try still runs the Finally block, so a failed read shows the message the read
            ' left in strMsg.
            If FK01.FK01_GetUnyoInfoOne("", "", "FAQ_UserId", strUserId, strMsg) < 0 Then Exit Try
            System.Diagnostics.Process.Start(GetFAQ_Url(strVerNo.Trim, strUserId.Trim))
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                                & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts program "C16" (or brings its window to the front if it is already running), registers
    ''' it, and hands the wait for its handle to bgWorker.
    ''' </summary>
    Private Sub menuItemopelog_Click(sender As System.Object, e As System.EventArgs) Handles menuItemOpelog.Click
        Dim blnSameTanmatu As Boolean
        Dim strMsg As String = ""
        Try
            strMsg = ""

            Dim intRtn As Integer
            Dim strArguments As String
            Dim strExecFileName As String = ""
            Dim strUserName As String = ""
            Dim strPgName As String = ""
            ' mstrPgid is cleared only while the worker is idle, so a worker still polling keeps
            ' the ID it was started with.
            If Not bgWorker.IsBusy Then mstrPgid = ""

            'ボタンをすべて使用不可としカーソルを砂時計にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '============================================================
            'プログレス表示
            '============================================================
            Ani_ProgressRev1.StartDsp()

            '============================================================
            'ボタンの名称を使用して当該プログラムを起動する
            '============================================================

            sender.GetType()
            Dim strPG_Name As String
            Dim strExeNm As String

            ' Rows.Find searches the table's primary key, so the first table of m_dsPg must have
            ' one; if it finds no row for "C16", the handler ends with a message.
            Dim dr As DataRow = MDL_Menu_001.m_dsPg.Tables(0).Rows.Find("C16")
            '対象のPGが見つからない場合
            If dr Is Nothing Then
                strMsg = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Sub
            End If
            strPG_Name = Trim(dr("PG_NM"))
            ' The exe name comes from the row's PG_ID; for example, a PG_ID of "C16" gives
            ' "FkHb_C16.exe".
            strExeNm = "FkHb_" & dr("PG_ID") & ".exe"

            '========================================================================================
            '自己プログラムチェック（自己プログラムが起動中なら、自己プログラムは複数起動できない仕様とする）
            '========================================================================================
            Dim ptrHandle As IntPtr
            ' If the program's screen is already shown, its window is brought to the front and the
            ' form is restored here, without starting a second copy.
            intRtn = FK01.FK01_FncCheckHyojiPG("C16", ptrHandle, strMsg)
            If intRtn = genmKidoSts.PG_Hyoji Then
                If FK01.FK01_FncToTopGamen(ptrHandle, strMsg) < 0 Then Exit Sub
                '============================================================
                'この画面の全てのボタンを使用可能にする
                '============================================================
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Call Ani_ProgressRev1.EndDsp()
                '============================================================

                Exit Sub
            End If

            '============================================================
            '実行するexeファイルのパスを作成
            '============================================================
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, strExeNm, strExecFileName)

            '============================================================
            'すでに起動している場合、そのウィンドウをアクティブにする
            '============================================================

            Try
                ' Processes are matched by name without the ".exe" extension, and then by the full
                ' path of their main module.
                Dim pList() As Process = System.Diagnostics.Process.GetProcessesByName(strExeNm.Replace(".exe", ""))
                Dim p As Process
                Dim strPath As String
                For Each p In pList
                    Try
                        ' Reading MainModule fails for processes this one cannot inspect; they get
                        ' an empty path and so never match.
                        strPath = p.MainModule.FileName
                    Catch e0 As System.ComponentModel.Win32Exception
                        strPath = ""
                    End Try
                    ' Only a process started from exactly the built path is activated, so a
                    ' same-named exe from another directory is ignored.
                    If strPath = strExecFileName Then
                        FK01.FK01_WriteJikkoLog("プロセスからアクティブにしました " & strExecFileName)
                        AppActivate(p.Id)

                        Me.Enabled = True
                        Me.Cursor = Cursors.Default
                        Call Ani_ProgressRev1.EndDsp()

                        Exit Sub
                    End If
                Next
            Catch e1 As Exception
                'メッセージ出力を行っていない。取得出来ないPｒｏｃｅｓｓが存在すればエラーとなるため
            End Try

            '============================================================
            '当該プログラムに引数として受け渡す値を作成
            '============================================================

            '<会社／人員／端末名がセットされる>
            strArguments = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName

            '============================================================
            'プログラムに所有権を移す前に、メニュープログラムが所有権を
            '子プログラムに譲ることをＰＩＤを書き込むことにより、親プロ
            'グラムに通知する
            '============================================================

            If FK01.gstrTanmatu <> "AS01" Then                     'デバッグ用
                'PGIDStatusProcessIDテーブルにレコードがある場合は、処理をさせない
                intRtn = FK01.FK01_FncEntry_PGID("C16", strUserName, strPgName, strMsg, blnSameTanmatu)
                ' Registering the PG ID returns 0 on success, and only then is mstrPgid set so
                ' that bgWorker polls for "C16".
                Select Case intRtn
                    Case 0
                        '登録に成功した場合、呼び出し元ＰＧＩＤを更新
                        mstrPgid = "C16"
                    ' A positive return means the program is in use; blnSameTanmatu chooses
                    ' between the messages for this terminal and for another terminal.
                    Case Is > 0
                        '使用中の場合は、strMsgを編集後、エラー終了
                        If blnSameTanmatu Then
                            strMsg = "『" & strPgName & "』 が表示中のため、" & vbCrLf _
                                   & "『" & strPG_Name & "』 を起動することはできません。"
                        Else
                            strMsg = "他の端末で 『" & strPgName & "』 が起動されているため、" & vbCrLf _
                                   & "この端末で 『" & strPG_Name & "』 を起動することはできません。"
                        End If

                        Exit Sub
                    ' Any negative return ends the handler with whatever message the registration
                    ' call left in strMsg.
                    Case Else
                        Exit Sub
                End Select

            End If

            '============================================================
            'プログラムにexeファイルパスを引数として受け渡して起動する
            '============================================================
            Dim eIstart As Process = Nothing
            ' The built arguments put the company code first, followed by the user, terminal code
            ' and terminal name.
            eIstart = System.Diagnostics.Process.Start(strExecFileName, strArguments)
            If eIstart Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If

            '============================================================
            '子でＰＩＤを書き込んだタイミングでメニュープログラムの所有権を子プログラムに移す
            '============================================================
            bgWorker.RunWorkerAsync()

            '============================================================
            '子がＰＩＤの書き込みを終えるまではここで待ちとする
            '============================================================
            Dim intCnt As Integer = 0
            ' The foreground wait gives up after about 5 s of returns of 15, while bgWorker keeps
            ' polling the same handle for up to about 20 s.
            Do While True
                System.Threading.Thread.Sleep(100)
                intRtn = MDL_Main.ReadPgHandle("C16", strMsg)
                Select Case intRtn
                    Case 0
                        Exit Do
                    Case 15
                        intCnt = intCnt + 1
                        If intCnt > 50 Then
                            Exit Do
                        End If
                    ' Any other return ends the handler; the Finally block below then decides from
                    ' bgWorker.IsBusy who ends the progress display.
                    Case Else
                        '問題が色々判断出来ないため失敗とする（所有権を解放出来なかったｶﾞｰﾝ）
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message _
                     & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                     & vbCrLf & sf.GetMethod.Name
        Finally
            '============================================================
            'この画面の全てのボタンを使用可能にする
            '============================================================
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' When the worker is not running, the progress display is ended here. On the normal
            ' path the progress display started above is ended by bgWorker_RunWorkerCompleted.
            If Not bgWorker.IsBusy Then Call Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


End Class
