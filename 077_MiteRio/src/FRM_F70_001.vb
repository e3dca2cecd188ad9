' Renames one kind of code, picked in cboTaisyo (customer, supplier, item, warehouse,
' product-class levels and others), either from a single old/new pair typed by hand or from a
' tab-delimited file read in bulk. The constructor restores the window bounds and last target from
' the program's ini file. Load applies the Init mode, and SubChangeMode then sets panels and
' function keys. Changing the target rebinds txtOldCd to the matching master type and re-runs the
' Hyoji layout. F5 validates, asks for confirmation, fills m_ChgList or m_ChgList_HinBnr, and runs
' the change routine for the target inside one transaction that it commits or rolls back;
' FormClosing writes the bounds and target back under the keys the constructor reads.
Imports GrapeCity.Win.Editors

Public Class FRM_F70_001

    ''' <summary>
    ''' Screen states passed to SubChangeMode. InitErr hides pnl1 and sets F5 through F11 to
    ''' OutOfUse, Init shows pnl1 with only F5 and F10 usable, and Hyoji lays out the code inputs
    ''' for the currently selected target.
    ''' </summary>
    Private Enum MyMode
        ''' <summary>
        ''' 画面表示処理エラー
        ''' </summary>
        InitErr = 0
        ''' <summary>
        ''' 初期処理OK
        ''' </summary>
        Init = 1
        Hyoji = 2 '表示
    End Enum
    '**********************************************************************************
    '　処理名　：コード変更
    '
    '　機能　　：コード変更
    '
    '　備考　　：
    '
    '　　　　　：
    '**********************************************************************************

    Private Const C_BACKUP_PGID As String = "F15"
    Private Const C_BACKUP_EXENAME As String = "FkHb_F15.exe"

    ''' <summary>
    ''' Assigned at the end of SubChangeMode after its Select, so it holds the value last passed in
    ''' whenever that call did not throw.
    ''' </summary>
    Private m_mode As MyMode

    Private Const C_PnlHinBnr_H As Integer = 296 - 1
    Private Const C_PnlHinBnr_W As Integer = 14
    Private Const C_PnlCd_H As Integer = 337 - 1
    Private Const C_PnlCd_W As Integer = 14

    Public m_TaisyoNm As String    '対象名（処理４，５からのLink用）

    ''******************************************************************************
    ''* 　　処理名　　：フォームロード処理
    ''*
    ''* 　　機能　　　：フォームロード処理
    ''* 　　備考　　　：
    ''******************************************************************************
    Public Sub New()

        ' Designer controls such as lblFrmTitle and pnl1 exist only after InitializeComponent, so
        ' it must run before anything below touches them.
        Call InitializeComponent()

        ' Holds the error text. Finally shows a message and marks the form aborted only when this
        ' is non-empty.
        Dim strErrInfo As String = ""
        Dim ws As String = ""

        Try
            Me.Text = lblFrmTitle.Text

            ' pnl1 stays hidden until Load calls SubChangeMode(Init); Fill docking makes it take
            ' whatever space the title and foot panels leave.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'フォームの表示位置を復元する？
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name(), "WindowState", ws) = 0 And
                ws <> "" Then
                ' WindowState is stored as its enum number, so it is compared with CStr of the
                ' enum. Maximized (2) maximizes the form, a saved Minimized (1) is skipped so the
                ' form never opens minimized, and any other value restores the four saved bounds,
                ' each only if its key reads back with 0 and non-empty text.
                If ws = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf ws <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name(), "GamenWidth", ws) = 0 And
                        ws <> "" Then
                        ' ws is a string assigned to an Integer property through implicit
                        ' conversion, so a non-numeric ini value throws and ends in the Catch
                        ' below.
                        Me.Width = ws
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name(), "GamenHeight", ws) = 0 And
                        ws <> "" Then
                        Me.Height = ws
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name(), "GamenTop", ws) = 0 And
                        ws <> "" Then
                        Me.Top = ws
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name(), "GamenLeft", ws) = 0 And
                        ws <> "" Then
                        Me.Left = ws
                    End If
                End If
            End If

            ' Docking is laid out in reverse z-order. Sending pnl1, then pnlFoot, then pnlTitle to
            ' the back places pnlTitle and pnlFoot earlier in the docking order and pnl1 last, so
            ' its Fill takes the remaining area.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' InitControl fills cboTaisyo and sets SelectedIndex 0, which raises
            ' SelectedIndexChanged and so runs the Hyoji layout for the first target during
            ' construction.
            Call InitControl()

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name(), "Taisyo", ws) = 0 And
                ws <> "" Then
                ' The ini value is the Tag number FormClosing saved, handed with cboTaisyo to
                ' FK04_GetComboSelectIndex so the previously used target is reselected, again
                ' through SelectedIndexChanged.
                Call FK04_GetComboSelectIndex(cboTaisyo, ws, True, 0, 0)
            End If

            ' Starts empty and takes the TAN_NM of gstrInpMan only when the FK02 lookup returns 0,
            ' so a failed lookup leaves an empty name rather than an error.
            m_inpmanNm = ""
            If (FK02.FK02_Search_Tanto(gstrInpMan, False, FK02.FK02Siyokbn.SiyoAll, "", "") = 0) Then
                m_inpmanNm = FK02.gusrFK02_Tanto.TAN_NM
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf _
                 & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                 & sf.GetMethod.Name
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo,
                                "コード変更",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                ' Abort in DialogResult is how a construction failure is reported to the code that
                ' opens this form.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''******************************************************************************
    ''* 　　処理名　　：フォームロード処理
    ''*
    ''* 　　機能　　　：フォームロード処理
    ''* 　　備考　　　：
    ''******************************************************************************
    Private Sub FRM_F70_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Collects errors; the Finally switches to InitErr when it is non-empty.
        Dim strErrInfo As String = ""

        Try

            '最前面にする
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrInfo) < 0 Then
                ' Exit Sub still runs Finally, so if FK01_UpdateActivePG failed and wrote a
                ' message into strErrInfo, that message is shown and the screen drops to InitErr.
                Exit Sub
            End If

            '文字キーに対するショートカットの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtHinBnrCd1", "txtHinBnrCd2"}, True)

            ' Runs after any SubChangeMode(Hyoji) from construction, so the final function-key
            ' state after loading is Init's: F5 (run) and F10 (history) usable, the rest OutOfUse.
            Call SubChangeMode(MyMode.Init)
        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf _
                 & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                 & sf.GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo,
                                "コード変更",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                ' Any failure while loading hides pnl1 and disables F5 through F11, leaving only
                ' closing the form.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''******************************************************************************
    ''* 　　処理名　　：フォームクロース処理
    ''*
    ''* 　　機能　　　：フォームクロース処理
    ''* 　　備考　　　：
    ''******************************************************************************
    Private Sub FRM_F70_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' The operation log is written before the bounds and target are saved.
        Call FK01_WriteOpeLog("終了", "")

        ' When maximized or minimized, RestoreBounds gives the normal-size rectangle, so the ini
        ' keeps the size to restore. For example, a form maximized from 800×600 saves width 800,
        ' not the screen width.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Written as the enum number that the constructor compares with CStr of FormWindowState.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name(), "WindowState", Me.WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name(), "GamenWidth", rctBounds.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name(), "GamenHeight", rctBounds.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name(), "GamenTop", rctBounds.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name(), "GamenLeft", rctBounds.Left)

        ' Saves the enmTaisyo value from the selected item's Tag, which the constructor reads back
        ' under the same "Taisyo" key.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name(), "Taisyo", CInt(cboTaisyo.SelectedItem.Tag))

    End Sub

    '******************************************************************************
    '* Name : FRM_F70_001_KeyDown
    '*
    '* Note : フォームのキー押下処理
    '*
    '******************************************************************************
    Private Sub FRM_F70_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a custom control's drop-down is open, so the list handles them,
        ' and while the form is disabled during F5 processing.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Or Me.Enabled = False Then
            Return
        End If

        Select Case e.KeyCode
        End Select

    End Sub

    '******************************************************************************
    '* 　　処理名　　：画面モードをセットする
    '*
    '* 　　機能　　　：
    '* 　　備考　　　：
    '******************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Only Case Else or an exception fills this; the Finally shows it but does not change
        ' mode.
        Dim strErrInfo As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr '初期処理エラー
                    ' Hiding pnl1 hides every input, so nothing can be entered after a failed
                    ' start.
                    Me.pnl1.Visible = False

                    '処理ボタン無効
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      'F5
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      'F6
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      'F7
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      'F8
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      'F9
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)    'F10
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     'F11

                Case MyMode.Init '初期化
                    ' Only F5 (run) and F10 (history) stay usable in normal operation; F6 to F9
                    ' and F11 are OutOfUse.
                    Me.pnl1.Visible = True

                    '処理ボタン有効
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)       'F5
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)       'F6
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)       'F7
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      'F8
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)     'F9
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)     'F10
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)    'F11


                Case MyMode.Hyoji
                    ''商品分類2の場合
                    If CType(cboTaisyo.SelectedItem.Tag, Integer) = enmTaisyo.HinBnrCd2 Then
                        txtHinBnrCd1.orgHinBnrCd2Text = txtOldCd
                        txtHinBnrCd1.orgHinBnrCd3Text = Nothing
                        txtOldCd.orgHinBnrCd1Text = txtHinBnrCd1
                        txtOldCd.orgHinBnrCd2Text = Nothing
                        ' Set to True in all three Hyoji branches, whatever the target.
                        txtOldCd.orgInvalidCdClear = True

                        PnlCd.Visible = True

                        txtHinBnrCd1.Visible = True
                        txtHinBnrCd1.Enabled = True
                        lblHinBnrNm1.Visible = True
                        lblHinBnr1Title.Visible = True

                        ' The level-2 parent input is hidden and disabled for this target, so Tab
                        ' skips it and it cannot be checked.
                        txtHinBnrCd2.Visible = False
                        txtHinBnrCd2.Enabled = False
                        lblHinBnrNm2.Visible = False
                        lblHinBnr2Title.Visible = False

                        ''商品分類3の場合
                    ElseIf CType(cboTaisyo.SelectedItem.Tag, Integer) = enmTaisyo.HinBnrCd3 Then
                        ' For the level-3 target, the three boxes reference one another:
                        ' txtHinBnrCd1 and txtHinBnrCd2 are the parents of txtOldCd, and each
                        ' parent box points to the other parent and to txtOldCd.
                        txtHinBnrCd1.orgHinBnrCd2Text = txtHinBnrCd2
                        txtHinBnrCd1.orgHinBnrCd3Text = txtOldCd

                        txtHinBnrCd2.orgHinBnrCd1Text = txtHinBnrCd1
                        txtHinBnrCd2.orgHinBnrCd3Text = txtOldCd

                        txtOldCd.orgHinBnrCd1Text = txtHinBnrCd1
                        txtOldCd.orgHinBnrCd2Text = txtHinBnrCd2
                        txtOldCd.orgInvalidCdClear = True

                        PnlCd.Visible = True

                        txtHinBnrCd1.Visible = True
                        txtHinBnrCd1.Enabled = True
                        lblHinBnrNm1.Visible = True
                        lblHinBnr1Title.Visible = True

                        txtHinBnrCd2.Visible = True
                        txtHinBnrCd2.Enabled = True
                        lblHinBnrNm2.Visible = True
                        lblHinBnr2Title.Visible = True
                    Else

                        ' Targets other than product-class levels 2 and 3 clear the parent links
                        ' on txtOldCd and hide both parent inputs.
                        txtOldCd.orgHinBnrCd1Text = Nothing
                        txtOldCd.orgHinBnrCd2Text = Nothing
                        txtOldCd.orgInvalidCdClear = True

                        PnlCd.Visible = True

                        txtHinBnrCd1.Visible = False
                        txtHinBnrCd1.Enabled = False
                        lblHinBnrNm1.Visible = False
                        lblHinBnr1Title.Visible = False

                        txtHinBnrCd2.Visible = False
                        txtHinBnrCd2.Enabled = False
                        lblHinBnrNm2.Visible = False
                        lblHinBnr2Title.Visible = False
                    End If

                    ' The radio handler is re-run with Nothing as its event args so panel
                    ' visibility matches the input mode. In import mode it hides PnlCd again even
                    ' though each branch above showed it.
                    If radConvHandInput.Checked = True Then
                        rdoConvHandInput_CheckedChanged(radConvHandInput,
                                                        Nothing)
                    Else
                        rdoConvImport_CheckedChanged(radConvImport,
                                                    Nothing)
                    End If

                ' Only values outside the enum reach here; the message includes the numeric mode
                ' and this procedure's name.
                Case Else
                    strErrInfo = "入力パラメータが不正です。" & vbCrLf _
                        & "PI_Mode = " & PI_Mode & "  " _
                        & "SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf _
                 & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                 & sf.GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo,
                                "コード変更",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '******************************************************************************
    '* 　　処理名　：各コントロール初期化
    '*
    '* 　　機能　　：
    '* 　　備考　　：
    '******************************************************************************
    Private Sub InitControl()

        '対象
        With cboTaisyo
            ' Each item carries its enmTaisyo value as Tag, which the rest of the form reads with
            ' CType(...Tag, Integer). The order here is also the order copied into the history
            ' form's combo.
            .AddList("得意先コード", enmTaisyo.TokskCd)
            .AddList("仕入先コード", enmTaisyo.SirskCd)
            .AddList("商品コード", enmTaisyo.HinCd)
            .AddList("倉庫コード", enmTaisyo.SoukoCd)
            .AddList("事業所コード", enmTaisyo.JigyouCd)
            .AddList("部課コード", enmTaisyo.BukaCd)
            .AddList("担当者コード", enmTaisyo.TanCd)
            .AddList("口座コード", enmTaisyo.KozaCd)
            .AddList("得意先分類コード", enmTaisyo.TokskBnrCd)
            .AddList("仕入先分類コード", enmTaisyo.SirskBnrCd)
            ' The three product-class level names come from gstrHIN_BNR1 to gstrHIN_BNR3, so the
            ' labels follow those settings.
            .AddList(gstrHIN_BNR1 & "コード", enmTaisyo.HinBnrCd1)
            .AddList(gstrHIN_BNR2 & "コード", enmTaisyo.HinBnrCd2)
            .AddList(gstrHIN_BNR3 & "コード", enmTaisyo.HinBnrCd3)
            .AddList("整備分類コード", enmTaisyo.SeibiBnrCd)
            .AddList("現場コード", enmTaisyo.GenbaCd)
            ' Raises SelectedIndexChanged, which binds txtOldCd to the first target and calls
            ' SubChangeMode(Hyoji).
            .SelectedIndex = 0
        End With

        '旧コード
        txtOldCd.Text = ""
        ' The old-code name labels are cleared with the code so no name from a previous lookup
        ' remains.
        lblNm1.Text = ""
        lblNm2.Text = ""

        '新コード
        txtNewCd.Text = ""

        '商品分類2,3説明
        lblHinBnr2Setumei1.Text = "※" & gstrHIN_BNR2 & "を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        ' The explanation lists the import columns. A level-2 file has old code, new code and
        ' level-1 code; a level-3 file adds the level-2 code as a fourth column.
        lblHinBnr2Setumei2.Text = "旧" & gstrHIN_BNR2 & "コード (tab)　新" & gstrHIN_BNR2 & "コード (tab) " & gstrHIN_BNR1 & "コード 　"
        lblHinBnr3Setumei1.Text = "※" & gstrHIN_BNR3 & "を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        lblHinBnr3Setumei2.Text = "旧" & gstrHIN_BNR3 & "コード (tab)　新" & gstrHIN_BNR3 & "コード (tab) " & gstrHIN_BNR1 & "コード (tab)　" & gstrHIN_BNR2 & "コード   "
        ' The site-code and level-3 explanations are moved onto the level-2 labels' positions.
        ' Only one pair is shown at a time, chosen in cboTaisyo_SelectedIndexChanged, so they
        ' share one spot.
        Dim ptLabelSetumei As System.Drawing.Point = Me.lblHinBnr2Setumei1.Location
        lblGenbaSetumei1.Location = New System.Drawing.Point(ptLabelSetumei.X, ptLabelSetumei.Y)
        lblHinBnr3Setumei1.Location = New System.Drawing.Point(ptLabelSetumei.X, ptLabelSetumei.Y)
        ptLabelSetumei = Me.lblHinBnr2Setumei2.Location
        lblGenbaSetumei2.Location = New System.Drawing.Point(ptLabelSetumei.X, ptLabelSetumei.Y)
        lblHinBnr3Setumei2.Location = New System.Drawing.Point(ptLabelSetumei.X, ptLabelSetumei.Y)

        ' Titles of the parent inputs follow the configured level names.
        lblHinBnr1Title.Text = gstrHIN_BNR1
        lblHinBnr2Title.Text = gstrHIN_BNR2

        '商品分類2,3一覧
        txtHinBnrCd1.Text = ""
        lblHinBnrNm1.Text = ""
        txtHinBnrCd2.Text = ""
        lblHinBnrNm2.Text = ""
        ' pnlHinBnr stays hidden until a level-2 or level-3 target is selected, or until the
        ' hand-input handler shows it.
        pnlHinBnr.Visible = False

        PnlCd.Visible = True


    End Sub

    '******************************************************************************
    '* 　　処理名　　：F5処理
    '*
    '* 　　機能　　　：
    '* 　　備考　　　：
    '******************************************************************************
    Protected Overrides Sub SubF5Syori()
        ' Any text here at the end is shown in Finally; together with TranFlg it decides whether
        ' to roll back.
        Dim strErrInfo As String = ""
        Dim ret As Integer
        ' True only between a successful BeginTrans and Commit. Finally uses it to roll back when
        ' an error message is pending.
        Dim TranFlg As Boolean = False

        Try
            ' Every run attempt is logged with the target's text, even if validation later stops
            ' it.
            Call FK01_WriteOpeLog("実行", "対象: " & cboTaisyo.Text)

            '******************************************************************************
            '** 画面入力チェック
            '* コード存在チェック
            '* 変換先が登録済みコードでないことを確認

            ''手入力の場合
            If radConvHandInput.Checked = True Then

                ''商品分類2の場合
                If CType(cboTaisyo.SelectedItem.Tag, Integer) = enmTaisyo.HinBnrCd2 Then
                    ' Trim makes a code of only spaces count as missing. Each check puts focus on
                    ' the box at fault and exits, and Finally shows the message.
                    If Trim(txtHinBnrCd1.Text) = "" Then
                        strErrInfo = gstrHIN_BNR1 & "を入力して下さい"
                        Me.ActiveControl = txtHinBnrCd1
                        Exit Sub
                    End If
                    ''商品分類3の場合
                ElseIf CType(cboTaisyo.SelectedItem.Tag, Integer) = enmTaisyo.HinBnrCd3 Then
                    If Trim(txtHinBnrCd1.Text) = "" Then
                        strErrInfo = gstrHIN_BNR1 & "を入力して下さい"
                        Me.ActiveControl = txtHinBnrCd1
                        Exit Sub
                    End If

                    If Trim(txtHinBnrCd2.Text) = "" Then
                        strErrInfo = gstrHIN_BNR2 & "を入力して下さい"
                        Me.ActiveControl = txtHinBnrCd2
                        Exit Sub
                    End If
                ElseIf CType(cboTaisyo.SelectedItem.Tag, Integer) = enmTaisyo.GenbaCd Then
                    ' The site-code target needs the customer code, because txtOldCd was bound to
                    ' txtTokskCd as its customer context.
                    If Trim(txtTokskCd.Text) = "" Then
                        strErrInfo = "得意先コードを入力して下さい"
                        Me.ActiveControl = txtTokskCd
                        Exit Sub
                    End If
                End If

                ' Old and new codes are checked without Trim, unlike the parent codes above.
                If txtOldCd.Text = "" Then
                    strErrInfo = "旧コードを入力してください"
                    Me.ActiveControl = txtOldCd
                    Exit Sub
                End If

                If txtNewCd.Text = "" Then
                    strErrInfo = "新コードを入力してください"
                    Me.ActiveControl = txtNewCd
                    Exit Sub
                End If

                ' This comparison is case-sensitive, so "abc" to "ABC" passes here and is handled
                ' by the case check below.
                If txtOldCd.Text = txtNewCd.Text Then
                    strErrInfo = "旧コードと新コードが同じです"
                    Me.ActiveControl = txtOldCd
                    Exit Sub
                End If

                ' txtForChkNewCd is given the new code with the same master type and parent links
                ' as txtOldCd, then CdCheck is run. The code treats text still present afterwards
                ' as meaning the new code already exists in that master.
                txtForChkNewCd.Text = txtNewCd.Text
                txtForChkNewCd.orgTargetMaster = txtOldCd.orgTargetMaster
                txtForChkNewCd.orgHinBnrCd1Text = txtOldCd.orgHinBnrCd1Text
                txtForChkNewCd.orgHinBnrCd2Text = txtOldCd.orgHinBnrCd2Text
                txtForChkNewCd.orgTokskCdText = txtOldCd.orgTokskCdText

                txtForChkNewCd.CdCheck()

                If txtForChkNewCd.Text <> "" Then
                    strErrInfo = "指定された新コードは既に使用されています。別のコードを指定してください"
                    Me.ActiveControl = txtNewCd

                    Exit Sub
                End If

                ''大文字と小文字を確認
                If CType(cboTaisyo.SelectedItem.Tag, Integer) = enmTaisyo.TokskCd Or
                            CType(cboTaisyo.SelectedItem.Tag, Integer) = enmTaisyo.SirskCd Or
                            CType(cboTaisyo.SelectedItem.Tag, Integer) = enmTaisyo.HinCd Then

                    ' Runs only when the codes differ beyond letter case. For example, old "abc"
                    ' and new "ABC" lower to the same text and skip it, while old "abc" and new
                    ' "xyz" call CheckCd_Lower on "xyz".
                    If txtNewCd.Text.ToLower <> txtOldCd.Text.ToLower Then

                        Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                            Case enmTaisyo.TokskCd
                                Dim mCls = New CLS_M32_Toksk(gcnnMain)
                                ret = mCls.CheckCd_Lower(txtNewCd.Text, strErrInfo)
                            Case enmTaisyo.SirskCd
                                Dim mCls = New CLS_M42_Sirsk(gcnnMain)
                                ret = mCls.CheckCd_Lower(txtNewCd.Text, strErrInfo)
                            Case enmTaisyo.HinCd
                                Dim mCls = New CLS_M52_Hin(gcnnMain)
                                ret = mCls.CheckCd_Lower(txtNewCd.Text, strErrInfo)
                        End Select

                        ' -100 is reported as the code being in use. -255 exits with whatever
                        ' message CheckCd_Lower wrote into strErrInfo.
                        If ret = -100 Then
                            strErrInfo = "指定されたコードは既に使用されています。別のコードを指定してください"
                            Me.ActiveControl = txtNewCd

                            Exit Sub
                        ElseIf ret = -255 Then
                            Exit Sub
                        End If
                    End If

                End If

            End If

            ''******************************************************************************
            ''* 　実行確認メッセージ
            If MessageBox.Show("実行してもよろしいですか？",
                                         "コード変更",
                                         MessageBoxButtons.YesNo,
                                         MessageBoxIcon.Question,
                                         MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                ' Button2 is the default, so pressing Enter on this prompt answers No, and exiting
                ' here shows no message.
                Exit Sub
            End If

            ''******************************************************************************
            ''* 　処理制御
            Me.Enabled = False
            ' The form is disabled before long work and re-enabled only in Finally, which every
            ' exit path reaches.
            Me.Cursor = Cursors.WaitCursor

            ''******************************************************************************
            ''* 　コード依存関係チェック
            Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                ' Only the list used by the chosen target is cleared; product-class levels use
                ' m_ChgList_HinBnr, all others use m_ChgList.
                Case enmTaisyo.HinBnrCd1, enmTaisyo.HinBnrCd2, enmTaisyo.HinBnrCd3
                    m_ChgList_HinBnr.Clear()
                Case Else
                    m_ChgList.Clear()
            End Select

            ' The server time is taken once before any change and kept in m_chgTime. An empty
            ' result means the call failed and stops the run.
            m_chgTime = gcnnMain.GetSvrTime(False)
            If m_chgTime = "" Then
                strErrInfo = "サーバの日時取得に失敗しました。"
                Exit Sub
            End If

            ''手入力の場合
            If radConvHandInput.Checked = True Then
                Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                    Case enmTaisyo.GenbaCd
                        ' The site-code entry carries the customer code as its third value; other
                        ' single-key targets pass "".
                        Dim ci As ChgInfo = Nothing
                        ci.Initialize(txtOldCd.Text, txtNewCd.Text, txtTokskCd.Text)
                        m_ChgList.Add(ci)
                    Case enmTaisyo.HinBnrCd1
                        Dim ci As ChgInfo_HinBnr = Nothing
                        ' Level 1 has no parents, level 2 passes the trimmed level-1 code, and
                        ' level 3 passes both trimmed parent codes.
                        ci.Initialize(txtOldCd.Text, txtNewCd.Text, "", "")
                        m_ChgList_HinBnr.Add(ci)
                    Case enmTaisyo.HinBnrCd2
                        Dim ci As ChgInfo_HinBnr = Nothing
                        ci.Initialize(txtOldCd.Text, txtNewCd.Text, Trim(txtHinBnrCd1.Text), "")
                        m_ChgList_HinBnr.Add(ci)
                    Case enmTaisyo.HinBnrCd3
                        Dim ci As ChgInfo_HinBnr = Nothing
                        ci.Initialize(txtOldCd.Text, txtNewCd.Text, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text))
                        m_ChgList_HinBnr.Add(ci)
                    Case Else
                        Dim ci As ChgInfo = Nothing
                        ci.Initialize(txtOldCd.Text, txtNewCd.Text, "")
                        m_ChgList.Add(ci)
                End Select
            Else    '取込む場合 

                Dim openFileDialog1 As New OpenFileDialog()
                openFileDialog1.Title = "ファイルを指定してください"
                openFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
                openFileDialog1.Filter = "Tab区切りファイル(*.txt;*.csv)|*.txt;*.csv"

                ' Cancelling the file dialog exits with no message; no transaction has started
                ' yet.
                If openFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                ''処理中ダイアログを表示（表示のみ）
                m_frmSyori = New FRM_COM09_001(Me, True, "ファイル読み込み中")
                m_frmSyori.ShowProgress(0, 0, 1)

                Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                    Case enmTaisyo.GenbaCd
                        ' Each reader fills the list for its target; a negative result exits with
                        ' the message the reader put into strErrInfo.
                        ret = ReadFile_Genba(openFileDialog1.FileName, chkSkipFirst.Checked, strErrInfo)
                        If ret < 0 Then
                            Exit Sub
                        End If
                    Case enmTaisyo.HinBnrCd2
                        ret = ReadFile_HinBnr2(openFileDialog1.FileName, chkSkipFirst.Checked, strErrInfo)
                        If ret < 0 Then
                            Exit Sub
                        End If
                    Case enmTaisyo.HinBnrCd3
                        ret = ReadFile_HinBnr3(openFileDialog1.FileName, chkSkipFirst.Checked, strErrInfo)
                        If ret < 0 Then
                            Exit Sub
                        End If
                    Case Else
                        ret = ReadFile(openFileDialog1.FileName, chkSkipFirst.Checked, strErrInfo)
                        If ret < 0 Then
                            Exit Sub
                        End If
                End Select

                ' The step is counted once after reading, and DoEvents lets a pending Cancel click
                ' on the progress dialog register before CancelClicked is checked.
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strErrInfo = "処理を中止しました。"
                    Exit Sub
                End If

                ' The form is brought back to the front before the reading dialog is closed and
                ' cleared, so Finally does not close it again.
                Call FK01_FncToTopGamen(Me.Handle, strErrInfo)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            '中身の事前チェック
            ret = ChangeErrCheck(CType(cboTaisyo.SelectedItem.Tag, Integer), strErrInfo)
            If ret < 0 Then
                Exit Sub
            End If

            '対象
            Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                Case enmTaisyo.TokskCd
                    ' bRegister is True when the new code contains the old one, ignoring case. For
                    ' example, old "A1" and new "a1-2" give True, and the CheckCd_Lower result is
                    ' then not acted on; otherwise -100 and -255 stop the run as in the hand-input
                    ' check.
                    Dim bRegister As Boolean = (txtNewCd.Text.IndexOf(txtOldCd.Text, StringComparison.OrdinalIgnoreCase) >= 0)
                    Dim mCls = New CLS_M32_Toksk(gcnnMain)
                    ret = mCls.CheckCd_Lower(txtNewCd.Text, strErrInfo)
                    If bRegister = False Then
                        If ret = -100 Then
                            strErrInfo = "指定されたコードは既に使用されています。別のコードを指定してください"
                            Me.ActiveControl = txtNewCd
                            Exit Sub
                        ElseIf ret = -255 Then
                            Exit Sub
                        End If
                    End If

                Case enmTaisyo.SirskCd
                    Dim bRegister As Boolean = (txtNewCd.Text.IndexOf(txtOldCd.Text, StringComparison.OrdinalIgnoreCase) >= 0)
                    Dim mCls = New CLS_M42_Sirsk(gcnnMain)
                    ret = mCls.CheckCd_Lower(txtNewCd.Text, strErrInfo)
                    If bRegister = False Then
                        If ret = -100 Then
                            strErrInfo = "指定されたコードは既に使用されています。別のコードを指定してください"
                            Me.ActiveControl = txtNewCd
                            Exit Sub
                        ElseIf ret = -255 Then
                            Exit Sub
                        End If
                    End If

                Case enmTaisyo.HinCd
                    Dim bRegister As Boolean = (txtNewCd.Text.IndexOf(txtOldCd.Text, StringComparison.OrdinalIgnoreCase) >= 0)
                    Dim mCls = New CLS_M52_Hin(gcnnMain)
                    ret = mCls.CheckCd_Lower(txtNewCd.Text, strErrInfo)
                    If bRegister = False Then
                        If ret = -100 Then
                            strErrInfo = "指定されたコードは既に使用されています。別のコードを指定してください"
                            Me.ActiveControl = txtNewCd

                            Exit Sub
                        ElseIf ret = -255 Then
                            Exit Sub
                        End If
                    End If
            End Select

            ''******************************************************************************
            ''* 　トランザクション処理開始
            If gcnnMain.BeginTrans() <> 0 Then
                ' A non-zero result from BeginTrans is treated as failure, and no rollback is
                ' attempted because TranFlg is still False.
                strErrInfo = "トランザクションの開始に失敗しました。"
                Exit Sub
            End If

            ' From here, any exit with a message in strErrInfo makes Finally roll back.
            TranFlg = True

            ''処理中ダイアログを表示（表示のみ）
            m_frmSyori = New FRM_COM09_001(Me, True, "更新中")
            Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                Case enmTaisyo.HinBnrCd1, enmTaisyo.HinBnrCd2, enmTaisyo.HinBnrCd3
                    m_frmSyori.ShowProgress(0, 0, m_ChgList_HinBnr.Count)
                Case Else
                    m_frmSyori.ShowProgress(0, 0, m_ChgList.Count)
            End Select

            ' Levels 1 to 3 of the product class share ChangeHinBnrCd, told apart by "1", "2" or
            ' "3". The other targets have their own routine, and all of them report failure with a
            ' negative result.
            Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
                Case enmTaisyo.TokskCd
                    ret = ChangeTokskCd(strErrInfo)
                Case enmTaisyo.GenbaCd
                    ret = ChangeGenbaCd(strErrInfo)
                Case enmTaisyo.SirskCd
                    ret = ChangeSirskCd(strErrInfo)
                Case enmTaisyo.HinCd
                    ret = ChangeHinCd(strErrInfo)
                Case enmTaisyo.SoukoCd
                    ret = ChangeSoukoCd(strErrInfo)
                Case enmTaisyo.JigyouCd
                    ret = ChangeJigyouCd(strErrInfo)
                Case enmTaisyo.BukaCd
                    ret = ChangeBukaCd(strErrInfo)
                Case enmTaisyo.TanCd
                    ret = ChangeTanCd(strErrInfo)
                Case enmTaisyo.KozaCd
                    ret = ChangeKozaCd(strErrInfo)
                Case enmTaisyo.TokskBnrCd
                    ret = ChangeTokskBnrCd(strErrInfo)
                Case enmTaisyo.SirskBnrCd
                    ret = ChangeSirskBnrCd(strErrInfo)
                Case enmTaisyo.HinBnrCd1
                    ret = ChangeHinBnrCd("1", strErrInfo)
                Case enmTaisyo.HinBnrCd2
                    ret = ChangeHinBnrCd("2", strErrInfo)
                Case enmTaisyo.HinBnrCd3
                    ret = ChangeHinBnrCd("3", strErrInfo)
                Case enmTaisyo.SeibiBnrCd
                    ret = ChangeSeibiBnrCd(strErrInfo)
            End Select
            ' A negative result skips Commit, leaving the rollback to Finally.
            If ret < 0 Then
                Exit Sub
            End If

            ' TranFlg is cleared right after Commit, so a later error cannot roll back work that
            ' is already committed.
            gcnnMain.Commit()
            TranFlg = False

            ' The progress dialog is closed and cleared before the success message, so that
            ' message is not hidden behind it.
            Call FK01_FncToTopGamen(Me.Handle, strErrInfo)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            MessageBox.Show("変更しました",
                            "コード変更",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)

        Catch ex As Exception
            ' A thrown exception always fills strErrInfo, so an open transaction is rolled back in
            ' Finally.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf _
                 & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                 & sf.GetMethod.Name

        Finally
            ' A rollback needs both a pending message and an open transaction.
            If strErrInfo <> "" And TranFlg = True Then
                gcnnMain.RollBack()
                TranFlg = False
            End If

            ' Closing the progress dialog has its own Try, so a failure there cannot skip
            ' re-enabling the form or showing the message.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex2 As Exception
            End Try

            ' Reached on every path, including early exits before the form was disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' The message is shown after rollback and cleanup, with the form already enabled.
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo,
                                "コード変更",
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '******************************************************************************
    '* 　　処理名　　：F6処理
    '*
    '* 　　機能　　　：
    '* 　　備考　　　：
    '******************************************************************************
    Protected Overrides Sub SubF6Syori()

    End Sub

    '******************************************************************************
    '* 　　処理名　　：F7処理
    '*
    '* 　　機能　　　：
    '* 　　備考　　　：
    '******************************************************************************
    Protected Overrides Sub SubF7Syori()

    End Sub

    '******************************************************************************
    '* 　　処理名　　：F8処理
    '*
    '* 　　機能　　　：
    '* 　　備考　　　：
    '******************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub

    '******************************************************************************
    '* 　　処理名　　：F9処理
    '*
    '* 　　機能　　　：
    '* 　　備考　　　：
    '******************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub

    '******************************************************************************
    '* 　　処理名　　：F10処理　
    '*
    '* 　　機能　　　：履歴
    '* 　　備考　　　：
    '******************************************************************************
    Protected Overrides Sub SubF10Syori()

        ' Kept outside the Try so Finally can dispose it if ShowDialog or filling the list throws.
        Dim Form As FRM_F70_002 = Nothing
        Dim strErrInfo As String = ""
        Dim idx As Integer

        Try
            ' Opening the history is logged like the other function-key actions.
            Call FK01_WriteOpeLog("履歴", "コード変更履歴の表示")

            ' The history combo gets a blank first entry, then the text of every target in this
            ' form's order, so index n here is index n+1 there.
            Form = New FRM_F70_002
            Form.cboTaisyo.Items.Clear()
            Form.cboTaisyo.Items.Add("")
            For idx = 0 To cboTaisyo.Items.Count - 1 Step 1
                Form.cboTaisyo.Items.Add(cboTaisyo.Items(idx).Text)
            Next
            ' The blank entry is selected first.
            Form.cboTaisyo.SelectedIndex = 0
            ' Modal, so this form waits until the history form closes.
            Form.ShowDialog()
            ' Setting Form to Nothing after Dispose keeps Finally from disposing it again.
            Form.Dispose()
            Form = Nothing

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf _
                 & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                 & sf.GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo,
                                "コード変更",
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Exclamation)
            End If
            ' Disposes the history form only when an exception left it allocated.
            If Form IsNot Nothing Then
                Try
                    Form.Dispose()
                Catch ex As Exception
                End Try
                Form = Nothing
            End If
        End Try


    End Sub

    '''*****************************************************************************
    ''' <summary>
    ''' F11処理（登録）
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''*****************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub

    '''*****************************************************************************
    ''' <summary>
    ''' IMPORTラジオのチェック時イベント
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    '''</history>
    '''*****************************************************************************
    Private Sub rdoConvImport_CheckedChanged(sender As Object, e As EventArgs) Handles radConvImport.CheckedChanged
        ' Runs both when radConvImport becomes checked and when it becomes unchecked, and does not
        ' read Checked.
        Dim strErrInfo As String = ""

        Try
            '手入力コントロール非表示
            Me.PnlCd.Visible = False

            ' The Items.Count check keeps SelectedItem from being read while cboTaisyo is still
            ' empty. The customer panel is hidden only for the site-code target, because only that
            ' target shows it.
            Me.pnlHinBnr.Visible = False
            If cboTaisyo.Items.Count <> 0 Then
                If CInt(cboTaisyo.SelectedItem.Tag) = enmTaisyo.GenbaCd Then
                    Me.pnlToksk.Visible = False
                End If
            End If

            ' Switching to import empties the hand-entered old code, parent codes and their name
            ' labels.
            txtOldCd.Text = ""
            lblNm1.Text = ""
            lblNm2.Text = ""
            txtHinBnrCd1.Text = ""
            txtHinBnrCd2.Text = ""
            lblHinBnrNm1.Text = ""
            lblHinBnrNm2.Text = ""

            '「２行目から読み込む」チェックボックスの有効
            chkSkipFirst.Enabled = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf _
                 & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                 & sf.GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo,
                                "コード変更",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''*****************************************************************************
    ''' <summary>
    ''' HANDラジオのチェック時イベント
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    '''</history>
    '''*****************************************************************************
    Private Sub rdoConvHandInput_CheckedChanged(sender As Object, e As EventArgs) Handles radConvHandInput.CheckedChanged
        ' Like the import handler, it also runs when its radio is unchecked and does not read
        ' Checked.
        Dim strErrInfo As String = ""

        Try
            '手入力コントロール表示
            Me.PnlCd.Visible = True

            ' pnlHinBnr is shown for any target here; inside it, SubChangeMode's Hyoji branches
            ' decide which parent inputs are visible.
            Me.pnlHinBnr.Visible = True
            If cboTaisyo.Items.Count <> 0 Then
                If CInt(cboTaisyo.SelectedItem.Tag) = enmTaisyo.GenbaCd Then
                    ' The customer panel returns only for the site-code target, matching the
                    ' import handler, which hid it.
                    Me.pnlToksk.Visible = True
                End If
            End If

            '「２行目から読み込む」チェックボックスの無効
            chkSkipFirst.Enabled = False

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf _
                 & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                 & sf.GetMethod.Name

        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo,
                                "コード変更",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every selection change, including the one InitControl triggers and the one from the
    ''' saved target.
    ''' </summary>
    Private Sub cboTaisyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTaisyo.SelectedIndexChanged

        ' Codes and names from the previous target are cleared so an old code cannot be applied to
        ' another master.
        txtOldCd.Text = ""
        lblNm1.Text = ""
        lblNm2.Text = ""
        txtNewCd.Text = ""

        ' All explanation labels and target-specific panels are hidden first; the Select then
        ' shows only those for the new target.
        Me.lblHinBnr2Setumei1.Visible = False
        Me.lblHinBnr2Setumei2.Visible = False
        Me.lblHinBnr3Setumei1.Visible = False
        Me.lblHinBnr3Setumei2.Visible = False
        Me.lblGenbaSetumei1.Visible = False
        Me.lblGenbaSetumei2.Visible = False
        Me.pnlToksk.Visible = False
        Me.pnlHinBnr.Visible = False

        ' orgTargetMaster tells txtOldCd which master its lookups and checks use. F5 copies it to
        ' txtForChkNewCd for the new-code existence check.
        Select Case CType(cboTaisyo.SelectedItem.Tag, Integer)
            Case enmTaisyo.TokskCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            Case enmTaisyo.GenbaCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Genba
                txtTokskCd.Text = ""
                lblTokskRm.Text = ""
                Me.pnlToksk.Visible = True
                Me.lblGenbaSetumei1.Visible = True
                Me.lblGenbaSetumei2.Visible = True
                ' For site codes, txtTokskCd becomes txtOldCd's customer context, and F5 copies
                ' that link to the new-code check.
                txtOldCd.orgTokskCdText = txtTokskCd
            Case enmTaisyo.SirskCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
            Case enmTaisyo.HinCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            Case enmTaisyo.SoukoCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
            Case enmTaisyo.JigyouCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Jigyou
            Case enmTaisyo.BukaCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
            Case enmTaisyo.TanCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            Case enmTaisyo.KozaCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
            Case enmTaisyo.TokskBnrCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
            Case enmTaisyo.SirskBnrCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr
            Case enmTaisyo.HinBnrCd1
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            Case enmTaisyo.HinBnrCd2
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
                ' Levels 2 and 3 show the parent-code panel and their own file-format explanation.
                Me.pnlHinBnr.Visible = True
                Me.lblHinBnr2Setumei1.Visible = True
                Me.lblHinBnr2Setumei2.Visible = True

            Case enmTaisyo.HinBnrCd3
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
                Me.pnlHinBnr.Visible = True
                Me.lblHinBnr3Setumei1.Visible = True
                Me.lblHinBnr3Setumei2.Visible = True
            Case enmTaisyo.SeibiBnrCd
                txtOldCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SeibiBnr
        End Select

        ' Copied after orgTargetMaster is set, so the new-code box takes whatever MaxLength,
        ' ImeMode and Format the old-code box holds for this target.
        txtNewCd.MaxLength = txtOldCd.MaxLength
        txtNewCd.ImeMode = txtOldCd.ImeMode
        txtNewCd.Format = txtOldCd.Format

        ' Re-runs the Hyoji layout so parent links, parent inputs and the input-mode panels match
        ' the new target.
        Call SubChangeMode(MyMode.Hyoji)
    End Sub

    ''' <summary>
    ''' Shared by txtHinBnrCd1 and txtTokskCd.
    ''' </summary>
    Private Sub txtHinBnrCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHinBnrCd1.KeyDown, txtTokskCd.KeyDown
        ' Falls back to txtHinBnrCd1 when the sender is not a Ctl_GcCdBox.
        Dim cdBox As Ctl_GcCdBox = TryCast(sender, Ctl_GcCdBox)
        If cdBox Is Nothing Then
            cdBox = txtHinBnrCd1
        End If
        ' Enter moves focus to the next control when a code is present. On an empty box it opens
        ' the lookup, as if F4 were pressed.
        If e.KeyCode = Keys.Enter Then
            If cdBox.Text <> "" Then
                Me.SelectNextControl(cdBox, True, True, True, True)
            Else
                cdBox.ShowSansyo(New System.Windows.Forms.KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a code is picked from the lookup, focus moves on just as Enter does with a filled box.
    ''' </summary>
    Private Sub txtHinBnrCd1_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtHinBnrCd1.SansyoSelected, txtTokskCd.SansyoSelected
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Same Enter handling as the level-1 and customer boxes, for txtHinBnrCd2 alone.
    ''' </summary>
    Private Sub txtHinBnrCd2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHinBnrCd2.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtHinBnrCd2.Text <> "" Then
                Me.SelectNextControl(txtHinBnrCd2, True, True, True, True)
            Else
                txtHinBnrCd2.ShowSansyo(New System.Windows.Forms.KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus moves to the next control once a level-2 code is chosen from the lookup.
    ''' </summary>
    Private Sub txtHinBnrCd2_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtHinBnrCd2.SansyoSelected
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub


End Class
