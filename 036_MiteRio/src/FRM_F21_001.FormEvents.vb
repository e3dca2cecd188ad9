' Runs the lifecycle and option handlers of a screen that creates journal entries. The constructor
' checks the execute permission, and Load restores window placement, the output directory and a
' comment from the program INI file, then builds the controls. FormClosing writes those same INI
' keys back. The radio handlers write the shared globals g_nOutKbn, g_nSyutuKjn and g_nKessan,
' which decide which date fields are visible or enabled, and then rerun SubKessanControlSet and
' the four SubControlSet_ routines so that every section reflects the new values.
Imports MiteRio.MDL_Main
Imports MiteRio.FK01
Imports MiteRio.Com05
Imports MiteRio.Com06
Imports MiteRio.MDL_F21_001
Imports MiteRio.FKDef
Imports AdvanceSoftware.VBReport
Partial Public Class FRM_F21_001
    Inherits MiteRio.FRM_COM01_001

#Region "Windows フォーム デザイナーで生成されたコード "

#End Region

    ''' <summary>
    ''' Window handle of the calling screen, taken from the second element of gstrAddParam on load;
    ''' when it is nonzero, closing brings that window back to the top.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    Private m_sSyoriTime As String = ""     '処理日時
    ''' <summary>
    ''' FormClosing reads this flag together with m_Mode; while it is False after journal creation,
    ''' closing asks the user for confirmation.
    ''' </summary>
    Private m_bMadeXls As Boolean = False   '仕訳作成リストを出力済

    ''' <summary>
    '''   フォームイベント（コントロールルーチン）
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Collects any failure text; in Finally, a non-empty value is shown to the user and leaves
        ' DialogResult set to Abort.
        Dim Sts As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""
            If Not FK01_Kengen_CanExecute(-1) Then
                Sts = "弥生仕訳作成の実行権限がありません。"
            End If

        Catch ex As Exception
            ' Frame 0 of StackTrace(0) is this method, so the message holds the exception text,
            ' the class name and the method name.
            Dim stk As New System.Diagnostics.StackTrace(0)
            Sts = ex.Message & vbCrLf & vbCrLf & _
                  stk.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                  stk.GetFrame(0).GetMethod().Name
        Finally
            If Sts <> "" Then
                MessageBox.Show(Sts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Every early Exit Sub and every exception leaves bLoad False, so Finally switches the screen
    ''' to InitErr mode and shows any text that the failed callee put in sRtn.
    ''' </summary>
    Private Sub FRM_F21_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sRtn As String = ""
        Dim sTmp As String = ""
        Dim bLoad As Boolean = False

        Try
            '画面アクティブ状態更新（画面情報更新）
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, sRtn) < 0 Then
                Exit Sub
            End If


            '-----------------------------------------------------------------
            'コントロール初期設定
            '-----------------------------------------------------------------
            SetNrmCtlProperty()

            'ショートカットキー初期設定
            If SetShortcutsAll(sRtn) <> 0 Then
                Exit Sub
            End If

            'エクセルテンプレート
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' 画面初期値取得
            Dim wSat As Integer

            '画面初期位置・大きさ復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sTmp) = 0 Then
                If IsNumeric(sTmp) Then
                    wSat = CInt(sTmp)
                    ' Minimized has an empty case, so a window saved as minimized reopens at
                    ' designer defaults; Maximized only sets the state; any other value, such as
                    ' Normal, restores each saved bound that is numeric.
                    Select Case wSat
                        Case FormWindowState.Minimized  '最小
                        Case FormWindowState.Maximized  '最大
                            Me.WindowState = wSat
                        Case Else '標準
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sTmp) = 0 Then
                                If IsNumeric(sTmp) Then
                                    Me.Left = CInt(sTmp)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sTmp) = 0 Then
                                If IsNumeric(sTmp) Then
                                    Me.Top = CInt(sTmp)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sTmp) = 0 Then
                                If IsNumeric(sTmp) Then
                                    Me.Width = CInt(sTmp)
                                End If
                            End If
                            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sTmp) = 0 Then
                                If IsNumeric(sTmp) Then
                                    Me.Height = CInt(sTmp)
                                End If
                            End If
                    End Select
                End If
            End If

            ' Shows whether tax is calculated per line or per slip, following the global setting.
            If gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                Me.lblZeiSansyutu.Text = "行単位"
            Else
                Me.lblZeiSansyutu.Text = "伝票単位"
            End If

            'ビジネスルール（COM01)更新情報取得
            If Read_C33_KOUSIN(sRtn) < 0 Then
                Exit Sub
            End If

            ' Uses And rather than AndAlso, so both sides are evaluated; a missing or empty value
            ' falls back to the temp directory.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SiwakeTxt_Dir", sTmp) = 0 And sTmp <> "" Then
                m_sSiwakeTxt_Dir = sTmp
            Else
                'デフォルト
                m_sSiwakeTxt_Dir = gstrMyTmpDirNm
            End If

            'コメント
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Comment", sTmp) = 0 Then
                ' The saved comment is passed through Com06_StrCut with a limit of 50 before it is
                ' used.
                g_sComment = Com06_StrCut(sTmp, 50, "L", False)
            Else
                g_sComment = ""
            End If

            If gstrAddParam.Length > 1 Then
                ' A non-numeric second parameter makes CType throw; the Catch block records it and
                ' the screen goes to InitErr mode.
                m_Yobidasimoto_Handle = CType(gstrAddParam(1), Integer)
            End If

            ' The mode is set to BeforeSiwake before the control-set routines run, so they see the
            ' initial mode.
            SubChangeMode(MyMode.BeforeSiwake)


            Call SubKessanControlSet()
            Call SubControlSet_Uri()
            Call SubControlSet_Nyk()
            Call SubControlSet_Sir()
            Call SubControlSet_Sha()

            ' Matches the rule in radKessan_Click: before closing, the start slip date cannot be
            ' edited.
            If g_nKessan = genmKessan.before Then
                txtDenYmd_Fr.Enabled = False
            End If

            '情報処理
            bLoad = True

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace(0)
            sRtn = ex.Message & vbCrLf & vbCrLf & _
                  stk.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & _
                  stk.GetFrame(0).GetMethod().Name
        Finally
            If bLoad = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            If sRtn <> "" Then
                ' The form is shown first so that it is visible behind the error message.
                Me.Show()
                MessageBox.Show(sRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form shows the wait cursor and starts the progress animation; enabling it
    ''' again restores the cursor and stops the animation.
    ''' </summary>
    Private Sub FRM_F21_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    ''' <summary>
    ''' Confirmation is asked only after journal creation when the list has not been output;
    ''' answering anything but Yes cancels the close and skips saving the settings.
    ''' </summary>
    Private Sub FRM_F21_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim sRtn As String = ""

        '仕訳終了後の場合のみ
        If m_Mode = MyMode.AfterSiwake _
            And m_bMadeXls = False Then
            If MessageBox.Show("仕訳作成リストを出力していませんが、終了してもよろしいですか？", _
                               C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Any exception while saving is swallowed so that closing always goes ahead.
        Try
            '操作ログ
            Call FK01_WriteOpeLog("終了", "")

            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SiwakeTxt_Dir", m_sSiwakeTxt_Dir) 'txt仕訳保存先ディレクトリパス


            'コメント
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Comment", g_sComment)

            '画面 位置 ・ サイズ
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))

            '呼出し元がある場合はトップに
            If m_Yobidasimoto_Handle <> 0 Then
                FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shared focus handler: it shows the description for the focused control by name and, for date
    ''' controls, preselects part of the value.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            radOutKbn_Sumi.GotFocus, radOutKbn_Mi.GotFocus, _
            radSyutuKjn_Den.GotFocus, radSyutuKjn_Sime.GotFocus, _
            txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus, txtKessanYmd.GotFocus, _
            radNasi.GotFocus, radBfKessan.GotFocus, radAfKessan.GotFocus, _
            radUriTenkiKbn_None.GotFocus, radUriTenkiKbn_Gokei.GotFocus, radUriTenkiKbn_ToriskGrp.GotFocus, _
            radUriTenkiKbn_DayGrp.GotFocus, radUriTenkiKbn_Denpyo.GotFocus, btnUriTekiyou.GotFocus, chkUriFukugou.GotFocus, _
            radNykTenkiKbn_None.GotFocus, radNykTenkiKbn_Gokei.GotFocus, radNykTenkiKbn_ToriskGrp.GotFocus, _
            radNykTenkiKbn_DayGrp.GotFocus, radNykTenkiKbn_Denpyo.GotFocus, btnNykTekiyou.GotFocus, chkNykFukugou.GotFocus, _
            radSirTenkiKbn_None.GotFocus, radSirTenkiKbn_Gokei.GotFocus, radSirTenkiKbn_ToriskGrp.GotFocus, _
            radSirTenkiKbn_DayGrp.GotFocus, radSirTenkiKbn_Denpyo.GotFocus, btnSirTekiyou.GotFocus, chkSirFukugou.GotFocus, _
            radShaTenkiKbn_None.GotFocus, radShaTenkiKbn_Gokei.GotFocus, radShaTenkiKbn_ToriskGrp.GotFocus, _
            radShaTenkiKbn_DayGrp.GotFocus, radShaTenkiKbn_Denpyo.GotFocus, btnShaTekiyou.GotFocus, chkShaFukugou.GotFocus, _
            btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        '属性表示
        ShowSetumei(CType(sender, Control).Name)

        ' Compares the runtime class name as a string, so only Ctl_GcColorDate controls, not
        ' subclasses, get the selection.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim DteCtl As Ctl_GcColorDate

            DteCtl = CType(sender, Ctl_GcColorDate)

            If IsNothing(DteCtl.Value) = False Then
                'カーソルを年月に移動
                DteCtl.SelectionStart = 4
                DteCtl.SelectionLength = 2
            End If

        End If

    End Sub
    Private Sub radOutKbn_Click(sender As Object, e As EventArgs) Handles radOutKbn_Mi.Click, radOutKbn_Sumi.Click

        ' Any sender other than radOutKbn_Sumi counts as Mi.
        Select Case CType(sender, Control).Name
            Case "radOutKbn_Sumi"
                g_nOutKbn = genmOutKbn.Sumi
            Case Else
                g_nOutKbn = genmOutKbn.Mi
        End Select

        If g_nOutKbn = genmOutKbn.Sumi Then
            '摘要設定

            lblGaiyou.Text = C_GAIYOU_TENKIZUMI_KURO
        Else
            ' For the Mi output, the summary text depends on whether red-black posting is enabled.
            If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                lblGaiyou.Text = C_GAIYOU_MITENKI_AKA
            Else
                lblGaiyou.Text = C_GAIYOU_MITENKI_KURO
            End If
        End If


    End Sub


    Private Sub radSyutuKjn_Click(sender As Object, e As EventArgs) Handles radSyutuKjn_Sime.Click, radSyutuKjn_Den.Click

        '出納期間
        Select Case CType(sender, Control).Name
            Case "radSyutuKjn_Den" '伝票期間
                g_nSyutuKjn = genmSyutuKjn.Den
            Case Else '締日期間
                g_nSyutuKjn = genmSyutuKjn.Sime
        End Select


        ' When the value is 0, the end slip date is shown and the closing fields are hidden;
        ' otherwise the opposite applies.
        If g_nSyutuKjn = 0 Then
            Me.Label10.Visible = True
            Me.txtDenYmd_To.Visible = True
            '決算分類
            Me.lblKessan.Visible = False
            Me.pnlKessan.Visible = False
            '決算処理日
            Me.lblKessanYmd.Visible = False
            Me.txtKessanYmd.Visible = False


            '開始伝票日付
            Me.txtDenYmd_Fr.Enabled = True

            '決算 なし とする
            Me.radNasi.Checked = True
            ' Forces closing back to Nasi and reruns SubKessanControlSet so its state matches the
            ' hidden panel; the four section routines are not rerun here.
            g_nKessan = genmKessan.Nasi
            SubKessanControlSet()

        Else

            ' The closing choice is left as it was; only visibility changes.
            Me.Label10.Visible = False
            Me.txtDenYmd_To.Visible = False
            '決算分類
            Me.lblKessan.Visible = True
            Me.pnlKessan.Visible = True
            '決算処理日
            Me.lblKessanYmd.Visible = True
            Me.txtKessanYmd.Visible = True

        End If

    End Sub

    Private Sub radKessan_Click(sender As Object, e As EventArgs) Handles radAfKessan.Click, radBfKessan.Click, radNasi.Click


        ' Any sender other than the before and after radios counts as Nasi.
        Select Case CType(sender, Control).Name
            Case "radBfKessan" '決算処理前
                g_nKessan = genmKessan.before
            Case "radAfKessan" '決算処理後
                g_nKessan = genmKessan.after
            Case Else '無し
                g_nKessan = genmKessan.Nasi
        End Select

        '決算 0:なし
        If g_nKessan = 0 Then
            '開始伝票日付が使用可
            txtDenYmd_Fr.Enabled = True
            '決算処理日は空にして使用不可に
            txtKessanYmd.Text = ""
            txtKessanYmd.Enabled = False

        ElseIf g_nKessan = genmKessan.before Then
            '開始伝票日付は空にして使用不可に
            txtDenYmd_Fr.Text = ""
            txtDenYmd_Fr.Enabled = False
            '決算処理日が使用可
            txtKessanYmd.Enabled = True

        Else
            '開始伝票日付が使用可
            txtDenYmd_Fr.Enabled = True
            '決算処理日が使用可
            txtKessanYmd.Enabled = True

        End If


        ' Reruns every control-set routine, because each of them can depend on g_nKessan.
        SubKessanControlSet()
        SubControlSet_Uri()
        SubControlSet_Nyk()
        SubControlSet_Sir()
        SubControlSet_Sha()

    End Sub


End Class
