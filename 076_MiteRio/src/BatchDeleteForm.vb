' Lets the user pick one of six slip types, search them, tick rows in a grid and delete the ticked
' slips in one transaction. btnSearch_Click checks the criteria and delete permission and starts
' bgWorkerHyoji, which builds the column layout and loads the data. Its completion handler calls
' ShowData, which fills the grid from m_tblShow and strips the checkbox from rows that can't be
' deleted, writing the reason in the last column. SubF5Syori maps ticked grid rows back to
' m_tblShow by index and deletes each through the matching CLS_* object, while SubChangeMode
' switches between the Init, Searched and InitErr screen states.
Imports System.Data
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class BatchDeleteForm

    ''' <summary>
    ''' Program IDs of the six slip types. btnSearch_Click copies one into m_pgid, which drives the
    ''' permission lookup and, in spd1_CellDoubleClick, the name of the executable launched as
    ''' "FkHB_" &amp; id &amp; ".exe".
    ''' </summary>
    Private C_PG_ID_JYU As String = "D06"
    Private C_PG_ID_URI As String = "D11"
    Private C_PG_ID_HTU As String = "D21"
    Private C_PG_ID_SIR As String = "D31"
    Private C_PG_ID_NYK As String = "D71"
    Private C_PG_ID_SHA As String = "D81"

    ''' <summary>
    ''' Grid column holding the delete checkbox. It must stay 0: every layout in
    ''' bgWorkerHyoji_DoWork adds its checkbox entry first, and ShowData starts its header and data
    ''' loops at column 1 so this column is handled separately.
    ''' </summary>
    Private C_COL_DEL As Integer = 0
    ''' <summary>
    ''' Named grid styles registered by SetSpdDefine and referenced by name in the column layouts.
    ''' C_STYLENAME_TEXT has a second role: ShowData puts it on column C_COL_DEL of a row that may
    ''' not be deleted, and the select-all and clear-all buttons test for that style name to skip
    ''' such rows.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCenter"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    ''' <summary>
    ''' Registered as a left-aligned text style rather than a date style, because ShowData writes an
    ''' already formatted date-and-time string into these cells.
    ''' </summary>
    Private Const C_STYLENAME_YMD_TIME As String = "styYmdTime"
    ''' <summary>
    ''' Currency-type style used for counts and amounts; ShowData writes the field into the cell
    ''' Value as a string.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"


    ''' <summary>
    ''' Passed to each Read* call in bgWorkerHyoji_DoWork; the grid itself is filled from m_tblShow.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' One data-access object per slip type, all created on gcnnMain, the same connection on which
    ''' SubF5Syori begins, commits or rolls back its transaction around the delete calls.
    ''' </summary>
    Private m_clsJyu As CLS_D06_Jyu
    Private m_clsUri As CLS_D11_Uri
    Private m_clsHtu As CLS_D21_Htu
    Private m_clsSir As CLS_D31_Sir
    Private m_clsNyk As CLS_D71_Nyk
    Private m_clsSha As CLS_D81_Sha

    ''' <summary>
    ''' Screen states applied by SubChangeMode: Init shows only the criteria, Searched shows the
    ''' grid with the criteria locked, InitErr hides the main panel after a failed load.
    ''' </summary>
    Private Enum MyMode
        Init
        InitErr
        Searched
    End Enum

    Private m_mode As MyMode

    ''' <summary>
    ''' Permission class of the current user for the selected slip type, loaded by FK01_GetKengen in
    ''' btnSearch_Click and read later by ShowData (shipment-cancel right) and spd1_CellDoubleClick
    ''' (edit or view right); it stays 0 until the first search.
    ''' </summary>
    Private m_kyokaKbn_inp As Integer = 0

    ''' <summary>
    ''' Program ID and display name of the slip type of the last search; both stay empty until the
    ''' first search sets them.
    ''' </summary>
    Private m_pgid As String = ""
    Private m_pgNm As String = ""


    ''' <summary>
    ''' Restores window placement, builds the per-type data objects and grid styles and sets default
    ''' criteria. mySetting doubles as the error text: any non-empty value reaching Finally is shown
    ''' and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        '       この呼び出しはデザイナで必須です。
        InitializeComponent()

        '       InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim mySetting As String = ""
        Dim tmpWinState As String = ""

        Try

            '２重起動画面の動き・タイトル表示
            Me.Text = Me.lblFrmTitle.Text

            ' Window state is stored as the number CStr gives the enum (0 Normal, 1 Minimized, 2
            ' Maximized), the same form FRM_F16_001_FormClosing writes. Maximized only sets the
            ' state; a saved Minimized value restores nothing, so the form opens at its designer
            ' size; any other value, such as 0, restores width, height, top and left, each only if
            ' its key reads back with return 0 and a non-empty value.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", tmpWinState) = 0 And tmpWinState <> "" Then

                If tmpWinState = CStr(FormWindowState.Maximized) Then

                    Me.WindowState = FormWindowState.Maximized
                ElseIf tmpWinState <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", tmpWinState) = 0 And tmpWinState <> "" Then
                        ' CInt throws on a non-numeric stored value; the Catch below turns that
                        ' into the warning and aborts the form.
                        Me.Width = CInt(tmpWinState)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", tmpWinState) = 0 And tmpWinState <> "" Then
                        Me.Height = CInt(tmpWinState)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", tmpWinState) = 0 And tmpWinState <> "" Then
                        Me.Top = CInt(tmpWinState)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", tmpWinState) = 0 And tmpWinState <> "" Then
                        Me.Left = CInt(tmpWinState)
                    End If
                Else
                    '何もしない
                End If
            End If


            ' Each SendToBack puts its panel behind all siblings, so after the three calls
            ' pnlTitle is backmost, then pnlFoot, then pnl1. For docked controls WinForms lays out
            ' the backmost first, so this order decides which panel claims its edge first.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            m_clsJyu = New CLS_D06_Jyu(gcnnMain)
            m_clsUri = New CLS_D11_Uri(gcnnMain)
            m_clsHtu = New CLS_D21_Htu(gcnnMain)
            m_clsSir = New CLS_D31_Sir(gcnnMain)
            m_clsNyk = New CLS_D71_Nyk(gcnnMain)
            m_clsSha = New CLS_D81_Sha(gcnnMain)


            '条件の初期設定-------------------------------------
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so only the dialog result is set
                ' here and mySetting stays empty.
                Me.DialogResult = DialogResult.Abort
                Exit Sub
            End If

            ' The explicit call is needed because setting Checked to True raises CheckedChanged
            ' only when the value changes; if radSha was already checked, the labels and input
            ' formats would otherwise never be set.
            radSha.Checked = True
            radSha_CheckedChanged(Nothing, Nothing)

            txtDenNoFr.Text = ""
            txtDenNoTo.Text = ""
            ' Default start date is one month before the local clock, written as yyyyMMdd with the
            ' invariant culture so the digits don't depend on the user's calendar. AddMonths
            ' clamps the day, so the 31st of a month that follows a 30-day month gives the 30th.
            txtDenYmdFr.Text = Now().AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            txtDenYmdTo.Text = ""
            txtSimeYmd.Text = ""

            txtSakiCd.Text = ""
            lblSihskRm.Text = ""

            ' Fills cboJigyou. btnSearch_Click later reads the Tag of its selected item, so an
            ' item must be selected by then or that read throws.
            Call FK04_SetCombo_Jigyou(True, mySetting, cboJigyou)

            txtTanCd.Text = ""
            lblTanRm.Text = ""

            txtInpman.Text = ""
            lblInpmanRm.Text = ""
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""

            chkImportFl.Checked = False

            ProgressBar1.Visible = False

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' class and method name; every Catch block in this form builds its error text the same
            ' way.
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            mySetting = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name
        Finally

            If mySetting <> "" Then
                MessageBox.Show(mySetting, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this window with FK01_UpdateActivePG under gstrPgID, installs the shortcut keys
    ''' and enters Init. A negative registration result exits before any mode is set; an exception
    ''' switches to InitErr, which hides pnl1 and disables all function buttons.
    ''' </summary>
    Private Sub FRM_F16_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strMyFncNm As String  '自関数名
        Dim strErrMsg As String = ""

        Dim lngRtn As Long        '関数戻り

        Try


            ']AmActivePG
            strMyFncNm = gstrPgID

            lngRtn = FK01_UpdateActivePG(strMyFncNm, Me.Handle, strErrMsg)

            ' Leaves silently unless FK01_UpdateActivePG filled strErrMsg, which Finally then
            ' shows.
            If lngRtn < 0 Then
                Exit Sub
            End If

            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name
            SubChangeMode(MyMode.InitErr)


        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Logs the exit and saves the state and bounds that the constructor reads back. When
    ''' maximized or minimized, the normal bounds are saved.
    ''' </summary>
    Private Sub FRM_F16_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        FK01_WriteOpeLog("終了", "")

        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' CStr writes the enum as its number, which is the form the constructor compares against
        ' when reading it back.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

    End Sub

    ''' <summary>
    ''' Sets the grid's tab-strip policy, focus indicator and input map, and registers every named
    ''' style the column layouts use. Returns 0 only after all seven styles are added; any helper
    ''' failure leaves the initial -255 and exits early. Whatever text is in strErrMsg is shown by
    ''' Finally, and the constructor then aborts the form.
    ''' </summary>
    Private Function SetSpdDefine() As Integer


        Dim strErrMsg As String = ""

        Dim lngRtn As Integer '関数戻り

        SetSpdDefine = -255


        Try
            '共通設定

            'SPREADフォーカスインジケータの設定
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Call SetFocusIndicator(spd1)

            Call ChangeInputmap(spd1)


            With spd1.ActiveSheet

                '計算式、有効行の範囲に名前を指定する場合にはR1C1形式で指定する
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            End With

            '編集範囲、入力モードの決定
            With spd1.ActiveSheet.Models.Selection
            End With

            spd1.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'スタイルの追加
            With spd1
                ' Checkbox style for column C_COL_DEL. ShowData swaps it out per row to block
                ' deletion, so its name must stay different from C_STYLENAME_TEXT.
                lngRtn = SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_DELCHK, strErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If lngRtn <> 0 Then
                    Exit Function
                End If

                lngRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
                If lngRtn <> 0 Then
                    Exit Function
                End If

                lngRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
                If lngRtn <> 0 Then
                    Exit Function
                End If
                lngRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_CNTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
                If lngRtn <> 0 Then
                    Exit Function
                End If

                ' Registered as a date cell style, yet ShowData sets the cell Text from
                ' Com06_DayFmt rather than giving it a DateTime Value.
                lngRtn = SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, strErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If lngRtn <> 0 Then
                    Exit Function
                End If

                lngRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_YMD_TIME, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
                If lngRtn <> 0 Then
                    Exit Function
                End If

                'データあり
                lngRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, 0, 999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
                If lngRtn <> 0 Then
                    Exit Function
                End If


            End With

            With spd1.ActiveSheet

            End With

            SetSpdDefine = 0

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name


        Finally

            If strErrMsg <> "" Then


                MessageBox.Show(strErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try


    End Function

    ''' <summary>
    ''' F1 runs the same search as the button. It does nothing while a custom control's drop-down is
    ''' open, or while the form is disabled during a background search or a delete.
    ''' </summary>
    Private Sub FRM_F16_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode

            Case Keys.F1

                If btnSearch.Enabled Then
                    Call btnSearch_Click(Nothing, Nothing)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Applies one screen state and records it in m_mode, the only place that field is written. F7
    ''' to F11 are out of use in every state and F5 is never enabled here; it becomes usable only
    ''' when a grid checkbox is clicked or Select All is pressed.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' モード切替え

        Dim strErrMsg As String = ""        'エラーメッセージ
        Dim objCtl As Control
        Try

            Select Case PI_Mode

                Case MyMode.InitErr

                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    ' ChangeContainerEnabled is called after Enabled is set because it reads the
                    ' container's current Enabled value to choose the colours.
                    Me.pnlJoken.Enabled = True
                    objCtl = Me.pnlJoken
                    Call ChangeContainerEnabled(objCtl)

                    ' Runs after ChangeContainerEnabled so the per-type Enabled state and colour
                    ' of chkImportFl overwrite the colour the container pass just gave it. It also
                    ' clears txtSimeYmd again for the radJyu and radHtu types.
                    radSha_CheckedChanged(Nothing, Nothing)

                    Me.pnlAllBtn.Visible = False
                    Me.spd1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Each control in pnlDenpyo is cast to RadioButton, so the panel may hold only
                    ' radio buttons; anything else throws, and the Catch shows it. Focus goes to
                    ' the checked type.
                    For Each ctlObj As RadioButton In pnlDenpyo.Controls
                        If ctlObj.Checked Then
                            'DenType -------------------------------------------------------------
                            Me.ActiveControl = ctlObj
                            Exit For
                        End If
                    Next

                Case MyMode.Searched
                    ' Locks the criteria while a result is on screen, so the grid rows always
                    ' match the criteria and permission of the search that produced them; F6
                    ' returns to Init.
                    Me.pnlJoken.Enabled = False
                    objCtl = Me.pnlJoken
                    Call ChangeContainerEnabled(objCtl)

                    radSha_CheckedChanged(Nothing, Nothing)

                    Me.pnlAllBtn.Visible = True
                    Me.spd1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every ticked row of the shown result, one slip at a time, inside one transaction on
    ''' gcnnMain. Ticked rows are copied from m_tblShow by grid index into m_tblSelected, then the
    ''' type's ErrCheck_* runs, then each slip goes through its CLS_* delete call. Any negative
    ''' return or exception leaves the transaction open for Finally, which calls RollBack, so
    ''' nothing is committed.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        Dim blnTrn As Boolean = False

        Try

            FK01_WriteOpeLog("登録", ReturnDenpyoName())
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Clone copies the column schema without rows, which ImportRow needs in order to
            ' accept rows from m_tblShow.
            m_tblSelected = m_tblShow.Clone

            For RowIdx As Integer = 0 To Me.spd1_Bnr.RowCount - 1

                ' Row RowIdx of spd1_Bnr is taken to match m_tblShow row RowIdx, in the order
                ' ShowData wrote them. An untouched checkbox has no Value and CBool of Nothing is
                ' False, so only ticked rows are taken; rows that ShowData blocked have no
                ' checkbox to tick.
                If CBool(Me.spd1_Bnr.Cells(RowIdx, C_COL_DEL).Value) Then
                    m_tblSelected.ImportRow(m_tblShow.Rows(RowIdx))
                End If

            Next

            ' With zero ticked rows the Maximum is 0, every loop below is skipped and the
            ' transaction commits with nothing deleted.
            ProgressBar1.Maximum = m_tblSelected.Rows.Count
            ProgressBar1.Visible = True
            ProgressBar1.Update()

            ' blnTrn is set only after BeginTrans succeeds, so a failed begin is reported without
            ' a rollback call. From here on, every Exit Sub and every exception passes through the
            ' RollBack in Finally.
            If gcnnMain.BeginTrans <> Com01Def.Com01Err.Succ Then
                strErrMsg = "トランザクションの開始に失敗しました。"
                Exit Sub
            End If

            blnTrn = True

            Select Case True

                Case radJyu.Checked
                    ' Runs before any row is touched. A negative result exits with the transaction
                    ' still open, and Finally rolls it back and shows strErrMsg.
                    If ErrCheck_Jyu(strErrMsg) < 0 Then
                        Exit Sub
                    End If
                    For RowIdx As Integer = 0 To m_tblSelected.Rows.Count - 1
                        ' Declared with an initializer inside the loop, so each row starts from a
                        ' fresh structure. Initialize then sets its defaults before the key fields
                        ' are copied, and nothing carries over from the previous slip.
                        Dim typJyuHdDEL As CLS_D06_Jyu.gtypJyuHd = Nothing
                        typJyuHdDEL.Initialize()

                        typJyuHdDEL.KAISYA_CD = gstrKaiCd   'D06_JYU_HD
                        typJyuHdDEL.JDATA_NO = CInt(m_tblSelected.Rows(RowIdx).Item("JDATA_NO"))
                        typJyuHdDEL.DEN_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("DEN_YMD"))
                        typJyuHdDEL.HAIT_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("HAIT_YMD"))

                        typJyuHdDEL.TOKSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("TOKSK_CD"))
                        typJyuHdDEL.MDATA_NO = CInt(m_tblSelected.Rows(RowIdx).Item("MDATA_NO"))

                        ' Receives the row's RelayCnt_as_MDATA_NO minus one: a row reporting 3
                        ' passes 2, and a row reporting 1 passes 0.
                        typJyuHdDEL.OtherRelayCnt_as_MDATA_NO = CInt(m_tblSelected.Rows(RowIdx).Item("RelayCnt_as_MDATA_NO")) - 1

                        ' m_clsUri is handed in as well, and the server time is read again for
                        ' each row. A negative return aborts the whole batch, and Finally calls
                        ' RollBack on gcnnMain for the rows already processed.
                        If m_clsJyu.DeleteOneDenpyo(m_clsUri, typJyuHdDEL, Nothing, gcnnMain.GetSvrTime(False), False, strErrMsg) < 0 Then
                            Exit Sub
                        End If

                        ' Errors from the progress display are swallowed so a display problem can
                        ' never abort a delete in progress.
                        Try
                            ProgressBar1.Value = RowIdx
                            ProgressBar1.Update()
                        Catch ex As Exception
                        End Try
                    Next

                Case Me.radUri.Checked

                    If ErrCheck_Uri(strErrMsg) < 0 Then
                        Exit Sub
                    End If

                    For RowIdx As Integer = 0 To m_tblSelected.Rows.Count - 1
                        Dim typUriHdDEL As CLS_D11_Uri.gtypUriHd = Nothing
                        typUriHdDEL.Initialize()

                        typUriHdDEL.KAISYA_CD = gstrKaiCd   'D11_URI_HD
                        typUriHdDEL.DATA_NO = CInt(m_tblSelected.Rows(RowIdx).Item("DATA_NO"))
                        typUriHdDEL.DEN_NO = CInt(m_tblSelected.Rows(RowIdx).Item("DEN_NO"))
                        typUriHdDEL.DEN_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("DEN_YMD"))
                        typUriHdDEL.TOKSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("TOKSK_CD"))
                        typUriHdDEL.SEQSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("SEQSK_CD"))
                        typUriHdDEL.SIME_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("SIME_YMD"))

                        ' Rows whose DEN_NO equals FKDef.genmDenMishou take
                        ' DeleteOneDenpyo_IkkatuZei. ShowData already blocks such rows when
                        ' gunyUSE_ZEIDENPYU is Yes, so this branch meets them only under other
                        ' settings.
                        If CInt(m_tblSelected.Rows(RowIdx).Item("DEN_NO")) = FKDef.genmDenMishou Then
                            If m_clsUri.DeleteOneDenpyo_IkkatuZei(typUriHdDEL, gcnnMain.GetSvrTime(False), False, strErrMsg, True) < 0 Then
                                Exit Sub
                            End If

                        Else
                            If m_clsUri.DeleteOneDenpyo(typUriHdDEL, gcnnMain.GetSvrTime(False), False, strErrMsg, True, True) < 0 Then
                                Exit Sub
                            End If
                        End If

                        Try
                            ProgressBar1.Value = RowIdx
                            ProgressBar1.Update()
                        Catch ex As Exception
                        End Try
                    Next

                Case Me.radHtu.Checked

                    If ErrCheck_Htu(strErrMsg) < 0 Then
                        Exit Sub
                    End If

                    For RowIdx As Integer = 0 To m_tblSelected.Rows.Count - 1
                        Dim typHtuHdDEL As CLS_D21_Htu.gtypHtuHd = Nothing
                        typHtuHdDEL.Initialize()

                        typHtuHdDEL.KAISYA_CD = gstrKaiCd   'D21_HTU_HD
                        typHtuHdDEL.HDATA_NO = CInt(m_tblSelected.Rows(RowIdx).Item("HDATA_NO"))
                        typHtuHdDEL.DEN_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("DEN_YMD"))
                        typHtuHdDEL.SIRSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("SIRSK_CD"))

                        If m_clsHtu.DeleteOneDenpyo(typHtuHdDEL, gcnnMain.GetSvrTime(False), False, strErrMsg) < 0 Then
                            Exit Sub
                        End If

                        Try
                            ProgressBar1.Value = RowIdx
                            ProgressBar1.Update()
                        Catch ex As Exception
                        End Try
                    Next

                Case Me.radSir.Checked

                    If ErrCheck_Sir(strErrMsg) < 0 Then
                        Exit Sub
                    End If

                    For RowIdx As Integer = 0 To m_tblSelected.Rows.Count - 1
                        Dim typSirHdDEL As CLS_D31_Sir.gtypSirHd = Nothing
                        typSirHdDEL.Initialize()

                        typSirHdDEL.KAISYA_CD = gstrKaiCd   'D31_SIR_HD
                        typSirHdDEL.DATA_NO = CInt(m_tblSelected.Rows(RowIdx).Item("DATA_NO"))
                        typSirHdDEL.DEN_NO = CInt(m_tblSelected.Rows(RowIdx).Item("DEN_NO"))
                        typSirHdDEL.DEN_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("DEN_YMD"))
                        typSirHdDEL.SIRSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("SIRSK_CD"))
                        typSirHdDEL.SIHSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("SIHSK_CD"))
                        typSirHdDEL.SIME_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("SIME_YMD"))

                        ' Same DEN_NO split as the radUri branch. For this type ShowData has no
                        ' rule on genmDenMishou, so such rows reach here whenever they pass its
                        ' other checks.
                        If CInt(m_tblSelected.Rows(RowIdx).Item("DEN_NO")) = FKDef.genmDenMishou Then
                            If m_clsSir.DeleteOneDenpyo_IkkatuZei(typSirHdDEL, gcnnMain.GetSvrTime(False), False, strErrMsg, True) < 0 Then
                                Exit Sub
                            End If

                        Else
                            If m_clsSir.DeleteOneDenpyo(typSirHdDEL, gcnnMain.GetSvrTime(False), False, strErrMsg, True) < 0 Then
                                Exit Sub
                            End If
                        End If

                        Try
                            ProgressBar1.Value = RowIdx
                            ProgressBar1.Update()
                        Catch ex As Exception
                        End Try
                    Next

                Case Me.radNyk.Checked

                    If ErrCheck_Nyk(strErrMsg) < 0 Then
                        Exit Sub
                    End If

                    For RowIdx As Integer = 0 To m_tblSelected.Rows.Count - 1
                        Dim typNykHdDEL As CLS_D71_Nyk.gtypNykHd = Nothing
                        typNykHdDEL.Initialize()

                        typNykHdDEL.KAISYA_CD = gstrKaiCd   'D71_NYK_HD
                        typNykHdDEL.DATA_NO = CInt(m_tblSelected.Rows(RowIdx).Item("DATA_NO"))
                        typNykHdDEL.DEN_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("DEN_YMD"))
                        typNykHdDEL.TOKSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("TOKSK_CD"))
                        typNykHdDEL.SEQSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("SEQSK_CD"))
                        typNykHdDEL.SIME_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("SIME_YMD"))

                        If m_clsNyk.DeleteOneDenpyo(typNykHdDEL, gcnnMain.GetSvrTime(False), False, strErrMsg) < 0 Then
                            Exit Sub
                        End If

                        Try
                            ProgressBar1.Value = RowIdx
                            ProgressBar1.Update()
                        Catch ex As Exception
                        End Try
                    Next

                Case Me.radSha.Checked

                    If ErrCheck_Sha(strErrMsg) < 0 Then
                        Exit Sub
                    End If

                    For RowIdx As Integer = 0 To m_tblSelected.Rows.Count - 1
                        Dim typShaHdDEL As CLS_D81_Sha.gtypShaHd = Nothing
                        typShaHdDEL.Initialize()

                        typShaHdDEL.KAISYA_CD = gstrKaiCd   'D81_SHA_HD
                        typShaHdDEL.DATA_NO = CInt(m_tblSelected.Rows(RowIdx).Item("DATA_NO"))
                        typShaHdDEL.DEN_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("DEN_YMD"))
                        typShaHdDEL.SIRSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("SIRSK_CD"))
                        typShaHdDEL.SIHSK_CD = CStr(m_tblSelected.Rows(RowIdx).Item("SIHSK_CD"))
                        typShaHdDEL.SIME_YMD = CStr(m_tblSelected.Rows(RowIdx).Item("SIME_YMD"))

                        If m_clsSha.DeleteOneDenpyo(typShaHdDEL, gcnnMain.GetSvrTime(False), False, strErrMsg) < 0 Then
                            Exit Sub
                        End If

                        Try
                            ProgressBar1.Value = RowIdx
                            ProgressBar1.Update()
                        Catch ex As Exception
                        End Try
                    Next

            End Select

            ' Commit clears blnTrn so Finally won't roll back. The screen then returns to Init,
            ' which hides the grid, so the user must search again to see the remaining slips.
            gcnnMain.Commit()
            blnTrn = False
            '----------画面クリア------------------
            ProgressBar1.Visible = False
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name
        Finally
            If blnTrn = True Then
                gcnnMain.RollBack()
                blnTrn = False
            End If

            ' Repeats the UI reset for the failure paths; on success these lines just set the same
            ' values again.
            ProgressBar1.Visible = False
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Discards the result and returns to the criteria; it is the only function key usable in
    ''' Searched.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Call SubChangeMode(MyMode.Init)
    End Sub

    ''' <summary>
    ''' F7 to F11 have no action on this form; SubChangeMode keeps their buttons out of use in every
    ''' state.
    ''' </summary>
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

    ''' <summary>
    ''' Validates the criteria, decides the slip type and its warning text, checks that the user may
    ''' delete that type, copies the criteria into m_Joken and starts bgWorkerHyoji. The form stays
    ''' disabled until bgWorkerHyoji_RunWorkerCompleted re-enables it. Only failures before
    ''' RunWorkerAsync are handled here, by showing the message and returning to Init.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim strErrMsg As String = ""

        Try

            If ErrCheck(strErrMsg) < 0 Then
                ' ErrCheck has already shown its message and moved focus, so clearing it stops
                ' Finally from showing it twice and from resetting to Init.
                strErrMsg = ""
                Exit Sub
            End If

            FK01_WriteOpeLog("検索", ReturnDenpyoName() & ", 得意先/仕入先コード: " & txtSakiCd.Text.Trim)

            ' m_pgid, m_pgNm and lblWarning are set on every search, so a later double-click uses
            ' the type of the last search.
            Select Case True
                Case radJyu.Checked
                    m_pgid = C_PG_ID_JYU
                    m_pgNm = "受注入力"
                    lblWarning.Text = "出荷済みの受注伝票を削除すると、関連する全ての伝票が削除されます。売上伝票も削除されますので、必要に応じて締切処理を再実行してください。"
                Case radUri.Checked
                    m_pgid = C_PG_ID_URI
                    m_pgNm = "売上入力"
                    lblWarning.Text = "請求締切処理済、仕訳済みの伝票を削除した場合はそれぞれ再度処理してください。"
                Case radHtu.Checked
                    m_pgid = C_PG_ID_HTU
                    m_pgNm = "発注入力"
                    lblWarning.Text = ""
                Case radSir.Checked
                    m_pgid = C_PG_ID_SIR
                    m_pgNm = "仕入入力"
                    lblWarning.Text = "支払締切処理済、仕訳済みの伝票を削除した場合はそれぞれ再度処理してください。"
                Case radNyk.Checked
                    m_pgid = C_PG_ID_NYK
                    m_pgNm = "入金入力"
                    lblWarning.Text = "請求締切処理済、仕訳済みの伝票を削除した場合はそれぞれ再度処理してください。"
                Case radSha.Checked
                    m_pgid = C_PG_ID_SHA
                    m_pgNm = "支払入力"
                    lblWarning.Text = "支払締切処理済、仕訳済みの伝票を削除した場合はそれぞれ再度処理してください。"
            End Select

            ' Any failure from FK01_GetKengen replaces its message with this fixed text naming the
            ' slip type.
            If FK01_GetKengen(m_pgid, gstrInpMan, m_kyokaKbn_inp, strErrMsg) < 0 Then
                strErrMsg = m_pgNm & "の権限取得に失敗しました"
                Exit Sub
            End If

            ' A user without delete permission never reaches the grid, so the rows ticked for
            ' SubF5Syori always come from a search that passed this check.
            If FK01_Kengen_CanDelete(m_kyokaKbn_inp) = False Then
                strErrMsg = m_pgNm & "の削除権限がありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            pnlJoken.Enabled = False
            Dim objCtl As Control = pnlJoken
            Call ChangeContainerEnabled(objCtl)


            ' m_Joken is rebuilt on every search, here on the UI thread before the worker starts.
            ' If cboJigyou has no selected item, reading its Tag throws and the Catch reports it.
            ' ImportFl is 1 or 0, and the radio handler unchecks the box for every type except
            ' radJyu and radUri.
            With m_Joken
                .Initialize()

                txtSakiCd.CdCheck()
                .SakiCd = txtSakiCd.Text.Trim
                .DenYmdFr = txtDenYmdFr.Text.Trim
                .DenYmdTo = txtDenYmdTo.Text.Trim
                .DenNoFr = txtDenNoFr.Text.Trim
                .DenNoTo = txtDenNoTo.Text.Trim
                .SimeYmd = txtSimeYmd.Text.Trim
                .JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim
                txtTanCd.CdCheck()
                .TanCd = txtTanCd.Text.Trim
                .InpmanCd = txtInpman.Text.Trim
                .ChgYmdFr = txtChgYmdFr.Text.Trim
                .ChgYmdTo = txtChgYmdTo.Text.Trim
                .ImportFl = If(chkImportFl.Checked, 1, 0)
            End With
            '----初期化----
            spd1.ActiveSheet.RowCount = 0
            'データの読み込み
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SubChangeMode(MyMode.Init)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It builds the column layout for the checked type into m_colInfo
    ''' and loads its data into m_ds through the matching Read* function. e.Result stays -255 unless
    ''' the whole Select finishes, and every exception is caught, so RunWorkerCompleted can read
    ''' e.Result without it rethrowing.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try

            e.Result = -255

            Select Case True
                Case radJyu.Checked
                    m_colInfo.Clear()
                    ' Layout entries are title, width, style name and field name, and the entry
                    ' index becomes the grid column index. Entry 0 must be the delete checkbox at
                    ' C_COL_DEL. The last entry, titled ※ with an empty field, is where ShowData
                    ' writes the reason a row can't be deleted; in this 18-entry layout that is
                    ' column 17.
                    Call AddColInfo("削除", 10, C_STYLENAME_DELCHK, "")
                    Call AddColInfo("受注No", 85, C_STYLENAME_TEXT_RIGHT, "JYU_NO")
                    Call AddColInfo("得意先コード", 110, C_STYLENAME_TEXT, "TOKSK_CD")
                    Call AddColInfo("得意先略名", 140, C_STYLENAME_TEXT, "TOKSK_RM")
                    Call AddColInfo("現場名", 140, C_STYLENAME_TEXT, "GENBA_NM1")
                    Call AddColInfo("事業所略名", 80, C_STYLENAME_TEXT, "JIGYOU_RM")
                    Call AddColInfo("受注日", 90, C_STYLENAME_YMD, "DEN_YMD")
                    Call AddColInfo("開始日", 90, C_STYLENAME_YMD, "START_YMD")
                    Call AddColInfo("配達日", 90, C_STYLENAME_YMD, "HAIT_YMD")
                    Call AddColInfo("出荷", 40, C_STYLENAME_TEXT_CNTER, "SYUKKA_UMU")
                    Call AddColInfo("ｲﾝﾎﾟｰﾄ", 60, C_STYLENAME_TEXT_CNTER, "IMPORT_FL_NM")
                    Call AddColInfo("１行目品名", 180, C_STYLENAME_TEXT, "HIN_NM_LINE_1")
                    Call AddColInfo("担当者略名", 80, C_STYLENAME_TEXT, "TAN_RM")
                    Call AddColInfo("明細行数", 60, C_STYLENAME_INTEGER, "LINE_CNT")
                    Call AddColInfo("伝票金額", 80, C_STYLENAME_INTEGER, "TOTAL_KIN")
                    Call AddColInfo("更新日時", 150, C_STYLENAME_YMD_TIME, "CHG_YMD")
                    Call AddColInfo("入力担当者", 80, C_STYLENAME_TEXT, "INPMAN_RM")
                    Call AddColInfo("※", 350, C_STYLENAME_TEXT, "")

                    ' A negative return exits with e.Result still -255; Finally shows any message
                    ' from this worker thread.
                    If ReadSalesOrders(m_ds, strErrMsg) < 0 Then
                        Exit Sub
                    End If
                Case Me.radUri.Checked
                    m_colInfo.Clear()
                    Call AddColInfo("削除", 10, C_STYLENAME_DELCHK, "")
                    Call AddColInfo("売上伝票No", 85, C_STYLENAME_TEXT_RIGHT, "DEN_NO")
                    Call AddColInfo("得意先コード", 110, C_STYLENAME_TEXT, "TOKSK_CD")
                    Call AddColInfo("得意先略名", 140, C_STYLENAME_TEXT, "TOKSK_RM")
                    Call AddColInfo("現場名", 140, C_STYLENAME_TEXT, "GENBA_NM1")
                    Call AddColInfo("事業所略名", 80, C_STYLENAME_TEXT, "JIGYOU_RM")
                    Call AddColInfo("売上日", 90, C_STYLENAME_YMD, "DEN_YMD")
                    Call AddColInfo("請求締日", 90, C_STYLENAME_YMD, "SIME_YMD")
                    Call AddColInfo("ｲﾝﾎﾟｰﾄ", 60, C_STYLENAME_TEXT_CNTER, "IMPORT_FL_NM")
                    Call AddColInfo("継続", 40, C_STYLENAME_TEXT_CNTER, "KEIZOKU_FL_NM")
                    Call AddColInfo("検収伝票", 60, C_STYLENAME_TEXT_CNTER, "KENSYU_NO_NM")
                    Call AddColInfo("１行目品名", 180, C_STYLENAME_TEXT, "HIN_NM_LINE_1")
                    Call AddColInfo("担当者略名", 80, C_STYLENAME_TEXT, "TAN_RM")
                    Call AddColInfo("明細行数", 60, C_STYLENAME_INTEGER, "LINE_CNT")
                    Call AddColInfo("伝票金額", 80, C_STYLENAME_INTEGER, "TOTAL_KIN")
                    Call AddColInfo("更新日時", 150, C_STYLENAME_YMD_TIME, "CHG_YMD")
                    Call AddColInfo("入力担当者", 80, C_STYLENAME_TEXT, "INPMAN_RM")
                    Call AddColInfo("※", 350, C_STYLENAME_TEXT, "")


                    If ReadUri(m_ds, strErrMsg) < 0 Then
                        Exit Sub
                    End If

                Case Me.radHtu.Checked
                    m_colInfo.Clear()
                    Call AddColInfo("削除", 10, C_STYLENAME_DELCHK, "")
                    Call AddColInfo("発注No", 85, C_STYLENAME_TEXT_RIGHT, "HTU_NO")
                    Call AddColInfo("仕入先コード", 110, C_STYLENAME_TEXT, "SIRSK_CD")
                    Call AddColInfo("仕入先略名", 140, C_STYLENAME_TEXT, "SIRSK_RM")
                    Call AddColInfo("事業所略名", 80, C_STYLENAME_TEXT, "JIGYOU_RM")
                    Call AddColInfo("発注日", 90, C_STYLENAME_YMD, "DEN_YMD")
                    Call AddColInfo("入荷", 40, C_STYLENAME_TEXT_CNTER, "NYUKA_UMU")
                    Call AddColInfo("１行目品名", 180, C_STYLENAME_TEXT, "HIN_NM_LINE_1")
                    Call AddColInfo("担当者略名", 80, C_STYLENAME_TEXT, "TAN_RM")
                    Call AddColInfo("明細行数", 60, C_STYLENAME_INTEGER, "LINE_CNT")
                    Call AddColInfo("伝票金額", 80, C_STYLENAME_INTEGER, "TOTAL_KIN")
                    Call AddColInfo("更新日時", 150, C_STYLENAME_YMD_TIME, "CHG_YMD")
                    Call AddColInfo("入力担当者", 80, C_STYLENAME_TEXT, "INPMAN_RM")
                    Call AddColInfo("※", 350, C_STYLENAME_TEXT, "")

                    If ReadHtu(m_ds, strErrMsg) < 0 Then
                        Exit Sub
                    End If

                Case Me.radSir.Checked
                    m_colInfo.Clear()
                    Call AddColInfo("削除", 10, C_STYLENAME_DELCHK, "")
                    Call AddColInfo("仕入伝票No", 85, C_STYLENAME_TEXT_RIGHT, "DEN_NO")
                    Call AddColInfo("仕入先コード", 110, C_STYLENAME_TEXT, "SIRSK_CD")
                    Call AddColInfo("仕入先略名", 140, C_STYLENAME_TEXT, "SIRSK_RM")
                    Call AddColInfo("事業所略名", 80, C_STYLENAME_TEXT, "JIGYOU_RM")
                    Call AddColInfo("仕入日", 90, C_STYLENAME_YMD, "DEN_YMD")
                    Call AddColInfo("支払締日", 90, C_STYLENAME_YMD, "SIME_YMD")
                    Call AddColInfo("１行目品名", 180, C_STYLENAME_TEXT, "HIN_NM_LINE_1")
                    Call AddColInfo("担当者略名", 80, C_STYLENAME_TEXT, "TAN_RM")
                    Call AddColInfo("明細行数", 60, C_STYLENAME_INTEGER, "LINE_CNT")
                    Call AddColInfo("伝票金額", 80, C_STYLENAME_INTEGER, "TOTAL_KIN")
                    Call AddColInfo("更新日時", 150, C_STYLENAME_YMD_TIME, "CHG_YMD")
                    Call AddColInfo("入力担当者", 80, C_STYLENAME_TEXT, "INPMAN_RM")
                    Call AddColInfo("※", 350, C_STYLENAME_TEXT, "")

                    If ReadSir(m_ds, strErrMsg) < 0 Then
                        Exit Sub
                    End If

                Case Me.radNyk.Checked
                    m_colInfo.Clear()
                    Call AddColInfo("削除", 10, C_STYLENAME_DELCHK, "")
                    Call AddColInfo("入金伝票No", 85, C_STYLENAME_TEXT_RIGHT, "DEN_NO")
                    Call AddColInfo("得意先コード", 110, C_STYLENAME_TEXT, "TOKSK_CD")
                    Call AddColInfo("得意先略名", 140, C_STYLENAME_TEXT, "TOKSK_RM")
                    Call AddColInfo("事業所略名", 80, C_STYLENAME_TEXT, "JIGYOU_RM")
                    Call AddColInfo("入金日", 90, C_STYLENAME_YMD, "DEN_YMD")
                    Call AddColInfo("請求締日", 90, C_STYLENAME_YMD, "SIME_YMD")
                    Call AddColInfo("１行目伝区", 80, C_STYLENAME_TEXT_CNTER, "DENKU_RM_LINE_1")
                    Call AddColInfo("担当者略名", 80, C_STYLENAME_TEXT, "TAN_RM")
                    Call AddColInfo("明細行数", 60, C_STYLENAME_INTEGER, "LINE_CNT")
                    Call AddColInfo("伝票金額", 80, C_STYLENAME_INTEGER, "TOTAL_KIN")
                    Call AddColInfo("更新日時", 150, C_STYLENAME_YMD_TIME, "CHG_YMD")
                    Call AddColInfo("入力担当者", 80, C_STYLENAME_TEXT, "INPMAN_RM")
                    Call AddColInfo("※", 350, C_STYLENAME_TEXT, "")

                    If ReadNyk(m_ds, strErrMsg) < 0 Then
                        Exit Sub
                    End If

                Case Me.radSha.Checked
                    m_colInfo.Clear()
                    Call AddColInfo("削除", 10, C_STYLENAME_DELCHK, "")
                    Call AddColInfo("支払伝票No", 85, C_STYLENAME_TEXT_RIGHT, "DEN_NO")
                    Call AddColInfo("仕入先コード", 110, C_STYLENAME_TEXT, "SIRSK_CD")
                    Call AddColInfo("仕入先略名", 140, C_STYLENAME_TEXT, "SIRSK_RM")
                    Call AddColInfo("事業所略名", 80, C_STYLENAME_TEXT, "JIGYOU_RM")
                    Call AddColInfo("支払日", 90, C_STYLENAME_YMD, "DEN_YMD")
                    Call AddColInfo("支払締日", 90, C_STYLENAME_YMD, "SIME_YMD")
                    Call AddColInfo("１行目伝区", 80, C_STYLENAME_TEXT_CNTER, "DENKU_RM_LINE_1")
                    Call AddColInfo("担当者略名", 80, C_STYLENAME_TEXT, "TAN_RM")
                    Call AddColInfo("明細行数", 60, C_STYLENAME_INTEGER, "LINE_CNT")
                    Call AddColInfo("伝票金額", 80, C_STYLENAME_INTEGER, "TOTAL_KIN")
                    Call AddColInfo("更新日時", 150, C_STYLENAME_YMD_TIME, "CHG_YMD")
                    Call AddColInfo("入力担当者", 80, C_STYLENAME_TEXT, "INPMAN_RM")
                    Call AddColInfo("※", 350, C_STYLENAME_TEXT, "")

                    If ReadSha(m_ds, strErrMsg) < 0 Then
                        Exit Sub
                    End If
            End Select

            e.Result = 0

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try


    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' Back on the UI thread after the load. A negative result resets to Init and calls
    ''' FK01_FncToTopGamenEx; otherwise ShowData fills the grid, the view moves to the first row and
    ''' the screen enters Searched. Finally always re-enables the form, and any message returns it
    ''' to Init before the message is shown.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Dim lngRtn As Long        '関数戻り

        Try

            If CInt(e.Result) < 0 Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
                SubChangeMode(MyMode.Init)
                lngRtn = FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Sub
            End If

            '一覧への表示
            lngRtn = ShowData(strErrMsg)

            ' ShowData puts its message in strErrMsg without showing it; Finally shows it after
            ' resetting to Init.
            If lngRtn < 0 Then
                Exit Sub
            End If

            If spd1.ActiveSheet.RowCount > 0 Then
                ' Cell (0, 1) is first scrolled to the top left. The active cell then moves to the
                ' checkbox column with Nearest, which scrolls no further, leaving the grid at its
                ' origin with focus on the first checkbox.
                Me.spd1.ActiveSheet.SetActiveCell(0, 1)
                Me.spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top,
                                       FarPoint.Win.Spread.HorizontalPosition.Left)
                Me.spd1.ActiveSheet.SetActiveCell(0, 0)
                Me.spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest,
                                       FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            SubChangeMode(MyMode.Searched)

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            ' spd1 is visible only when SubChangeMode reached Searched, so focus goes to the grid
            ' only when a result is shown.
            If Me.spd1.Visible = True Then
                Me.ActiveControl = Me.spd1
            End If

            If strErrMsg <> "" Then
                SubChangeMode(MyMode.Init)

                MessageBox.Show(strErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Writes m_tblShow into the sheet using the layout in m_colInfo, then marks every row that may
    ''' not be deleted. A blocked row gets C_STYLENAME_TEXT in column C_COL_DEL, which removes its
    ''' checkbox, and a reason in the ※ column. Returns 0 on success, or -255 with the error text in
    ''' PO_ErrMsg; it shows nothing itself.
    ''' </summary>
    Private Function ShowData(ByRef PO_ErrMsg As String) As Integer

        ' Stays 0 if no layout entry is titled ※, in which case reasons would land in column 0;
        ' every layout built in bgWorkerHyoji_DoWork has such an entry.
        Dim colIdx_COMMENT As Integer = 0

        ShowData = -255

        Try
            PO_ErrMsg = ""

            With spd1.ActiveSheet

                '----列の設定---- 
                .ColumnCount = m_colInfo.Count
                .RowCount = m_tblShow.Rows.Count

                ' Starts at 1, so the checkbox column keeps its existing header and width, and the
                ' width 10 in its layout entry is not applied.
                For intIdx As Integer = 1 To m_colInfo.Count - 1
                    .Columns(intIdx).Label = m_colInfo(intIdx).Title
                    .Columns(intIdx).Width = CInt(m_colInfo(intIdx).ColWidth)

                    If m_colInfo(intIdx).Title = "※" Then
                        colIdx_COMMENT = intIdx
                    End If
                Next

                ' Styles are set on whole columns first; the per-row checks below then override
                ' only column C_COL_DEL of blocked rows.
                If .RowCount <> 0 Then

                    .Cells(0, C_COL_DEL, .RowCount - 1, C_COL_DEL).StyleName = C_STYLENAME_DELCHK

                    For ColIdx As Integer = 1 To m_colInfo.Count - 1
                        .Cells(0, ColIdx, .RowCount - 1, ColIdx).StyleName = m_colInfo(ColIdx).StyleName
                    Next

                    Dim rowIdx As Integer

                    For rowIdx = 0 To m_tblShow.Rows.Count - 1
                        Dim rowData As DataRow = m_tblShow.Rows(rowIdx)

                        For colIdx As Integer = 1 To m_colInfo.Count - 1


                            Select Case m_colInfo(colIdx).FieldName

                                Case ""
                                    ' This Continue For moves to the next column, skipping layout
                                    ' entries without a field, such as the ※ column, which stays
                                    ' empty unless a rule below writes into it.
                                    Continue For

                                Case Else

                                    Select Case m_colInfo(colIdx).StyleName
                                        Case C_STYLENAME_TEXT,
                                             C_STYLENAME_TEXT_RIGHT,
                                             C_STYLENAME_TEXT_CNTER
                                            .Cells(rowIdx, colIdx).Text = CStr(rowData(m_colInfo(colIdx).FieldName))

                                        Case C_STYLENAME_YMD
                                            ' The stored date string passes through Com06_99toDD
                                            ' and then Com06_DayFmt, and is shown as text rather
                                            ' than as a DateTime value.
                                            .Cells(rowIdx, colIdx).Text = Com06_DayFmt(Com06_99toDD(CStr(rowData(m_colInfo(colIdx).FieldName))))

                                        Case C_STYLENAME_YMD_TIME
                                            ' Formatted with the invariant culture, so the
                                            ' separators are always / and : whatever the user's
                                            ' locale.
                                            .Cells(rowIdx, colIdx).Value = CDate(rowData(m_colInfo(colIdx).FieldName)).ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)

                                        Case C_STYLENAME_INTEGER
                                            .Cells(rowIdx, colIdx).Value = CStr(rowData(m_colInfo(colIdx).FieldName))

                                    End Select

                            End Select

                        Next   'ColIdx

                        ' The office rule runs first. Unless gstrInpYaku equals
                        ' FKDef.genmYaku.OtherJigyoOK, a row whose trimmed DEN_JIGYOU_CD differs
                        ' from the trimmed gstrInpJigyou is blocked, and no other rule is checked.
                        If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK AndAlso gstrInpJigyou.Trim <> CStr(rowData("DEN_JIGYOU_CD")).Trim Then
                            .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                            .Cells(rowIdx, colIdx_COMMENT).Text = "他事業所データのため削除できません"

                        Else

                            ' From here each Continue For moves to the next row, so the first
                            ' failing rule decides the message. The date window is inclusive and
                            ' compared as strings, which follows date order only while both sides
                            ' are same-length yyyyMMdd-style digit strings. radJyu and radHtu use
                            ' their own bounds.
                            If radJyu.Checked OrElse radHtu.Checked Then
                                If CStr(rowData("DEN_YMD")) < gunyINP_MIN_YMD_JYUHTU Then
                                    .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                    .Cells(rowIdx, colIdx_COMMENT).Text = "受発注入力可能年月日範囲外のため削除できません"
                                    Continue For

                                ElseIf CStr(rowData("DEN_YMD")) > gunyINP_MAX_YMD_JYUHTU Then
                                    .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                    .Cells(rowIdx, colIdx_COMMENT).Text = "受発注入力可能年月日範囲外のため削除できません"
                                    Continue For
                                End If
                            Else
                                If CStr(rowData("DEN_YMD")) < gunyINP_MIN_YMD Then
                                    .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                    .Cells(rowIdx, colIdx_COMMENT).Text = "入力可能年月日範囲外のため削除できません"
                                    Continue For

                                ElseIf CStr(rowData("DEN_YMD")) > gunyINP_MAX_YMD Then
                                    .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                    .Cells(rowIdx, colIdx_COMMENT).Text = "入力可能年月日範囲外のため削除できません"
                                    Continue For
                                End If
                            End If

                            ' A row whose TORI_SIYO_KBN is 0 is blocked, whatever its type.
                            If CInt(rowData("TORI_SIYO_KBN")) = 0 Then
                                .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                .Cells(rowIdx, colIdx_COMMENT).Text = "得意先（または仕入先）の使用区分が「使用しない」のため削除できません"
                                Continue For

                            End If

                            Select Case True
                                Case radJyu.Checked

                                    ' For radJyu, a blank GENBA_CD skips the site check. A shipped
                                    ' order (SYUKKA_UMU "有") is blocked in four cases: either date
                                    ' falls before gunyINP_MIN_YMD; START_YMD is before
                                    ' SEIQ_KAKUTEI_YMD; HAIT_YMD is before it under the HaitYmd
                                    ' setting of gunySYUKKA_URI_YMD; or the user lacks the
                                    ' shipment-cancel right. The HENK_UMU check then applies to
                                    ' shipped and unshipped orders alike.
                                    If CStr(rowData("GENBA_CD")).Trim <> "" AndAlso CInt(rowData("GENBA_SIYO_KBN")) = 0 Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "現場の使用区分が「使用しない」のため削除できません"

                                    Else
                                        If CStr(rowData("SYUKKA_UMU")) = "有" Then
                                            If CStr(rowData("HAIT_YMD")) < gunyINP_MIN_YMD OrElse
                                                CStr(rowData("START_YMD")) < gunyINP_MIN_YMD Then
                                                .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                                .Cells(rowIdx, colIdx_COMMENT).Text = "配達日または開始日が入力可能年月日範囲外のため削除できません"
                                                Continue For

                                            ElseIf CStr(rowData("START_YMD")) < CStr(rowData("SEIQ_KAKUTEI_YMD")) Then  '### 2011/11/04　請求確定済みの締　###
                                                .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                                .Cells(rowIdx, colIdx_COMMENT).Text = "開始日が請求確定済みより前のため削除できません"
                                                Continue For

                                            ElseIf gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd AndAlso
                                                CStr(rowData("HAIT_YMD")) < CStr(rowData("SEIQ_KAKUTEI_YMD")) Then  '### 請求確定済みの締　###
                                                .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                                .Cells(rowIdx, colIdx_COMMENT).Text = "配達日が請求確定済みより前のため削除できません"
                                                Continue For

                                            ElseIf Not FK01_Kengen_CanSyukkaCancel(m_kyokaKbn_inp) Then
                                                .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                                .Cells(rowIdx, colIdx_COMMENT).Text = "出荷取消の権限がないため削除できません"
                                                Continue For
                                            End If
                                        End If

                                        If CStr(rowData("HENK_UMU")) = "有" Then
                                            .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                            .Cells(rowIdx, colIdx_COMMENT).Text = "検収済の明細を含む伝票のため削除できません"
                                            Continue For

                                        End If
                                    End If

                                Case Me.radUri.Checked

                                    If CStr(rowData("GENBA_CD")).Trim <> "" AndAlso
                                        CInt(rowData("GENBA_SIYO_KBN")) = 0 Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "現場の使用区分が「使用しない」のため削除できません"      '2011/06/14

                                    ElseIf Com06_99toDD(CStr(rowData("SIME_YMD"))) <= CStr(rowData("SEIQ_KAKUTEI_YMD")) Then '### 2011/11/04　請求確定済みの締　###
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "請求確定済みのため削除できません"
                                        Continue For


                                    ElseIf CInt(rowData("KEIZOKU_FL")) = 0 AndAlso CInt(rowData("RENT_IKKATU")) = 1 Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "一括の出荷時売上伝票のため削除できません"

                                    ElseIf CInt(rowData("DEN_NO")) = FKDef.genmDenMishou AndAlso gunyUSE_ZEIDENPYU = genmUseZeiDenpyu.Yes Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "請求時一括消費税データのため削除できません"

                                    ElseIf CInt(rowData("KENSYU_DATA_NO")) <> 0 And CInt(rowData("KEIZOKU_INIT_FL")) = 0 Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "検収入力にて作成された伝票のためこの画面では削除できません"

                                    End If

                                Case Me.radHtu.Checked

                                    If CStr(rowData("NYUKA_UMU")) = "有" Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "仕入済みのため削除できません"

                                    End If

                                Case Me.radSir.Checked

                                    ' Checked only when gunySIHAKYOKA_KBN is No; under other
                                    ' settings, a slip dated inside a closed SHA_SIM_YMD period
                                    ' stays deletable. Equal dates count as closed.
                                    If gunySIHAKYOKA_KBN = genmSihaKyoka.No AndAlso
                                        Com06_99toDD(CStr(rowData("SIME_YMD"))) <= CStr(rowData("SHA_SIM_YMD")) Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "支払締切済みのため削除できません"

                                    End If

                                Case Me.radNyk.Checked

                                    ' Any non-zero FURI_OYA_DATA_NO blocks the row before the
                                    ' closing-date check is made.
                                    If CInt(rowData("FURI_OYA_DATA_NO")) <> 0 Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "入金振替処理で作成された伝票のため削除できません"

                                    ElseIf Com06_99toDD(CStr(rowData("SIME_YMD"))) <= CStr(rowData("SEIQ_KAKUTEI_YMD")) Then '### 2011/11/04　請求確定済みの締　###
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "請求確定済みのため削除できません"

                                    End If

                                Case Me.radSha.Checked

                                    If gunySIHAKYOKA_KBN = genmSihaKyoka.No AndAlso
                                            Com06_99toDD(CStr(rowData("SIME_YMD"))) <= CStr(rowData("SHA_SIM_YMD")) Then
                                        .Cells(rowIdx, C_COL_DEL).StyleName = C_STYLENAME_TEXT
                                        .Cells(rowIdx, colIdx_COMMENT).Text = "支払締切済みのため削除できません"

                                    End If

                            End Select
                        End If

                    Next
                End If

                If .RowCount > 0 Then
                    ' Locks columns 1 to ColumnCount-1 on every row, so only the checkbox column
                    ' can be edited.
                    spd1.ActiveSheet.Cells(0, 1, .RowCount - 1, .ColumnCount - 1).Locked = True
                End If

            End With

            ShowData = 0

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Any checkbox click, ticking or unticking, enables F5, and it stays enabled even if every box
    ''' is cleared again.
    ''' </summary>
    Private Sub spd1_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked

        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)

    End Sub

    ''' <summary>
    ''' Colours radio buttons and check boxes inside a container by its current Enabled value:
    ''' Transparent when enabled, lockedBackColor when not. Nested Panels and GroupBoxes are handled
    ''' by recursion; a child's Enabled reads False whenever its parent is disabled, so nested
    ''' containers follow the outer one. Other control types are left as they are.
    ''' </summary>
    Private Sub ChangeContainerEnabled(ByRef PI_Container As Control)

        Dim strErrMsg As String = ""

        Dim objCtl As Control
        Dim blnEnabled As Boolean

        Try

            blnEnabled = PI_Container.Enabled

            For Each objCtl In PI_Container.Controls

                Select Case True
                    Case TypeOf objCtl Is RadioButton
                        If blnEnabled = True Then
                            CType(objCtl, RadioButton).BackColor = Color.Transparent
                        Else
                            CType(objCtl, RadioButton).BackColor = lockedBackColor
                        End If
                    Case TypeOf objCtl Is CheckBox
                        If blnEnabled = True Then
                            CType(objCtl, CheckBox).BackColor = Color.Transparent
                        Else
                            CType(objCtl, CheckBox).BackColor = lockedBackColor
                        End If

                    Case TypeOf objCtl Is Panel,
                                TypeOf objCtl Is GroupBox
                        Call ChangeContainerEnabled(objCtl)

                End Select
            Next
        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Handles all six type buttons. Switching type raises CheckedChanged twice, once for the
    ''' button losing its check and once for the one gaining it; Select Case True always picks the
    ''' currently checked button, so both calls apply the same settings.
    ''' </summary>
    Private Sub radSha_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSha.CheckedChanged, radUri.CheckedChanged, radSir.CheckedChanged, radNyk.CheckedChanged, radJyu.CheckedChanged, radHtu.CheckedChanged
        Select Case True

            Case Me.radJyu.Checked
                lblTitle_Saki.Text = "得意先"
                lblTitle_DenYmd.Text = "受注日"
                lblTitle_Sime.Text = "請求締日"
                txtSimeYmd.Text = ""
                ' radJyu and radHtu have no closing-date criterion, so the box is cleared as well
                ' as disabled, leaving m_Joken.SimeYmd empty for those searches.
                txtSimeYmd.Enabled = False
                lblTitle_DenNo.Text = "受注No"
                txtDenNoFr.Format = "H"
                txtDenNoTo.Format = "H"
                ' Only radJyu and radUri keep chkImportFl; the other four types uncheck and
                ' disable it, so m_Joken.ImportFl is always 0 for them.
                chkImportFl.Enabled = True
                chkImportFl.BackColor = Color.Transparent
                ' Sets the master txtSakiCd checks codes against: Toksk for radJyu, radUri and
                ' radNyk, Sirsk for the other three.
                txtSakiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk

            Case Me.radUri.Checked
                lblTitle_Saki.Text = "得意先"
                lblTitle_DenYmd.Text = "売上日"
                lblTitle_Sime.Text = "請求締日"
                txtSimeYmd.Enabled = True
                lblTitle_DenNo.Text = "伝票No"
                txtDenNoFr.Format = "9"
                txtDenNoTo.Format = "9"
                chkImportFl.Enabled = True
                chkImportFl.BackColor = Color.Transparent
                txtSakiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk

            Case Me.radHtu.Checked
                lblTitle_Saki.Text = "仕入先"
                lblTitle_DenYmd.Text = "発注日"
                lblTitle_Sime.Text = "支払締日"
                txtSimeYmd.Text = ""
                txtSimeYmd.Enabled = False
                lblTitle_DenNo.Text = "発注No"
                txtDenNoFr.Format = "H"
                txtDenNoTo.Format = "H"
                chkImportFl.Enabled = False
                chkImportFl.Checked = False
                chkImportFl.BackColor = lockedBackColor
                txtSakiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk

            Case Me.radSir.Checked
                lblTitle_Saki.Text = "仕入先"
                lblTitle_DenYmd.Text = "仕入日"
                lblTitle_Sime.Text = "支払締日"
                txtSimeYmd.Enabled = True
                lblTitle_DenNo.Text = "伝票No"
                txtDenNoFr.Format = "9"
                txtDenNoTo.Format = "9"
                chkImportFl.Enabled = False
                chkImportFl.Checked = False
                chkImportFl.BackColor = lockedBackColor
                txtSakiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk

            Case Me.radNyk.Checked
                lblTitle_Saki.Text = "得意先"
                lblTitle_DenYmd.Text = "入金日"
                lblTitle_Sime.Text = "請求締日"
                txtSimeYmd.Enabled = True
                lblTitle_DenNo.Text = "伝票No"
                txtDenNoFr.Format = "9"
                txtDenNoTo.Format = "9"
                chkImportFl.Enabled = False
                chkImportFl.Checked = False
                chkImportFl.BackColor = lockedBackColor
                txtSakiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk

            Case Me.radSha.Checked
                lblTitle_Saki.Text = "支払先"
                lblTitle_DenYmd.Text = "支払日"
                lblTitle_Sime.Text = "支払締日"
                txtSimeYmd.Enabled = True
                lblTitle_DenNo.Text = "伝票No"
                txtDenNoFr.Format = "9"
                txtDenNoTo.Format = "9"
                chkImportFl.Enabled = False
                chkImportFl.Checked = False
                chkImportFl.BackColor = lockedBackColor
                txtSakiCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk

        End Select


    End Sub

    ''' <summary>
    ''' Opens the slip under the clicked row in the entry program for the last searched type. It
    ''' needs edit or view permission and refuses when that program is already on screen or is
    ''' running on another terminal. Otherwise it starts the executable with the slip key, then
    ''' polls C14_ACTIVE_PG until the new program registers or about five seconds pass.
    ''' </summary>
    Private Sub spd1_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        Dim strErrMsg As String = ""

        Dim strParam As String '受け渡しパラメータ string
        Dim strRtnMessage As String
        Dim strParam2 As String
        Dim lngRtn As Integer        '関数戻り
        Dim hWnd_M6 As IntPtr     'WindowsAPI
        Dim lngCount As Integer

        Try


            ' m_kyokaKbn_inp comes from the last search, so the permission checked is the one for
            ' the type shown in the grid.
            If Not (FK01_Kengen_CanEdit(m_kyokaKbn_inp) = True Or
                    FK01_Kengen_CanSyokai(m_kyokaKbn_inp) = True) Then
                Exit Try
            End If

            Dim strDENNO As String

            ' The key column depends on the table loaded: JDATA_NO for JYU_DATA, HDATA_NO for
            ' HTU_DATA, DATA_NO for every other table name. e.Row indexes m_tblShow directly, so
            ' grid rows must be in table order.
            If m_tblShow.TableName = "JYU_DATA" Then
                strDENNO = CStr(m_tblShow.Rows(e.Row).Item("JDATA_NO"))
            ElseIf m_tblShow.TableName = "HTU_DATA" Then
                strDENNO = CStr(m_tblShow.Rows(e.Row).Item("HDATA_NO"))
            Else
                strDENNO = CStr(m_tblShow.Rows(e.Row).Item("DATA_NO"))
            End If

            If strDENNO = "" Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '切断なしの場合、デフォルトが切断なしになるはず
            strParam = gstrKaiCd _
           & " " & gstrInpMan _
           & " " & gstrTanmatu _
           & " " & gstrTanmatuName _
           & " " & "0" _
           & " " & "即時修正" _
           & " " & strDENNO

            '起動チェック---------------------------
            lngRtn = FK01_FncCheckHyojiPG(m_pgid, hWnd_M6, strErrMsg)
            ' A negative value means the check failed and strErrMsg holds why.
            ' genmKidoSts.PG_Hyoji means the program is already shown, which gets its own warning
            ' naming m_pgNm.
            If lngRtn < 0 Then
                Exit Try
            ElseIf lngRtn = genmKidoSts.PG_Hyoji Then

                MessageBox.Show(m_pgNm & "画面は表示中です。先に" & m_pgNm & "画面を閉じてください", "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Exit Try
            End If
            '多重起動---------------------------

            strParam2 = ""
            strRtnMessage = ""
            lngRtn = FK01_FncEntry_PGID(m_pgid, strParam2, strRtnMessage, strErrMsg, False)

            ' A positive result means the program is busy on another terminal; strRtnMessage names
            ' it and its text replaces the error message. A negative result keeps whatever
            ' FK01_FncEntry_PGID put in strErrMsg.
            If lngRtn <> 0 Then
                'エラーや中止の場合はその内容を表示して終了
                If lngRtn > 0 Then
                    '多重起動中の場合
                    strErrMsg = "他の端末で 『" & strRtnMessage & "』 が起動されているため、" & vbCrLf &
                                                    "この端末で 『" & m_pgNm & "』 を起動することはできません。"
                End If

                Exit Try

            End If

            Dim strMoviePath As String = ""
            ' The executable name is built from the program ID: for m_pgid "D11" it is
            ' "FkHB_D11.exe" in gstrExeDirNm. The space-separated parameter string carries
            ' gstrKaiCd, gstrInpMan, gstrTanmatu, gstrTanmatuName, "0", the mode text and
            ' strDENNO, in that order.
            Call Com05_PathBuild(gstrExeDirNm, "FkHB_" & m_pgid & ".exe", strMoviePath)

            ' Process.Start returns Nothing when no new process was started, which is reported as
            ' a launch failure.
            If Process.Start(strMoviePath, strParam) Is Nothing Then

                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Try

            End If

            lngCount = 0

            '起動するの待ち
            Do

                ' Polls every 100 ms, and a result of 0 ends the wait at once. A result of 15
                ' means no row yet; after the 51st such result (lngCount 51 > 50) the loop gives
                ' up without a message, after roughly 5.1 seconds plus query time.
                System.Threading.Thread.Sleep(100)

                lngRtn = ReadPgHandle(m_pgid, strErrMsg)

                Select Case lngRtn

                    Case 0

                        '２重起動確認OK
                        Exit Do

                    Case 15
                        'PG未起動

                        lngCount = lngCount + 1

                        If lngCount > 50 Then

                            '呼出し失敗（まだ起動していない時間切れ）
                            Exit Do

                        End If

                    ' ReadPgHandle has already shown its own message, so clearing strErrMsg
                    ' prevents a second one.
                    Case Else
                        '異常時
                        strErrMsg = ""
                        Exit Try

                End Select

            Loop

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name

        Finally

            ' Runs on every path, including the early Exit Try checks, so the form is re-enabled
            ' however the handler ends.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then

                System.Windows.Forms.MessageBox.Show(strErrMsg, "伝票一括削除", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks in C14_ACTIVE_PG for a row with a non-zero HWND matching this program ID, gstrTanmatu
    ''' and gstrKaiCd. Returns 0 when found, 15 when ExecuteAdapter reports Com01Err.Inv, and -255
    ''' on a blank ID or a read failure. Any message is shown here in Finally, so callers must not
    ''' show PO_ErrMsg again.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim typReadDs As DataSet = Nothing
        Dim cmErr As Com01Def.Com01Err

        ReadPgHandle = -255

        Try

            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Each value is embedded in the SQL text with its single quotes doubled, so a quote
            ' inside a value stays part of the literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            typReadDs = New DataSet

            cmErr = gcnnMain.ExecuteAdapter(strSQL, typReadDs, "")

            If cmErr < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            ElseIf cmErr = Com01Def.Com01Err.Inv Then
                '存在しない
                ReadPgHandle = 15
                Exit Function
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name

        Finally


            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Ticks every row that still has a checkbox; rows that ShowData blocked carry C_STYLENAME_TEXT
    ''' in column C_COL_DEL and are skipped. F5 is enabled even if no row qualifies.
    ''' </summary>
    Private Sub btnAllSelect_Click(sender As Object, e As EventArgs) Handles btnAllSelect.Click
        With spd1_Bnr
            For row As Integer = 0 To .RowCount - 1

                If Not .Cells(row, C_COL_DEL).StyleName = C_STYLENAME_TEXT Then

                    .Cells(row, C_COL_DEL).Value = True
                End If

            Next
        End With

        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
    End Sub

    ''' <summary>
    ''' Clears the same set of rows; F5 keeps whatever state it had.
    ''' </summary>
    Private Sub btnAllKaijo_Click(sender As Object, e As EventArgs) Handles btnAllKaijo.Click
        With spd1_Bnr
            For row As Integer = 0 To .RowCount - 1

                If Not .Cells(row, C_COL_DEL).StyleName = C_STYLENAME_TEXT Then
                    .Cells(row, C_COL_DEL).Value = False
                End If

            Next
        End With
    End Sub

    ''' <summary>
    ''' Checks that each range's start is not after its end, only when both ends are filled. Slip
    ''' numbers are compared as numbers, dates as trimmed strings. It returns -255 with the message
    ''' shown and focus moved to the start field.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ErrCheck = -255

        Try

            '入力チェック

            If txtDenNoFr.Text.Trim <> "" AndAlso txtDenNoTo.Text.Trim <> "" Then
                ' Val compares numbers, so "012" against "9" gives 12 > 9 and is rejected, where a
                ' string comparison would accept it. Val reads only the leading numeric part of
                ' the text.
                If Val(txtDenNoFr.Text) > Val(txtDenNoTo.Text) Then
                    PO_ErrMsg = "伝票番号の指定が不正です"
                    Me.ActiveControl = txtDenNoFr
                    Exit Function
                End If
            End If

            If txtDenYmdFr.Text.Trim <> "" AndAlso txtDenYmdTo.Text.Trim <> "" Then
                ' Dates are compared as strings, which follows date order for equal-length
                ' yyyyMMdd text such as the constructor's default.
                If txtDenYmdFr.Text.Trim > txtDenYmdTo.Text.Trim Then
                    PO_ErrMsg = "伝票日付の指定が不正です"
                    Me.ActiveControl = txtDenYmdFr
                    Exit Function
                End If
            End If

            If txtChgYmdFr.Text.Trim <> "" AndAlso txtChgYmdTo.Text.Trim <> "" Then
                If txtChgYmdFr.Text.Trim > txtChgYmdTo.Text.Trim Then
                    PO_ErrMsg = "更新日の指定が不正です"
                    Me.ActiveControl = txtChgYmdFr
                    Exit Function
                End If
            End If

            ErrCheck = 0

        Catch ex As Exception
            Dim exstck As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & exstck.GetMethod.ReflectedType.ToString & vbCrLf & exstck.GetMethod.Name


        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "伝票一括削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the Text of the checked radio button in pnlDenpyo, or an empty string when none is
    ''' checked. It is used only as the slip-type label in the operation log.
    ''' </summary>
    Private Function ReturnDenpyoName() As String

        ReturnDenpyoName = ""

        For Each ctlParent As System.Windows.Forms.Control In pnlDenpyo.Controls

            If TypeOf ctlParent Is RadioButton AndAlso CType(ctlParent, RadioButton).Checked Then
                ReturnDenpyoName = CType(ctlParent, RadioButton).Text
            End If

        Next
    End Function

End Class
