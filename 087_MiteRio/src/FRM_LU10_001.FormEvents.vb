' Sets up and drives a billing close screen whose results appear in a Spread grid. The constructor
' checks execute permission, configures the grid and creates the sales and collection helpers on
' the main connection. Load then registers shortcuts, passes those helpers to FK23Uri.Initialize,
' looks up the tax item's kind code and fills the office combo. It also restores window geometry
' and column widths from the per-program ini file, resets the search conditions and enters the
' condition mode. Each step returns a code plus error text, and closing writes back the ini keys
' Load reads.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Globalization

Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "変数"
    'フォームの高さ
    Private m_nGrpJoken2Height_Disp As Integer = 0
    ''' <summary>
    ''' Collapsed height of grpJoken2 used by DispJoken2. The expanded height starts at 0 and is
    ''' captured from the designer in Load before the first DispJoken2 call, so calling
    ''' DispJoken2(True) earlier would shrink the group to zero.
    ''' </summary>
    Private m_nGrpJoken2Height_Hide As Integer = 20

    '詳細検索条件を表示している(True)か隠している(False)か
    Private m_IsDispJoken2 As Boolean = True

    Private m_Result As List(Of typSeqsk) = New List(Of typSeqsk)
    Private m_SelLst As List(Of typSeqsk) = New List(Of typSeqsk)
    ''' <summary>
    ''' Filled in Load only when the tax code item search returns 0; a positive return leaves it as
    ''' an empty string.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String = ""
