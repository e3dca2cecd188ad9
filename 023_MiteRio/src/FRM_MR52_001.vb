' Shows the change history of a single code entered in txtCd, one history record at a time, on a
' sheet whose rows are the record's fields. The constructor sets up the sheet through
' SetSpdDefine. Load restores the window and column sizes from the program's ini file and enters
' Init mode, and FormClosing writes those sizes back under the same keys. Pressing Enter, clicking
' the display button or choosing from the lookup calls ShowData, which fills m_ds through
' MDL_MR52_001.GetData and jumps to the last record. The previous and next buttons then move
' through m_dtMain with MoveRecord, which needs m_dtMain and m_dtSub to have been set by ShowData
' first.
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Public Class FRM_MR52_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Screen states passed to SubChangeMode, which records the last one in m_mode.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr
        Init
        Show
    End Enum
    ''' <summary>
    ''' Sheet column indexes. FieldNm holds the data column name that MoveRecord reads from each
    ''' DataRow, and FieldKm holds the caption that is copied into the row header. MainVal shows the
    ''' selected record and AftVal shows its matching after-change row.
    ''' </summary>
    Private Enum enmCol As Integer
        FieldNm = 0
        FieldKm
        MainVal
        AftVal
        Setumei
    End Enum
    ''' <summary>
    ''' Navigation targets for MoveRecord. Its Case Else treats any value other than the first three
    ''' as EndRec.
    ''' </summary>
    Private Enum enmRec As Integer
        TopRec = 0
        EndRec
        PrevRec
        NextRec
    End Enum

    ''' <summary>
    ''' Names under which SetSpdDefine registers the sheet's text and numeric styles.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Filled by GetData on each lookup and reused across lookups. ShowData reads its Main and Sub
    ''' tables by name.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Index into m_dtMain.Rows of the record currently on screen. MoveRecord keeps it between 0
    ''' and Rows.Count - 1.
    ''' </summary>
    Private m_rowIdx As Int32

    ''' <summary>
    ''' Main holds the history records in display order. Sub holds after-change rows, which are
    ''' found by matching their CNTER to a Main row's NEW_CNTER.
    ''' </summary>
    Private m_dtMain As DataTable, m_dtSub As DataTable

    ''' <summary>
    ''' Set by SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode

    '------------------------------------------------------------------------------
    '   画面初期処理
    '------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strInitErr As String = ""
        ' Any exception here is turned into a message, and DialogResult is set to Abort so the
        ' caller can tell that the form failed to initialise.
        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            ' The panel and sheet fill the space left once the title and footer panels are pushed
            ' behind them. If SetSpdDefine fails, the constructor returns here and the clearing
            ' below is skipped; SetSpdDefine has already shown its own message.
            Me.pnl1.Dock = DockStyle.Fill
            Me.spd1.Dock = DockStyle.Fill

            ' スプレッドの基本設定
            If SetSpdDefine() <> 0 Then Exit Sub

            Me.txtCd.Text = ""
            Me.lblLogFl.Text = ""
            Me.lblInpman.Text = ""
            Me.txtUpdTime.Text = ""
            ' Counter placeholder in the same right-aligned width-3 layout that MoveRecord uses.
            Me.lblCounter.Text = "  0/  0"
            Me.btnAfter.Enabled = False
            Me.btnPrev.Enabled = False

            ' Starts the cursor on the first field row in the value column, since the hidden
            ' columns can't take focus usefully.
            Me.spd1_Sheet1.SetActiveCell(0, CInt(enmCol.MainVal))
            Me.spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

        Catch ex As Exception
            ' GetFrame(0) is the current method, so the message names this class and the
            ' constructor.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strInitErr = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod().Name
        Finally
            ' Abort is set only when an exception occurred, not when SetSpdDefine returned
            ' non-zero.
            If strInitErr <> "" Then
                MessageBox.Show(strInitErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   画面表示時処理
    '------------------------------------------------------------------------------
    Private Sub FRM_MR52_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErr As String = ""
        Dim strIniVal As String = ""
        ' A negative result from the duplicate-run check ends Load before any size restore, so the
        ' form never enters Init mode.
        Try
            ' 自重複チェック＆排他処理
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErr) < 0 Then Exit Sub

            ' Registers the shortcut keys, with txtCd as the only listed control.
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, New String() {"txtCd"}, True)

            ' 前回のウィンドウサイズを復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strIniVal) = 0 And strIniVal <> "" Then
                ' WindowState was saved with CStr of the enum, which gives its numeric text, so
                ' Maximized is stored as "2" and is compared here using the same conversion.
                If strIniVal = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf strIniVal <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    ' Size and position are restored only when the saved state was Normal. A saved
                    ' Minimized state keeps the designer's size, so the form never reopens
                    ' minimized.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Width = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Height = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Top = CInt(strIniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniVal) = 0 And strIniVal <> "" Then
                        Me.Left = CInt(strIniVal)
                    End If
                End If

                ' 列幅の設定
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", strIniVal) = 0 And strIniVal <> "" Then
                    ' Column widths are restored inside the WindowState block, so they apply
                    ' whenever a state was saved, whatever that state was.
                    Me.spd1_Sheet1.Columns(CInt(enmCol.MainVal)).Width = CInt(strIniVal)
                End If
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", strIniVal) = 0 And strIniVal <> "" Then
                    Me.spd1_Sheet1.Columns(CInt(enmCol.AftVal)).Width = CInt(strIniVal)
                End If
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", strIniVal) = 0 And strIniVal <> "" Then
                    Me.spd1_Sheet1.Columns(CInt(enmCol.Setumei)).Width = CInt(strIniVal)
                End If
            End If

            ' Init mode hides the sheet and puts focus on txtCd until a lookup succeeds.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   画面クローズ時処理
    '------------------------------------------------------------------------------
    Private Sub FRM_MR52_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' 操作ログ出力
        FK01.FK01_WriteOpeLog("終了", "")
        ' ウィンドウサイズ関連の記録
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The key names written here must match the ones Load reads back.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' When minimized or maximized, the normal bounds are saved.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
        ' 列幅の設定
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", CStr(Me.spd1_Sheet1.Columns(CInt(enmCol.MainVal)).Width))
        ' The FieldNm and FieldKm columns are hidden, so their widths are not saved.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", CStr(Me.spd1_Sheet1.Columns(CInt(enmCol.AftVal)).Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", CStr(Me.spd1_Sheet1.Columns(CInt(enmCol.Setumei)).Width))
    End Sub

    '------------------------------------------------------------------------------
    '   エンターキー押下時処理
    '------------------------------------------------------------------------------
    Private Sub FRM_MR52_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ignores keys while a custom control's drop-down is open or while the form is disabled
        ' during a lookup.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                Dim ContName As String = Me.ActiveControl.Name
        End Select
    End Sub

    '-------------------------------------------------------------------------------
    '   画面スプレッドの基本設定
    '   []
    '   [戻り値]  0：成功、0以外：失敗
    '-------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer

        ' Error text for this method, which is also passed to the style helpers.
        Dim strMsg As String = ""

        ' Stays at -255 unless every step completes. A GoTo out of the Try still runs Finally, so
        ' any message the style helper left in strMsg is shown before returning.
        SetSpdDefine = -255

        Try
            ' Sets the sheet to one cell selected at a time, with R1C1 references and floating
            ' text tips. ChangeInputmap receives an empty key array.
            Me.spd1.TabStripPolicy = TabStripPolicy.Always

            SpdComm.SetFocusIndicator(Me.spd1)

            SpdComm.ChangeInputmap(Me.spd1, New Keys() {})
            Me.spd1.SelectionBlockOptions = SelectionBlockOptions.None
            Me.spd1.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1

            Me.spd1.TextTipPolicy = TextTipPolicy.Floating

            ' The selection model belongs to the active sheet, so these settings apply only to
            ' that sheet.
            Dim SelectModel As ISheetSelectionModel = Me.spd1.ActiveSheet.Models.Selection
            '１セルのみフォーカスをあてる
            SelectModel.SelectionPolicy = SelectionPolicy.Single
            '１セル単位でフォーカスをあてる
            SelectModel.SelectionUnit = SelectionUnit.Cell

            Me.spd1.ActiveSheet.OperationMode = OperationMode.Normal

            ' スタイル
            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo Exit_Function
            ' Numeric style limited to the range 0 to 999999999.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER, 0, 0, 999999999, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then GoTo Exit_Function

            ' 行ヘッダに項目名を表示
            With spd1_Sheet1
                ' Copies each row's FieldKm caption into its row header. This must run before
                ' FieldKm is hidden below, because the captions are the only visible field labels.
                For iRow As Integer = 0 To .RowCount - 1
                    .RowHeader.Cells(iRow, CInt(enmCol.FieldNm)).Text = .Cells(iRow, CInt(enmCol.FieldKm)).Text
                Next
            End With

            ' Both columns stay readable in code. MoveRecord uses FieldNm to pick which DataRow
            ' column each row shows.
            Me.spd1_Sheet1.Columns(CInt(enmCol.FieldNm)).Visible = False
            Me.spd1_Sheet1.Columns(CInt(enmCol.FieldKm)).Visible = False

            ' Gives the Setumei column the locked background colour.
            Me.spd1_Sheet1.Columns(CInt(enmCol.Setumei)).BackColor = CtlDef.lockedBackColor

            ' Success is reported only after all the setup steps above have run.
            SetSpdDefine = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
