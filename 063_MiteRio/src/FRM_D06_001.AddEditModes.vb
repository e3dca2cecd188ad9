' Switches the order form into key-entry, new-entry, edit/delete and copy-new modes by loading the
' working records into the screen. In every detail mode the header struct is copied into the
' header controls by SetHd_FromStruct. Then the category list is loaded, filtered by
' m_Target.GENKAKE_FL, and the initial category index is chosen. The grid is filled from the body
' list, and the tax and totals are refreshed. SubChangeMode is called last. The methods share
' m_Target, m_JyuNew, m_JyuOld, m_KanrenExist, m_TaxLineOldData and MDL_Main globals. Each
' collects failures in a message string that is shown only after focus has been restored.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ' <summary> 画面名(メッセージボックススーパーオーバーロードのCaption引数にセットする文字列)</summary>

    ' <summary> モード(参照種別) ※メインのみ。つくば標準同様</summary>

    ' <summary> モード(資源) データ行複写～追加モード中か否か</summary>

    ' <summary> レベルによる権限管理</summary>

    ' <summary> 画面項目ごとの権限管理（レベル権限＋内部状態）</summary>

    ' <summary> 参照中レコード（「修正」「削除」モード用）</summary>
    ' <remarks>メインモード中、「修正」「削除」の場合は参照中レコード。それ以外の場合は、修正後レコード（「新規」「複写新規」「削除」の場合は修正なし）</remarks>

    ' <summary> 修正前レコード</summary>

    ' <summary> 修正後レコード</summary>

    ' <summary> 出荷取消 不許可理由</summary>

    ' <summary> 採番型レコード</summary>

    ' <summary> 電区 FK07 FK07_SetDenkuLstにセットするデータ 注：C06は仮でグランド電区のデータ</summary>

    ' <summary> 一覧の消費税行の情報を保持(伝区携帯の場合) </summary>

    ' <summary> 連携データの存在フラグ </summary>

    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)
        Dim sErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Try
            ' m_Mode still holds the mode before the switch. When it is Edit_1 or Delete_1, the
            ' entered key, customer and closing settings are kept; from any other mode they are
            ' all cleared and reset to defaults.
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                m_Target.Initialize()
                With txtJyuNo
                    .Text = ""
                    .Modified = False
                End With
                With txtMitNo
                    .Text = ""
                    .Modified = False
                End With
                With txtTokskCd
                    .Text = ""
                    .Modified = False
                End With
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                MDL_Main.g_Seqsk.Initialize(False)
                MDL_Main.g_Toksk.Initialize(False)
                MDL_Main.g_SimeYmdChkArgs.Initialize()
                MDL_Main.g_GenbaRec.Initialize()
                ' The defaults are the SeiqSoto tax processing and the Tuki closing type.
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                FK04.FK04_GetComboSelectIndex(cboSimeType, CStr(genmSimeType.Tuki), True, 0, 0)
            End If
            ' The focus target is set just before the mode change. If anything earlier throws,
            ' ctlFocus stays Nothing and the Finally block moves focus to the next control in
            ' pnlKey instead.
            ctlFocus = txtJyuNo
            SubChangeMode(PI_Mode)
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the form type and the method where the
            ' exception was caught.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Focus errors are swallowed here so that the error message box below is still shown.
            Try
                MyBase.Show()
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex2 As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SubModeAdd_2()
        Dim sErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Try
            ' The form is disabled while loading. The Finally block re-enables it on every path,
            ' including the early Returns inside Try.
            Me.Enabled = False
            HensuuClear_On_DataInput()
            m_JyuOld.Initialize()
            ' A nonzero result aborts the switch. ErrCheck_Add_1 can set ctlFocus and sErrMsg, and
            ' the Finally block then uses them to place focus and show the message.
            If ErrCheck_Add_1(ctlFocus, sErrMsg) <> 0 Then
                Return
            End If
            With m_JyuNew
                ' The slip date always takes the default. The fields below are filled only when
                ' MDATA_NO is 0; otherwise they keep the values already in m_JyuNew.
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                If m_Target.MDATA_NO = 0 Then
                    .GOTANTOU = MDL_Main.g_Toksk.GOTANTOU
                    .START_YMD = .DEN_YMD
                    .HAIT_YMD = .DEN_YMD
                    ' With login-based input, the person in charge is the logged-in user;
                    ' otherwise it is the customer's trimmed EIG_TNT_CD.
                    If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                        .TAN_CD = FK01.gstrInpMan
                    Else
                        .TAN_CD = Trim(MDL_Main.g_Toksk.EIG_TNT_CD)
                    End If
                End If
            End With
            ' The header must be on screen first, because ResetKjnDate reads the date text boxes
            ' that this call fills.
            If SetHd_FromStruct(m_JyuNew, sErrMsg) <> 0 Then
                Return
            End If
            ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, False, False, False)
            ' The filter keeps rows whose C06.GENKAKE_FL equals the target's flag or None. For
            ' example, a Cash target lists both Cash and None rows. Only a negative return aborts,
            ' so a positive return continues.
            If FK07.FK07_SetDenkuLst("4", m_DenkuJyuAll, cboEditor_Denku, sErrMsg, 1, "(C06.GENKAKE_FL IN (" & CStr(m_Target.GENKAKE_FL) & ", " & CStr(genmGenKakeFl.None) & "))", False) < 0 Then
                Return
            End If
            ' Cash targets start on category "420" and all others on "410". The index is stored
            ' before the grid is filled by SetSpdFromList.
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, "420")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, "410")
            End Select
            If SetSpdFromList(m_JyuNew.Bd, sErrMsg) <> 0 Then
                Return
            End If
            Hyoji_ZeiSum()
            ' There is no shipment to cancel on a new slip, so the button is both disabled and
            ' hidden.
            With btnSyukkaTorikesi
                .Enabled = False
                .Visible = False
            End With
            RefreshTotal(-1)
            SubChangeMode(MyMode.Add_2)
            SetPrintCheck(True)
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex2 As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode, ByVal PI_IsQuickEdit As Boolean)
        Dim sErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Try
            Me.Enabled = False
            HensuuClear_On_DataInput()
            m_JyuOld.Initialize()
            ' VB's And binds tighter than Or, so this reads as (Edit_2 and no edit permission) or
            ' Delete_2. In those cases value editing and row add, delete and move are all turned
            ' off before the record is checked and shown.
            If PI_Mode = MyMode.Edit_2 And Not m_Kengen.Edit Or PI_Mode = MyMode.Delete_2 Then
                With m_GamenKyoka
                    .EditValue = False
                    .RowAdd = False
                    .RowDel = False
                    .RowMov = False
                End With
            End If
            ' ErrCheck_Edit_1 receives the quick-edit flag. A nonzero result stops the load, and
            ' the Finally block uses the focus and message it sets.
            If ErrCheck_Edit_1(ctlFocus, PI_IsQuickEdit, sErrMsg) <> 0 Then
                Return
            End If
            If SetHd_FromStruct(m_JyuNew, sErrMsg) <> 0 Then
                Return
            End If
            If FK07.FK07_SetDenkuLst("4", m_DenkuJyuAll, cboEditor_Denku, sErrMsg, 1, "(C06.GENKAKE_FL IN (" & CStr(m_Target.GENKAKE_FL) & ", " & CStr(genmGenKakeFl.None) & "))", False) < 0 Then
                Return
            End If
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, "420")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, "410")
            End Select
            If SetSpdFromList(m_JyuNew.Bd, sErrMsg) <> 0 Then
                Return
            End If
            Hyoji_ZeiSum()
            With btnSyukkaTorikesi
                ' The button is enabled only in Edit_2, when shipment-linked data exists and
                ' Henk-linked data does not, when the user holds SyukkaCancel permission and when
                ' no refusal reason is stored. It is visible in Edit_2 even when disabled.
                .Enabled = PI_Mode = MyMode.Edit_2 AndAlso m_KanrenExist.Syukka AndAlso Not m_KanrenExist.Henk AndAlso m_Kengen.SyukkaCancel AndAlso m_sSyukkaTorikesiErrMsg.Trim() = ""
                .Visible = PI_Mode = MyMode.Edit_2
            End With
            RefreshTotal(-1)
            ' With per-slip outer tax and stored tax lines, the displayed tax total is rebuilt as
            ' the sum of their IKKATUZEI. For example, lines of 800 and 100 give 900. Each line
            ' also overwrites its matching per-rate total.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto AndAlso m_TaxLineOldData.Count > 0 Then
                With txtZeiSum
                    .Value = 0
                    For i As Integer = 0 To m_TaxLineOldData.Count - 1
                        .Value += m_TaxLineOldData(i).IKKATUZEI
                        Uwagaki_TotalByZeirit(i)
                    Next
                    ' Marking the box modified and calling the Validating handler directly runs
                    ' the same processing as a user edit of the tax total.
                    .Modified = True
                End With
                txtZeiSum_Validating(txtZeiSum, Nothing)
            End If
            SubChangeMode(PI_Mode)
            SetPrintCheck(True)
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex2 As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The source record must still be in m_JyuOld on entry. Its DEN_YMD is used for numbering, and
    ''' it is cloned into m_JyuNew before it is cleared further down.
    ''' </summary>
    Private Sub SubModeCopyAdd_2()
        Dim nRet As Integer
        Dim sErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim bTaxInfo As Boolean = False
        Dim bSuccess As Boolean = False
        Try
            Me.Enabled = False
            HensuuClear_On_DataInput()
            With m_Saiban
                ' The new slip number from the numbering call is shown as the order number, and
                ' the estimate number is blanked.
                nRet = FK01.FK01_GetSaiban_JyuHtu(False, "4", True, True, m_JyuOld.DEN_YMD, .SAIBANHOU, .DATA_NO, .DEN_NO, sErrMsg, .MIN_NO, .MAX_NO)
            End With
            If nRet <> 0 Then
                Return
            End If
            With MDL_Main.g_CopySetting
                txtJyuNo.Text = CStr(m_Saiban.DEN_NO)
                txtJyuNo.Modified = False
                txtMitNo.Text = ""
                txtMitNo.Modified = False
                txtTokskCd.Text = .New_TOKSK_CD.Trim()
                txtTokskCd.Modified = False
                txtTokskNm1.Text = .New_TOKSK_NM1.Trim()
                txtTokskNm2.Text = .New_TOKSK_NM2.Trim()
            End With
            ' The customer chosen for the new slip is looked up with the in-use-only filter.
            nRet = GetTokskStruct(MDL_Main.g_CopySetting.New_TOKSK_CD, MstDef.defFindSiyoKbn.SiyoOn)
            If nRet <> 0 Then
                ' Only code 15 gets a specific message. Any other nonzero code returns with
                ' sErrMsg empty, so only the generic "cannot continue" message appears.
                If nRet = 15 Then
                    sErrMsg = "新伝票に指定された得意先コードは、他端末もしくは自端末で" & vbCrLf & "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                End If
                Return
            End If
            ' The form passes through Add_1 before the header and body are cleared for the copy.
            SubChangeMode(MyMode.Add_1)
            m_JyuNew = m_JyuOld.Clone()
            nRet = ClearHd_ForCopyAdd(sErrMsg)
            If nRet < 0 Then
                Return
            End If
            nRet = ClearBd_ForCopyAdd(sErrMsg)
            If nRet < 0 Then
                Return
            End If
            ' JDATA_NO and MDATA_NO are zeroed so that the copy is not tied to the source records,
            ' while the source memo is carried over.
            With m_Target
                .JDATA_NO = 0
                .MDATA_NO = 0
                .MEMO = m_JyuNew.MEMO
            End With
            ResetKjnDate(m_JyuNew.DEN_YMD, m_JyuNew.START_YMD, m_JyuNew.HAIT_YMD, False, False, False)
            ' Header fields are replaced only when the new customer code differs from the old one
            ' after trimming.
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim() <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim() Then
                nRet = ReplaceHdFields_ForTokskChanging(sErrMsg)
                If nRet <> 0 Then
                    Return
                End If
            End If
            nRet = PullOutTaxInfoFromBdList_ForCopyAdd(bTaxInfo, sErrMsg)
            If nRet <> 0 Then
                Return
            End If
            ' The site code is cleared on a customer change, but only after the tax information
            ' has been pulled from the body list.
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim() <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim() Then
                m_JyuNew.GENBA_CD = ""
            End If
            ' m_JyuOld is cleared here, after the numbering call and the clone that read it. The
            ' copy then loads like a new slip with no before-edit record.
            m_JyuOld.Initialize()
            nRet = SetHd_FromStruct(m_JyuNew, sErrMsg)
            If nRet <> 0 Then
                Return
            End If
            nRet = FK07.FK07_SetDenkuLst("4", m_DenkuJyuAll, cboEditor_Denku, sErrMsg, 1, "(C06.GENKAKE_FL IN (" & CStr(m_Target.GENKAKE_FL) & ", " & CStr(genmGenKakeFl.None) & "))", False)
            If nRet < 0 Then
                Return
            End If
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, "420")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, "410")
            End Select
            nRet = SetSpdFromList(m_JyuNew.Bd, sErrMsg)
            If nRet <> 0 Then
                Return
            End If
            Hyoji_ZeiSum()
            With btnSyukkaTorikesi
                .Enabled = False
                .Visible = False
            End With
            RefreshTotal(-1)
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto AndAlso m_TaxLineOldData.Count > 0 Then
                With txtZeiSum
                    .Value = 0
                    For i As Integer = 0 To m_TaxLineOldData.Count - 1
                        .Value += m_TaxLineOldData(i).IKKATUZEI
                        Uwagaki_TotalByZeirit(i)
                    Next
                    .Modified = True
                End With
                txtZeiSum_Validating(txtZeiSum, Nothing)
            End If
            SubChangeMode(MyMode.Add_2)
            SetPrintCheck(True)
            ' The extended copy flag is set only when the customer changed. It is not reset in
            ' this method.
            If MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim() <> MDL_Main.g_CopySetting.New_TOKSK_CD.Trim() Then
                m_bCopyAddExMode = True
            End If
            ' bSuccess is set only here. Any early Return or exception leaves it False, and the
            ' Finally block then puts the form into InitErr and shows the message asking the user
            ' to close and reopen.
            bSuccess = True
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            If Not bSuccess Then
                SubChangeMode(MyMode.InitErr)
            End If
            Try
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex2 As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not bSuccess Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The return value is 0 on success and -255 otherwise. When the person-in-charge lookup
    ''' returns a negative value, Exit Try leaves -255 with PO_ErrMsg empty. The method also writes
    ''' m_Target.MEMO and m_Tanto.
    ''' </summary>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D06_Jyu.gtypJyuHd, ByRef PO_ErrMsg As String) As Integer
        Dim nRet As Integer = -255
        Try
            PO_ErrMsg = ""
            txtGenbaCd.Text = PI_HdNew.GENBA_CD
            txtGenbaCd.Modified = False
            ' Henk-linked data locks the site code. Shipment-linked data locks the start date, the
            ' delivery date and the first-closing-date panel.
            If m_KanrenExist.Henk Then
                txtGenbaCd.ReadOnly = True
                txtGenbaCd.Enabled = False
            Else
                txtGenbaCd.ReadOnly = False
                txtGenbaCd.Enabled = True
            End If
            txtGenbaNm1.Text = PI_HdNew.GENBA_NM1
            txtGenbaNm2.Text = PI_HdNew.GENBA_NM2
            txtPostNo.Text = PI_HdNew.POST_NO
            txtAdr1.Text = PI_HdNew.ADR1
            txtAdr2.Text = PI_HdNew.ADR2
            txtTelNo.Text = PI_HdNew.TELNO
            txtDenYmd.Text = PI_HdNew.DEN_YMD
            txtDenYmd.Modified = False
            txtStartYmd.Text = PI_HdNew.START_YMD
            txtStartYmd.Modified = False
            If m_KanrenExist.Syukka Then
                txtStartYmd.ReadOnly = True
                txtStartYmd.Enabled = False
            Else
                txtStartYmd.ReadOnly = False
                txtStartYmd.Enabled = True
            End If
            txtHaitYmd.Text = PI_HdNew.HAIT_YMD
            txtHaitYmd.Modified = False
            If m_KanrenExist.Syukka Then
                txtHaitYmd.ReadOnly = True
                txtHaitYmd.Enabled = False
            Else
                txtHaitYmd.ReadOnly = False
                txtHaitYmd.Enabled = True
            End If
            txtHaitTime.Text = PI_HdNew.HAIT_TIME
            txtHaitTime.Modified = False
            ' The closing-date option comes from m_Target, not from the struct passed in.
            SetRadSimeYmdFl(m_Target.SIME_YMD_FL)
            ' An empty SIME_YMD_FIRST shows as empty; any other value is converted by Com06_99toDD
            ' before display.
            If PI_HdNew.SIME_YMD_FIRST = "" Then
                txtSimeYmd.Text = ""
            Else
                txtSimeYmd.Text = Com06.Com06_99toDD(PI_HdNew.SIME_YMD_FIRST)
            End If
            txtSimeYmd.Modified = False
            If m_KanrenExist.Syukka Then
                ChangeEnabled_Panel(pnlSimeYmdFirst, False)
            Else
                ChangeEnabled_Panel(pnlSimeYmdFirst, True)
            End If
            ' The trimmed TAN_CD is searched across all usage states. The screen then shows the
            ' code and name from the search result held in FK02.gusrFK02_Tanto.
            If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD.Trim(), False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                Exit Try
            End If
            m_Tanto = FK02.gusrFK02_Tanto
            txtTanCd.Text = m_Tanto.TAN_CD.Trim()
            txtTanCd.Modified = False
            lblTanRm.Text = m_Tanto.TAN_RM.Trim()
            ' With no JIGYOU_CD on the slip, the label falls back to the person in charge's
            ' JIGYOU_RM.
            If PI_HdNew.JIGYOU_CD = "" Then
                lblJigyouRm.Text = m_Tanto.JIGYOU_RM
            Else
                lblJigyouRm.Text = PI_HdNew.JIGYOU_RM
            End If
            txtUnsoTanCd.Text = PI_HdNew.UNSO_TAN_CD.Trim()
            txtUnsoTanCd.Modified = False
            lblUnsoTanRm.Text = PI_HdNew.UNSO_TAN_RM.Trim()
            txtGotantouCd.Text = PI_HdNew.GOTANTOU_CD
            txtGotantou.Text = PI_HdNew.GOTANTOU
            ' The phone number is shown in parentheses only when it is not blank.
            If PI_HdNew.GOTANTOU_TEL.Trim() <> "" Then
                lblGotantouTel.Text = "( " & PI_HdNew.GOTANTOU_TEL & " )"
            Else
                lblGotantouTel.Text = ""
            End If
            txtTokskTno.Text = PI_HdNew.TOKSK_TNO
            txtKenmei.Text = PI_HdNew.KENMEI
            txtTekiCd.Text = PI_HdNew.TEKI_CD
            txtTekiCd.Modified = False
            txtTekiNm.Text = PI_HdNew.TEKI_NM
            m_Target.MEMO = PI_HdNew.MEMO
            If m_Target.MEMO.Trim() = "" Then
                btnMemo.Text = "メモ 無"
                btnMemo.BackColor = CtlDef.btnColorMemoOff
            Else
                btnMemo.Text = "メモ 有"
                btnMemo.BackColor = CtlDef.btnColorMemoOn
            End If
            ' CR and LF are each replaced by a space, so a CRLF pair becomes two spaces on the
            ' one-line label.
            lblMemo.Text = m_Target.MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")
            lblFilePath.Text = PI_HdNew.FILE_PATH
            lblFilePath.Tag = PI_HdNew.FILE_PATH
            ' With the web report option, the upload checkbox is shown but unchecked and disabled.
            ' A non-blank AzureFilePath replaces the Tag, while the label text keeps FILE_PATH.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
                If PI_HdNew.AzureFilePath.Trim() <> "" Then
                    lblFilePath.Tag = PI_HdNew.AzureFilePath
                End If
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If
            ' The label acts as a link across its whole text only when the text contains a
            ' backslash. Otherwise the link area is empty and the text is drawn black.
            If lblFilePath.Text.Contains("\") Then
                lblFilePath.LinkArea = New LinkArea(0, lblFilePath.Text.Length)
                lblFilePath.ForeColor = Control.DefaultForeColor
                lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
            Else
                lblFilePath.LinkArea = New LinkArea(0, 0)
                lblFilePath.ForeColor = Color.Black
                lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
            End If
            nRet = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
        Return nRet
    End Function

    ''' <summary>
    ''' PI_idx indexes m_TaxLineOldData. The first g_TotalByZeirit entry with the same KAZEI_CD and
    ''' ZEIRIT gets that line's IKKATUZEI. If no entry matches, or the list is empty, nothing
    ''' changes.
    ''' </summary>
    Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)
        If MDL_Main.g_TotalByZeirit.Count > 0 Then
            Dim typTotal As FKDef.gtypTotalByZeirit = Nothing
            For i As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                typTotal = MDL_Main.g_TotalByZeirit(i)
                If typTotal.KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD AndAlso typTotal.ZEIRIT = m_TaxLineOldData(PI_idx).ZEIRIT Then
                    ' The entry is copied into a local, changed and written back at index i, so
                    ' the list entry itself is updated.
                    typTotal.IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI
                    MDL_Main.g_TotalByZeirit(i) = typTotal
                    Exit For
                End If
            Next
        End If
    End Sub

End Class