#End Region

    ''' <summary>
    ''' If the permission check fails, grid setup and helper creation are skipped. The Finally then
    ''' shows the message and sets DialogResult to Abort, which the caller can test.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrLine As String = ""
        Dim strErrMsg As String = ""

        Try

            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""

            ' GoTo ExitProc jumps to a label inside the Try, so the Finally block still runs and
            ' reports strErrMsg.
            If FK01_Kengen_CanExecute(-1) = False Then
                strErrMsg = "請求締切処理の実行権限がありません。"
                GoTo ExitProc
            End If

            Me.spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill

            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)

            ' Columns are not generated from data; ColumnCount comes from colIdx.ColCnt, so grid
            ' column indices line up with the colIdx members used as ini key names in
            ' RestoreColWidth and SaveColWidth.
            With spd1_Main

                ' 行ヘッダの幅は自動調整を許可
                .Columns(-1).Resizable = True
                ' 先頭列（行ヘッダ）の幅は自動調整を禁止
                .RowHeader.Columns(-1).Resizable = False
                '行の高さの初期値
                .Rows.Default.Height = 20.0F
                ' 先頭行（列ﾍｯﾀﾞ）の高さは自動調整を禁止
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                spd1.SelectionBlockOptions = SelectionBlockOptions.Rows
                .OperationMode = OperationMode.ExtendedSelect
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .ColumnCount = CInt(colIdx.ColCnt)

                ' Starts with no data source and no rows; the grid is only filled by a search.
                .DataSource = Nothing
                .RowCount = 0

            End With

            ' Both helpers share FK01.gcnnMain and exist only when the permission check passed;
            ' Load hands them to FK23Uri.Initialize.
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(FK01.gcnnMain)

            '初期処理終了

ExitProc:
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' form's type and the method name.
            Dim StkTrc As New StackTrace
            Dim stkFr As StackFrame = StkTrc.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFr.GetMethod.ReflectedType.ToString & vbCrLf & stkFr.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Each step reports through a return code and error text in strPrm1, and a failure jumps to
    ''' ExitProc. Some steps stop only on negative codes, others on any nonzero code.
    ''' </summary>
    Private Sub FRM_LU10_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim iRtn As Integer = 0
        Dim strPrm1 As String = ""
        Dim strPrm2 As String = ""
        Dim blnInitialized As Boolean = False

        Try

            iRtn = FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strPrm1)
            If iRtn < 0 Then GoTo exitProc

            '初期処理開始

            SetNrmCtlProperty()

            '初期処理(於業務共通のあと,ユーザーの処理の前に記述)
            iRtn = SetShortcutsAll(strPrm1)
            If iRtn <> 0 Then GoTo ExitProc

            iRtn = FK23Uri.Initialize(m_clsUri, m_clsKaisyu, strPrm1)
            If iRtn <> 0 Then GoTo exitProc

            Dim key As FK02.gtypSearchCondHin
            ' A return of 0 means the item was found and its kind code is kept; a negative return
            ' aborts Load; a positive return continues with m_sHinSyuCd_Zei left empty.
            iRtn = FK02.FK02_Search_Hin(FK01.gunyZEI_CD, False, key, FK02.FK02Siyokbn.SiyoAll)
            If iRtn = 0 Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD
            ElseIf iRtn < 0 Then
                GoTo exitProc
            End If

            '-- 詳細検索条件表示用パネルの表示高さ取得 --
            m_nGrpJoken2Height_Disp = Me.grpJoken2.Height

            '事業所検索条件ｺﾝﾎﾞｾｯﾄ
            iRtn = FK04.FK04_SetCombo_Jigyou(True, strPrm1,
                                      Me.cboJigyou)
            If iRtn < 0 Then GoTo exitProc

            '-- 名称を再読み込み --
            Me.lblTokskKbn1.Text = FK01.gstrTOKSK_KBN1
            Me.lblTokskKbn2.Text = FK01.gstrTOKSK_KBN2
            Me.lblTokskKbn3.Text = FK01.gstrTOKSK_KBN3
            Me.lblTokskKbn4.Text = FK01.gstrTOKSK_KBN4
            Me.lblTokskKbn5.Text = FK01.gstrTOKSK_KBN5

            '-- ウィンドウ状態を iniファイルより読み込み --
            iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strPrm2)
            ' The saved state is compared as an integer with FormWindowState. Minimized restores
            ' nothing, so the form keeps its designer bounds. Maximized sets only WindowState. Any
            ' other value applies each of the four bounds keys independently, so for example
            ' GamenLeft=100 sets Left to 100 while a missing or non-numeric GamenTop keeps the
            ' designer Top.
            If iRtn = 0 AndAlso IsNumeric(strPrm2) Then
                Select Case CInt(strPrm2)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        '-- 最大表示だった場合 --
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        '-- 通常状態の場合 --
                        iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strPrm2)
                        If iRtn = 0 AndAlso IsNumeric(strPrm2) Then Me.Left = CInt(strPrm2)
                        iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strPrm2)
                        If iRtn = 0 AndAlso IsNumeric(strPrm2) Then Me.Top = CInt(strPrm2)
                        iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strPrm2)
                        If iRtn = 0 AndAlso IsNumeric(strPrm2) Then Me.Width = CInt(strPrm2)
                        iRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strPrm2)
                        If iRtn = 0 AndAlso IsNumeric(strPrm2) Then Me.Height = CInt(strPrm2)
                End Select
            End If

            'ｸﾞﾘｯﾄﾞ列の幅と表示位置を復元
            RestoreColWidth()

            '検索条件部の初期処理
            iRtn = InitJoken(strPrm1)
            If iRtn <> 0 Then GoTo exitProc

            '-- 検索条件部の 詳細検索条件部を表示 --
            DispJoken2(m_IsDispJoken2)

            '-- 検索条件部の開始 --
            SubChangeMode(MyMode.Joken)

            ' Set only after every step succeeded; an early jump or an exception leaves it False.
            blnInitialized = True

            '初期処理終了

ExitProc:
        Catch ex As Exception
            Dim StkTrc As New StackTrace
            Dim stkFr As StackFrame = StkTrc.GetFrame(0)
            strPrm1 = ex.Message & vbCrLf & vbCrLf & stkFr.GetMethod.ReflectedType.ToString & vbCrLf & stkFr.GetMethod.Name
        Finally
            ' InitErr mode is entered whenever initialization did not finish, even when strPrm1 is
            ' empty and no message is shown. Show is called before the message box so the message
            ' appears over a visible form.
            If Not blnInitialized Then SubChangeMode(MyMode.InitErr)
            If strPrm1 <> "" Then
                Me.Show()
                MessageBox.Show(strPrm1, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form shows the wait cursor and progress animation, and re-enabling ends them,
    ''' so code elsewhere can signal a long operation just by toggling Enabled.
    ''' </summary>
    Private Sub FRM_LU10_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged

        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    ''' <summary>
    ''' Focus moves to the button before the action. Leaving the current control therefore runs its
    ''' validation (for example the code range adjustment in txtSeqskCd_Fr_Validated) before the
    ''' search or toggle reads the conditions.
    ''' </summary>
    Private Sub FRM_LU10_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F1
                If Me.btnSearch.Enabled Then
                    e.Handled = True
                    Me.btnSearch.Focus()
                    Call SubSearchData()
                End If
            Case Keys.F8
                If Me.btnSyousai.Enabled Then
                    e.Handled = True
                    Me.btnSyousai.Focus()
                    '-- 検索条件部の 詳細検索条件部を表示 --
                    DispJoken2(Not m_IsDispJoken2)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' The whole block sits in an empty Catch, so a failed log or ini write never stops the form
    ''' from closing.
    ''' </summary>
    Private Sub FRM_LU10_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            FK01_WriteOpeLog("終了", "")

            'ｸﾞﾘｯﾄﾞ列の幅と表示位置を保存
            Call SaveColWidth()

            '-- ウィンドウ状態を iniファイルに設定 --
            Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
            ' When maximized or minimized, RestoreBounds supplies the normal-state geometry, so
            ' the next Load gets a usable size. WindowState is stored as its integer value, which
            ' is the form Load compares against, and the closing date is saved under SimeYmd for
            ' InitJoken.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState).ToString)

            '-- ウィンドウ位置・サイズを iniファイルに設定 --
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left.ToString)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top.ToString)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width.ToString)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height.ToString)

            '-- 締年月日 を iniファイルに設定 --
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SimeYmd", Me.txtSimeYmd.Text)
            ' Runs last; an exception in any earlier step skips this call silently.
            Call DeleteUnyo_ProcessingData()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Every listed control shows its description through ShowSetumei keyed by the control name.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
        Handles chkKaisyuOnly.GotFocus,
                chkAraikae.GotFocus,
                cboNyukinGrpKbn.GotFocus,
                cboJigyou.GotFocus,
                txtTanCd.GotFocus,
                txtTokskBnr.GotFocus,
                txtTokskKbn5.GotFocus,
                txtTokskKbn4.GotFocus,
                txtTokskKbn3.GotFocus,
                txtTokskKbn2.GotFocus,
                txtTokskKbn1.GotFocus,
                btnSearch.GotFocus,
                btnAll.GotFocus,
                btnNone.GotFocus,
                spd1.GotFocus,
                btnSyousai.GotFocus,
                btnSankou.GotFocus,
                txtSimeYmd.GotFocus,
                txtSeqskCd_Fr.GotFocus,
                txtSeqskCd_To.GotFocus,
                chkNotRecalc_IkkatuZei.GotFocus,
                btnF5.GotFocus,
                btnF6.GotFocus,
                btnF7.GotFocus,
                btnF8.GotFocus,
                btnF9.GotFocus,
                btnF10.GotFocus,
                btnF11.GotFocus,
                btnF12.GotFocus

        ShowSetumei(CType(sender, Control).Name)

        '【日付】ｶｰｿﾙを DD の所へ
        If TypeOf sender Is Ctl_GcColorDate Then
            With CType(sender, Ctl_GcColorDate)
                ' With no date value there is nothing to select, so the caret is left where it is.
                If IsNothing(.Value) = False Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Does nothing while the list is dropped down, so Back and Delete keep their normal behavior
    ''' there.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown

        If GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode

            ' Back and Delete always reset the control to its first item. The key is marked
            ' handled even when the combo is disabled, read-only or already at index 0, so it
            ' never reaches the control.
            Case Keys.Back, Keys.Delete
                '-- BackSpace/Delete キー押下時は空白に --
                e.Handled = True
                With CType(sender, Ctl_GcColorCombo)
                    If .Enabled AndAlso
                       .ReadOnly = False AndAlso
                       .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        ' Marked modified because the index was changed in code rather than by
                        ' user selection.
                        .Modified = True
                    End If
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Runs only after a user edit of From. Codes compare as trimmed strings, not numbers. From
    ''' "200" with To "150" copies 200 into To. An empty To is always replaced, and From "9" with To
    ''' "10" is also copied because "9" sorts after "10" as text.
    ''' </summary>
    Private Sub txtSeqskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCd_Fr.Validated

        If txtSeqskCd_Fr.Modified Then
            If Trim(txtSeqskCd_Fr.Text) > Trim(txtSeqskCd_To.Text) Then
                txtSeqskCd_To.Text = txtSeqskCd_Fr.Text
                ' The copied To is marked unmodified so it is not treated as a user edit, and the
                ' name label is copied instead of looked up again.
                txtSeqskCd_To.Modified = False
                lblSeqskRm_To.Text = lblSeqskRm_Fr.Text
            End If
            txtSeqskCd_Fr.Modified = False
        End If

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SubSearchData()
    End Sub

    Private Sub btnSyousai_Click(sender As Object, e As EventArgs) Handles btnSyousai.Click
        '-- 検索条件部の 詳細検索条件部を表示 --
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    ''' <summary>
    ''' Enter jumps straight to the search button; Shift+Enter moves to the previous control in tab
    ''' order.
    ''' </summary>
    Private Sub chkKaisyuOnly_KeyDown(sender As Object, e As KeyEventArgs) Handles chkKaisyuOnly.KeyDown
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                If e.Shift Then
                    Me.SelectNextControl(CType(sender, Control), False, True, True, True)
                Else
                    Me.btnSearch.Focus()
                End If
        End Select
    End Sub

    Private Sub btnSankou_Click(sender As Object, e As EventArgs) Handles btnSankou.Click

        Call ShowSankou()

    End Sub

    ''' <summary>
    ''' Select All recomputes the reference button state from the selection, while Select None can
    ''' simply disable it.
    ''' </summary>
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click

        SelectRowsAllOrNone(True)
        Me.btnSankou.Enabled = GetSankouBtnEnabled(0)

    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click

        SelectRowsAllOrNone(False)
        Me.btnSankou.Enabled = False

    End Sub

    ''' <summary>
    ''' Keeps a visible column from being dragged narrower than 5 pixels; a drag to 2 becomes 5.
    ''' This matches the minimum RestoreColWidth accepts, and hidden columns are left alone.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

        With spd1_Main
            For Each col As ColumnWidthChangeExtents In e.ColumnList
                For iColIdx As Integer = col.FirstColumn To col.LastColumn
                    With .Columns(iColIdx)
                        If .Visible AndAlso .Width < 5 Then .Width = 5
                    End With
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' The reference button state follows every selection change, including ones made with the
    ''' keyboard or mouse.
    ''' </summary>
    Private Sub spd1_SelectionChanged(sender As Object, e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles spd1.SelectionChanged

        Me.btnSankou.Enabled = GetSankouBtnEnabled(0)

    End Sub

    Protected Overrides Sub SubF5Syori()

        '締処理の開始
        SubSimeSyori()

    End Sub

    ''' <summary>
    ''' Forward tab order from a container enters its children first, so focus lands on the first
    ''' selectable control inside pnlJoken1.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        '-- 検索条件部の開始 --
        SubChangeMode(MyMode.Joken)
        Me.SelectNextControl(Me.pnlJoken1, True, True, True, True)

    End Sub

    ''' <summary>
    ''' F7 through F11 are overridden with empty bodies, so these keys do nothing on this screen.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

        '対応せず

    End Sub

    Protected Overrides Sub SubF8Syori()

        '対応せず

    End Sub

    Protected Overrides Sub SubF9Syori()

        '対応せず

    End Sub

    Protected Overrides Sub SubF10Syori()

        '対応せず

    End Sub

    Protected Overrides Sub SubF11Syori()

        '対応せず

    End Sub

    ''' <summary>
    ''' Sets the range limits for the closing date entry.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        With txtSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 with the exception text on failure. chkKaisyuOnly gets its own
    ''' shortcut setup before the form-wide call, and its name is passed in the list handed to
    ''' SetShortcuts.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        '呼出元で、POからmsgを受け取り処理している

        Dim iRet As Integer = -255
        Dim arrChkKey As List(Of String) = New List(Of String)()

        Try
            PO_ErrMsg = ""


            'ドロップ中でも処理させるコントロールのﾘｽﾄ
            arrChkKey.Clear()
            arrChkKey.Add(Me.chkKaisyuOnly.Name)

            SetShortcuts_Control(Me.chkKaisyuOnly, Me.GcShortcut1, Nothing, False)

            SetShortcuts(Me, Me.GcShortcut1, arrChkKey.ToArray(), True)


            iRet = 0

        Catch ex As Exception
            Dim StkTrc As New StackTrace
            Dim stkFr As StackFrame = StkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFr.GetMethod.ReflectedType.ToString & vbCrLf & stkFr.GetMethod.Name
        End Try

        Return iRet

    End Function

    '-- ｸﾞﾘｯﾄﾞの列幅と位置を復元 --
    Private Sub RestoreColWidth()
        ' Only visible columns are restored. A saved value must be numeric and at least 5, so
        ' ColWidth_X=3 or a missing key keeps the designer width. An exception stops the remaining
        ' columns and is shown in the Finally.
        Dim strErrLine As String = ""
        Dim strErrMsg As String = ""
        Dim strWork As String = ""
        Dim iRtn As Integer

        Try

            With spd1_Main
                For nColIdx As Integer = 0 To CInt(colIdx.ColCnt - 1)
                    With .Columns(nColIdx)
                        If .Visible Then
                            iRtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(nColIdx, colIdx).ToString, strWork)
                            If iRtn = 0 AndAlso IsNumeric(strWork) AndAlso CInt(strWork) >= 5 Then
                                .Width = CInt(strWork)
                            End If
                        End If
                    End With
                Next
            End With

        Catch ex As Exception
            Dim StkTrc As New StackTrace
            Dim stkFr As StackFrame = StkTrc.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFr.GetMethod.ReflectedType.ToString & vbCrLf & stkFr.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-- ｸﾞﾘｯﾄﾞの列幅と位置を保存 --
    Private Sub SaveColWidth()

        ' Saves every column, hidden ones included, under ColWidth_ plus the colIdx member name.
        ' Renaming a member therefore loses its saved width, while reordering members keeps it.
        With spd1_Main
            For nColIdx As Integer = 0 To CInt(colIdx.ColCnt - 1)
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(nColIdx, colIdx).ToString, CStr(.Columns(nColIdx).Width))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Disabling the hidden panel as well as hiding it keeps its controls from taking focus. The
    ''' caption and m_IsDispJoken2 always move together, so F8 and the button toggle from the same
    ''' state.
    ''' </summary>
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)

        If PI_IsDisp Then
            With Me.pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            Me.grpJoken2.Height = m_nGrpJoken2Height_Disp
            Me.btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With Me.pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            Me.grpJoken2.Height = m_nGrpJoken2Height_Hide
            Me.btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 only when every field was reset; otherwise it returns -255 with the exception text
    ''' in PO_ErrMsg.
    ''' </summary>
    Private Function InitJoken(ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim strWork As String = ""

        Try
            PO_ErrMsg = ""

            '初期処理

            '-- 締年月日 --
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SimeYmd", strWork) = 0) And strWork <> "" Then
                Me.txtSimeYmd.Text = strWork
            Else
                Me.txtSimeYmd.Text = Com06_99toDD(Now.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & "99")
            End If

            '-- 乳児・請求先コードFrom --
            With Me.txtSeqskCd_Fr
                .Text = ""
                .CdCheck()
            End With

            '-- 乳児・請求先コードTo --
            With Me.txtSeqskCd_To
                .Text = ""
                .CdCheck()
            End With

            '-- 事業所 --
            If gstrInpYaku = 0 Then
                FK04.FK04_GetComboSelectIndex(Me.cboJigyou, gstrInpJigyou, True, 0, 0)
            ElseIf gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(Me.cboJigyou, gstrInpJigyou, True, 0, 0)
            End If

            '-- 担当者 --
            With Me.txtTanCd
                .Text = ""
                .CdCheck()
            End With

            '-- 入金グループ区分 --
            Me.cboNyukinGrpKbn.Items.Clear()
            Dim blnIsAddBlank As Boolean = True
            FK04.FK04_SetCombo_NyukinGrp(blnIsAddBlank, "" _
                                 , Me.cboNyukinGrpKbn)
            Me.cboNyukinGrpKbn.SelectedIndex = 0

            '-- 得意先分類 --
            With Me.txtTokskBnr
                .Text = ""
                .CdCheck()
            End With

            '-- 得意先区分 --
            Me.txtTokskKbn1.Text = ""
            Me.txtTokskKbn2.Text = ""
            Me.txtTokskKbn3.Text = ""
            Me.txtTokskKbn4.Text = ""
            Me.txtTokskKbn5.Text = ""
            ' Unchecks the checkboxes except chkAraikae, which starts checked.
            Me.chkNotRecalc_IkkatuZei.Checked = False
            '-- 回収忘れのみ対象 --
            Me.chkKaisyuOnly.Checked = False
            Me.chkAraikae.Checked = True

            iRet = 0

        Catch ex As Exception
            Dim StkTrc As New StackTrace
            Dim stkFr As StackFrame = StkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stkFr.GetMethod.ReflectedType.ToString & vbCrLf & stkFr.GetMethod.Name
        End Try

        Return iRet

    End Function

End Class
