''' <summary>
''' A Windows form that looks up the change history stored for the code typed into txtCd and shows
''' one history entry at a time in the spd1 grid, where each grid row is one field. A code arrives
''' by Enter, by a lookup selection or by btnHyoji. ShowData then has MDL_MR42_001.GetData fill
''' m_ds, keeps its "Main" and "Sub" tables, and calls MoveRecord to show the last Main row. The
''' Prev and After buttons call MoveRecord again to move m_rowIdx, and each call redraws the grid,
''' the labels and the counter. MoveRecord fills the grid from the current entry, the matching
''' after-image and the previous entry, and highlights the cells whose values differ. Window bounds,
''' window state and three column widths are read from the program's ini file in Load and written
''' back in FormClosing.
''' </summary>
Public Class FRM_MR42_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Named cell styles that SetSpdDefine registers on spd1; if either registration returns
    ''' non-zero, the whole grid setup ends with a non-zero result.
    ''' </summary>
    Const C_STYLENAME_TEXT As String = "styText"
    Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Screen states applied by SubChangeMode: InitErr hides the detail panel, Init shows the
    ''' header with the grid hidden, and Show only makes the grid visible.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Show = 2
    End Enum

    ''' <summary>
    ''' Column indexes of spd1_Sheet1. FieldNm holds the data column name that MoveRecord uses as a
    ''' key, and FieldKm holds the label that is copied into the row header. Both are hidden in
    ''' SetSpdDefine.
    ''' </summary>
    Private Enum enmCol
        FieldNm = 0
        FieldKm = 1
        MainVal = 2
        AftVal = 3
        Setumei = 4
    End Enum

    ''' <summary>
    ''' Filled by MDL_MR42_001.GetData; ShowData checks its first table for rows and then takes the
    ''' tables named "Main" and "Sub".
    ''' </summary>
    Dim m_ds As New DataSet

    ''' <summary>
    ''' Index into m_dtMain. After MoveRecord has shown an entry, it lies between 0 and Rows.Count -
    ''' 1; ShowData does not reset it because EndRec overwrites it.
    ''' </summary>
    Dim m_rowIdx As Integer     'データテーブル上の行位置

    ''' <summary>
    ''' The entries that Prev and After step through; MoveRecord reads them by position.
    ''' </summary>
    Dim m_dtMain As DataTable
    ''' <summary>
    ''' Looked up only with Select on CNTER, to find the after-image of an entry or of the entry
    ''' before it.
    ''' </summary>
    Dim m_dtSub As DataTable

    ''' <summary>
    ''' The last mode passed to SubChangeMode, stored even when that call reported an invalid value.
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' Targets for MoveRecord. EndRec has no case of its own and is handled by Case Else.
    ''' </summary>
    Private Enum enmRec
        TopRec
        EndRec
        PrevRec
        NextRec
    End Enum

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' Any exception here is turned into a message that names the class and the method, because
        ' frame 0 of a new StackTrace is the current method. The same pattern repeats in the other
        ' methods.
        Dim ErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            ' Controls at the back of the z-order are docked first, so the title and footer panels
            ' take their edges before pnl1 fills the space that is left.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            spd1.Dock = DockStyle.Fill

            'スプレッドフォーマット設定
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so ErrMsg stays empty and the
                ' form continues without a second box and without setting DialogResult.
                Exit Sub
            End If

            ' Starts with no entry shown: labels are blank, the counter reads zero of zero, and
            ' both navigation buttons are off until MoveRecord enables them.
            txtCd.Text = ""
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            lblCounter.Text = "  0/  0"
            btnAfter.Enabled = False
            btnPrev.Enabled = False

            ' Column 2 is enmCol.MainVal, so the first value cell is active and scrolled into
            ' view.
            spd1_Sheet1.SetActiveCell(0, 2)
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                Call MessageBox.Show(ErrMsg, "仕入先履歴照会",
                                     MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Only the exception path sets Abort; an early exit after a failed SetSpdDefine
                ' leaves DialogResult unchanged.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>   
    ''' <remarks></remarks>
    Private Sub FRM_MR42_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ErrMsg As String = ""
        Dim strWk As String = ""
        Try

            'アクティブプログラムの更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Sub
            End If

            Call CtlDef.SetShortcuts(Me, GcShortcut1, {"txtCd"}, True)

            'ウィンドウ状態の復元
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) <> 0) = False And strWk <> "" Then
                ' The stored value is compared with the string form of the enum member; a
                ' maximized form skips the bounds, which FormClosing saved from RestoreBounds.
                If strWk = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk <> CStr(FormWindowState.Minimized) Then
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) <> 0) = False And strWk <> "" Then
                        Me.Width = CInt(strWk)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) <> 0) = False And strWk <> "" Then
                        Me.Height = CInt(strWk)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) <> 0) = False And strWk <> "" Then
                        Me.Top = CInt(strWk)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) <> 0) = False And strWk <> "" Then
                        Me.Left = CInt(strWk)
                    End If
                End If

                ' Widths saved in FormClosing for the main, after and description columns; the
                ' hidden key columns are not stored.
                If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", strWk) <> 0) = False And strWk <> "" Then
                    Me.spd1_Sheet1.Columns(enmCol.MainVal).Width = CInt(strWk)
                End If
                If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", strWk) <> 0) = False And strWk <> "" Then
                    Me.spd1_Sheet1.Columns(enmCol.AftVal).Width = CInt(strWk)
                End If
                If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", strWk) <> 0) = False And strWk <> "" Then
                    Me.spd1_Sheet1.Columns(enmCol.Setumei).Width = CInt(strWk)
                End If
            End If

            ' The screen starts in Init: header visible, grid hidden, F5–F11 out of use and focus
            ' on txtCd.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                Call MessageBox.Show(ErrMsg, "仕入先履歴照会",
                                     MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 終了時(クローズアップはしない)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_MR42_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs for every close, and nothing here cancels it.
        FK01.FK01_WriteOpeLog("終了", "")

        'ウィンドウの状態を記録
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' WindowState is stored separately so that Load can reopen the form maximized while still
        ' remembering its normal bounds.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        ' Read back by Load into the same three columns.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", Me.spd1_Sheet1.Columns(enmCol.MainVal).Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", Me.spd1_Sheet1.Columns(enmCol.AftVal).Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", Me.spd1_Sheet1.Columns(enmCol.Setumei).Width)
    End Sub

    ''' <summary>
    ''' KeyDown処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_MR42_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' フォーカスのあるコントロールがコンボボックスの場合、ドロップダウンリストが開いている？
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            ' While a drop-down list is open, the key belongs to that list.
            Exit Sub
        End If

        '画面がEnable=Falseの場合処理を行わない
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode 'Key キーコード
            Case Keys.Enter 'Enterキー
                Dim strCtlNm As String = Me.ActiveControl.Name
        End Select
    End Sub


    ''' <summary>
    ''' スプレッドフォーマット設定
    ''' </summary>
    ''' <returns> 
    ''' -1:フォーマット設定失敗
    '''  0:フォーマット設定成功
    ''' </returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim ErrMSg As String = ""
        ' The result stays -255 unless every step completes; the constructor only tests for
        ' non-zero.
        SetSpdDefine = -255

        Try

            'スプレッドタブ設定
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded

            'フォーカスインジケータ設定
            Call SpdComm.SetFocusIndicator(spd1)

            'Enter押下時は下セルに移動しない
            Call SpdComm.ChangeInputmap(spd1)

            'ブロック選択なし
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' With single-cell selection and no block selection, the grid behaves as a view that
            ' moves one field at a time.
            spd1.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1

            'ToolTipを表示する際に文字列がある場合にのみ表示する設定
            spd1.TextTipPolicy = FarPoint.Win.Spread.TextTipPolicy.Floating

            '単一セル選択
            With spd1.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            ' 編集モードを有効にする
            spd1.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '書式登録
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, ErrMSg, 255, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Function
            End If

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, 0, 999999999, True, ErrMSg, True, True, True,
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                              FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                              FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Function
            End If

            'ヘッダーにテキストをコピー
            With spd1_Sheet1
                ' The grid rows come from the designer; each row header takes the label from the
                ' FieldKm column, and MoveRecord later fills the values of these same rows.
                For intRow As Integer = 0 To .RowCount - 1
                    .RowHeader.Cells(intRow, 0).Text = .Cells(intRow, 1).Text
                Next
            End With

            ' The key columns stay in the sheet so that MoveRecord can read them, but the user
            ' never sees them.
            spd1_Sheet1.Columns(enmCol.FieldNm).Visible = False
            spd1_Sheet1.Columns(enmCol.FieldKm).Visible = False
            spd1_Sheet1.Columns(enmCol.Setumei).BackColor = CtlDef.lockedBackColor

            SetSpdDefine = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMSg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name

        Finally
            If ErrMSg <> "" Then
                Call MessageBox.Show(ErrMSg, "仕入先履歴照会",
                                     MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 画面操作モード設定
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim ErrMsg As String = ""

        Try
            ' Only InitErr and Init set the F5–F11 buttons; Show leaves the button states as they
            ' were.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    'ボタン制御
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True
                    pnlHd.Visible = True
                    spd1.Visible = False

                    'ボタン制御
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    'モード切り替わり時のフォーカス設定
                    Me.ActiveControl = txtCd

                Case MyMode.Show
                    spd1.Visible = True

                Case Else
                    ' This is reported through Finally and does not throw, so m_mode is still
                    ' assigned below.
                    ErrMsg = "入力パラメータが不正です。PI_Mode = " & CInt(PI_Mode)

            End Select

            m_mode = PI_Mode


        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                Call MessageBox.Show(ErrMsg, "仕入先履歴照会",
                                     MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一覧データ表示処理
    ''' </summary>
    ''' <returns> 
    ''' -1:初期表示失敗
    '''  0:初期表示成功
    ''' </returns>
    ''' <remarks></remarks>
    Private Function FncShowItiran() As Integer
        Dim ErrMsg As String = ""
        ' -255 stays the result if anything throws before the worker is started.
        FncShowItiran = -255

        Try

            '画面入力許可=NO
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Call Ani_ProgressRev1.StartDsp()

            '明細エリアクリア
            spd1_Sheet1.RowCount = 0

            ' RunWorkerAsync returns at once, so 0 means the worker was started, not that data was
            ' shown. If the worker is already busy, it throws and takes the Catch path.
            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先履歴照会",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' After a failed start, the detail panel is hidden and F5–F11 go out of use.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Function

    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' Whatever runs in the Try, the Finally re-enables the form, resets the cursor and stops the
    ''' progress animation.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim ErrMsg As String = ""

        Try

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先履歴照会",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        Dim ErrMsg As String = ""
        Try

            ' An empty code opens the lookup instead of loading; a code picked there is loaded by
            ' txtCd_SansyoSelected.
            If txtCd.Text <> "" Then
                ShowData()
            Else
                Call txtCd.ShowSansyo(New System.Windows.Forms.KeyEventArgs(Keys.Space))
            End If

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name
        Finally
            ' The busy state is reset unconditionally, even though this handler never set it.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先履歴照会",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ShowData()
        Dim ErrMsg As String = ""

        Try
            ' The operation log records the code before the lookup, so a failed or empty lookup is
            ' still logged.
            FK01.FK01_WriteOpeLog("表示", "仕入先コード: " & txtCd.Text)

            ' A negative result skips display; any message that GetData put in ErrMsg is shown by
            ' Finally.
            If MDL_MR42_001.GetData(txtCd.Text, m_ds, ErrMsg) < 0 Then
                Exit Sub
            End If

            ' Emptiness is judged on the first table of m_ds, while the Main and Sub tables are
            ' picked by name below.
            If m_ds.Tables(0).Rows.Count = 0 Then
                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                lblCounter.Text = "  0 /   0"
                ' With both buttons disabled, the entries from an earlier search that are still in
                ' m_dtMain cannot be reached.
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                spd1.Visible = False
                Call MessageBox.Show("変更履歴はありませんでした", "仕入先履歴照会",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtCd
                txtCd.SelectAll()

                Exit Sub
            End If

            m_dtMain = m_ds.Tables("Main")
            m_dtSub = m_ds.Tables("Sub")

            ' Opens on the last row of Main, so Prev walks toward row 0.
            Call MoveRecord(enmRec.EndRec)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name

        Finally
            ' Runs on every exit, including the empty and failed cases, so the form is never left
            ' disabled by this method.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先履歴照会",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Private Sub MoveRecord(ByVal PI_iti As enmRec)
        Dim ErrMsg As String = ""
        Dim rowMain As DataRow
        Dim rowAft As DataRow
        Dim rowRel As DataRow
        Dim logFl As MstDef.defLogFl
        Dim relRows() As DataRow
        Dim arlogFl As MstDef.defLogFl
        Dim arRows() As DataRow
        Dim i As Integer
        Dim keyNm As String
        Dim dtm As Date

        Try

            ' Boundary moves disable the button and return without redrawing. For example, with 5
            ' rows at index 4, NextRec disables btnAfter and changes nothing, while PrevRec goes
            ' to index 3. TopRec and EndRec return early on an empty table.
            Select Case PI_iti
                Case enmRec.PrevRec
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.NextRec
                    If m_rowIdx <> m_dtMain.Rows.Count - 1 Then
                        m_rowIdx += 1
                    Else
                        btnAfter.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.TopRec
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = 0
                    Else
                        Exit Sub
                    End If
                Case Else
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Exit Sub
                    End If
            End Select

            rowMain = m_dtMain.Rows(m_rowIdx)
            ' A LOG_FL outside Add, UpdBefore and Del changes nothing in this Select, so the label
            ' and column layout of the previous entry remain. Later steps test lblLogFl.Text, so
            ' that old label also decides them.
            logFl = CType(CInt(rowMain.Item("LOG_FL")), MstDef.defLogFl)
            Select Case logFl
                Case MstDef.defLogFl.Add
                    lblLogFl.Text = "新規"
                    lblLogFl.ForeColor = Color.Blue
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "新規登録"
                Case MstDef.defLogFl.UpdBefore
                    lblLogFl.Text = "変更"
                    lblLogFl.ForeColor = Color.Green
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = True
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "変更前"
                Case MstDef.defLogFl.Del
                    lblLogFl.Text = "削除"
                    lblLogFl.ForeColor = Color.Red
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "削除内容"
            End Select

            ' The after-image of a change entry is the first Sub row whose CNTER equals the
            ' entry's NEW_CNTER. When none is found, rowAft stays Nothing and the loop below does
            ' not rewrite the AftVal cells.
            rowAft = Nothing
            If lblLogFl.Text = "変更" Then
                relRows = m_dtSub.Select("CNTER = " & CInt(rowMain.Item("NEW_CNTER")))
                If relRows.Length > 0 Then
                    rowAft = relRows(0)
                End If
            End If

            ' rowRel is the baseline for highlighting MainVal. It is set only for change or delete
            ' entries that have an entry before them, and it is that previous Main row.
            rowRel = Nothing

            If m_rowIdx <> 0 AndAlso (lblLogFl.Text = "変更" Or lblLogFl.Text = "削除") Then
                rowRel = m_dtMain.Rows(m_rowIdx - 1)
                arlogFl = CType(CInt(rowRel.Item("LOG_FL")), MstDef.defLogFl)

                ' When the previous entry is UpdBefore, the baseline becomes its after-image. For
                ' example, with previous NEW_CNTER 7, the current values are compared with the Sub
                ' row where CNTER = 7; if no such row exists, the previous Main row itself is
                ' used.
                If arlogFl <> MstDef.defLogFl.Add AndAlso arlogFl = MstDef.defLogFl.UpdBefore Then
                    arRows = m_dtSub.Select("CNTER = " & CInt(rowRel.Item("NEW_CNTER")))
                    If arRows.Length > 0 Then
                        rowRel = arRows(0)
                    End If
                End If
            End If


            ' Each grid row's FieldNm text must be a column of Main and Sub; an unknown name makes
            ' DataRow.Item throw, and the Catch shows the error.
            For i = 0 To spd1_Sheet1.RowCount - 1
                keyNm = spd1_Sheet1.Cells(i, enmCol.FieldNm).Text
                spd1_Sheet1.Cells(i, enmCol.MainVal).Text = rowMain.Item(keyNm).ToString

                ' Two code fields are shown with their name appended, so a code "012" with name
                ' "X" displays as "012 (X)".
                If keyNm = "EIG_TNT_CD" Then
                    spd1_Sheet1.Cells(i, enmCol.MainVal).Text = rowMain.Item(keyNm).ToString & " (" & rowMain.Item("EIG_TNT_NM").ToString & ")"
                ElseIf keyNm = "SOUSAI_TOKSK_CD" Then
                    spd1_Sheet1.Cells(i, enmCol.MainVal).Text = rowMain.Item(keyNm).ToString & " (" & rowMain.Item("TOKSK_RM").ToString & ")"
                Else
                    spd1_Sheet1.Cells(i, enmCol.MainVal).Text = rowMain.Item(keyNm).ToString
                End If

                If Not rowAft Is Nothing Then
                    If keyNm = "EIG_TNT_CD" Then
                        spd1_Sheet1.Cells(i, enmCol.AftVal).Text = rowAft.Item(keyNm).ToString & " (" & rowAft.Item("EIG_TNT_NM").ToString & ")"
                    ElseIf keyNm = "SOUSAI_TOKSK_CD" Then
                        spd1_Sheet1.Cells(i, enmCol.AftVal).Text = rowAft.Item(keyNm).ToString & " (" & rowAft.Item("TOKSK_RM").ToString & ")"
                    Else
                        spd1_Sheet1.Cells(i, enmCol.AftVal).Text = rowAft.Item(keyNm).ToString
                    End If
                    ' The comparison uses the raw column values, not the display text, so for the
                    ' two code fields only the code decides the highlight.
                    If rowMain.Item(keyNm).ToString <> rowAft.Item(keyNm).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.MistyRose
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Red
                    Else
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Black
                    End If
                End If

                ' Every path sets the colours explicitly, so highlights from the previously shown
                ' entry do not carry over.
                If Not rowRel Is Nothing Then
                    If rowMain.Item(keyNm).ToString <> rowRel.Item(keyNm).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.LightCyan
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Blue
                    Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Else
                    spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                    spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                End If

            Next

            ' Each number is right-aligned to width 3; index 4 of 12 rows gives "  5/ 12", and
            ' counts of 1000 or more make the text wider.
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)

            ' When LOG_FL is 1, the operator and timestamp come from the after-image row, and are
            ' blank when no such row was found. That row is only set above for an entry labelled
            ' 変更 that has a matching Sub row.
            If CInt(rowMain.Item("LOG_FL")) = 1 Then
                If rowAft IsNot Nothing Then
                    lblInpman.Text = rowAft.Item("INP_NM").ToString
                    dtm = CDate(rowAft.Item("MNT_YMD"))
                    txtUpdTime.Text = dtm.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Else
                    lblInpman.Text = ""
                    txtUpdTime.Text = ""
                End If
            Else

                ' CDate throws on a DBNull MNT_YMD, which sends the error to Catch before the
                ' buttons are updated.
                lblInpman.Text = rowMain.Item("INP_NM").ToString
                txtUpdTime.Text = rowMain.Item("MNT_YMD").ToString
                dtm = CDate(rowMain.Item("MNT_YMD"))
                ' InvariantInfo keeps "/" and ":" as written, whatever the user's regional
                ' settings.
                txtUpdTime.Text = dtm.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If

            ' A single row disables both buttons; this recomputation replaces whatever the
            ' boundary cases above set.
            If m_rowIdx = 0 Then
                btnPrev.Enabled = False
            Else
                btnPrev.Enabled = True
            End If

            If m_rowIdx = m_dtMain.Rows.Count - 1 Then
                btnAfter.Enabled = False
            Else
                btnAfter.Enabled = True
            End If
            ' Show mode only makes the grid visible; it is reached only after the cells and labels
            ' are filled.
            Call SubChangeMode(MyMode.Show)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                     objStackFrame.GetMethod.Name

        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先履歴照会",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Runs on early boundary returns too, so focus goes back to the grid after a Prev or
            ' Next that could not move.
            If spd1.Visible Then
                Me.ActiveControl = spd1
            Else
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            End If

        End Try

    End Sub
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps the text box from also processing Enter.
            e.Handled = True

            ' Unlike btnHyoji, an empty code here does nothing rather than opening the lookup.
            If txtCd.Text <> "" Then
                ShowData()
            End If
        End If
    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtCd.SansyoSelected
        ' Loads whatever txtCd holds once a lookup selection arrives; an empty box does nothing.
        If txtCd.Text <> "" Then
            ShowData()
        End If
    End Sub

    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        ' At the last row this only disables btnAfter; otherwise it shows the next row.
        Call MoveRecord(enmRec.NextRec)
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        ' At row 0 this only disables btnPrev; otherwise it shows the previous row.
        Call MoveRecord(enmRec.PrevRec)
    End Sub

End Class
