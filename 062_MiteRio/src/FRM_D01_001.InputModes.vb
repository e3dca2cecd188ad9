' Moves the entry screen between its stages: starting a new slip, opening an existing slip for
' editing or deletion, starting a new slip from a copied one, and going back to the key-entry
' stage. Each transition disables the form and clears shared working state through
' HensuuClear_On_DataInput. It then checks or prepares m_MitNew, shows the header through
' SetHd_FromStruct and the rows through SetSpdFromList, recomputes tax and totals, and only then
' calls SubChangeMode. A step that fails leaves its text in a local error string and exits.
' Finally re-enables the form, focuses the field the checks chose (or the next control in pnlHd),
' and shows the message once.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "画面モード遷移関連"
    ''' <summary>
    ''' 新規入力開始モード(Add_2)へ移行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeAdd_2()
        ' Collects the error text for this transition; Finally shows it once, so a failing step
        ' only needs to set it (or let the callee set it by reference) and Exit Sub.
        Dim strErr As String = ""
        ' Set by the checks to the field that caused a failure; Finally focuses it if it is
        ' enabled, otherwise focus moves to the next control in pnlHd.
        Dim FocusCtl As Control = Nothing
        Try
            ' Blocks user input while controls are rebuilt; Finally re-enables the form on every
            ' path, including the early Exit Sub returns.
            Me.Enabled = False

            ' Clears rows, tax lines, totals, permissions and m_MitNew before anything is loaded,
            ' so values from the previous slip cannot carry over into this one.
            Call HensuuClear_On_DataInput()
            m_MitOld.Initialize()

            ' Runs before the defaults below because it loads m_Toksk, whose EIG_TNT_CD and
            ' GOTANTOU are copied into the header; on failure the mode stays unchanged.
            If ErrCheck_Add_1(FocusCtl, strErr) <> 0 Then
                Exit Sub
            End If

            With m_MitNew
                .DEN_YMD = m_KjnDate.DefaultDenYmd '▽請求基準日を見て、基準日を設定(取引日付)

                ' The state is forced to Mitumori for a new slip and copied into the header
                ' struct, so SetHd_FromStruct sets the same radio button.
                m_Target.MIT_STATE = FKDef.genmMitState.Mitumori

                .MIT_STATE = m_Target.MIT_STATE

                ' The staff code is the login user when INP_TAN_KBN is Login; otherwise it is the
                ' customer's trimmed EIG_TNT_CD.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If

                '項目クリア時に入れておくべき値(担当を除く)に関しては、ここで値を設定
                Call FK02.FK02_Search_MitTekiyo(C_NOUNYUKIGEN_CD_DEF, False)
                ' FK02_Search_MitTekiyo fills the shared FK02.gusrFK02_MitTekiyo, so each code and
                ' name pair must be copied right after its own search, before the next search
                ' overwrites it.
                .NOUNYUKIGEN_CD = FK02.gusrFK02_MitTekiyo.BNR_CD
                .NOUNYUKIGEN_NM = FK02.gusrFK02_MitTekiyo.BNR_NM

                Call FK02.FK02_Search_MitTekiyo(C_TORIHIKI_CD_DEF, False)
                .TORIHIKI_CD = FK02.gusrFK02_MitTekiyo.BNR_CD
                .TORIHIKI_NM = FK02.gusrFK02_MitTekiyo.BNR_NM

                Call FK02.FK02_Search_MitTekiyo(C_YUKOKIGEN_CD_DEF, False)
                .YUKOKIGEN_CD = FK02.gusrFK02_MitTekiyo.BNR_CD
                .YUKOKIGEN_NM = FK02.gusrFK02_MitTekiyo.BNR_NM

                ' START_YMD and HAIT_YMD both start equal to DEN_YMD, so all three date boxes show
                ' the default date until ResetKjnDate below may clear them.
                .START_YMD = .DEN_YMD

                .GOTANTOU = m_Toksk.GOTANTOU

                .HAIT_YMD = .DEN_YMD

            End With

            ' Pushes m_MitNew into the header controls; a nonzero result means failure, with the
            ' message already placed in strErr by reference.
            If SetHd_FromStruct(m_MitNew, strErr) <> 0 Then
                Exit Sub
            End If

            '請求基準日を見て、それぞれの日付をクリア または 何もしない
            Call ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, False, False, False)

            ' Rows come from m_MitNew.Bd only after the header is shown; tax display and totals
            ' are then recomputed from what the grid holds.
            If SetSpdFromList(m_MitNew.Bd, strErr) <> 0 Then
                Exit Sub
            End If

            Call Hyoji_ZeiSum()

            Call RefreshTotal(-1)

            ' The mode changes only when every step above succeeded; any earlier Exit Sub leaves
            ' the screen in its previous mode.
            Call SubChangeMode(MyMode.Add_2)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' form's type name and the method name.
            Dim objTrace As New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        Finally
            Me.Enabled = True
            ' Focus errors are swallowed so the error message below is still shown.
            Try
                If Not FocusCtl Is Nothing AndAlso FocusCtl.Enabled = True Then
                    FocusCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception

            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 既存編集モード(Edit_2/Delete_2)へ移行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode, ByVal PI_IsQuickEdit As Boolean)
        Dim strErr As String = ""
        Dim FocusCtl As Control = Nothing


        Try
            Me.Enabled = False

            Call HensuuClear_On_DataInput()
            m_MitOld.Initialize()

            ' Delete_2, or Edit_2 without edit permission, makes the slip read-only: no value
            ' edits, and no row add, delete or move. This must follow HensuuClear_On_DataInput,
            ' which resets m_GamenKyoka.
            If (PI_Mode = MyMode.Edit_2 And m_Kengen.Edit = False) Or PI_Mode = MyMode.Delete_2 Then
                With m_GamenKyoka
                    .EditValue = False 'データ編集：不可
                    .RowAdd = False    '行追加：不可
                    .RowDel = False    '行削除：不可
                    .RowMov = False    '行移動：不可
                End With
            End If

            ' PI_IsQuickEdit is passed through to the check. Unlike the add path, no defaults are
            ' written into m_MitNew; the header and grid show it as it stands after this check.
            If ErrCheck_Edit_1(FocusCtl, PI_IsQuickEdit, strErr) <> 0 Then
                Exit Sub
            End If

            If SetHd_FromStruct(m_MitNew, strErr) <> 0 Then
                Exit Sub
            End If

            If SetSpdFromList(m_MitNew.Bd, strErr) <> 0 Then
                Exit Sub
            End If

            Call Hyoji_ZeiSum()

            Call RefreshTotal(-1)

            '伝表計上伝票については、金額を入力せた状態でにしないと、行追加、行削除ボタンの使用不可にならない為
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto Then
                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0            '内税の場合には、この数字自身は表示されない

                        For intForJ As Integer = 0 To (m_TaxLineOldData.Count - 1) Step 1
                            .Value += m_TaxLineOldData(intForJ).IKKATUZEI
                            Uwagaki_TotalByZeirit(intForJ)
                        Next intForJ
                        ' Marking the box modified and calling its Validating handler directly
                        ' makes the handler treat the rebuilt total as if the user had typed it.
                        .Modified = True
                    End With
                    Call txtZeiSum_Validating(txtZeiSum, Nothing)
                End If
            End If

            ' PI_Mode is Edit_2 or Delete_2 and is applied only after the display is complete.
            Call SubChangeMode(PI_Mode)
        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        Finally
            Me.Enabled = True
            Try
                If Not FocusCtl Is Nothing AndAlso FocusCtl.Enabled = True Then
                    FocusCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception

            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' コピーした伝票での新規入力開始(CopyAdd_2)へ移行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeCopyAdd_2()
        Dim intRtn As Integer
        Dim strErr As String = ""
        Dim FocusCtl As Control = Nothing
        Dim strDenNo As String = ""
        Dim bIsTaxLineCopied As Boolean = False
        ' Becomes True only on the last line of Try; while it is False, Finally sends the screen
        ' to InitErr and asks the user to close and reopen it.
        Dim bModeChanged As Boolean = False

        Try
            Me.Enabled = False

            ' m_MitOld is not reset here, unlike the other transitions, because it still holds the
            ' source slip that is cloned below.
            Call HensuuClear_On_DataInput()

            With m_Saiban 'ここで採番区分は取得が必要
                ' A number is requested for the source slip's DEN_YMD with kind "C"; SAIBANHOU,
                ' the numbers and the MIN/MAX range are filled into m_Saiban by reference.
                intRtn = FK01.FK01_GetSaiban(False, "C", m_MitOld.DEN_YMD, .SAIBANHOU, .DATA_NO, .DEN_NO, strErr, .MIN_NO, .MAX_NO)
            End With
            If intRtn <> 0 Then
                Exit Sub
            End If

            ' Unless the numbering method is Nyuryoku, the allocated DEN_NO is prefilled; with
            ' Nyuryoku the number box is left empty for the user.
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                strDenNo = m_Saiban.DEN_NO
            End If

            With g_CopySetting
                txtMitNo.Text = strDenNo
                txtMitNo.Modified = False

                lblJyuRelayFl.Visible = False

                txtTokskCd.Text = .New_TOKSK_CD.Trim
                txtTokskCd.Modified = False
                txtTokskNm1.Text = .New_TOKSK_NM1.Trim
                txtTokskNm2.Text = .New_TOKSK_NM2.Trim

                ' The new customer is looked up among entries with usage on; 15 gets a specific
                ' message, and other nonzero results exit without one being set here.
                intRtn = GetTokskStruct(g_CopySetting.New_TOKSK_CD, MstDef.defFindSiyoKbn.SiyoOn)
                If intRtn <> 0 Then
                    If intRtn = 15 Then
                        strErr = "新伝票に指定された得意先コードは、他端末もしくは自端末で" & vbNewLine &
                                "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                    End If
                    Exit Sub
                End If
            End With

            ' The screen passes through Add_1 first; Add_2 is set only once the copy has been
            ' fully built.
            Call SubChangeMode(MyMode.Add_1)
            ' Cloned while m_MitOld still holds the source slip; it must come before
            ' m_MitOld.Initialize further down.
            m_MitNew = m_MitOld.Clone  '請求明細の海外工場対応データはここで吸い取る
            'ここでコピー元伝票のデータを明細の配列に全取り込みし、関連データを引き抜く
            intRtn = ClearHd_ForCopyAdd(strErr)
            ' Both clear helpers are treated as failed only on a negative result; a positive
            ' return continues.
            If intRtn < 0 Then
                Exit Sub
            End If
            intRtn = ClearBd_ForCopyAdd(strErr)
            If intRtn < 0 Then
                Exit Sub
            End If

            With m_Target
                ' The target keeps the copied state and memo, but its MDATA_NO is set to zero.
                .MDATA_NO = 0
                .MIT_STATE = m_MitNew.MIT_STATE
                .MEMO = m_MitNew.MEMO
            End With

            '請求基準日がOFFに場合には、クリア処理を実行
            Call ResetKjnDate(m_MitNew.DEN_YMD, m_MitNew.START_YMD, m_MitNew.HAIT_YMD, False, False, False)

            ' When the trimmed old and new customer codes differ, the header fields are replaced,
            ' GENBA_CD is cleared, and m_bCopyAddExMode is set at the end; the same comparison
            ' guards all three.
            If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim Then
                intRtn = ReplaceHdFields_ForTokskChanging(strErr)
                If intRtn <> 0 Then
                    Exit Sub
                End If
            End If

            ' Tax information is pulled from the copied row list after the header adjustments,
            ' filling the tax lines used in the DenSoto block below.
            intRtn = PullOutTaxInfoFromBdList_ForCopyAdd(bIsTaxLineCopied, strErr)
            If intRtn <> 0 Then
                Exit Sub
            End If

            If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim Then
                m_MitNew.GENBA_CD = ""
            End If
            ' The source slip is dropped here, so from now on m_MitOld is empty, as it is for a
            ' plain new entry.
            m_MitOld.Initialize()

            intRtn = SetHd_FromStruct(m_MitNew, strErr)
            If intRtn <> 0 Then
                Exit Sub
            End If

            intRtn = SetSpdFromList(m_MitNew.Bd, strErr)
            If intRtn <> 0 Then
                Exit Sub
            End If

            Call Hyoji_ZeiSum()

            Call RefreshTotal(-1)

            '伝表計上伝票については、金額を入力せた状態でにしないと、行追加、行削除ボタンの使用不可にならない為
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto Then
                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0            '内税の場合には、この数字自身は表示されない

                        For intForJ As Integer = 0 To (m_TaxLineOldData.Count - 1) Step 1
                            .Value += m_TaxLineOldData(intForJ).IKKATUZEI
                            Uwagaki_TotalByZeirit(intForJ)
                        Next intForJ
                        .Modified = True
                    End With
                    Call txtZeiSum_Validating(txtZeiSum, Nothing)
                End If
            End If

            ' Add_2 is set before m_bCopyAddExMode, and HensuuClear_On_DataInput cleared that
            ' flag, so it is True only for a copy to another customer.
            Call SubChangeMode(MyMode.Add_2)
            If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim Then
                m_bCopyAddExMode = True
            End If

            bModeChanged = True

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        Finally
            Me.Enabled = True
            ' Any failure, including an early Exit Sub, leaves the screen in InitErr. After the
            ' error text, a second message asks the user to close this screen and reopen it from
            ' the menu.
            If bModeChanged = False Then
                Call SubChangeMode(MyMode.InitErr)
            End If
            Try
                If Not FocusCtl Is Nothing AndAlso FocusCtl.Enabled = True Then
                    FocusCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception

            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bModeChanged = False Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbNewLine &
                               "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns from the second stage to the key-entry stage of the current mode; in any other mode
    ''' nothing changes and only focus is reset.
    ''' </summary>
    Private Sub SubModeInit()
        Dim strErr As String = ""
        Dim FocusCtl As Control = Nothing

        Try
            Select Case m_Mode
                Case MyMode.Add_2
                    ' The discard prompt appears only while btnF5 is enabled, since AndAlso skips
                    ' the dialog otherwise; any answer but Yes keeps the entry as it is.
                    If btnF5.Enabled _
                            AndAlso MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？",
                                      C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        Exit Sub
                    End If
                    Call SubChangeMode(MyMode.Add_1)
                    ' After returning to Add_1, focus goes to the number box with Nyuryoku
                    ' numbering, and to the customer code otherwise.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        FocusCtl = txtMitNo
                    Else
                        FocusCtl = txtTokskCd
                    End If

                Case MyMode.Edit_2
                    If btnF5.Enabled _
                            AndAlso MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？",
                                      C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        Exit Sub
                    End If

                    Call SubChangeMode(MyMode.Edit_1)
                    FocusCtl = txtMitNo
                    ' With m_bAutoDenpyoBox set, the F4 key handler of txtMitNo is called
                    ' directly, as if the user had pressed F4 there.
                    If m_bAutoDenpyoBox = True Then
                        Call txtMitNo_KeyDown(txtMitNo, New KeyEventArgs(Keys.F4))
                    End If

                Case MyMode.Delete_2
                    '指定に戻る場合に限っては内容破棄のメッセージを表示しない仕様
                    Call SubChangeMode(MyMode.Delete_1)
                    FocusCtl = txtMitNo
                    If m_bAutoDenpyoBox = True Then
                        Call txtMitNo_KeyDown(txtMitNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        Finally
            Try
                If Not FocusCtl Is Nothing AndAlso FocusCtl.Enabled = True Then
                    FocusCtl.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlHd, True, True, True)
                End If
                FocusCtl = Nothing
            Catch ex As Exception

            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region

