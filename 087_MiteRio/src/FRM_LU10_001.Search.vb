' Runs the search part of a closing screen, moving the form between an init-error state, a
' condition-entry state and a result state, and showing help text for the focused control.
' SubSearchData is the entry point. It logs the conditions, disables the form and empties
' spd1_Main, then calls ErrCheck_Joken, ReadData and SpdDataSetting in that order, stopping at the
' first nonzero result. On success it selects every row, sets btnSankou and switches to result
' mode through SubChangeMode. ReadData fills the shared m_Result list and SubChangeMode records
' the applied mode in m_Mode. Errors come back as ByRef message strings and are shown once in a
' Finally block.
Partial Public Class FRM_LU10_001
    Inherits MiteRio.FRM_COM01_001

    '################################################################################
    '#                                                                              #
    '#      宣言エリア                                                              #
    '#                                                                              #
    '################################################################################
#Region "constant"
#End Region

#Region "変数"

#End Region

#Region "コントロール"
#End Region

#Region "列挙体"

#End Region

#Region "画面アクション"

    '******************************************************************************
    '*　処理概要   ：画面遷移
    '*　戻り値     ：
    '*  引数        :
    '*
    '*　処理説明   ：
    '******************************************************************************
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim wkControl As Control
        Dim rtnErrMsg As String = ""

        ' Every failure is collected in rtnErrMsg and shown once in Finally. This covers the
        ' invalid-mode branch and any exception thrown while changing controls.
        Try
            Select Case PI_Mode
                ' The init-error state hides and disables all three groups and marks F5 to F11 out
                ' of use, so no input or action remains available.
                Case MyMode.InitErr
                    With grpJoken1
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpJoken2
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpKekka
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In condition-entry mode both condition groups are shown and every input inside
                ' them is enabled. The result group stays hidden and F5 to F11 stay out of use
                ' until a search succeeds.
                Case MyMode.Joken
                    With grpJoken1
                        .Enabled = True
                        .Visible = True
                    End With
                    wkControl = pnlJoken1
                    Call SetChildCtrlEnabled(wkControl, True)

                    With grpJoken2
                        .Enabled = True
                        .Visible = True
                    End With
                    wkControl = pnlJoken2
                    Call SetChildCtrlEnabled(wkControl, True)
                    ' This must run after SetChildCtrlEnabled, because that call has just
                    ' re-enabled cboJigyou. The combo is locked again when an item other than
                    ' index 0 is selected and FK01.gstrInpYaku is not OtherJigyoOK.
                    If cboJigyou.SelectedIndex <> 0 AndAlso FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                        cboJigyou.Enabled = False
                    End If

                    With grpKekka
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In result mode the condition groups stay visible, but their child inputs are
                ' disabled. The user can read the conditions but cannot change them while results
                ' are shown.
                Case MyMode.Kekka
                    With grpJoken1
                        .Enabled = True
                        .Visible = True
                    End With
                    wkControl = pnlJoken1
                    Call SetChildCtrlEnabled(wkControl, False)

                    With grpJoken2
                        .Enabled = True
                        .Visible = True
                    End With
                    wkControl = pnlJoken2
                    Call SetChildCtrlEnabled(wkControl, False)

                    With grpKekka
                        .Enabled = True
                        .Visible = True
                    End With

                    ' F5 is usable only when radMikakutei is checked or chkKaisyuOnly is checked;
                    ' otherwise it is out of use. F6 is always usable in this mode.
                    If radMikakutei.Checked Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    ElseIf chkKaisyuOnly.Checked Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' An unknown mode changes no controls and only sets the message. The Select does
                ' not return, so m_Mode below is still assigned the unknown value.
                Case Else
                    rtnErrMsg = "入力パラメータが不正です。" + vbCrLf + _
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' Reached after every branch of the Select. m_Mode therefore always holds the last
            ' mode passed in, unless an exception was thrown first.
            m_Mode = PI_Mode
            Return

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class name and this method name.
            Dim st As New StackTrace
            rtnErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name

        Finally
            If rtnErrMsg <> "" Then
                MessageBox.Show(rtnErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '******************************************************************************
    '*　処理説明   ：指定コントロール及び指定コントロール内にある子コントロールのEnabledを更新する
    '******************************************************************************
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Walks only the direct children of the container. The container's own Enabled is never
        ' changed here, except for pnlKakutei. Control types not listed in the Select, such as
        ' labels, are skipped.
        For Each subCtl As Control In PI_Container.Controls
            Select Case True
                ' Select Case True takes the first matching case, so leaf input controls and
                ' buttons get Enabled set directly and are never recursed into.
                Case TypeOf subCtl Is Ctl_GcColorText, TypeOf subCtl Is Ctl_GcColorNum, TypeOf subCtl Is Ctl_GcColorDate, _
                     TypeOf subCtl Is Ctl_GcColorCombo, TypeOf subCtl Is Ctl_GcCdBox, TypeOf subCtl Is Ctl_ColorCheck, _
                     TypeOf subCtl Is Ctl_ColorRadio, TypeOf subCtl Is Button
                    '単独コントロール Ctl_GcColorText, Ctl_GcColorNum, Ctl_GcColorDate, Ctl_GcColorCombo,
                    '   Button, Ctl_GcCdBox, Ctl_ColorRadio, Ctl_ColorCheckはEnabledを更新する
                    subCtl.Enabled = PI_ChildEnabled

                ' Panels and GroupBoxes are treated as containers. Their own Enabled is left as it
                ' is, and only their descendants are changed, recursively.
                Case TypeOf subCtl Is Panel OrElse TypeOf subCtl Is GroupBox
                    '入れ物コントロール GroupBox,Panelの場合
                    If subCtl.Name = pnlKakutei.Name Then
                        ChangeEnabled_Panel(DirectCast(subCtl, Panel), PI_ChildEnabled)
                    Else
                        '子コントロールを持つ場合は再帰的に子コントロールのEnabledを更新する
                        If subCtl.HasChildren Then
                            Call SetChildCtrlEnabled(subCtl, PI_ChildEnabled)
                        End If
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Pairs Enabled with BackColor. A disabled panel shows CtlDef.lockedBackColor, and an enabled
    ''' one goes back to Transparent so the parent's background shows through.
    ''' </summary>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)
        With PI_Panel
            If PI_Enabled Then
                '編集可
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                '編集不可
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub
    '******************************************************************************
    '*　処理概要   ：キーイベントの際に、ステータスバー上に説明を表示する
    '*
    '*  引数        :PI_CtrlName: 該当コントローラーネーム
    '******************************************************************************
    Private Sub ShowSetumei(PI_CtrlName As String)
        ' The label is cleared first, so any name with no case, and the F7 to F11 cases that have
        ' no body, leave it empty.
        lblSetumei.Text = ""

        ' The passed name is compared with each control's Name, and the first matching case sets
        ' the text. Several names in one case share the same text.
        Select Case PI_CtrlName
            Case txtSimeYmd.Name
                lblSetumei.Text = "【請求締切日】締切処理を行う伝票の請求締日を入力します。必須項目です"
            Case btnSearch.Name
                lblSetumei.Text = "【検索】検索条件および詳細条件に該当する請求先を検索し検索結果に表示します"
            Case btnSyousai.Name
                lblSetumei.Text = "【詳細条件表示切替】詳細条件の表示/非表示を切り替えます"
            Case txtSeqskCd_Fr.Name, txtSeqskCd_To.Name
                lblSetumei.Text = "【請求先】締切対象の請求先をコードで範囲指定します"
            Case cboJigyou.Name
                lblSetumei.Text = "【請求先事業所】締切対象の請求先の事業所を指定します"
            Case txtTanCd.Name
                lblSetumei.Text = "【請求先営業担当者】締切対象の請求先の営業担当者を指定します"
            Case cboNyukinGrpKbn.Name
                lblSetumei.Text = "【入金グループ】締切対象の請求先の入金グループを指定します"
            Case txtTokskBnr.Name
                lblSetumei.Text = "【得意先分類】締切対象の請求先の得意先分類を指定します"
            Case txtTokskKbn1.Name, txtTokskKbn2.Name, txtTokskKbn3.Name, txtTokskKbn4.Name, txtTokskKbn5.Name
                lblSetumei.Text = "【得意先区分】締切対象の請求先の得意先区分を指定します"
            Case chkNotRecalc_IkkatuZei.Name
                lblSetumei.Text = "【処理選択】チェックONの場合、請求時一括税伝票を再作成せずに、自動継続処理や回収予定データの作成のみ行います"
            Case chkKaisyuOnly.Name
                lblSetumei.Text = "【処理選択】チェックONの場合、回収予定データの作成のみ行います"
            Case chkAraikae.Name
                lblSetumei.Text = "【処理選択】チェックONの場合、売上データを全て再作成します"
            Case btnSankou.Name
                lblSetumei.Text = "【請求額参考】検索結果のフォーカス行の請求先の請求額参考画面を表示します"
            Case btnAll.Name
                lblSetumei.Text = "【全て選択】検索結果に表示されている請求先を全て選択状態にします"
            Case btnNone.Name
                lblSetumei.Text = "【全て解除】検索結果に表示されている請求先を全て選択解除します"
            Case spd1.Name
                lblSetumei.Text = "【検索結果】検索条件に該当する請求先が一覧表示されます。"
            Case btnF5.Name
                lblSetumei.Text = "【実行】検索結果で選択した請求先について、請求締切処理を行います"
            Case btnF6.Name
                lblSetumei.Text = "【取消】締切処理を行わずに検索条件入力に戻ります"
            Case btnF7.Name

            Case btnF8.Name

            Case btnF9.Name

            Case btnF10.Name

            Case btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"
        End Select
    End Sub

    Private Sub SubSearchData()
        Dim rtnErrMsg As String = ""
        Dim rtnFocusCtl As Control = Nothing

        Try
            ' The log entry is written before validation, so searches that later fail validation
            ' or find no rows are still logged.
            FK01.FK01_WriteOpeLog("検索", _
                "請求締切日: " & txtSimeYmd.Text & ", " & _
                "請求先コード: " & txtSeqskCd_Fr.Text & " ～ " & txtSeqskCd_To.Text & ", " & _
                "請求先事業所: " & cboJigyou.Text)

            ' The form is disabled while the query runs. Finally re-enables it on every path,
            ' including each early Return below.
            Me.Enabled = False
            ' The grid is emptied before any check, so a failed search never leaves rows from the
            ' previous search on screen.
            spd1_Main.RowCount = 0

            ' On a nonzero result the message and focus target are already in rtnErrMsg and
            ' rtnFocusCtl. Finally shows the message and moves focus.
            If ErrCheck_Joken(rtnFocusCtl, rtnErrMsg) <> 0 Then
                Return
            End If

            ' ReadData returns 0 on success, and 15 when the query returns Inv, which gets the
            ' no-match message here. Any other value returns with the message ReadData already
            ' set.
            Select Case ReadData(rtnErrMsg)
                Case 0

                Case 15
                    rtnErrMsg = "この条件に合う請求先がありません。"
                    Return

                Case Else
                    Return
            End Select

            If SpdDataSetting(rtnErrMsg) <> 0 Then
                Return
            End If

            ' All result rows start selected. btnSankou then follows row 0, because
            ' GetSankouBtnEnabled is passed 0.
            Call SelectRowsAllOrNone(True)

            btnSankou.Enabled = GetSankouBtnEnabled(0)

            ' The mode is switched only after the grid is filled, so F5 reflects radMikakutei and
            ' chkKaisyuOnly for these results.
            Call SubChangeMode(MyMode.Kekka)

            rtnFocusCtl = spd1

        Catch ex As Exception
            Dim st As New StackTrace
            rtnErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name

        Finally
            ' The form is re-enabled before any focus call, because controls on a disabled form
            ' cannot take focus.
            Me.Enabled = True

            ' The inner Try keeps a focus failure from skipping the message box below.
            Try
                If rtnFocusCtl IsNot Nothing Then
                    ' The nine characters compared are the length of "pnlJoken2". If the target
                    ' sits in a pnlJoken2 panel while the detail conditions are hidden,
                    ' DispJoken2(True) shows them first so the control can take focus.
                    If rtnFocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" AndAlso Not m_IsDispJoken2 Then DispJoken2(True)
                    With rtnFocusCtl
                        If .Enabled Then .Focus()
                        .Focus()
                    End With
                Else
                    ' With no target, focus moves forward to the next tab-stop control after
                    ' pnlJoken1, searching nested controls and wrapping around.
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                rtnFocusCtl = Nothing
            Catch ex As Exception

            End Try
            ' The message box appears after focus has been set, so the chosen control has focus
            ' when the dialog closes.
            If rtnErrMsg <> "" Then
                MessageBox.Show(rtnErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "データ处理"
    ''' <summary>
    ''' Returns 0 only when every check passes and -255 otherwise. The checks run in order: date
    ''' entered, FK01_CalcKessanYmd, min/max range (skipped for chkKaisyuOnly), code range, office
    ''' confirmation. A failure can carry an empty message, as when the user declines the
    ''' confirmation.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, _
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' rtnVal becomes 0 only at the very end, so every early Return and any exception yields
        ' -255.
        Dim rtnVal As Integer = -255
        Dim rtnCode As Integer
        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' A Value of Nothing means no closing date was entered.
            If txtSimeYmd.Value Is Nothing Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "請求締切日を入力して下さい。"
                Return rtnVal
            End If

            '入力可能年月日のチェック
            With txtSimeYmd
                ' Any nonzero code from FK01_CalcKessanYmd rejects the date with focus on
                ' txtSimeYmd. Only -100 gets its own text; other codes return an empty message.
                rtnCode = FK01.FK01_CalcKessanYmd(.Text, "")
                If rtnCode <> 0 Then
                    PO_FocusCtl = txtSimeYmd
                    If rtnCode = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "請求締切日に入力することはできません。"
                    End If
                    Return rtnVal
                End If
                ' The allowed-range checks are skipped when chkKaisyuOnly is checked. The
                ' comparisons are string comparisons of trimmed text, not date comparisons. An
                ' empty bound disables its check.
                If Not chkKaisyuOnly.Checked Then
                    '入力可能自年月以前の年月チェック
                    If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso _
                       FK01.gunyINP_MIN_YMD > Trim(txtSimeYmd.Text) Then
                        ' The two range errors leave PO_FocusCtl as Nothing, so SubSearchData
                        ' falls back to the next control after pnlJoken1.
                        PO_ErrMsg = "請求締日は、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                        Return rtnVal
                    End If
                    '入力可能至年月以降の年月チェック
                    If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso _
                       Trim(txtSimeYmd.Text) > FK01.gunyINP_MAX_YMD Then
                        PO_ErrMsg = "請求締日は、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                        Return rtnVal
                    End If
                End If
            End With

            '請求先コードの入力チェック
            If Trim(txtSeqskCd_Fr.Text) <> "" AndAlso
                Trim(txtSeqskCd_To.Text) <> "" AndAlso
                txtSeqskCd_Fr.Text > txtSeqskCd_To.Text Then
                ' The range is checked only when both ends are filled; an open end is accepted.
                ' The untrimmed codes are compared as strings, so "A10" > "A09" is rejected as a
                ' reversed range.
                PO_FocusCtl = txtSeqskCd_To
                PO_ErrMsg = "請求先の範囲指定が不正です。"
                Return rtnVal
            End If

            ' This applies when the initial-office setting is LoginJigyou and the selected item's
            ' Tag differs from FK01.gstrInpJigyou, both trimmed. The question defaults to No
            ' (Button2). Any answer but Yes fails with focus on cboJigyou and no message, so no
            ' second box appears.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou AndAlso
                Trim(CStr(cboJigyou.SelectedItem.Tag)) <> Trim(FK01.gstrInpJigyou) Then

                If MessageBox.Show("ログイン担当者の事業所と異なる事業所の締切処理をしようとしています。" & vbCrLf &
                                   "続けますか？",
                                   C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    PO_FocusCtl = cboJigyou
                    Return rtnVal
                End If
            End If

            rtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name

        End Try
        ' Reached after an exception with rtnVal still -255 and PO_ErrMsg describing it.
        Return rtnVal
    End Function
    ''' <summary>
    ''' Builds the query in three steps: the from clause from MakeSqlReadTuki_from_Mst, the
    ''' condition from MakeSqlReadTuki_from_Denpyo, then the combination in MakeSqlReadTuki. It runs
    ''' the query and appends one typSeqsk per row to m_Result. It returns 0, 15 for Inv, or -255
    ''' with a message.
    ''' </summary>
    Private Function ReadData(ByRef PO_ErrMsg As String _
                              ) As Integer
        Dim rtnVal As Integer = -255
        Dim rtnCom01Err As Com01Def.Com01Err
        Dim rtnSqlFrom As String = ""
        Dim rtnSqlWhere_Denpyo As String = ""
        Dim rtnSql As String = ""
        Dim rtnDs As DataSet = Nothing
        Dim rtnTypSeqsk As New typSeqsk

        Try
            PO_ErrMsg = ""
            ' m_Result is cleared first, so any failure leaves it empty rather than holding the
            ' previous search's rows.
            m_Result.Clear()

            If MakeSqlReadTuki_from_Mst(rtnSqlFrom, PO_ErrMsg) <> 0 Then
                Return rtnVal
            End If

            If MakeSqlReadTuki_from_Denpyo(rtnSqlWhere_Denpyo, PO_ErrMsg) <> 0 Then
                Return rtnVal
            End If

            If MakeSqlReadTuki(rtnSqlFrom, rtnSqlWhere_Denpyo, rtnSql, PO_ErrMsg) <> 0 Then
                Return rtnVal
            End If

            rtnDs = New DataSet
            ' ExecuteAdapter fills rtnDs. Only Suc continues; Inv becomes 15, and every other
            ' result becomes -255 with a read-failure message.
            rtnCom01Err = FK01.gcnnMain.ExecuteAdapter(rtnSql, rtnDs, "")
            Select Case rtnCom01Err
                Case Com01Def.Com01Err.Suc

                Case Com01Def.Com01Err.Inv
                    Return 15

                Case Else
                    PO_ErrMsg = "売上データ、得意先マスタの読み込みに失敗しました。"
                    Return rtnVal
            End Select

            '売上データ , 得意先マスタの取得

            For icnt As Integer = 0 To rtnDs.Tables(0).Rows.Count - 1
                Dim wkRow As DataRow = rtnDs.Tables(0).Rows(icnt)
                With wkRow
                    ' One typSeqsk variable is reused for every row, so Initialize resets it
                    ' first. This stops values from the previous row leaking into fields that are
                    ' not assigned below.
                    rtnTypSeqsk.Initialize()

                    rtnTypSeqsk.SEQSK_CD = CType(.Item("SEQSK_CD"), String).Trim
                    rtnTypSeqsk.SEQSK_NM1 = CType(.Item("TOKSK_NM1"), String).Trim
                    rtnTypSeqsk.SEQSK_NM2 = CType(.Item("TOKSK_NM2"), String).Trim
                    rtnTypSeqsk.SEQSK_RM = CType(.Item("TOKSK_RM"), String).Trim
                    rtnTypSeqsk.ST_SEZN_YMD = CType(.Item("ST_SEZN_YMD"), String).Trim
                    rtnTypSeqsk.ST_SEZN_KIN = CType(.Item("ST_SEZN_KIN"), Decimal)

                    rtnTypSeqsk.KNG_HSU_FL = CType(.Item("KNG_HSU_FL"), FKDef.genmKngHsuFl)
                    rtnTypSeqsk.EIG_TNT_CD = CType(.Item("EIG_TNT_CD"), String).Trim
                    rtnTypSeqsk.TOKSK_BNR_CD = CType(.Item("TOKSK_BNR_CD"), String).Trim
                    rtnTypSeqsk.TAX_PROC_FL = CType(.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                    rtnTypSeqsk.TAX_HSU_FL = CType(.Item("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
                    rtnTypSeqsk.SEIQ_SIM_YMD = CType(.Item("SEIQ_SIM_YMD"), String).Trim
                    ' SIME_TIME is formatted with the invariant culture, so the date separator is
                    ' always "/" whatever the user's regional settings.
                    rtnTypSeqsk.SIME_TIME = CType(.Item("SIME_TIME"), Date).ToString("yyyy/MM/dd HH:mm", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    rtnTypSeqsk.SEIQ_KAKUTEI_YMD = CType(.Item("SEIQ_KAKUTEI_YMD"), String).Trim
                    rtnTypSeqsk.KAKUTEI_TIME = CType(.Item("KAKUTEI_TIME"), String).Trim
                    rtnTypSeqsk.SIME_GO_HENKO_FL = CType(.Item("SIME_GO_HENKO_FL"), Integer)
                    rtnTypSeqsk.NYUKIN_GRP_KBN = CType(.Item("NYUKIN_GRP_KBN"), String).Trim
                    rtnTypSeqsk.CNTER = CType(.Item("CNTER"), Integer)
                    rtnTypSeqsk.M29_BUKA_CD = CType(.Item("M29_BUKA_CD"), String).Trim
                    rtnTypSeqsk.M28_JIGYOU_CD = CType(.Item("M28_JIGYOU_CD"), String).Trim

                    ' Slot 0 of the collection arrays has only the fixed code "00" and an empty
                    ' name. Slot 1 comes from this row. Slots 2 and 3 get "00" and empty strings.
                    ' KET_MD slot 0 holds the CHUKET columns and slot 1 the HONKET columns.
                    With rtnTypSeqsk.SimeYmdChkArgs
                        .KAISYU_CD(0) = "00"
                        .KAISYU_NM(0) = ""
                        ' SIME_YMD1 is read as an Integer, then padded to two digits. For example,
                        ' 5 becomes "05" and 25 stays "25", matching the width of the "00" used in
                        ' the other slots.
                        .SIME_YMD(1) = CType(CType(wkRow.Item("SIME_YMD1"), Integer), String).PadLeft(2, "0"c)
                        .KAISYU_CD(1) = CType(wkRow.Item("KAISYU_CD1"), String).Trim
                        .KAISYU_NM(1) = CType(wkRow.Item("KAISYU_NM1"), String).Trim

                        .SIME_YMD(2) = "00"
                        .KAISYU_CD(2) = ""
                        .KAISYU_NM(2) = ""

                        .SIME_YMD(3) = "00"
                        .KAISYU_CD(3) = ""
                        .KAISYU_NM(3) = ""

                        .KET_MD(0) = CType(wkRow.Item("CHUKET_MD"), String).Trim
                        .KET_KAISYU_CD(0) = CType(wkRow.Item("CHUKET_KAISYU_CD"), String).Trim
                        .KET_KAISYU_NM(0) = CType(wkRow.Item("CHUKET_KAISYU_NM"), String).Trim
                        .KET_MD(1) = CType(wkRow.Item("HONKET_MD"), String).Trim
                        .KET_KAISYU_CD(1) = CType(wkRow.Item("HONKET_KAISYU_CD"), String).Trim
                        .KET_KAISYU_NM(1) = CType(wkRow.Item("HONKET_KAISYU_NM"), String).Trim
                    End With

                    m_Result.Add(rtnTypSeqsk)
                End With
            Next
            rtnVal = 0

        Catch ex As Exception
            Dim st As New StackTrace
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' The DataSet is disposed on every path, including the early returns for Inv and
                ' failed SQL building. Errors during disposal are ignored.
                If rtnDs IsNot Nothing Then
                    rtnDs.Dispose()
                    rtnDs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        Return rtnVal
    End Function

#End Region

End Class
'********* End of Source *******************************************************