Exit_Function:
    End Function

    '-------------------------------------------------------------------------------
    '   画面状態遷移
    '   [引数]  PI_Mode : 画面状態
    '               0 - エラー  ①異常終了時
    '               1 - 初期表示
    '               2 - データ表示
    '-------------------------------------------------------------------------------
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim strFuncName As String = ""
        Try
            ' Each branch sets the panels and function keys for one state. A value outside the
            ' enum reaches Case Else and only produces a message.
            Select Case PI_Mode
                ' Hides the whole work panel and sets F5 to F11 out of use, leaving only the
                ' header area visible.
                Case MyMode.InitErr     ' 初期条件エラーの場合
                    Me.pnl1.Visible = False

                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' The sheet stays hidden until MoveRecord shows a record. F5 to F11 are set out of
                ' use because this screen only views data.
                Case MyMode.Init    ' 初期表示
                    Me.pnl1.Visible = True
                    Me.pnlHd.Visible = True
                    Me.spd1.Visible = False

                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    Me.ActiveControl = Me.txtCd

                ' Only makes the sheet visible. The function keys keep whatever state Init gave
                ' them.
                Case MyMode.Show    ' データ表示
                    Me.spd1.Visible = True

                Case Else
                    strFuncName = "入力パラメータが不正です。PI_Mode = " & PI_Mode
            End Select

            ' Recorded even when Case Else was taken, so m_mode can hold an unlisted value.
            m_mode = PI_Mode

            ' Return still runs Finally, which shows a message only if one was built.
            Return

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strFuncName = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod().Name

        Finally
            If strFuncName <> "" Then
                MessageBox.Show(strFuncName, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   一覧表示処理
    '   []
    '   [戻り値]  0：成功、0以外：失敗
    '------------------------------------------------------------------------------
    Private Function FncShowItiran() As Integer
        ' Disables the form, shows the progress animation, clears the sheet rows and starts
        ' bgWorkerHyoji. On success the form stays disabled with the wait cursor, because this
        ' method does not restore them.
        Dim strFuncErr As String = ""
        FncShowItiran = -255

        Try
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            Me.spd1_Sheet1.RowCount = 0
            Me.bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strFuncErr = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod().Name

            ' On failure the form, cursor and progress display are restored here, and Finally then
            ' switches to InitErr mode.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Ani_ProgressRev1.EndDsp()

        Finally
            If strFuncErr <> "" Then
                MessageBox.Show(strFuncErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Function


    '------------------------------------------------------------------------------
    '   F5ボタン押下処理 ダミー
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
    End Sub

    '------------------------------------------------------------------------------
    '   F6ボタン押下処理 ダミー
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
        ' Its Finally re-enables the form, resets the cursor and ends the progress display.
        Dim strErr As String = ""

        Try
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   F7ボタン押下処理 ダミー
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()
    End Sub
    '------------------------------------------------------------------------------
    '   F8ボタン押下処理 ダミー
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()
    End Sub
    '------------------------------------------------------------------------------
    '   F9ボタン押下処理 ダミー
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()
    End Sub
    '------------------------------------------------------------------------------
    '   F10ボタン押下処理 ダミー
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
    End Sub
    '------------------------------------------------------------------------------
    '   F11ボタン押下処理 ダミー
    '------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()
    End Sub

    '------------------------------------------------------------------------------
    '   表示ボタン押下処理
    '------------------------------------------------------------------------------
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        ' Runs ShowData when a code is present. Otherwise it opens the lookup screen through a
        ' synthetic Space key, and the chosen code comes back through txtCd_SansyoSelected.
        Dim strErr As String = ""

        Try
            If Me.txtCd.Text <> "" Then
                Call ShowData()
            Else
                ' コード未入力で表示ボタン押下→共通照会画面表示
                Me.txtCd.ShowSansyo(New KeyEventArgs(Keys.Space))
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod().Name

        Finally
            ' Resets the form and the progress display whatever path was taken.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   データ表示
    '------------------------------------------------------------------------------
    Private Sub ShowData()
        ' Logs the lookup, loads the history for txtCd.Text, and either clears the screen for an
        ' empty result or shows the last record.
        Dim strErr As String = ""

        Try
            ' The operation log records the code being looked up.
            FK01.FK01_WriteOpeLog("表示", "商品コード: " & Me.txtCd.Text)

            ' 明細データを取得
            If MDL_MR52_001.GetData(Me.txtCd.Text, m_ds, strErr) < 0 Then Exit Sub

            ' 履歴が一件も無い場合は通知
            If m_ds.Tables(0).Rows.Count = 0 Then
                ' If GetData returns a negative value, Exit Sub still runs Finally, so whatever
                ' strErr holds is shown. When there are no rows, the header labels are cleared,
                ' navigation is disabled and the sheet is hidden, while m_dtMain keeps the
                ' previous lookup's table.
                Me.lblLogFl.Text = ""
                Me.lblInpman.Text = ""
                Me.txtUpdTime.Text = ""
                Me.lblCounter.Text = "  0 /   0"
                Me.btnAfter.Enabled = False
                Me.btnPrev.Enabled = False
                Me.spd1.Visible = False
                MessageBox.Show("変更履歴はありませんでした", "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = Me.txtCd
                Me.txtCd.SelectAll()

                Exit Sub
            End If

            ' The emptiness check above uses the first table, while navigation uses the tables
            ' named Main and Sub.
            m_dtMain = m_ds.Tables("Main")
            m_dtSub = m_ds.Tables("Sub")

            ' Always starts a new lookup on the last row of Main and resets m_rowIdx from there.
            MoveRecord(enmRec.EndRec)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod().Name
        Finally
            ' Restores the form even when ShowData was called directly from a key or lookup event.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   レコード移動処理
    '   [引数]  PI_iti : 移動後のレコード位置
    '------------------------------------------------------------------------------
    Private Sub MoveRecord(ByVal PI_iti As enmRec)
        ' Moves m_rowIdx, fills both value columns, highlights differences, and updates the
        ' counter, the updater labels and the navigation buttons. The counter pads both numbers to
        ' width 3, so index 4 of 12 rows shows "  5/ 12".
        Dim strErr As String = ""

        Try
            ' drAft is the after-change row for the current record, and drBef is the state the
            ' current record is compared against. Either stays Nothing when it doesn't apply.
            Dim dr As DataRow
            Dim drAft As DataRow = Nothing
            Dim drBef As DataRow = Nothing
            Dim Fl As MstDef.defLogFl

            ' Every early Exit Sub below leaves the sheet untouched, but Finally still moves
            ' focus.
            Select Case PI_iti
                Case enmRec.PrevRec      ' 前へボタン押下
                    ' At index 0, Prev only disables its button. For example, with 3 rows at index
                    ' 0 nothing is redrawn.
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        Me.btnPrev.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.NextRec     ' 次へボタン押下
                    ' With 3 rows at index 2, Next disables its button and exits. Otherwise the
                    ' index moves forward by one.
                    If m_rowIdx <> m_dtMain.Rows.Count - 1 Then
                        m_rowIdx += 1
                    Else
                        Me.btnAfter.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.TopRec      ' 先頭レコード
                    ' An empty table exits without changing m_rowIdx.
                    If m_dtMain.Rows.Count <> 0 Then m_rowIdx = 0 Else Exit Sub
                Case Else               ' 末尾レコード
                    ' With 5 rows this sets m_rowIdx to 4.
                    If m_dtMain.Rows.Count <> 0 Then m_rowIdx = m_dtMain.Rows.Count - 1 Else Exit Sub
            End Select

            ' レコードを格納
            dr = m_dtMain.Rows(m_rowIdx)

            ' 処理フラグよりステータス行のテキスト設定、色設定
            Fl = CType(dr("LOG_FL"), MstDef.defLogFl)
            ' The flag sets the status caption and colour, whether the AftVal column is shown, and
            ' the MainVal header. Add and Del hide AftVal because there is no after-change row to
            ' show.
            Select Case Fl

                Case MstDef.defLogFl.Add
                    Me.lblLogFl.Text = "新規"
                    Me.lblLogFl.ForeColor = Color.Blue
                    Me.spd1_Sheet1.Columns(CInt(enmCol.AftVal)).Visible = False
                    Me.spd1_Sheet1.Columns(CInt(enmCol.MainVal)).Label = "新規登録"

                ' A change record shows both its before values in MainVal and its after values in
                ' AftVal.
                Case MstDef.defLogFl.UpdBefore
                    Me.lblLogFl.Text = "変更"
                    Me.lblLogFl.ForeColor = Color.Green
                    Me.spd1_Sheet1.Columns(CInt(enmCol.AftVal)).Visible = True
                    Me.spd1_Sheet1.Columns(CInt(enmCol.MainVal)).Label = "変更前"

                Case MstDef.defLogFl.Del
                    Me.lblLogFl.Text = "削除"
                    Me.lblLogFl.ForeColor = Color.Red
                    Me.spd1_Sheet1.Columns(CInt(enmCol.AftVal)).Visible = False
                    Me.spd1_Sheet1.Columns(CInt(enmCol.MainVal)).Label = "削除内容"

            End Select

            ' 変更後レコードの格納
            If Me.lblLogFl.Text = "変更" Then
                ' The after-change row is the Sub row whose CNTER equals this record's NEW_CNTER.
                ' For example, NEW_CNTER 15 uses the filter "CNTER = 15", and no match leaves
                ' drAft as Nothing. This check is based on the status caption set above, not on
                ' Fl.
                Dim dr2() As DataRow
                dr2 = m_dtSub.Select("CNTER = " & CInt(dr("NEW_CNTER")))
                If dr2.Length > 0 Then drAft = dr2(0)
            End If

            ' 比較対象レコードの格納
            If (m_rowIdx <> 0) AndAlso ((Me.lblLogFl.Text = "変更") Or (Me.lblLogFl.Text = "削除")) Then
                ' The first record, and any new-record entry, has nothing to compare against, so
                ' MainVal is shown without highlighting.
                Dim dr3() As DataRow

                ' 前レコードを取得
                drBef = m_dtMain.Rows(m_rowIdx - 1)

                ' 処理フラグが変更前の場合は変更後レコードを取得
                Select Case CType(drBef("LOG_FL"), MstDef.defLogFl)
                    ' If the previous record was itself a change, its after-change Sub row is used
                    ' instead. For example, a deletion at index 2 whose previous row has NEW_CNTER
                    ' 7 is compared with the Sub row that has CNTER 7, which is the state just
                    ' before the deletion.
                    Case MstDef.defLogFl.UpdBefore
                        dr3 = m_dtSub.Select("CNTER = " & CInt(drBef("NEW_CNTER")))
                        If dr3.Length > 0 Then drBef = dr3(0)
                End Select

            End If

            ' 各項目の値をセット・強調色指定
            With Me.spd1_Sheet1
                ' Each sheet row's hidden FieldNm text names the DataRow column it shows, so every
                ' name there must exist in both Main and Sub.
                For iRow As Integer = 0 To .RowCount - 1
                    Dim fl_nm As String = .Cells(iRow, CInt(enmCol.FieldNm)).Text
                    .Cells(iRow, CInt(enmCol.MainVal)).Text = dr(fl_nm).ToString

                    ' 専用処理で表示
                    Select Case fl_nm
                        ' These four code fields show the code followed by its trimmed companion
                        ' _RM column in parentheses, for example "A1 (name)".
                        Case "HIN_SYU_CD"
                            .Cells(iRow, CInt(enmCol.MainVal)).Text = dr(fl_nm).ToString & " (" & dr("HIN_SYU_RM").ToString.Trim & ")"
                        Case "SOUKO_CD"
                            .Cells(iRow, CInt(enmCol.MainVal)).Text = dr(fl_nm).ToString & " (" & dr("SOUKO_RM").ToString.Trim & ")"
                        Case "TOKSK_CD"
                            .Cells(iRow, CInt(enmCol.MainVal)).Text = dr(fl_nm).ToString & " (" & dr("TOKSK_RM").ToString.Trim & ")"
                        Case "SIRSK_CD"
                            .Cells(iRow, CInt(enmCol.MainVal)).Text = dr(fl_nm).ToString & " (" & dr("SIRSK_RM").ToString.Trim & ")"
                        Case Else
                            .Cells(iRow, CInt(enmCol.MainVal)).Text = dr(fl_nm).ToString
                    End Select

                    ' AftVal is filled and coloured only when an after-change row was found.
                    If Not drAft Is Nothing Then
                        Select Case fl_nm
                            Case "HIN_SYU_CD"
                                .Cells(iRow, CInt(enmCol.AftVal)).Text = drAft(fl_nm).ToString & " (" & drAft("HIN_SYU_RM").ToString.Trim & ")"
                            Case "SOUKO_CD"
                                .Cells(iRow, CInt(enmCol.AftVal)).Text = drAft(fl_nm).ToString & " (" & drAft("SOUKO_RM").ToString.Trim & ")"
                            Case "TOKSK_CD"
                                .Cells(iRow, CInt(enmCol.AftVal)).Text = drAft(fl_nm).ToString & " (" & drAft("TOKSK_RM").ToString.Trim & ")"
                            Case "SIRSK_CD"
                                .Cells(iRow, CInt(enmCol.AftVal)).Text = drAft(fl_nm).ToString & " (" & drAft("SIRSK_RM").ToString.Trim & ")"
                            Case Else
                                .Cells(iRow, CInt(enmCol.AftVal)).Text = drAft(fl_nm).ToString
                        End Select

                        ' Compares the raw column values rather than the displayed text, so the
                        ' appended companion names don't affect the highlight.
                        If dr(fl_nm).ToString <> drAft(fl_nm).ToString Then
                            .Cells(iRow, CInt(enmCol.AftVal)).BackColor = Color.MistyRose
                            .Cells(iRow, CInt(enmCol.AftVal)).ForeColor = Color.Red
                        Else
                            .Cells(iRow, CInt(enmCol.AftVal)).BackColor = Color.White
                            .Cells(iRow, CInt(enmCol.AftVal)).ForeColor = Color.Black
                        End If
                    End If

                    ' MainVal is highlighted against the comparison row, so the cells that changed
                    ' since the previous history entry stand out.
                    If Not drBef Is Nothing Then

                        If dr(fl_nm).ToString <> drBef(fl_nm).ToString Then
                            .Cells(iRow, CInt(enmCol.MainVal)).BackColor = Color.LightCyan
                            .Cells(iRow, CInt(enmCol.MainVal)).ForeColor = Color.Blue
                        Else
                            .Cells(iRow, CInt(enmCol.MainVal)).BackColor = Color.White
                            .Cells(iRow, CInt(enmCol.MainVal)).ForeColor = Color.Black
                        End If

                    Else
                        ' With no comparison row, all MainVal cells are reset to plain colours so
                        ' that highlighting from a previous record doesn't carry over.
                        .Cells(iRow, CInt(enmCol.MainVal)).BackColor = Color.White
                        .Cells(iRow, CInt(enmCol.MainVal)).ForeColor = Color.Black
                    End If

                Next
            End With

            ' カウンタ表示
            Me.lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)

            ' 更新者と更新日時の表示
            If CInt(dr("LOG_FL")) = 1 Then
                ' Rows with LOG_FL 1 take the updater and timestamp from drAft, and show them blank
                ' when its Sub row is missing.
                If Not drAft Is Nothing Then
                    Me.lblInpman.Text = drAft("INP_NM").ToString
                    ' The invariant culture keeps the slashes and colons exactly as written in the
                    ' format string. CDate throws on a null value, and the error goes to the
                    ' message in Finally.
                    Me.txtUpdTime.Text = CDate(drAft("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
                Else
                    Me.lblInpman.Text = ""
                    Me.txtUpdTime.Text = ""
                End If
            Else
                Me.lblInpman.Text = dr("INP_NM").ToString
                Me.txtUpdTime.Text = dr("MNT_YMD").ToString
                ' Uses the same fixed format as the after-change timestamp.
                Me.txtUpdTime.Text = CDate(dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)
            End If


            ' 前へボタンの制御
            If m_rowIdx = 0 Then
                ' The buttons are set from the new index, so each button is disabled at its own
                ' end of the list and enabled everywhere else.
                Me.btnPrev.Enabled = False
            Else
                Me.btnPrev.Enabled = True
            End If
            ' 次へボタンの制御
            If m_rowIdx = m_dtMain.Rows.Count - 1 Then
                Me.btnAfter.Enabled = False
            Else
                Me.btnAfter.Enabled = True
            End If

            ' Sets Show mode, which makes the sheet visible.
            Call SubChangeMode(MyMode.Show)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & sf.GetMethod().Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Runs on every path, including early exits. Focus goes to the sheet when a record is
            ' visible, and otherwise back to txtCd with its text selected.
            If Me.spd1.Visible Then
                Me.ActiveControl = Me.spd1
            Else
                Me.ActiveControl = Me.txtCd
                Me.txtCd.SelectAll()
            End If
        End Try
    End Sub

    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        ' Enter is marked as handled so it goes no further. An empty code does nothing here,
        ' unlike the display button, which opens the lookup.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True

            If Me.txtCd.Text <> "" Then
                Call ShowData()
            End If
        End If
    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        ' Ignores the Cd argument and reads txtCd.Text.
        If Me.txtCd.Text <> "" Then
            Call ShowData()
        End If
    End Sub

    ''' <summary>
    ''' At the last row MoveRecord only disables this button.
    ''' </summary>
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        ' 次のデータへ
        MoveRecord(enmRec.NextRec)
    End Sub

    ''' <summary>
    ''' At the first row MoveRecord only disables this button.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        ' 前のデータへ
        MoveRecord(enmRec.PrevRec)
    End Sub
End Class
