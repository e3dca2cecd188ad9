' Drives the order-detail search form through its life. Load restores column widths, collapses
' empty parts of the second filter panel, restores window placement from an ini section and may
' run an initial search. FormClosing normally hides the form instead of closing it and remembers
' the active row. Disposed writes widths and bounds back to the same ini section. m_IsFirstCall
' decides which Load path runs, and m_sIniSectionNm, set only on the first Load, keys every ini
' read and write. F1, F5, F8 and Escape act through the search, select, toggle and cancel buttons,
' and only while that button is enabled.
Option Strict On
Option Explicit On
Imports FarPoint.Win.Spread

Partial Public Class OrderDetailSearchForm
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------------------
    '　定数宣言(PRIVATE)
    '------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------
    '　変数宣言(一般)
    '------------------------------------------------------------------------------------------------------
    'ハンディ受注入力の初期検索状態

    '期間（開始日）のデフォルト値

    '期間（終了日）のデフォルト値

    '絞込み条件2パネルの表示中の高さ

    '絞込み条件2パネルの非表示中の高さ

    '絞込み条件2の表示/非表示フラグ（画面で保持）

    '取得データ

    '一覧データ取得用に発行したSQL文
    '　一覧表示初期処理(InitSpdDisp)の引数として渡す

    '一覧で選択した行の内部インデックス
    '（再度検索ボタン押下させた場合に、この行にフォーカスを戻す）

    '初回呼出してるか

    '本画面に対するｉｎｉ格納フォルダパス（デフォルトからの値が保持される）

    '検索処理後に明細一覧にフォーカスを設定するか

    '------------------------------------------------------------------------------------------------------
    '　コントロール
    '------------------------------------------------------------------------------------------------------
    Friend WithEvents pnlSyukkaFl As System.Windows.Forms.Panel
    ''' <summary>
    ''' Date range inputs. SetNrmCtlProperty gives them the shared min/max range, InitJoken resets
    ''' them to the default period, and NrmCtl_GotFocus handles their focus selection.
    ''' </summary>
    Friend WithEvents txtJyuYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtJyuYmd_To As MiteRio.Ctl_GcColorDate

    '------------------------------------------------------------------------------------------------------
    '　画面イベント
    '------------------------------------------------------------------------------------------------------
    Private Sub OrderDetailSearchForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' sErrMsg receives ShrinkJoken2Panel's message. sValue is the output buffer for every ini
        ' read, so each read overwrites the previous value.
        Dim sErrMsg As String = ""
        Dim sValue As String = ""

        If m_IsFirstCall Then
            ' The section name joins this form's name with its owner's name, so each owning form
            ' keeps its own saved layout. Owner must be set before the first Load, or Owner.Name
            ' throws.
            m_sIniSectionNm = Me.Name & " <= " & Owner.Name

            '列幅の復元
            RestoreColWidth()

            ' This must run before DispJoken2, because it computes m_nGrpJoken2Height_Disp, which
            ' DispJoken2 applies when showing the panel. A failure is only reported and loading
            ' continues.
            If ShrinkJoken2Panel(sErrMsg) <> 0 Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            DispJoken2(m_IsDispJoken2)

            '画面位置・サイズの復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sValue) = 0 AndAlso IsNumeric(sValue) Then
                ' The stored value is the integer FormWindowState written in Disposed (0 Normal, 1
                ' Minimized, 2 Maximized). A saved Minimized state is not restored: the form is
                ' placed at the top right instead.
                Select Case CInt(sValue)
                    Case FormWindowState.Minimized
                        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
                    Case FormWindowState.Maximized
                        WindowState = FormWindowState.Maximized
                    ' Each bound is restored on its own. A missing or non-numeric key, or a
                    ' nonzero IniGet result, leaves that one dimension at its current value.
                    Case Else
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sValue) = 0 AndAlso IsNumeric(sValue) Then
                            Me.Left = CInt(sValue)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sValue) = 0 AndAlso IsNumeric(sValue) Then
                            Me.Top = CInt(sValue)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sValue) = 0 AndAlso IsNumeric(sValue) Then
                            Me.Width = CInt(sValue)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sValue) = 0 AndAlso IsNumeric(sValue) Then
                            Me.Height = CInt(sValue)
                        End If
                End Select
            Else
                ' With no usable WindowState entry, as on the first run, the form is placed at the
                ' right and top.
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            ' After the automatic first search, focus is not moved to the list. The search runs
            ' only when the setting equals genmKyokaKbn.Ari.
            m_bIsSetFocusToSpd_After_Search = False
            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                SearchData(False)
            End If
        ElseIf m_sSql <> "" AndAlso _dataSet IsNot Nothing Then
            m_bIsSetFocusToSpd_After_Search = True
            SearchData(True)
        Else
            ' A later Load with no previous SQL or no dataset behaves like the first search path,
            ' minus the layout restore.
            m_bIsSetFocusToSpd_After_Search = False
            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                SearchData(False)
            End If
        End If

        ' Cleared after every branch, so the next Load skips the layout restore and takes one of
        ' the later-call paths.
        m_IsFirstCall = False
    End Sub

    ''' <summary>
    ''' Disabling the form shows the wait cursor and starts the progress animation, and re-enabling
    ''' reverses both. Code that disables the form around long work therefore gets the busy display
    ''' without extra calls.
    ''' </summary>
    Private Sub OrderDetailSearchForm_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Each key acts only while its button is enabled, so shortcuts follow the button state. Focus
    ''' moves to the button first, so it leaves the current input as a click would. F1 sets the
    ''' list-focus flag just as btnSearch_Click does.
    ''' </summary>
    Private Sub OrderDetailSearchForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled Then
                    e.Handled = True
                    m_bIsSetFocusToSpd_After_Search = True
                    btnSearch.Focus()
                    SearchData(False)
                End If
            Case Keys.F8
                If btnSyousai.Enabled Then
                    e.Handled = True
                    btnSyousai.Focus()
                    DispJoken2(Not m_IsDispJoken2)
                End If
            Case Keys.F5
                If btnSelect.Enabled Then
                    e.Handled = True
                    btnSelect.Focus()
                    SelectData()
                End If
            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Closes caused by shutdown, the MDI parent, Task Manager or the owner go ahead. Any other
    ''' close is cancelled unless m_SansyoInfo.LetFormClose is set. The form is hidden instead,
    ''' keeping its controls and data, and the active row is stored in m_nSelectRowIdx, or -1 when
    ''' no row is active.
    ''' </summary>
    Private Sub OrderDetailSearchForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
                'そのまま閉じる
            Case Else
                If Not OrderDetailSearch.m_SansyoInfo.LetFormClose Then
                    With spd1_Main
                        If .ActiveRowIndex >= 0 Then
                            m_nSelectRowIdx = .ActiveRowIndex
                        Else
                            m_nSelectRowIdx = -1
                        End If
                    End With
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The dataset is released here. Layout is saved only when m_sIniSectionNm is non-empty, which
    ''' holds once the first Load has run. Any exception is swallowed, so disposal finishes even if
    ''' the ini writes fail.
    ''' </summary>
    Private Sub OrderDetailSearchForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If

            If m_sIniSectionNm <> "" Then
                SaveColWidth()
                ' WindowState is saved as its integer value, matching the CInt read in Load. When
                ' maximized or minimized, the normal bounds are saved.
                Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(CInt(WindowState)))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(rctBounds.Left))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(rctBounds.Top))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(rctBounds.Width))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(rctBounds.Height))
            End If
        Catch ex As Exception
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------
    '　コントロールイベント
    '------------------------------------------------------------------------------------------------------
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJyuYmd_Fr.GotFocus, txtJyuYmd_To.GotFocus, txtStartYmd_To.GotFocus, txtStartYmd_Fr.GotFocus, txtHaitYmd_To.GotFocus, txtHaitYmd_Fr.GotFocus, txtLastChgYmd_Fr.GotFocus
        ' When a date is present, focus selects 2 characters starting at index 4. An empty date
        ' gets no selection.
        If TypeOf sender Is Ctl_GcColorDate Then
            With DirectCast(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Outside dropdown mode, Backspace and Delete reset the combo to index 0 and set Modified. The
    ''' key is consumed even when nothing changes, and disabled or read-only combos are left as they
    ''' are.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboJigyou.KeyDown, cboHinSyu.KeyDown, cboHaitKbn.KeyDown
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    e.Handled = True
                    With DirectCast(sender, Ctl_GcColorCombo)
                        If .Enabled AndAlso Not .ReadOnly AndAlso .SelectedIndex <> 0 Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End With
            End Select
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        m_bIsSetFocusToSpd_After_Search = True
        SearchData(False)
    End Sub

    Private Sub btnSyousai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyousai.Click
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub btnJokenInit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJokenInit.Click
        InitJoken()
    End Sub

    ''' <summary>
    ''' Enter jumps to the search button. Shift+Enter moves backwards by tab stop, searching nested
    ''' containers and wrapping at the start.
    ''' </summary>
    Private Sub txtInpmanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInpmanCd.KeyDown
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    If e.Shift Then
                        Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
                    Else
                        btnSearch.Focus()
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A double-click selects only while the select button is enabled, matching the F5 and Enter
    ''' rules.
    ''' </summary>
    Private Sub ResultSpread_CellDoubleClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles ResultSpread.CellDoubleClick
        If btnSelect.Enabled Then
            SelectData()
        End If
    End Sub

    ''' <summary>
    ''' After a user resize, any visible column narrower than 5 is set back to 5; for example, a
    ''' column dragged to 2 becomes 5. Hidden columns are skipped, so they stay hidden.
    ''' RestoreColWidth applies the same minimum.
    ''' </summary>
    Private Sub ResultSpread_ColumnWidthChanged(ByVal sender As Object, ByVal e As ColumnWidthChangedEventArgs) Handles ResultSpread.ColumnWidthChanged
        With spd1_Main
            For Each ext As ColumnWidthChangeExtents In e.ColumnList
                For i As Integer = ext.FirstColumn To ext.LastColumn
                    With .Columns(i)
                        If .Visible AndAlso .Width < 5.0F Then
                            .Width = 5.0F
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Enter in the list selects the row instead of moving down a row, and only while the select
    ''' button is enabled.
    ''' </summary>
    Private Sub ResultSpread_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ResultSpread.KeyDown
        If e.KeyCode = Keys.Enter AndAlso btnSelect.Enabled Then
            e.Handled = True
            SelectData()
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    '------------------------------------------------------------------------------------------------------
    '　内部処理
    '------------------------------------------------------------------------------------------------------
    Private Sub SetNrmCtlProperty()
        ' Format and IME mode come from the shared slip-number editor settings. Input is capped at
        ' 9 characters.
        With txtJyuNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        ' Every date input here gets the same allowed range.
        With txtJyuYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtJyuYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtLastChgYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtStartYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtStartYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtHaitYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtHaitYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' Both filter groups are scanned recursively, so controls inside nested panels are
        ' included.
        InitChildCtrlAllowDrop(grpJoken1)
        InitChildCtrlAllowDrop(grpJoken2)
    End Sub

    ''' <summary>
    ''' Walks the children of each container. A text control whose first side button is shown gets
    ''' drops enabled on its dropdown. Panels and GroupBoxes with children are walked recursively as
    ''' one-element arrays, and other controls are ignored.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        If DirectCast(ctl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso DirectCast(ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            DirectCast(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren Then
                            InitChildCtrlAllowDrop(ctl)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' txtInpmanCd gets its own shortcut setup with False as the last argument, and it is excluded
    ''' from the form-wide setup so it is not configured twice. Returns 0 on success, or -255 with
    ''' PO_ErrMsg filled in.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Dim lstExclude As New List(Of String)

        Try
            PO_ErrMsg = ""

            lstExclude.Clear()
            lstExclude.Add(txtInpmanCd.Name)
            CtlDef.SetShortcuts_Control(CType(txtInpmanCd, Control), GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, GcShortcut1, lstExclude.ToArray(), True)

            ret = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the failure
            ' was caught.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return ret
    End Function

    Private Sub RestoreColWidth()
        Dim sErrMsg As String = ""
        Dim sValue As String = ""

        Try
            ' Columns 0 to 13 are fixed. The ini key uses the colIdx_FK03JyuMei2 member name, so
            ' renaming a member orphans its saved width. Stored values under 5 are ignored,
            ' matching the minimum in ResultSpread_ColumnWidthChanged. Hidden columns are skipped here.
            For i As Integer = 0 To 13
                With spd1_Main.Columns(i)
                    If .Visible Then
                        ' Example: a stored "120" sets the width to 120, a stored "3" is ignored,
                        ' and "80.5" passes IsNumeric and is rounded by CInt to 80.
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, OrderDetailSearch.colIdx_FK03JyuMei2).ToString(), sValue) = 0 AndAlso IsNumeric(sValue) AndAlso CInt(sValue) >= 5 Then
                            .Width = CInt(sValue)
                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes all 14 widths, hidden columns included, as the text of the Single width.
    ''' RestoreColWidth reads them back with CInt, so fractional widths come back rounded.
    ''' </summary>
    Private Sub SaveColWidth()
        For i As Integer = 0 To 13
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, OrderDetailSearch.colIdx_FK03JyuMei2).ToString(), CStr(spd1_Main.Columns(i).Width))
        Next
    End Sub

    ''' <summary>
    ''' Disabling also paints the locked background color. Enabling returns to Transparent, so the
    ''' parent's color shows through.
    ''' </summary>
    Private Sub ChangeEnabled_SyukkaFl(ByVal PI_Enabled As Boolean)
        With pnlSyukkaFl
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    ''' <summary>
    ''' Panel enabled state, visibility, group height, button caption and m_IsDispJoken2 are changed
    ''' together so they never disagree. Callers toggle the panel by passing Not m_IsDispJoken2.
    ''' </summary>
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)
        If PI_IsDisp Then
            With pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Disp
            btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Hide
            btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If
    End Sub

    ''' <summary>
    ''' Restores every filter to its default. Code fields are cleared and then given CdCheck, the
    ''' date range returns to the default period, and any exception is shown as a message rather
    ''' than thrown.
    ''' </summary>
    Private Sub InitJoken()
        Dim sErrMsg As String = ""

        Try
            With txtTokskCd
                .Text = ""
                .CdCheck()
            End With
            txtJyuYmd_Fr.Text = m_sSearchYmd_1_Def
            txtJyuYmd_To.Text = m_sSearchYmd_2_Def
            With txtGenbaCd
                .Text = ""
                .CdCheck()
            End With
            txtGenbaNm_Like.Text = ""
            txtJyuNo.Text = ""
            With txtSirskCd
                .Text = ""
                .CdCheck()
            End With
            With txtHinCd
                .Text = ""
                .CdCheck()
            End With
            txtHinNm_Like.Text = ""
            lblKikaku_Title.Text = FK01.gstrKIKAKU_TITLE
            txtKanriNo_Like.Text = ""
            txtLastChgYmd_Fr.Text = ""
            txtStartYmd_Fr.Text = ""
            txtStartYmd_To.Text = ""

            ' Default_SyukkaFl of 1 selects Mi, 2 selects All, and any other value selects Any.
            Select Case m_InitialCond.Default_SyukkaFl
                Case 1
                    radSyukkaFl_Mi.Checked = True
                Case 2
                    radSyukkaFl_All.Checked = True
                Case Else
                    radSyukkaFl_Any.Checked = True
            End Select

            txtHaitYmd_Fr.Text = ""
            txtHaitYmd_To.Text = ""
            cboHaitKbn.SelectedIndex = 0

            ' When the setting is LoginJigyou, the item matching gstrInpJigyou is selected through
            ' FK04_GetComboSelectIndex. Otherwise index 0 is chosen.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(CObj(cboJigyou), FK01.gstrInpJigyou, True, 0, 0)
            Else
                cboJigyou.SelectedIndex = 0
            End If

            With txtBukaCd
                .Text = ""
                .CdCheck()
            End With
            With txtTanCd
                .Text = ""
                .CdCheck()
            End With
            txtTekiNm_Like.Text = ""
            txtTokskTno.Text = ""
            txtKenmei_Like.Text = ""
            cboHinSyu.SelectedIndex = 0
            txtBikou_Like.Text = ""
            ' Both mark filters start checked. Sorting defaults to MntYmd, descending.
            chkMarkAri.Checked = True
            chkMarkNasi.Checked = True
            With txtInpmanCd
                .Text = ""
                .CdCheck()
            End With

            radSortField_MntYmd.Checked = True
            radSortOrder_Desc.Checked = True
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs two passes over the direct children of pnlJoken2. The first collapses each child panel
    ''' that has no visible child, setting its height to 0 and disabling it. The second finds the
    ''' largest panel bottom. The display height is that bottom plus 24; for example, panels ending
    ''' at 40 and 88 give 112. Returns 0 on success and -255 on failure.
    ''' </summary>
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255
        Dim ctl As New Control
        Dim bIsVisible As Boolean
        Dim nMaxBottom As Integer = 0

        Try
            PO_ErrMsg = ""

            '表示中の子コントロールが無いパネルを詰める
            For Each ctl In pnlJoken2.Controls
                ' Only the exact type name Panel matches, unlike the TypeOf test in
                ' InitChildCtrlAllowDrop. Controls derived from Panel are neither collapsed nor
                ' measured.
                If ctl.GetType().Name = "Panel" Then
                    bIsVisible = False
                    For Each ctlChild As Control In ctl.Controls
                        If ctlChild.Visible Then
                            bIsVisible = True
                            Exit For
                        End If
                    Next
                    If Not bIsVisible Then
                        ctl.Enabled = False
                        ctl.Height = 0
                    End If
                End If
            Next

            'パネルの下端の最大値から表示中の高さを求める
            For Each ctl In pnlJoken2.Controls
                If ctl.GetType().Name = "Panel" Then
                    With ctl
                        If .Top + .Height > nMaxBottom Then
                            nMaxBottom = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' The 24 extra pixels are added to the lowest panel bottom. DispJoken2 applies the
            ' result to grpJoken2 when the panel is shown.
            m_nGrpJoken2Height_Disp = nMaxBottom + 24

            ret = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return ret
    End Function

End Class
