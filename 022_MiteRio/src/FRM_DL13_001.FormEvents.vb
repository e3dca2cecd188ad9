' Runs the 引取書 issuing screen: it restores and saves window geometry and the preview flag,
' validates the entry fields and keeps a floating editor control over the grid's active cell. The
' constructor reads INI keys under the section Me.Name. FormClosing writes the same keys back, so
' both must use matching key names. Load registers the screen with the menu and sets the
' shortcuts, then calls SubChangeMode to enable printing. FncErrCheck copies the validated inputs
' into the shared m_Joken. The spd1 events pass through ShowEditor, ResizeEditor and HideEditor,
' and m_SpdMouseDownFlg tells mouse entry into the grid apart from keyboard entry.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_DL13_001
    Inherits FRM_COM01_001

    '************************************************************************************************
    '* プログラム名     引取書発行
    '*
    '* @Create   2019/03/20
    '************************************************************************************************

    Dim m_sKnskInitJigyouCd As String = ""
    ''' <summary>
    ''' Set by spd1_MouseDown and cleared by the Enter, EnterCell and LeaveCell handlers, so
    ''' spd1_Enter only moves focus onto the editor when the grid was entered by Tab or Enter.
    ''' </summary>
    Dim m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Any exception is turned into a message naming this method; the Finally block shows it and
    ''' sets DialogResult to Abort. The early exit when SetSpdDefine fails leaves the later fields
    ''' untouched and shows no message.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Dim sErrMsg As String = ""
        ' A single buffer is reused for every INI read in this constructor, so each value is
        ' tested right after it is read.
        Dim sGamenSize As String = ""

        Try

            'このフォームのタイトル
            Me.Text = lblFrmTitle.Text

            'Dock
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'ウィンドウサイズの取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sGamenSize) = 0 And
                    sGamenSize <> "" Then
                If sGamenSize = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf sGamenSize = CStr(FormWindowState.Normal) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sGamenSize) = 0 And
                            sGamenSize <> "" Then
                        ' The INI text is converted implicitly to an Integer. Non-numeric text
                        ' throws and ends in the Catch below.
                        Me.Width = sGamenSize
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sGamenSize) = 0 And
                            sGamenSize <> "" Then
                        Me.Height = sGamenSize
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sGamenSize) = 0 And
                            sGamenSize <> "" Then
                        Me.Top = sGamenSize
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sGamenSize) = 0 And
                            sGamenSize <> "" Then
                        Me.Left = sGamenSize
                    End If
                End If
            End If

            chkPreview.Checked = True
            ' Preview is turned off only when the stored text is exactly "0". This matches
            ' FormClosing, which writes "1" or "0".
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", sGamenSize)
            If sGamenSize = "0" Then
                chkPreview.Checked = False
            End If

            '印刷種類チェックボックスをコントロールに格納
            m_chkInsatuOn(0) = m_chkInsatuSei
            m_chkInsatuOn(1) = m_chkInsatuHikae

            'デフォルトをセットした内容で初期化
            m_Joken.Initialize()

            ' ReadIni_DL13 runs after m_Joken.Initialize has set the defaults. Its counterpart,
            ' WriteIni_DL13, is called from FormClosing.
            Call ReadIni_DL13()

            ' Each SendToBack moves a panel to the back of the z-order, so pnlTitle ends rearmost,
            ' then pnlFoot, then pnl1. WinForms docks from the back forward, so the title and
            ' footer take their edges first and pnl1, docked Fill, gets the space left over.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'SPREAD設定
            If SetSpdDefine() <> 0 Then Exit Sub

            ' m_sKnskInitJigyouCd takes the login 事業 code only under the LoginJigyou setting.
            ' Otherwise it keeps its initial empty value.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If

            '得意先 テキストボックス初期化
            txtTokskCd.Format = FK01.gusrEditerCharSet_MstCd.Format
            txtTokskCd.MaxLength = 14
            txtTokskCd.Text = ""
            lblTokskNm1_2.Text = ""
            txtTokskNm1.Text = ""
            txtTokskNm1.MaxLength = 100
            txtTokskNm2.Text = ""
            txtTokskNm2.MaxLength = 100

            '現場 テキストボックス初期化
            txtGenbaCd.Format = FK01.gusrEditerCharSet_MstCd.Format
            txtGenbaCd.MaxLength = 6
            txtGenbaCd.Text = ""
            lblGenbaRm.Text = ""
            lblGenbaNm1_2.Text = ""
            lblGenbaPostNo.Text = ""
            lblGenbaAdr1_2.Text = ""
            lblGenbaTel.Text = ""

            '御担当者 テキストボックス初期化
            txtGotantou.Text = ""

            '引取担当者
            txtTanCd.Text = ""
            lblTanRm.Text = ""

            '引取日 (システム日付)
            txtHiktoriYmd.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtKibouTime.Text = ""

            '引取備考 テキストボックス初期化
            txtMemo1.Text = ""
            txtMemo2.Text = ""
            txtMemo3.Text = ""
            txtMemo4.Text = ""

            'スプレッド行クリア
            spd1_Sheet1.RowCount = 0

            txtSirskCd.Text = ""
            ' After the field is emptied, the control's own code check runs on the empty value.
            txtSirskCd.CdCheck()

            '非表示項目クリア
            txtDummy.Visible = False
            txtItiranNum.Visible = False
            txtItiranDate.Visible = False
            txtItiranStr.Visible = False

        Catch ex As Exception
            ' Frame 0 is the running method, so the message names this constructor.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name
            Exit Sub
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '=============================================================================
    'イベント名   ：  Load
    '=============================================================================
    Private Sub FRM_DL13_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Filled either by FK01_UpdateActivePG or by the Catch. A non-empty value makes the
        ' Finally show it and switch to InitErr.
        Dim sErrMsg As String = ""

        Try
            'DBオープン 「メニュー」に通知
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sErrMsg) < 0 Then Exit Sub

            'コントロール配列生成(ドラッグ ドロップを許可する)
            Call InitChildCtrlAllowDrop(New Control() {Panel1})

            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtTokskCd",                ' F1 得意先名２で検索 
                                                             "txtGenbaCd"                '現場コードで検索 F1   
                                                            }, True)

            'モード初期状態
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name
            Exit Sub
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr hides pnl1 and sets F5 to F11 out of use, so nothing can be printed
                ' after a failed load.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try


    End Sub

    '=============================================================================
    'イベント名   ：  終了する
    '=============================================================================
    Private Sub FRM_DL13_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01.FK01_WriteOpeLog("終了", "")

        'ウィンドウサイズの保存
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Saves the screen-specific settings that ReadIni_DL13 loaded in the constructor.
        Call WriteIni_DL13()

    End Sub

    '=============================================================================
    'イベント名   ：F1キー押下
    '=============================================================================
    Private Sub FRM_DL13_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 is ignored while a custom control's dropdown is open or while the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            ' Called with Nothing for both arguments, so btnReadKasi_Click must not depend on
            ' sender or e.
            btnReadKasi_Click(Nothing, Nothing)
        End If
    End Sub
    '=============================================================================
    'イベント名   ：印刷前設定ボタン
    '=============================================================================
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim sErrMsg As String = ""
        ' Declared outside the Try so Finally can dispose it. A form shown with ShowDialog is not
        ' disposed when it closes.
        Dim frm As FRM_DL13_002 = Nothing

        Try

            frm = New FRM_DL13_002
            frm.ShowDialog(Me)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name

            ' Restores usability if the exception happened while the form was disabled or showing
            ' a wait cursor.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If frm IsNot Nothing Then frm.Dispose() : frm = Nothing
        End Try

    End Sub
    '=============================================================================
    'イベント名   ：入力チェック
    '戻り値       ：0:正常 -255:エラー
    '=============================================================================
    Private Function FncErrCheck() As Integer

        Dim sErrMsg As String = ""
        ' Starts at the failure value, so every early Exit Function returns -255 and only a full
        ' pass reaches 0.
        FncErrCheck = -255

        Try
            ' Refreshes the staff code before the checks. Its usrTanto.TAN_NM is read later when
            ' m_Joken is built.
            txtTanCd.CdCheck()

            '得意先
            If txtTokskCd.Text = "" Then
                MessageBox.Show("得意先を指定してください", "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTokskCd
                Exit Function
            End If
            If txtTokskNm1.Text.Trim = "" Then
                MessageBox.Show("得意先名を指定してください", "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTokskNm1
                Exit Function
            End If
            ' The lookup result is read from the shared FK02.gusrFK02_Toksk on the next line; the
            ' call's return value is not used.
            Call FK02.FK02_Search_Toksk(Me.txtTokskCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "")
            ' A customer whose 引取書 type is None is rejected even though the code is filled in.
            If FK02.gusrFK02_Toksk.HIKITORI_PRN_FL = FKDef.genmHikitoriPrnFl.None Then
                MessageBox.Show("指定された得意先は引取書種類が「不要」に設定されています", "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTokskCd
                Exit Function
            End If

            '引取日
            If txtHiktoriYmd.Text.Trim = "" Then
                MessageBox.Show("引取日を指定してください", "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHiktoriYmd
                Exit Function
            End If

            '引取担当者
            If txtTanCd.Text = "" Then
                MessageBox.Show("引取担当者を指定してください", "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTanCd
                Exit Function
            End If

            '条件セット
            With m_Joken
                ' m_Joken changes only after every check has passed. A failed check leaves the
                ' previous conditions as they were.
                .TokskCd = txtTokskCd.Text.Trim
                .TokskNm1 = txtTokskNm1.Text.Trim
                .TokskNm2 = txtTokskNm2.Text.Trim
                .GenbaCd = txtGenbaCd.Text.Trim
                ' The 現場 name, address, postcode and phone come from display labels, so they hold
                ' whatever the 現場 lookup last put there.
                .GenbaNm1 = lblGenbaNm1_2.Text.Trim
                .PostNo = lblGenbaPostNo.Text.Trim
                .Adr1 = lblGenbaAdr1_2.Text.Trim
                .TelNo = lblGenbaTel.Text.Trim
                .Gotantou = txtGotantou.Text.Trim
                .HikitoriYmd = txtHiktoriYmd.Text.Trim
                .KibouTime = txtKibouTime.Text.Trim
                .TanCd = txtTanCd.Text.Trim
                .TanNm = txtTanCd.usrTanto.TAN_NM.Trim
                .Memo1 = txtMemo1.Text.Trim
                .Memo2 = txtMemo2.Text.Trim
                .Memo3 = txtMemo3.Text.Trim
                .Memo4 = txtMemo4.Text.Trim
            End With

            FncErrCheck = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name

        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function
    '=============================================================================
    'イベント名     :  SubChangeMode  モードチェンジ
    '引数                 :  PI_Mode  モード  (InitErr/Init)
    '機能                 :  モードを変える
    '=============================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' The message is shown in Finally, both for an unexpected mode and for an exception.
        Dim sErrMsg As String = ""

        Try
            ' Both modes set F5 to F9 and F11 out of use. Only Init shows pnl1 and enables F10
            ' (print).
            Select Case PI_Mode
                Case MyMode.InitErr

                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)           '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '初期項目設定                    
                    Me.ActiveControl = txtTokskCd

                Case Else

                    '想定外のパラメータが渡された場合エラー
                    sErrMsg = "入力パラメータが不正です。" & vbCrLf _
                            & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select
            ' Also reached for an unexpected mode, after the error message has been set.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name
            Exit Sub
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-----------------------------------------------------------------------------------
    '   start spread copy
    '-----------------------------------------------------------------------------------
    Private Sub spd1_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        ' Keeps the floating editor aligned with its cell when a column is resized.
        ResizeEditor()
    End Sub

    Private Sub spd1_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spd1.RowHeightChanged
        ' Keeps the floating editor aligned with its cell when a row is resized.
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' Keyboard entry jumps focus straight to a visible, enabled editor. Mouse entry leaves the
    ''' cell choice to EnterCell. The flag is always reset afterwards.
    ''' </summary>
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter
        'マウス操作によるイベントでなければ処理(タブまたはEnter押下による処理)
        If Not m_SpdMouseDownFlg Then
            If m_curEditor IsNot Nothing AndAlso _
                  m_curEditor.Visible AndAlso _
                  m_curEditor.Enabled Then
                Me.ActiveControl = m_curEditor
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' Clears the mouse flag so the later Enter handling is not skewed, then shows the editor for
    ''' the new cell.
    ''' </summary>
    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        ' Hides the editor when the active cell changes; True is passed to HideEditor.
        HideEditor(True)
    End Sub

    ''' <summary>
    ''' Frozen columns do not scroll, so the editor is moved only when its column is past the frozen
    ''' area.
    ''' </summary>
    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        'Editorの表示/非表示を切り替えずに追随
        If m_curEditor IsNot Nothing AndAlso _
              m_curCol >= spd1.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If

    End Sub

    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles spd1.MouseDown
        ' Remembers that the coming Enter event comes from a mouse click.
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Frozen rows do not scroll, so the editor follows only when its row is below the frozen area.
    ''' </summary>
    Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        'Editorの表示/非表示を切り替えずに追随
        If m_curEditor IsNot Nothing AndAlso _
              m_curRow >= spd1.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If


    End Sub

    ''' <summary>
    ''' Positions the editor chosen by SetEditor over cell (PI_Row, PI_Col) and loads it with the
    ''' cell's value. It records the cell in m_curRow and m_curCol, which the scroll handlers read.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim sErrMsg As String = ""
        Dim rect As Rectangle

        Try
            ' An out-of-range cell returns before m_curEditor is cleared. Finally then refocuses
            ' the previous editor, or spd1 if there is none.
            If (PI_Row < 0) Or (spd1.ActiveSheet.RowCount <= PI_Row) Or _
               (PI_Col < 0) Or (spd1.ActiveSheet.ColumnCount <= PI_Col) Then
                Return
            End If

            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
            End If

            'Editorのクリア
            m_curEditor = Nothing

            'アクティブセルの設定
            spd1.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            'セル表示
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)


            'Editorの選択，データバインド
            SetEditor()
            ' When no editor fits the cell, the method exits and Finally puts focus on the grid.
            If m_curEditor Is Nothing Then Exit Sub

            ' Combo boxes are not loaded here. A number editor gets CDec of the cell value, which
            ' gives 0 for an empty cell. A date editor gets the cell text with its slashes
            ' removed, so yyyy/MM/dd becomes yyyyMMdd.
            If (TypeOf (m_curEditor) Is GcComboBox) = False Then
                If (TypeOf (m_curEditor) Is GcNumber) Then
                    CType(m_curEditor, GcNumber).Value = CDec(spd1.ActiveSheet.Cells(PI_Row, PI_Col).Value)
                ElseIf (TypeOf (m_curEditor) Is GcDateTime) Then
                    CType(m_curEditor, GcDateTime).Text = Replace(spd1.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
                Else
                    m_curEditor.Text = spd1.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If
            End If


            'セルの位置を取得
            rect = SpdComm.GetCellRectangle(spd1, spd1.ActiveSheet, PI_Row, PI_Col)

            '罫線の部分を避けてコントロールを置く
            m_curEditor.Top = rect.Top + 2
            m_curEditor.Left = rect.Left + 2
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4

            'Editorの表示
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name
            Exit Sub
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "引取書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs on every exit, including errors: focus goes to the editor when there is one,
            ' otherwise to the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spd1
            End If
        End Try
    End Sub
    '-----------------------------------------------------------------------------------
    '   End spread copy
    '-----------------------------------------------------------------------------------
End Class
