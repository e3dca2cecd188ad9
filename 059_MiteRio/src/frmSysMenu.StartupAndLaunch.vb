' Builds the main menu form, which decides which program buttons, link labels and menu items the
' current login may use and then starts the matching programs. At load, SetSyoriBtn reads the
' program master and walks every tab page, nested Panel and GroupBox, and the report menu. Each
' control whose Tag holds a program ID is shown or hidden from option flags and permission
' columns. The table m_dsPg, searched there, is the state shared with btnSyori_Click: a click
' resolves the sender's Tag in it, reuses an open or running copy if one exists, registers the ID
' and starts an FkHb_ executable. Closing is cancelled while a launched screen is still reported
' open, and TsutiKousin fills a side panel from Info.txt, widening the form.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Imports FarPoint.Win.Spread

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

#Region "定数宣言"
    ''' <summary>
    ''' Program IDs hidden whenever gunyOPTION_SIR_KANRI is anything other than Ari.
    ''' SetSyoriBtn_Saiki does this by replacing a matching ID with "99999999" before the m_dsPg
    ''' lookup.
    ''' </summary>
    Private ReadOnly m_sirPgID As New List(Of String) From {"D21", "D31", "D81", "DL21", "LS01", "LS03", "LS04", "LS10",
                                                           "LS11", "LS20", "LS21", "LS30", "LS31", "M34", "M55", "DR21", "DR31", "DR81"}
    ''' <summary>
    ''' Program IDs redirected to "99999999" only when gunyMIHARAI_OPTION equals Nashi.
    ''' </summary>
    Private ReadOnly m_mihaPgID As New List(Of String) From {"LS33", "LS34", "F51"}
    ''' <summary>
    ''' The test is inverted for this list: these IDs are redirected when gunyKENSYU_DIRECT_URI is
    ''' Ari, not when it is Nashi.
    ''' </summary>
    Private ReadOnly m_kensyuDirectPgID As New List(Of String) From {"D57", "LU05"}
    ''' <summary>
    ''' Program IDs redirected to "99999999" only when gunyFB_HIKI_NYUKIN_OPTION equals Nashi.
    ''' </summary>
    Private ReadOnly m_fbHikiNyuOpPgID As New List(Of String) From {"D73", "F52"}
    Private ReadOnly m_fbWebReportOpPgID As New List(Of String) From {"F92", "F93"}
#End Region

    Public Sub New()
        InitializeComponent()
        ' Designer widths are saved here because Load later sets the panels to width 0.
        ' btnUriDoc_Click restores pnlDoc from C_npnlDocWidth. TsutiKousin opens pnlInfo using the
        ' width taken from pnlInfoMain.
        C_npnlDocWidth = pnlDoc.Width
        C_npnlInfoWidth = pnlInfoMain.Width
    End Sub

#Region "Form起動時処理"
    Private Sub frmSysMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        ' Each failed setup step leaves through Exit Try, so the remaining steps are skipped.
        ' Finally then shows any non-empty strMsg and hides tabMenu, so none of its program
        ' buttons can be reached.
        Try
            '更新年月情報取得
            If FK01.FK01_GetUnyoInfoComm(strMsg) < 0 Then
                Exit Try
            End If

            '会計ソフトオプション
            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Nashi Then
                ' With no accounting software option, the btnMenuKai tab button is hidden.
                Me.btnMenuKai.Visible = False
            End If

            '現場機能オプション
            If gunyOPTION_SIR_KANRI = FKDef.genmKyokaKbn.Nashi Then
                Me.btnMenuSir.Visible = False
            End If

            '================================================================
            '[処理] 処理ボタンの使用権限設定
            '================================================================
            If SetSyoriBtn(strMsg) < 0 Then
                ' SetSyoriBtn has to succeed here because the program master it reads is the table
                ' that every later lookup in btnSyori_Click searches.
                Exit Try
            End If

            '[処理] 処理ボタンの使用権限設定
            If SetSyoriToolStrip(帳票ToolStripMenuItem) < 0 Then
                ' These calls take no message argument; a negative result from any of them just
                ' stops the remaining setup.
                Exit Try
            End If
            If SetSyoriToolStrip_other(Me.その他SToolStripMenuItem) < 0 Then
                Exit Try
            End If
            If SetSyoriToolStrip_other(Me.マニュアルToolStripMenuItem) < 0 Then
                Exit Try
            End If

            '[処理] ログインユーザーに合わせたメニューボタン可視設定
            If Login_InitButton(strMsg) < 0 Then
                Exit Try
            End If

            '設定タブを表示しない
            Me.Height = Me.Height - (Me.tabMenu.Size.Height - Me.tabMenu.TabPages(0).Size.Height)

            'パネルdocとパネルInfoを閉じた状態で設置
            Me.pnlDoc.Width = 0
            ' Both side panels start at width 0 and hidden. btnUriDoc_Click treats pnlDoc.Width =
            ' 0 as the closed state, so this is the state it toggles from.
            Me.pnlDoc.Visible = False
            Me.pnlInfo.Width = 0
            Me.pnlInfo.Visible = False
            ' The form shrinks to Panel1's width plus a 15-pixel margin. Opening a side panel
            ' later adds that panel's stored width on top of this value.
            Me.Width = Me.Panel1.Width + 15

            'Iconの変更
            Dim strIconPath As String = ""
            ' The icon is replaced only when Com05_CheckFileExist returns 0 for local_MenuLogo.ico
            ' under gstrImgDirNm; otherwise the designer icon stays.
            Com05_PathBuild(gstrImgDirNm, "local_MenuLogo.ico", strIconPath)
            If Com05_CheckFileExist(strIconPath, False) = 0 Then
                Me.Icon = New Icon(strIconPath)
                Me.Refresh()
            End If

            '[画面] フォームキャプション
            Me.Text = "ふくろう仮設資材 メインメニュー    " + gstrFormCaption

            '[画面] ちらつきを抑える為、コントロールを配置前にクリア
            Me.pnlInfoMain.Controls.Clear()
            'btnMenuRenの色を初期設定
            btnMenuRen.BackColor = Color.FromArgb(40, 74, 102)

            SetTitleColor_FromIni(Me.Label2)
            '設定を非表示
            Me.Height = Me.Height - (Me.tabMenu.Size.Height - Me.tabMenu.TabPages(0).Size.Height)

            ' The status bar names the connection: Cloud and Self get their own labels, and every
            ' other server flag is shown as LAN.
            If gcnnMain.m_DBServerFl = genmDBServerFl.Cloud Then
                Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " + gstrTanmatuName + "  /Connection : SQL Azure"
            ElseIf gcnnMain.m_DBServerFl = genmDBServerFl.Self Then
                Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " + gstrTanmatuName + "  /Connection : SQL Azure(Self)"
            Else
                Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " + gstrTanmatuName + "  /Connection : LAN"
            End If

            ' Appends the login code and name, then m_VerChkFileNm with ".txt" removed.
            Me.stlblTanmatu.Text = Me.stlblTanmatu.Text + "  /ﾛｸﾞｲﾝ ： " + gstrInpMan + " " + m_InpManNm
            Me.stlblTanmatu.Text = Me.stlblTanmatu.Text + "  / " + m_VerChkFileNm.Replace(".txt", "")

            ' IndexOf = 0 means the database name starts with the text. For example, "DemoA" on a
            ' Cloud connection shows lblCloudMsg, while "XDemo" gives 1 and hides it. A LAN
            ' connection hides it whatever the name.
            If gcnnMain.m_DBServerFl = genmDBServerFl.Cloud And (gcnnMain.DatabaseNm.IndexOf("Demo") = 0 Or gcnnMain.DatabaseNm.IndexOf("demo") = 0) Then
                lblCloudMsg.Visible = True
            Else
                lblCloudMsg.Visible = False
            End If
            ' The self-user ID label appears only on Self connections and is hidden otherwise.
            If gcnnMain.m_DBServerFl = genmDBServerFl.Self Then
                lblSelfUserID.Text = "ユーザID: " + m_selfUserId
                lblSelfUserID.Visible = True
            Else
                lblSelfUserID.Visible = False
            End If

            '   ファイルパス取得
            Com05_PathBuild(gstrExeDirNm, "FkHb_C01.exe", m_exePath__InsKaisya)

            'Info内容を更新
            TsutiKousin()
        Catch ex As Exception
            ' GetFrame(0) of a trace created here is this handler, so the message ends with this
            ' class and method name. The same pattern repeats in every catch of this file.
            Dim objFt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFt.GetMethod().ReflectedType.ToString() + vbCrLf + objFt.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.tabMenu.Visible = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns -255 until every step completes and 0 after. The WebReport item and the whole option
    ''' menu are shown only when gunyWEB_REPORT_OPTION is Ari. The option menu is then passed
    ''' through SetSyoriToolStrip.
    ''' </summary>
    Private Function Login_InitButton(ByRef PO_ErrMsg As String) As Integer
        Login_InitButton = -255

        Try
            '[初期化]
            PO_ErrMsg = ""
            ToolStripMenuItem_OP_WebReport.Visible = FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                オプションToolStripMenuItem.Visible = True

            Else
                オプションToolStripMenuItem.Visible = False
            End If

            ' This runs even when the option menu has just been hidden, so its items are still
            ' processed.
            If SetSyoriToolStrip(オプションToolStripMenuItem) < 0 Then
                Exit Try
            End If

            Login_InitButton = 0
        Catch ex As Exception
            '   インターフェース情報
            Dim objFt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            '   エラーメッセージの設定
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objFt.GetMethod().ReflectedType.ToString() + vbCrLf + objFt.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' [処理] 処理ボタンの使用権限設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SetSyoriBtn(ByRef PO_ErrMsg As String) As Integer
        Dim objTp As TabPage = Nothing
        ' The result stays -255 on an early exit or exception. It becomes 0 only after the opelog
        ' item is set.
        SetSyoriBtn = -255

        Try
            '================================================================
            '[初期化]
            '================================================================
            PO_ErrMsg = ""

            '================================================================
            '[取得] プログラムマスタ(C12_PROGRAM)を取得
            '================================================================
            If ReadC12_PROGRAM(PO_ErrMsg) < 0 Then
                ' Exit Function keeps the -255 result and whatever message ReadC12_PROGRAM left in
                ' PO_ErrMsg.
                Exit Function
            End If

            '================================================================
            '[処理] 各タブページを再帰的に処理
            '================================================================
            For intTpLp As Integer = 0 To tabMenu.TabPages.Count - 1 Step 1
                objTp = tabMenu.TabPages(intTpLp)

                ' Every tab page of tabMenu is searched, whether or not it is currently shown.
                Call SetSyoriBtn_Saiki(objTp, PO_ErrMsg)
            Next

            For intTpLp As Integer = 0 To TabTyouhyou.TabPages.Count - 1 Step 1
                objTp = TabTyouhyou.TabPages(intTpLp)

                Call SetSyoriBtn_Saiki(objTp, PO_ErrMsg)
            Next

            ' Menu items are not Controls, so each second-level item of the report menu is copied
            ' into a temporary Control. The Tag and Text go into that control, which sits alone in
            ' a Panel and runs through the same recursion. The resulting Tag, possibly rewritten
            ' for the accounting option, and Visible are copied back, so buttons and menu items
            ' follow one rule set.
            For i As Integer = 0 To 帳票ToolStripMenuItem.DropDownItems.Count - 1 Step 1
                Dim toolMenu As ToolStripMenuItem = 帳票ToolStripMenuItem.DropDownItems(i)
                Dim p As New Panel
                For j As Integer = 0 To toolMenu.DropDownItems.Count - 1 Step 1
                    ' Clearing per item keeps the recursion looking at the current item only.
                    p.Controls.Clear()
                    Dim c As New Control
                    c.Tag = toolMenu.DropDownItems.Item(j).Tag
                    c.Text = toolMenu.DropDownItems.Item(j).Text
                    p.Controls.Add(c)
                    Call SetSyoriBtn_Saiki(p, PO_ErrMsg)
                    toolMenu.DropDownItems.Item(j).Tag = c.Tag
                    toolMenu.DropDownItems.Item(j).Visible = c.Visible
                Next
            Next

            ' The operation-log menu uses the same permission columns as the buttons, but here the
            ' result sets Enabled, not Visible. A missing C16 row hides the item entirely.
            Dim drPg As DataRow = m_dsPg.Tables(0).Rows.Find("C16")
            If drPg IsNot Nothing Then
                menuItemOpelog.Visible = True
                ' Login "9999" gets the item enabled with no permission check.
                If gstrInpMan = "9999" Then
                    menuItemOpelog.Enabled = True
                Else

                    ' A KYOKA_KBN_Login value of -1 means the KYOKA_KBN column decides instead.
                    If CInt(drPg("KYOKA_KBN_Login")) = -1 Then
                        menuItemOpelog.Enabled = FK01.FK01_Kengen_CanUse(drPg("KYOKA_KBN"))
                    Else
                        menuItemOpelog.Enabled = FK01.FK01_Kengen_CanUse(drPg("KYOKA_KBN_Login"))
                    End If
                End If
            Else
                menuItemOpelog.Visible = False
            End If

            SetSyoriBtn = 0
        Catch ex As Exception
            '   インターフェース情報
            Dim objFt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            '   エラーメッセージの設定
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objFt.GetMethod().ReflectedType.ToString() + vbCrLf + objFt.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' [処理] 各タブページを再帰的に処理
    ''' </summary>
    ''' <param name="PI_conteiner">(I)  親タブページに存在する子Control</param>
    ''' <param name="PO_ErrMsg">  (O)  エラーメッセージ</param>
    ''' <returns></returns>
    Private Function SetSyoriBtn_Saiki(ByRef PI_conteiner As Control,
                                       ByRef PO_ErrMsg As String) As Integer
        Dim objCtrl As Control
        Dim strPgid As String
        Dim drPg As DataRow
        ' Descends only into Panel and GroupBox children. Every other child, including other
        ' container types, is treated as a program control whose Tag is its program ID. The ID
        ' first goes through the accounting rewrite, then each option filter, then the m_dsPg
        ' lookup. The result is -255 on exception and 0 otherwise.
        SetSyoriBtn_Saiki = -255

        Try
            '================================================================
            '[初期化]
            '================================================================
            PO_ErrMsg = ""

            '================================================================
            '[処理] 子Controlに対してPGID振り分け処理を行う
            '           (ContainerControlは再帰処理を行う)
            '================================================================
            For i As Integer = 0 To PI_conteiner.Controls.Count - 1 Step 1
                If TypeOf PI_conteiner.Controls.Item(i) Is Panel OrElse
                   TypeOf PI_conteiner.Controls.Item(i) Is GroupBox Then
                    '-- ContainerControls --------------------
                    Call SetSyoriBtn_Saiki(PI_conteiner.Controls.Item(i),
                                           PO_ErrMsg)

                Else
                    '-- 処理対象Controls --------------------
                    objCtrl = PI_conteiner.Controls.Item(i)
                    strPgid = objCtrl.Tag
                    ' Any of the three *_SETTEI IDs is rewritten to the one matching
                    ' gunyKAIKEI_SOFT and written back to Tag, so a later click looks up the
                    ' matching ID. With no match, only the local copy becomes "99999999" and Tag
                    ' keeps its designed value.
                    If strPgid = C_PGID_YAYOI_SETTEI Or strPgid = C_PGID_DAIJIN_SETTEI Or strPgid = C_PGID_BUGYO_I_SETTEI Then
                        If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                            strPgid = C_PGID_YAYOI_SETTEI
                            objCtrl.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                            strPgid = C_PGID_BUGYO_I_SETTEI
                            objCtrl.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                            strPgid = C_PGID_DAIJIN_SETTEI
                            objCtrl.Tag = strPgid

                        Else
                            strPgid = "99999999"
                        End If
                    End If

                    ' Same substitution for the three *_SAKUSEI IDs, keyed on the same
                    ' gunyKAIKEI_SOFT value.
                    If strPgid = C_PGID_YAYOI_SAKUSEI Or strPgid = C_PGID_DAIJIN_SAKUSEI Or strPgid = C_PGID_BUGYO_I_SAKUSEI Then
                        If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                            strPgid = C_PGID_YAYOI_SAKUSEI
                            objCtrl.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                            strPgid = C_PGID_BUGYO_I_SAKUSEI
                            objCtrl.Tag = strPgid
                        ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                            strPgid = C_PGID_DAIJIN_SAKUSEI
                            objCtrl.Tag = strPgid

                        Else
                            strPgid = "99999999"
                        End If
                    End If

                    ' For example, with gunyMIHARAI_OPTION Nashi, a control tagged "LS33" is
                    ' looked up as "99999999" instead of "LS33".
                    If gunyMIHARAI_OPTION = FKDef.genmKyokaKbn.Nashi Then
                        If m_mihaPgID.Contains(strPgid) Then
                            strPgid = "99999999"

                        End If

                    End If
                    ' C_PGID_DB_BACKUP is redirected for Cloud and Self connections and kept for
                    ' any other server flag.
                    If strPgid = C_PGID_DB_BACKUP Then
                        If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud OrElse gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                            strPgid = "99999999"
                        End If
                    End If
                    ' This check uses "<> Ari", unlike the "= Nashi" tests around it, so any flag
                    ' value other than Ari redirects the list.
                    If gunyOPTION_SIR_KANRI <> FKDef.genmKyokaKbn.Ari Then
                        If m_sirPgID.Contains(strPgid) Then
                            strPgid = "99999999"
                        End If
                    End If
                    If gunyFB_HIKI_NYUKIN_OPTION = FKDef.genmKyokaKbn.Nashi Then
                        If m_fbHikiNyuOpPgID.Contains(strPgid) Then
                            strPgid = "99999999"
                        End If
                    End If

                    If gunyKENSYU_DIRECT_URI = FKDef.genmKyokaKbn.Ari Then
                        If m_kensyuDirectPgID.Contains(strPgid) Then
                            strPgid = "99999999"
                        End If
                    End If

                    ' Rows.Find searches by the table's primary key. A found row makes the control
                    ' visible before the permission check, and no row hides it.
                    drPg = m_dsPg.Tables(0).Rows.Find(strPgid)
                    If drPg IsNot Nothing Then
                        '使用可
                        objCtrl.Visible = True
                        'OK 管理者か
                        If gstrInpMan = "9999" Then
                            ' Login "9999" keeps the control visible and enabled. For other
                            ' logins, Enabled is left as designed and FK01_Kengen_CanUse decides
                            ' Visible.
                            objCtrl.Enabled = True
                        Else
                            ' -1 in KYOKA_KBN_Login means the KYOKA_KBN column is used instead.
                            If CInt(drPg("KYOKA_KBN_Login")) = -1 Then
                                'OK 起動を使用して制御
                                objCtrl.Visible = FK01.FK01_Kengen_CanUse(drPg("KYOKA_KBN"))
                            Else
                                'OK Loginを使用して制御
                                objCtrl.Visible = FK01.FK01_Kengen_CanUse(drPg("KYOKA_KBN_Login"))
                            End If
                        End If
                    Else
                        '非表示
                        objCtrl.Visible = False
                    End If
                End If
            Next

            ' These five toggle buttons are forced visible at the end of every call, nested and
            ' temporary-panel calls included. Whatever the loop decided for them, they end up
            ' shown.
            btnRenDoc.Visible = True
            btnHikDoc.Visible = True
            btnSeqDoc.Visible = True
            btnSirDoc.Visible = True
            btnZaiDoc.Visible = True

            SetSyoriBtn_Saiki = 0
        Catch ex As Exception
            '   インターフェース情報
            Dim objFt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            '   エラーメッセージの設定
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objFt.GetMethod().ReflectedType.ToString() + vbCrLf + objFt.GetMethod().Name
        End Try
    End Function
