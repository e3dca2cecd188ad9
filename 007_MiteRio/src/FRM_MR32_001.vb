''' <summary>
''' Looks up the change history of one record by the code typed in txtCd and pages through it one
''' history row at a time in a Spread grid whose rows are fixed fields. ShowData fills m_ds through
''' MDL_MR32_001.GetData, keeps its "Main" and "Sub" tables in m_dtMain and m_dtSub, and jumps to
''' the last row; MoveRecord and the prev/next buttons then move m_rowIdx over m_dtMain and redraw
''' the grid. For each history row the MainVal column shows the row itself, AftVal shows the
''' matching "Sub" after-image for update rows, and differing cells are coloured. SubChangeMode
''' switches panels and function keys between the init, error and show states. Window geometry and
''' three column widths are saved to the INI file on close and restored on load.
''' </summary>
Public Class FRM_MR32_001
    ''' <summary>
    ''' Named style registered on the grid in SetSpdDefine for text cells, created with a length
    ''' argument of 255.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named style registered in SetSpdDefine for whole numbers, with 0 decimals and a range of 0
    ''' to 999999999.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Reused by every ShowData call as the target that GetData fills; its "Main" and "Sub" tables
    ''' back m_dtMain and m_dtSub.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Index into m_dtMain of the history row on screen; MoveRecord alone changes it, and the
    ''' counter label shows it plus one.
    ''' </summary>
    Private m_rowIdx As Integer
    ''' <summary>
    ''' History rows that are paged through; set only by ShowData, so MoveRecord must not run before
    ''' ShowData has found rows.
    ''' </summary>
    Private m_dtMain As DataTable
    ''' <summary>
    ''' After-image rows, found by matching their CNTER column to the NEW_CNTER of an update row in
    ''' m_dtMain.
    ''' </summary>
    Private m_dtSub As DataTable
    ''' <summary>
    ''' Screen states applied by SubChangeMode; the value last applied is kept in m_mode.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Show = 2
    End Enum
    Private m_mode As MyMode

    ''' <summary>
    ''' Grid column indices: FieldNm (hidden) holds the DataRow column name for each grid row,
    ''' FieldKm (hidden) supplies the row header text, MainVal and AftVal hold the values, and
    ''' Setumei is shaded with the locked colour.
    ''' </summary>
    Private Enum enmCol As Integer
        FieldNm
        FieldKm
        MainVal
        AftVal
        Setumei
    End Enum
    ''' <summary>
    ''' Targets for MoveRecord; EndRec is reached through its Case Else branch, which any value
    ''' other than the three named ones also takes.
    ''' </summary>
    Private Enum enmRec As Integer
        TopRec
        EndRec
        PrevRec
        NextRec
    End Enum


    Public Sub New()
        InitializeComponent()
        Dim strMsg As String = ""
        Try
            ' The window caption is taken from the title label so the two always read the same.
            Me.Text = lblFrmTitle.Text
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' Docking the panel and grid to fill lets them resize with the window; the panels sent
            ' to the back are laid out first.
            pnl1.Dock = DockStyle.Fill
            spd1.Dock = DockStyle.Fill
            ' A failed grid setup leaves the constructor here, skipping the label resets and
            ' initial cell below; SetSpdDefine has already shown its own message.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            txtCd.Text = ""
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            ' The counter uses the same right-aligned width-3 layout that MoveRecord writes, for
            ' zero of zero rows.
            lblCounter.Text = "  0/  0"

            ' With no history loaded there is nothing to page to, so both navigation buttons start
            ' disabled.
            btnAfter.Enabled = False
            btnPrev.Enabled = False

            ' Places the active cell on the first field's MainVal cell and scrolls it to the
            ' centre of the grid.
            spd1_Sheet1.SetActiveCell(0, enmCol.MainVal)
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Center, FarPoint.Win.Spread.HorizontalPosition.Center)
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' エラー処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Setting DialogResult to Abort marks the form as failed when construction throws.
                DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub


    Private Sub FRM_MR32_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Const PROCESS_NAME As String = "フォームロード"

        Dim strMsg As String = ""
        Dim strSQL As String = ""
        Try
            ' Registers this window handle against the program id; a negative result skips all
            ' layout restoring and SubChangeMode.
            Dim strGmenID As String = FK01.gstrPgID
            Dim LngWindowHandle As IntPtr = Me.Handle
            If FK01.FK01_UpdateActivePG(strGmenID, LngWindowHandle, strMsg) < 0 Then
                Exit Sub
            End If

            ' Installs the shortcut keys for the form through CtlDef with the txtGenbaCd name
            ' list.
            CtlDef.SetShortcuts(Me, GcShortcut1, {"txtGenbaCd"}, True)

            ' strSQL is reused as the buffer for every INI value read below. All restoring,
            ' including column widths, runs only when a WindowState entry exists and is not empty.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, NameOf(Me.WindowState), strSQL) = RtnCodeConst.STATUS_NORMAL And strSQL <> "" Then
                ' The saved state is compared against CStr of the enum, which in VB is the numeric
                ' text of the value. A maximized window is maximized again; a minimized one
                ' restores neither size nor position; any other state restores width, height, top
                ' and left.
                If strSQL = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strSQL <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strSQL) = RtnCodeConst.STATUS_NORMAL And strSQL <> "" Then
                        Me.Width = CInt(strSQL)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strSQL) = RtnCodeConst.STATUS_NORMAL And strSQL <> "" Then
                        Me.Height = CInt(strSQL)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strSQL) = RtnCodeConst.STATUS_NORMAL And strSQL <> "" Then
                        Me.Top = CInt(strSQL)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strSQL) = RtnCodeConst.STATUS_NORMAL And strSQL <> "" Then
                        Me.Left = CInt(strSQL)
                    End If
                End If
                ' Each column width is applied only when its key was read without error and is not
                ' empty; CInt throws on non-numeric text and the Catch below reports it.
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidthMain", strSQL) = RtnCodeConst.STATUS_NORMAL And strSQL <> "" Then
                    spd1_Sheet1.Columns(enmCol.MainVal).Width = CInt(strSQL)
                End If
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidthSub", strSQL) = RtnCodeConst.STATUS_NORMAL And strSQL <> "" Then
                    spd1_Sheet1.Columns(enmCol.AftVal).Width = CInt(strSQL)
                End If
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", strSQL) = RtnCodeConst.STATUS_NORMAL And strSQL <> "" Then
                    spd1_Sheet1.Columns(enmCol.Setumei).Width = CInt(strSQL)
                End If
            End If

            ' Puts the form into the input state: grid hidden, F5 to F11 out of use, focus on
            ' txtCd.
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' エラー処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    Private Sub FRM_MR32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Logs the close operation before the layout is saved.
        FK01.FK01_WriteOpeLog("終了", "")
        ' When the window is maximized or minimized, RestoreBounds gives its normal size and
        ' position, so the saved geometry is what Load should restore for a normal window.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, NameOf(Me.WindowState), Me.WindowState)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        ' The three saved widths match the keys read back in Load: MainVal, AftVal and Setumei.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidthMain", spd1_Sheet1.Columns(enmCol.MainVal).Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidthSub", spd1_Sheet1.Columns(enmCol.AftVal).Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", spd1_Sheet1.Columns(enmCol.Setumei).Width)
    End Sub

    Private Sub FRM_MR32_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Key handling is skipped while a custom control's drop-down is open or while the form is
        ' disabled, for example during loading.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' スプレッドシートの初期化設定を行う
    ''' </summary>
    ''' <returns>0:正常　0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        Dim strSQL As String = ""
        ' Starts as STATUS_ERROR and becomes STATUS_NORMAL only after every step has run, so any
        ' Exit Try or exception returns an error to the constructor.
        Dim intRtn As Integer = RtnCodeConst.STATUS_ERROR
        Dim iRow As Integer
        Try
            'スプレッド定義------------------------------------------------------------------------------------------------
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォーカス設定
            SpdComm.SetFocusIndicator(spd1)
            'Enterキー動作変更
            SpdComm.ChangeInputmap(spd1)
            ' Block selection is turned off and the Selection model below allows one cell at a
            ' time only.
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            spd1.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            'ヘルプテキスト表示設定
            spd1.TextTipPolicy = FarPoint.Win.Spread.TextTipPolicy.Fixed
            With spd1.ActiveSheet.Models.Selection
                '複数セレクト禁止
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            spd1.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'スタイル定義
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, strMsg, 255) <> RtnCodeConst.STATUS_NORMAL Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, 0, 999999999, True, strMsg) <> RtnCodeConst.STATUS_NORMAL Then
                Exit Try
            End If

            'Rowヘッダー-----------------------------------------------------------------------------------------------------------
            With spd1_Sheet1
                'RowHeaderの設定
                For iRow = 0 To .RowCount - 1
                    .RowHeader.Cells(iRow, 0).Text = .Cells(iRow, 1).Text
                Next
            End With
            ' Column 0 is FieldNm, which holds the DataRow column name that MoveRecord reads for
            ' each grid row, so it is hidden but must keep its text.
            spd1_Sheet1.Columns(0).Visible = False
            spd1_Sheet1.Columns(enmCol.FieldKm).Visible = False

            spd1_Sheet1.Columns(enmCol.Setumei).BackColor = CtlDef.lockedBackColor

            intRtn = RtnCodeConst.STATUS_NORMAL

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' エラー処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Switches the screen among MyMode states; m_mode records the requested value whenever the
    ''' Select finishes without an exception, including an unknown value.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""
        Try
            Select Case PI_Mode
                ' After an error the input panel is hidden and F5 to F11 are out of use.
                Case MyMode.InitErr
                    'pnl1を隠す
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The header stays visible so a code can be entered, while the grid stays hidden
                ' until MoveRecord shows a record.
                Case MyMode.Init
                    'pnl1を表示
                    pnl1.Visible = True
                    pnlHd.Visible = True
                    spd1.Visible = False
                    '登録ボタンを初期状態に
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    'フォーカス処理
                    Me.ActiveControl = txtCd

                ' Only the grid's visibility changes; buttons keep the state set earlier.
                Case MyMode.Show
                    spd1.Visible = True
                Case Else
                    ' An unknown mode is shown as a warning with its numeric value.
                    strMsg = "入力パラメータが不正です。PI_Mode = " & PI_Mode
            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' エラー処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Function FncShowItiran() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = RtnCodeConst.STATUS_ERROR

        Const PROCESS_NAME As String = "バックグランド実行開始"

        Try
            ' Locks the form, shows the wait cursor and progress animation, empties the grid, then
            ' starts bgWorkerHyoji and returns without waiting.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            spd1_Sheet1.RowCount = 0
            bgWorkerHyoji.RunWorkerAsync()

            ' On success the form stays disabled when this returns; it is re-enabled here only
            ' when starting fails, in the Catch below.
            intRtn = RtnCodeConst.STATUS_NORMAL
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            ' エラー処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' A failure to start also switches the screen to the error state.
                SubChangeMode(MyMode.InitErr)

            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' F5押下時の処理処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub


    ''' <summary>
    ''' F6押下時の処理処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        Const PROCESS_NAME As String = "SubF6Syori"

        Dim strMsg As String = ""
        Dim intRtn As Integer

        ' The Finally block runs whatever happens in the Try, so the form is re-enabled, the
        ' cursor reset and the progress display ended.
        Try

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' エラー処理
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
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
        Dim strMsg As String = ""

        Try
            ' With a code present the history is shown; with an empty code the lookup list of
            ' txtCd opens, as if Space had been pressed.
            If txtCd.Text <> "" Then
                ShowData()
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.Space))
            End If
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' エラー処理
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub ShowData()
        Dim strMsg As String = ""
        Try
            ' Writes the display operation and entered code to the operation log before the fetch.
            FK01.FK01_WriteOpeLog("表示", "得意先コード: " & txtCd.Text)

            ' A result below STATUS_NORMAL leaves here; Finally still runs and shows strMsg if it
            ' is not empty.
            If MDL_MR32_001.GetData(txtCd.Text, m_ds, strMsg) < RtnCodeConst.STATUS_NORMAL Then
                Exit Sub
            End If
            ' With no history rows the labels and counter are cleared, both navigation buttons
            ' disabled, the grid hidden, a notice shown and the code text selected for re-entry.
            If m_ds.Tables(0).Rows.Count = 0 Then
                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                lblCounter.Text = "  0 /   0"
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                spd1.Visible = False
                MessageBox.Show("変更履歴はありませんでした", "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
                Exit Sub
            End If

            ' The tables are taken by name, so GetData must fill m_ds with tables called "Main"
            ' and "Sub"; MoveRecord reads both.
            m_dtMain = m_ds.Tables("Main")
            m_dtSub = m_ds.Tables("Sub")
            ' Opens on the last history row; m_rowIdx is reset there, so a position from an
            ' earlier code is not carried over.
            MoveRecord(enmRec.EndRec)
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' エラー処理
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub MoveRecord(PI_iti As enmRec)
        Dim strMsg As String = ""
        Try
            Select Case PI_iti
                ' At the first row, PrevRec disables the Prev button and returns without
                ' redrawing; Finally still moves focus.
                Case enmRec.PrevRec
                    If m_rowIdx <> 0 Then
                        '先頭じゃない場合
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False
                        Exit Sub
                    End If
                ' At the last row, NextRec disables the Next button and returns without redrawing.
                Case enmRec.NextRec
                    If m_rowIdx <> m_dtMain.Rows.Count - 1 Then
                        '最終じゃない場合
                        m_rowIdx += 1
                    Else
                        btnAfter.Enabled = False
                        Exit Sub
                    End If
                ' TopRec and EndRec leave without change on an empty table, since there is no
                ' index to select.
                Case enmRec.TopRec
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = 0
                    Else
                        Exit Sub
                    End If
                Case Else
                    '最終行へ
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Exit Sub
                    End If

            End Select

            Dim drMain As DataRow = m_dtMain.Rows(m_rowIdx)

            ' LOG_FL sets the label, its colour and the MainVal header; only the update case shows
            ' the AftVal column. A value matching none of the three cases leaves the label and
            ' columns as they were.
            Select Case CType(drMain("LOG_FL"), MstDef.defLogFl)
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

            Dim drAft As DataRow = Nothing
            ' For an update row, the after-image is the Sub row whose CNTER equals this row's
            ' NEW_CNTER. If none matches, drAft stays Nothing and AftVal is not rewritten.
            If lblLogFl.Text = "変更" Then
                Dim drs As DataRow() = m_dtSub.Select("CNTER = " & CType(drMain("NEW_CNTER"), Integer))

                If drs.Length > 0 Then
                    drAft = drs(0)
                End If
            End If

            '変更後差異チェック用。ひとつ前のレコードも取得する
            Dim drBef As DataRow = Nothing
            ' Baseline for spotting changes: the row just before the current one, used only when
            ' the current row is an update or a delete and is not the first row.
            If m_rowIdx <> 0 AndAlso (lblLogFl.Text = "変更" Or lblLogFl.Text = "削除") Then
                drBef = m_dtMain.Rows(m_rowIdx - 1)
                Select Case CType(drBef("LOG_FL"), MstDef.defLogFl)
                    ' A previous add or delete row gives no baseline, so every MainVal cell is
                    ' drawn white.
                    Case MstDef.defLogFl.Del, MstDef.defLogFl.Add
                        '削除データか新規追加データの場合はひとつ前を使用しない
                        drBef = Nothing
                    ' A previous update row is replaced by its after-image from Sub, so the
                    ' current row is compared with the values that update left behind. Example:
                    ' the previous row has NEW_CNTER 5, so the Sub row with CNTER 5 becomes the
                    ' baseline. If no Sub row matches, the previous Main row itself is used.
                    Case MstDef.defLogFl.UpdBefore
                        Dim drs As DataRow() = m_dtSub.Select("CNTER = " & CType(drBef("NEW_CNTER"), Integer))

                        If drs.Length > 0 Then
                            drBef = drs(0)
                        End If
                End Select

            End If

            ' Each grid row's hidden FieldNm text is used as a column name of drMain, so every
            ' field listed in the sheet must exist in the Main table or an exception stops the
            ' redraw.
            For i As Integer = 0 To spd1_Sheet1.RowCount - 1
                Dim name As String = spd1_Sheet1.Cells(i, enmCol.FieldNm).Text
                spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drMain(name).ToString

                Select Case name
                    ' Two code fields are shown with a name column in brackets, as "code (name)":
                    ' EIG_TNT_CD with EIG_TNT_NM and SOUSAI_SIRSK_CD with SIRSK_RM.
                    Case NameOf(MstDef.tblToksk.EIG_TNT_CD)
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drMain(name).ToString & " (" &
                            drMain(NameOf(MstDef.tblToksk.EIG_TNT_NM)).ToString & ")"
                    Case NameOf(MstDef.tblToksk.SOUSAI_SIRSK_CD)
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drMain(name).ToString & " (" &
                            drMain(NameOf(MstDef.tblToksk.SIRSK_RM)).ToString & ")"
                    Case Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drMain(name).ToString
                End Select

                ' The after-image is written with the same code-and-name rules, and each cell that
                ' differs from MainVal is marked in red on misty rose.
                If Not drAft Is Nothing Then
                    Select Case name
                        Case NameOf(MstDef.tblToksk.EIG_TNT_CD)
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drAft(name).ToString & " (" &
                                drAft(NameOf(MstDef.tblToksk.EIG_TNT_NM)).ToString & ")"
                        Case NameOf(MstDef.tblToksk.SOUSAI_SIRSK_CD)
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drAft(name).ToString & " (" &
                                drAft(NameOf(MstDef.tblToksk.SIRSK_RM)).ToString & ")"
                        Case Else
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drAft(name).ToString
                    End Select

                    ' Values are compared on their raw ToString text, not on the bracketed display
                    ' text.
                    If drMain(name).ToString <> drAft(name).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.MistyRose
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Red
                    Else
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Black
                    End If
                End If


                ' MainVal cells that differ from the baseline are marked blue on light cyan;
                ' others are reset to black on white so colours from the previous record do not
                ' remain.
                If Not drBef Is Nothing Then
                    '前の行と相違がある場合メインを変色
                    If drMain(name).ToString <> drBef(name).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.LightCyan
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Blue
                    Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Else
                    '削除 or 新規
                    spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                    spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                End If
            Next

            ' Both numbers are right-aligned to width 3: m_rowIdx 4 of 12 rows gives "  5/ 12".
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)
            ' When LOG_FL equals 1, the operator and update time come from the after-image and are
            ' cleared if there is none; for any other value they come from the current row. Times
            ' use a fixed invariant format, and CType throws on a DBNull time.
            If CType(drMain("LOG_FL"), Integer) = 1 Then
                '変更時は変更者を変更後行に
                If Not drAft Is Nothing Then
                    lblInpman.Text = drAft("INP_NM").ToString
                    txtUpdTime.Text = CType(drAft("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Else
                    lblInpman.Text = ""
                    txtUpdTime.Text = ""
                End If
            Else
                lblInpman.Text = drMain("INP_NM").ToString
                txtUpdTime.Text = drMain("MNT_YMD").ToString
                txtUpdTime.Text = CType(drMain("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If

            ' The navigation buttons are recomputed from the new position; a single row disables
            ' both.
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

            ' Show mode makes the grid visible after its contents are filled.
            SubChangeMode(MyMode.Show)
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' エラー処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Focus goes to the grid when a record is displayed, otherwise back to txtCd with its
            ' text selected; this also runs after the early exits above.
            If spd1.Visible = True Then
                Me.ActiveControl = spd1
            Else
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            End If
        End Try

    End Sub


    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is marked handled so it does not reach other handlers; an empty code does
            ' nothing here.
            e.Handled = True
            If txtCd.Text <> "" Then
                ShowData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after a value is picked from the lookup list of txtCd, showing its history without a
    ''' further key press.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As System.Object, ByVal Cd As String) Handles txtCd.SansyoSelected
        If txtCd.Text <> "" Then
            ShowData()
        End If
    End Sub

    ''' <summary>
    ''' Moves to the next history row; MoveRecord disables this button at the last row.
    ''' </summary>
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        MoveRecord(enmRec.NextRec)
    End Sub

    ''' <summary>
    ''' Moves to the previous history row; MoveRecord disables this button at the first row.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        MoveRecord(enmRec.PrevRec)
    End Sub
End Class