#Region "データ表示・変換系処理"
    ''' <summary>
    ''' Resets the controls and working state shared by all transitions; callers that narrow
    ''' permissions or load data must do so after this call.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()
        Dim strErr As String = ""

        Try
            'ヘッダ項目（担当者・得意先は除く）、各チェックボックス、ラジオボタンは使用可にする
            'それ以外で、使用不可としたもの、使用不可とするものについては、個々で設定
            Call SetChildCtrlEnabled(pnlHd, True)
            Call ChangeEnabled_Panel(pnlMitState, True)
            Me.txtZeiSum.Enabled = True
            With chkSokuden_Mit
                .Enabled = True
                .Visible = True
            End With

            'Modifiedの初期化
            Call InitChildCtrlModified(New Control() {pnlKey, pnlHd, pnlBd_Total})

            ' Minus one for row and column means no current cell; any open cell editor is hidden
            ' and dropped before the grid rows are removed.
            m_curRow = -1
            m_curCol = -1
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If
            spd1_Main.RowCount = 0

            ' Permissions return to their defaults here, which is why SubModeEdit_2 restricts them
            ' only after calling this method.
            m_GamenKyoka.Initialize()

            m_MitNew.Initialize()

            Me.m_TaxLineOldData.Clear()
            Me.m_BdTotal.Initialize()
            g_TotalByZeirit.Clear()

            ' Only SubModeCopyAdd_2 sets this flag again, after its mode change.
            m_bCopyAddExMode = False

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ヘッダ部の表示
    ''' </summary>
    ''' <param name="PI_HdNew"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D01_Mit.gtypMitHd, ByRef PO_ErrMsg As String) As Integer

        ' The default -255 marks failure; it becomes 0 only after every header field has been set.
        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            With PI_HdNew
                txtDenYmd.Text = .DEN_YMD
                txtDenYmd.Modified = False

                m_Target.MIT_STATE = .MIT_STATE

                'ラジオボタンの値を、各画面毎に設定
                Call SetRadMitState(m_Target.MIT_STATE)

                ' A slip with JYU_RELAY_FL set to Ari has its state panel disabled again, after
                ' HensuuClear_On_DataInput had enabled it.
                If .JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari Then
                    Call ChangeEnabled_Panel(Me.pnlMitState, False)
                End If

                txtJyuKakudo.Text = .JYU_KAKUDO
                txtJyuKakudo.Modified = False
                ' The staff lookup accepts any usage class; a negative result returns -255 with no
                ' message set by this method.
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    Return RtnInt
                End If
                m_Tanto = FK02.gusrFK02_Tanto
                txtTanCd.Text = m_Tanto.TAN_CD.Trim
                txtTanCd.Modified = False
                lblTanRm.Text = m_Tanto.TAN_RM.Trim
                ' The office name comes from the staff master when the header JIGYOU_CD is empty,
                ' otherwise from the header's own JIGYOU_RM.
                If .JIGYOU_CD = "" Then
                    lblJigyouRm.Text = m_Tanto.JIGYOU_RM
                Else
                    lblJigyouRm.Text = .JIGYOU_RM
                End If

                txtNounyuKigenCd.Text = .NOUNYUKIGEN_CD
                txtNounyuKigenCd.Modified = False
                txtNounyuKigenNm.Text = .NOUNYUKIGEN_NM

                txtTorihikiCd.Text = .TORIHIKI_CD
                txtTorihikiCd.Modified = False
                txtTorihikiNm.Text = .TORIHIKI_NM

                txtYukoKigenCd.Text = .YUKOKIGEN_CD
                txtYukoKigenCd.Modified = False
                txtYukoKigenNm.Text = .YUKOKIGEN_NM

                txtGenbaCd.Text = .GENBA_CD
                txtGenbaCd.Modified = False
                txtGenbaNm1.Text = .GENBA_NM1
                txtGenbaNm2.Text = .GENBA_NM2

                txtPostNo.Text = .POST_NO

                txtAdr1.Text = .ADR1
                txtAdr2.Text = .ADR2
                txtTelNo.Text = .TELNO

                txtStartYmd.Text = .START_YMD
                txtStartYmd.Modified = False
                txtGotantou.Text = .GOTANTOU
                txtHaitYmd.Text = .HAIT_YMD
                txtHaitYmd.Modified = False
                txtHaitTime.Text = .HAIT_TIME
                txtHaitTime.Modified = False

                txtKenmei.Text = .KENMEI

                txtTokskTno.Text = .TOKSK_TNO

                txtTekiCd.Text = .TEKI_CD
                txtTekiCd.Modified = False
                txtTekiNm.Text = .TEKI_NM

                'ここでメモの情報は吸い取りチェック
                m_Target.MEMO = .MEMO

                ' The memo button shows whether the trimmed memo has text. The label shows it on
                ' one line, with CR and LF each replaced by a space, so "A", CRLF, "B" becomes "A
                ' B".
                If m_Target.MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If
                lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

            End With

            RtnInt = 0
        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        End Try

        Return RtnInt

    End Function

#End Region

#Region "内部で使用する関数"

    ''' <summary>
    ''' Overwrites IKKATUZEI of the first g_TotalByZeirit entry whose KAZEI_CD and ZEIRIT match
    ''' m_TaxLineOldData(PI_idx). With no match or an empty list, nothing changes.
    ''' </summary>
    Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)
        '消費税額表示が「伝票計上」の場合にのみ対応
        Dim typData As FKDef.gtypTotalByZeirit
        Dim intFori As Integer

        'g_TotalByZeiritに本来表示すべき数字は格納されている為
        If g_TotalByZeirit.Count > 0 Then
            typData = New FKDef.gtypTotalByZeirit()

            'リストをループさせてあるべき値を強制する
            For intFori = 0 To (g_TotalByZeirit.Count - 1) Step 1
                ' The entry is read out, changed, and written back to the list by index.
                typData = g_TotalByZeirit.Item(intFori)
                If typData.KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD AndAlso
                        typData.ZEIRIT = m_TaxLineOldData(PI_idx).ZEIRIT Then
                    typData.IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI
                    g_TotalByZeirit(intFori) = typData
                    Exit For

                End If
            Next
        End If
    End Sub

#End Region

#Region "ErrCheckサブ"

    ''' <summary>
    ''' 請求処理から新規入力開始(Add_1)モードへ移行する際のエラーチェック処理
    ''' </summary>
    ''' <param name="PO_FocusCtl"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control,
                                    ByRef PO_ErrMsg As String) As Integer

        ' The default -255 marks failure; the screen field to focus, if any, is returned in
        ' PO_FocusCtl.
        Dim RtnInt As Integer = -255
        Dim intRtn As Integer
        Dim typLst As New List(Of CLS_D01_Mit.gtypMitHd)

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '事業所／会計期間が未設定の場合にエラーとする
            If FK01.FK01_GetUnyoInfoComm(PO_ErrMsg) <> 0 Then
                Return RtnInt
            End If

            '採番方法が入力の場合、見積Noの入力チェック
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' With Nyuryoku numbering the number is required and is searched as an exact
                ' range, with From and To the same.
                If txtMitNo.Text = "" Then
                    PO_FocusCtl = txtMitNo
                    PO_ErrMsg = "見積Noを入力して下さい。"
                    Return RtnInt
                End If
                With m_clsMit.m_Joken
                    Call .Initialize()
                    .MitNo_Fr = txtMitNo.Text
                    .MitNo_To = txtMitNo.Text
                End With

                ' Result 15 (nothing found) lets the new number pass. Result 0 means it exists,
                ' and the user must confirm, with No as default. Any other result fails with
                ' GetDenpyoLst's message.
                intRtn = m_clsMit.GetDenpyoLst(typLst, PO_ErrMsg, True)
                If intRtn <> 15 Then
                    If intRtn = 0 Then
                        '既に存在していれば検索成功する筈
                        If MessageBox.Show("入力された見積Noは既に存在していますが、" & vbNewLine &
                                      "この見積Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME,
                                      MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            '処理を継続
                        Else
                            PO_FocusCtl = txtMitNo
                            Return RtnInt
                        End If
                    Else
                        Return RtnInt
                    End If
                End If
            End If

            '得意先コードの入力チェック
            If txtTokskCd.Text = "" Then
                PO_FocusCtl = txtTokskCd
                PO_ErrMsg = "得意先コードを入力して下さい。"
                Return RtnInt
            End If

            ' The lookup covers all usage classes so that a customer with usage off gets the
            ' specific message below rather than "not found".
            intRtn = GetTokskStruct(txtTokskCd.Text, MstDef.defFindSiyoKbn.All)
            If intRtn <> 0 Then
                PO_FocusCtl = txtTokskCd
                If intRtn = 15 Then
                    PO_ErrMsg = "入力された得意先コードは存在しません。"
                Else
                    '読込失敗時のエラー処理はGetTokskstructで行われている為、ここでは何もしない
                End If
                Return RtnInt
            Else
                'thisのデータがゲットできていた場合には、データをセットする
                With m_Toksk
                    ' The box is normalised to the master's trimmed code and marked unmodified.
                    txtTokskCd.Text = .CD.Trim
                    txtTokskCd.Modified = False
                End With
            End If

            If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbNewLine &
                            "得意先登録で使用区分の設定を変更して下さい。"
                Return RtnInt
            End If

            ' A customer with SIME_TYPE Tudo cannot be used while the tax process flag is Gaisai.
            If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso
                    m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Gaisai Then

                PO_ErrMsg = "都度請求の得意先の場合、請求時外税は指定できません。"
                Return RtnInt
            End If

            Call Hyoji_LabelSimeBi()

            '他事業所データ入力可能設定
            'ログイン担当者と得意先の事業所が異なる場合は入力をはじく
            If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK _
                    AndAlso FK01.gstrInpJigyou.Trim <> "" _
                    AndAlso m_Toksk.JIGYOU_CD.Trim <> "" _
                    AndAlso FK01.gstrInpJigyou.Trim <> m_Toksk.JIGYOU_CD.Trim Then
                PO_FocusCtl = txtTokskCd
                PO_ErrMsg = "指定された得意先は、ログイン担当者とは別の事業所のため、指定できません。"
                Return RtnInt
            End If

            ' Reached only after every check has passed; m_Toksk now holds the checked customer
            ' for the caller.
            RtnInt = 0

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        End Try

        Return RtnInt


    End Function


#End Region  'ErrCheckサブ

End Class