#End Region

#Region "メニュー処理"
    ''' <summary>
    ''' 処理　ボタン　実行処理
    ''' </summary>
    Private Sub btnSyori_Click(sender As Object, e As EventArgs) Handles btnD06.Click, Button174.Click,
        LinkLabel48.Click, LinkLabel47.Click, LinkLabel46.Click, LinkLabel41.Click, LinkLabel40.Click, LinkLabel30.Click,
        LinkLabel24.Click, LinkLabel49.Click, LinkLabel20.Click, LinkLabel51.Click, LinkLabel50.Click, LinkLabel14.Click,
        LinkLabel17.Click, LinkLabel52.Click, LinkLabel21.Click, LinkLabel4.Click, LinkLabel3.Click, LinkLabel6.Click,
        LinkLabel15.Click, LinkLabel22.Click, LinkLabel27.Click, LinkLabel32.Click, LinkLabel43.Click, LinkLabel56.Click,
        LinkLabel55.Click, LinkLabel9.Click, LinkLabel10.Click, LinkLabel38.Click, LinkLabel42.Click, LinkLabel35.Click,
        LinkLabel37.Click, LinkLabel39.Click, LinkLabel33.Click, LinkLabel36.Click, LinkLabel45.Click,
        Button5.Click, Button12.Click, Button11.Click, Button9.Click, Button7.Click,
        LinkLabel23.Click, LinkLabel16.Click, LinkLabel8.Click, LinkLabel25.Click, LinkLabel26.Click, LinkLabel12.Click,
        LinkLabel18.Click, LinkLabel19.Click,
        Button15.Click, Button14.Click, Button27.Click, Button26.Click, Button22.Click, Button13.Click,
        LinkLabel1.Click,
        Button3.Click, Button29.Click, Button28.Click, Button33.Click, Button36.Click, Button34.Click, Button39.Click,
        Button40.Click, Button32.Click, Button31.Click, Button43.Click, Button42.Click, Button37.Click, Button10.Click,
        Button44.Click, Button51.Click, Button50.Click, Button52.Click, Button47.Click, Button46.Click, Button67.Click,
        Button62.Click, Button57.Click, Button66.Click, Button61.Click, Button56.Click, Button65.Click, Button60.Click,
        Button55.Click, Button64.Click, Button59.Click, Button54.Click, Button63.Click, Button58.Click, Button53.Click,
        Button73.Click, Button72.Click, Button71.Click, Button70.Click, Button68.Click, Button77.Click, Button76.Click,
        Button75.Click, Button74.Click, Button69.Click, Button86.Click, Button80.Click, Button79.Click, Button78.Click,
        Button25.Click, Button90.Click, Button87.Click, Button48.Click, Button45.Click, Button38.Click, Button35.Click,
        Button49.Click, Button20.Click, Button24.Click, Button91.Click, Button4.Click, Button83.Click, Button81.Click,
        Button84.Click, Button88.Click, Button23.Click, Button89.Click, Button1.Click,
        ToolStrip_LU03.Click, ToolStrip_LU06.Click, ToolStrip_DL11.Click, ToolStrip_LG01.Click, ToolStrip_LG07.Click,
        ToolStrip_LG03.Click, ToolStrip_LG04.Click, ToolStrip_LG02.Click, ToolStrip_LG05.Click, ToolStrip_LG06.Click,
        ToolStrip_LG05_2.Click, ToolStrip_LU04.Click, ToolStrip_LG08.Click, ToolStrip_LZ15.Click, ToolStrip_LZ16.Click,
        ToolStrip_LU01.Click, ToolStrip_LU05.Click, ToolStrip_LU02.Click, ToolStrip_LU11.Click, ToolStrip_LU14.Click,
        ToolStrip_LU20.Click, ToolStrip_LU21.Click, ToolStrip_LU19.Click, ToolStrip_LU30.Click, ToolStrip_LU31.Click,
        ToolStrip_LU53.Click, ToolStrip_LU52.Click, ToolStrip_LU22.Click, ToolStrip_LU41.Click, ToolStrip_LU42.Click,
        ToolStrip_LU61.Click, ToolStrip_LZ01.Click, ToolStrip_LZ11.Click, ToolStrip_LZ13.Click, ToolStrip_LZ12.Click,
        ToolStrip_LZ31.Click, ToolStrip_LZ03.Click, ToolStrip_LZ04.Click, ToolStrip_LS01.Click, ToolStrip_LS03.Click,
        ToolStrip_LS04.Click, ToolStrip_LS21.Click, ToolStrip_LS30.Click, ToolStrip_LS31.Click,
        LinkLabel2.Click, ToolStrip_LG61.Click, LinkLabel11.Click, LinkLabel7.Click, LinkLabel5.Click, LinkLabel28.Click,
        LinkLabel13.Click, LinkLabel29.Click, Button2.Click, ToolStrip_F92.Click, ToolStrip_F93.Click,
        LinkLabel31.Click, LinkLabel34.Click

        ' One handler serves every listed button, link label and menu item, with the sender's Tag
        ' as the program ID. It resolves the ID in m_dsPg and brings an already-open screen or
        ' running process to the front when there is one. Otherwise it registers the ID, starts
        ' FkHb_<PG_ID>.exe and, on success, leaves the form disabled and starts bgWorker.
        Dim strMsg As String = ""
        Dim blnFlg As Boolean
        Dim strFncID As String
        Dim objHwnd As IntPtr
        Dim strStationOtherNm As String
        Dim strOtherUserNm As String
        Dim blnOtherHyoji As Boolean
        Try

            strMsg = ""
            blnFlg = False
            strStationOtherNm = ""
            strOtherUserNm = ""
            mstrPgid = ""
            Dim PgID As String

            Dim strGamenNm As String

            '自身を触れないようにする
            Me.Enabled = False
            ' The form is disabled, the wait cursor set and the animation started. Finally undoes
            ' all three unless blnFlg became True; the two early-return paths undo them
            ' themselves.
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' ToolStripMenuItem is not a Control, so a cast to Control would fail. The test is on
            ' the exact type name, so a subclass of ToolStripMenuItem would take the Control
            ' branch.
            If sender.GetType().Name = "ToolStripMenuItem" Then
                PgID = CType(sender, System.Windows.Forms.ToolStripMenuItem).Tag
            Else
                PgID = CType(sender, System.Windows.Forms.Control).Tag
            End If


            '[取得] フォームキャプションを取得
            Dim drPg As DataRow = m_dsPg.Tables(0).Rows.Find(PgID)
            ' A Tag with no m_dsPg row stops here with a message.
            If drPg Is Nothing Then
                strMsg = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Try
            End If
            'プログラムのフォームキャプション選択
            strGamenNm = Trim(drPg("PG_NM"))
            ' The executable name comes from the row's PG_ID, not from the Tag. For example, PG_ID
            ' "LU05" gives "FkHb_LU05.exe" under gstrExeDirNm.
            strFncID = "FkHb_" & drPg("PG_ID") & ".exe"

            ' A failure here is only written to the execution log, and the launch goes on.
            If FK01.FK01_Update_M57_TANPIN_SoukoNow_All(strMsg) < 0 Then
                FK01.FK01_WriteJikkoLog("単品マスタの現在倉庫更新に失敗しました（メインメニュー）")
            End If

            ' When FK01_FncCheckHyojiPG reports PG_Hyoji for this ID, the window handle it returns
            ' is brought to the front and nothing new is started.
            If FK01.FK01_FncCheckHyojiPG(PgID, objHwnd, strMsg) = genmKidoSts.PG_Hyoji Then
                If FK01.FK01_FncToTopGamen(objHwnd, strMsg) < 0 Then Exit Try

                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
                Exit Try
            End If

            '[取得] 同一プログラムが起動中か判定
            Dim strAppPath As String = ""
            Com05_PathBuild(gstrExeDirNm, strFncID, strAppPath)

            ' A process with the same base name counts only if its main module path equals
            ' strAppPath exactly. A Win32Exception while reading MainModule makes the path "" so
            ' that process never matches. Any other error in this scan is swallowed and the launch
            ' continues.
            Try
                Dim ps As System.Diagnostics.Process()
                ps = System.Diagnostics.Process.GetProcessesByName(strFncID.Replace(".exe", ""))
                For Each proc As System.Diagnostics.Process In ps
                    Dim fn As String
                    Try
                        fn = proc.MainModule.FileName
                    Catch ex As ComponentModel.Win32Exception
                        fn = ""
                    End Try

                    If fn = strAppPath Then
                        FK01.FK01_WriteJikkoLog("プロセスからアクティブにしました " & strAppPath)
                        AppActivate(proc.Id)
                        Me.Enabled = True
                        Me.Cursor = Cursors.Default
                        Ani_ProgressRev1.EndDsp()
                        ' Exit Sub still runs Finally; blnFlg is False and mstrPgid is "", so
                        ' nothing is released there.
                        Exit Sub
                    End If
                Next
            Catch ex As Exception

            End Try

            ' Company code, login, terminal code and terminal name are joined with single spaces
            ' as the command line.
            Dim strArg As String = gstrKaiCd + " " + gstrInpMan + " " + gstrTanmatu + " " + gstrTanmatuName
            ' Registration is skipped for terminal "AS01". A result of 0 means registered, and
            ' mstrPgid is kept so Finally can release it if the start fails. A positive result
            ' means another user holds the program, reported with that user's name. A negative
            ' result stops with the message left by the call.
            If gstrTanmatu <> "AS01" Then

                Dim intRtn As Integer = FK01.FK01_FncEntry_PGID(PgID, strStationOtherNm, strOtherUserNm, strMsg, blnOtherHyoji)
                If intRtn = 0 Then
                    mstrPgid = PgID
                ElseIf 0 < intRtn Then
                    ' blnOtherHyoji picks the wording: shown on screen elsewhere versus started on
                    ' another terminal.
                    If blnOtherHyoji = True Then
                        strMsg = "『" & strOtherUserNm & "』 が表示中のため、" & vbCrLf &
                     "『" & strGamenNm & "』 を起動することはできません。"
                    Else
                        strMsg = "他の端末で 『" & strOtherUserNm & "』 が起動されているため、" & vbCrLf &
                                 "この端末で 『" & strGamenNm & "』 を起動することはできません。"
                    End If
                    Exit Try
                Else
                    Exit Try
                End If
            End If

            ' Process.Start returns Nothing when no new process was started, which is treated as a
            ' failed launch.
            If System.Diagnostics.Process.Start(strAppPath, strArg) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" + vbCrLf + strMsg
                Exit Try
            End If

            ' blnFlg True stops Finally from releasing the registration or re-enabling the form;
            ' the form stays disabled after this handler returns.
            blnFlg = True
            bgWorker.RunWorkerAsync()
        Catch ex As Exception
            '   インターフェース情報
            Dim objFt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            '   エラーメッセージの設定
            strMsg = ex.Message + vbCrLf + vbCrLf + objFt.GetMethod().ReflectedType.ToString() + vbCrLf + objFt.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The registration is released only if this click made it (mstrPgid not blank) and the
            ' launch did not complete.
            If blnFlg = False And Trim(mstrPgid) <> "" Then
                Call FK01.FK01_FncClear_PGID(mstrPgid, strMsg)
            End If

            If blnFlg = False Then
                '自身を触れるようにする
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As System.EventArgs) Handles btnEnd.Click
        Dim strMsg As String = ""
        Try
            ' Close raises FormClosing, which can cancel it; the error path re-enables the form
            ' itself.
            Me.Close()
        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Dim objFt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFt.GetMethod().ReflectedType.ToString() + vbCrLf + objFt.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub frmSysMenu_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strMsg As String = ""
        Dim intRtn As Integer
        Dim objHwnd As IntPtr
        Try
            '自身を触れないようにする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' An empty program ID asks about screens in general. The returned status decides below
            ' whether closing is allowed.
            intRtn = FK01.FK01_FncCheckHyojiPG("", objHwnd, strMsg)
            If intRtn < 0 Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' An open screen gets a warning and is brought to the front, then the status is
            ' changed to PG_Kidou so the cancel branch below handles it.
            If intRtn = genmKidoSts.PG_Hyoji Then
                MessageBox.Show("表示中の画面があります。" & vbCrLf &
                                "メインメニュー終了の前に終了してください。",
                                C_MSGBOX_TITLE,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Call FK01.FK01_FncToTopGamen(objHwnd, strMsg)

                intRtn = genmKidoSts.PG_Kidou
            End If

            '戻り値がPG起動中だったら何もしない
            If intRtn = genmKidoSts.PG_Kidou Then
                '自身を触れるようにする
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                ' Setting Cancel keeps the menu open, and the form is re-enabled so the user can
                ' continue.
                e.Cancel = True
                Exit Try
            End If


            ' Reached only when closing goes ahead: the "終了" operation log is written, then
            ' OpeLog_Delete runs.
            Call FK01.FK01_WriteOpeLog("終了", "")
            OpeLog_Delete()

        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Dim objFt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFt.GetMethod().ReflectedType.ToString() + vbCrLf + objFt.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 管理帳票画面
    ''' </summary>
    Private Sub btnUriDoc_Click(sender As Object, e As EventArgs) Handles btnRenDoc.Click, btnHikDoc.Click, btnSeqDoc.Click, btnZaiDoc.Click, btnSirDoc.Click
        ' pnlDoc toggles between width 0 and C_npnlDocWidth, and the form width changes by the
        ' same amount so the rest of the layout keeps its size. For example, with a stored width
        ' of 300, a 500-pixel form becomes 800, and the next click returns it to 500. All five
        ' buttons get the same arrow text so any visible tab shows the current state.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        If pnlDoc.Width = 0 Then
            Me.btnRenDoc.Text = "管理帳票　《"
            Me.btnHikDoc.Text = "管理帳票　《"
            Me.btnSeqDoc.Text = "管理帳票　《"
            Me.btnSirDoc.Text = "管理帳票　《"
            Me.btnZaiDoc.Text = "管理帳票　《"

            pnlDoc.Width = C_npnlDocWidth
            Me.Width = Me.Width + C_npnlDocWidth
            pnlDoc.Visible = True

        Else
            Me.btnRenDoc.Text = "管理帳票　》"
            Me.btnHikDoc.Text = "管理帳票　》"
            Me.btnSeqDoc.Text = "管理帳票　》"
            Me.btnSirDoc.Text = "管理帳票　》"
            Me.btnZaiDoc.Text = "管理帳票　》"

            pnlDoc.Width = 0
            Me.Width = Me.Width - C_npnlDocWidth
            pnlDoc.Visible = False
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Hover switches the link color, and LabelMouseLeave restores MidnightBlue. A label added to
    ''' only one of the two Handles lists keeps the hover color or never gets it.
    ''' </summary>
    Private Sub LinkLabelMouseHover(sender As Object, e As EventArgs) _
        Handles LinkLabel48.MouseHover, LinkLabel47.MouseHover, LinkLabel46.MouseHover, LinkLabel41.MouseHover, LinkLabel40.MouseHover, LinkLabel30.MouseHover, LinkLabel24.MouseHover, LinkLabel49.MouseHover, LinkLabel20.MouseHover, LinkLabel51.MouseHover, LinkLabel50.MouseHover, LinkLabel14.MouseHover, LinkLabel17.MouseHover, LinkLabel52.MouseHover, LinkLabel21.MouseHover, LinkLabel4.MouseHover, LinkLabel3.MouseHover, LinkLabel6.MouseHover, LinkLabel15.MouseHover, LinkLabel22.MouseHover, LinkLabel27.MouseHover, LinkLabel32.MouseHover, LinkLabel43.MouseHover, LinkLabel56.MouseHover, LinkLabel55.MouseHover, LinkLabel9.MouseHover, LinkLabel10.MouseHover,
                LinkLabel38.MouseHover, LinkLabel42.MouseHover, LinkLabel35.MouseHover, LinkLabel37.MouseHover, LinkLabel39.MouseHover,
                LinkLabel33.MouseHover, LinkLabel36.MouseHover, LinkLabel45.MouseHover, LinkLabel23.MouseHover,
                LinkLabel16.MouseHover, LinkLabel8.MouseHover, LinkLabel25.MouseHover,
                LinkLabel26.MouseHover, LinkLabel12.MouseHover, LinkLabel18.MouseHover, LinkLabel19.MouseHover,
                LinkLabel1.MouseHover, LinkLabel2.MouseHover, LinkLabel11.MouseHover, LinkLabel7.MouseHover, LinkLabel5.MouseHover,
                LinkLabel28.MouseHover, LinkLabel13.MouseHover, LinkLabel29.MouseHover, LinkLabel31.MouseHover, LinkLabel34.MouseHover
        CType(sender, LinkLabel).LinkColor = Color.FromArgb(&HD1, &H16, &H70)
    End Sub

    Private Sub LabelMouseLeave(sender As Object, e As EventArgs) _
        Handles LinkLabel48.MouseLeave, LinkLabel47.MouseLeave, LinkLabel46.MouseLeave, LinkLabel41.MouseLeave, LinkLabel40.MouseLeave, LinkLabel30.MouseLeave, LinkLabel24.MouseLeave, LinkLabel49.MouseLeave, LinkLabel20.MouseLeave, LinkLabel51.MouseLeave, LinkLabel50.MouseLeave, LinkLabel14.MouseLeave, LinkLabel17.MouseLeave, LinkLabel52.MouseLeave, LinkLabel21.MouseLeave, LinkLabel4.MouseLeave, LinkLabel3.MouseLeave, LinkLabel6.MouseLeave, LinkLabel15.MouseLeave, LinkLabel22.MouseLeave, LinkLabel27.MouseLeave, LinkLabel32.MouseLeave, LinkLabel43.MouseLeave, LinkLabel56.MouseLeave, LinkLabel55.MouseLeave, LinkLabel9.MouseLeave, LinkLabel10.MouseLeave,
                LinkLabel38.MouseLeave, LinkLabel42.MouseLeave, LinkLabel35.MouseLeave, LinkLabel37.MouseLeave, LinkLabel39.MouseLeave,
                LinkLabel33.MouseLeave, LinkLabel36.MouseLeave, LinkLabel45.MouseLeave, LinkLabel23.MouseLeave,
                LinkLabel16.MouseLeave, LinkLabel8.MouseLeave, LinkLabel25.MouseLeave,
                LinkLabel26.MouseLeave, LinkLabel12.MouseLeave, LinkLabel18.MouseLeave, LinkLabel19.MouseLeave,
                LinkLabel1.MouseLeave, LinkLabel2.MouseLeave, LinkLabel11.MouseLeave, LinkLabel7.MouseLeave, LinkLabel5.MouseLeave,
                LinkLabel28.MouseLeave, LinkLabel13.MouseLeave, LinkLabel29.MouseLeave, LinkLabel31.MouseLeave, LinkLabel34.MouseLeave
        CType(sender, LinkLabel).LinkColor = Color.MidnightBlue
    End Sub

    Private Function SearchByte(ByVal s As String) As Integer
        ' Counts Shift_JIS bytes, so full-width characters count 2 and half-width ones 1. For
        ' example, "あいう" gives 6 and "abc" gives 3.
        Dim sjisEncoding As Encoding = Encoding.GetEncoding("Shift_JIS")

        Return sjisEncoding.GetByteCount(s)
    End Function

    ''' <summary>
    ''' 通知書　更新
    ''' </summary>
    Public Function TsutiKousin() As String
        ' Load clears pnlInfoMain before calling this. Any error reading gstrDirNm\Info.txt with
        ' code page 932 ends the function silently, leaving the panel closed.
        Dim strMsg As String = ""
        TsutiKousin = -255
        Dim blnOK As Boolean = False
        Try
            'Infoパネル内情報初期値設定：始点
            Dim StartPoint As New Point(4, 8)
            'テキストファイルの読み込み
            Dim strLines() As String
            Dim strLine_data() As String
            Try
                strLines = System.IO.File.ReadAllLines(gstrDirNm + "\Info.txt", System.Text.Encoding.GetEncoding(932))
            Catch ex As Exception
                Exit Function
            End Try
            strLine_data = Nothing
            'テキスト1行分
            For i As Integer = 0 To strLines.Length - 1
                ' Each line is split on tabs. Field 2 is the end date, fields 1, 3 and 4 form the
                ' label text, an optional field 5 goes into Tag, and field 0 is not read.
                strLine_data = strLines(i).Split(vbTab)
                '掲載終了日がシステム日付以降のものだけ処理する
                If Com06.Com06_ToDate(strLine_data(2), Com06.DATESTR_TYPE.SLASH_YMD) > Now() Then
                    'ラベル生成
                    InfoLinkLabel = New LinkLabel
                    ' The label name carries the line index from Info.txt, not a count of
                    ' displayed labels.
                    InfoLinkLabel.Name = "LinkLabel" & CStr(i)
                    'ラベル表示内容
                    InfoLinkLabel.Text = "■" + strLine_data(1) + ChrW(13) & ChrW(10) + strLine_data(3) + ChrW(13) & ChrW(10) + strLine_data(4)
                    InfoLinkLabel.AutoSize = False
                    ' A non-blank sixth field becomes the Tag with hover underline. Without one,
                    ' an empty LinkArea and black text make the label read as plain text.
                    If strLine_data.Length >= 6 AndAlso strLine_data(5).Trim <> "" Then
                        InfoLinkLabel.Tag = strLine_data(5)
                        InfoLinkLabel.LinkBehavior = LinkBehavior.HoverUnderline
                    Else
                        InfoLinkLabel.LinkArea = New LinkArea(0, 0)
                        InfoLinkLabel.ForeColor = Color.Black
                        InfoLinkLabel.LinkBehavior = LinkBehavior.NeverUnderline
                    End If
                    ' Height is the Shift_JIS byte count of field 4 divided by 30 and rounded up,
                    ' plus 2 rows, at 12 pixels per row. For example, 70 bytes gives Ceiling(2.33)
                    ' = 3, plus 2 is 5 rows, or 60 pixels, at a fixed width of 185.
                    Dim intRet As Integer = CInt(Math.Ceiling(SearchByte(strLine_data(4)) / 30) + 2) * 12
                    InfoLinkLabel.Size = New Size(185, intRet)
                    InfoLinkLabel.Location = StartPoint
                    pnlInfoMain.Controls.Add(InfoLinkLabel)
                    blnOK = True
                    'Infoパネル内情報更新：ラベル間隔
                    Dim sz As Size = InfoLinkLabel.Size
                    Dim pt As Point = InfoLinkLabel.Location
                    ' Labels stack 10 pixels apart. For example, a first label at Y = 8 with
                    ' height 60 puts the next one at Y = 78.
                    Dim newLocationY As Integer = pt.Y + sz.Height + 10
                    StartPoint = New Point(4, newLocationY) 'ラベル間隔
                    'クリックイベント
                    AddHandler InfoLinkLabel.Click, AddressOf InfoLinkLabel_Click

                End If
            Next

            ' The panel opens and the form widens only when at least one notice was still within
            ' its end date.
            If blnOK Then
                pnlInfo.Width = C_npnlInfoWidth
                Me.Width = Me.Width + C_npnlInfoWidth
                pnlInfo.Visible = True

            End If

        Catch ex As Exception
            '   インターフェース情報
            Dim objFt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            '   エラーメッセージの設定
            strMsg = ex.Message + vbCrLf + vbCrLf + objFt.GetMethod().ReflectedType.ToString() + vbCrLf + objFt.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


End Class
