' Runs the shipment entry form's second-stage modes: new entry, edit or delete of an existing
' slip, and copy-to-new, plus the step back to the first stage. Each mode entry disables the form
' and calls HensuuClear_On_DataInput to reset per-slip state. It then fills m_UriNew, writes it to
' the header with SetHd_FromStruct, and loads the 伝区 dropdown and the spread with SetSpdFromList.
' After recomputing totals it calls SubChangeMode and SetPrintCheck. The state shared between
' these methods is m_UriNew, m_UriOld, m_Target, m_TaxLineOldData and g_TotalByZeirit. Failures
' are collected as text and shown in a Finally block after the form is re-enabled and focus is
' restored.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports VBReport
Imports MiteRio.CtlDef
''' <summary>
''' 出荷入力画面
''' </summary>
''' <remarks></remarks>
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "モード:2 新規登録入力"
    ''' <summary>
    ''' モード:2 新規登録入力
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeAdd_2()

        ' Error text gathered here is shown once by the Finally block; an early Exit Sub that
        ' leaves it empty ends without any message.
        Dim strErrMsg As String = ""
        ' A check may choose which control gets focus afterwards; if it stays Nothing or that
        ' control is disabled, focus moves to the next eligible control in pnlHd.
        Dim ctlFocus As Control = Nothing
        Dim strSimeYmd As String = ""

        Try

            ' The form stays disabled while the screen is rebuilt; Finally re-enables it on
            ' success, early exit and exception alike.
            Me.Enabled = False

            ' Must run first: it empties m_UriNew, the spread rows, the tax lists and the
            ' permission flags, so every step below starts from a blank slip.
            HensuuClear_On_DataInput()

            '----- 旧値を破棄
            m_UriOld.Initialize()

            '----- ヘッダー部初期化、操作可否編集
            If ErrCheck_Add_1(ctlFocus, strErrMsg) <> 0 Then
                ' A non-zero result from the header check stops before any header value is
                ' written.
                Exit Sub
            End If

            '----- UriNew.Hdの一部設定
            With m_UriNew
                ' The closing type comes from the Tag of the selected item; with nothing selected
                ' this line throws and the Catch block reports it.
                .SIME_TYPE = cboSimeType.SelectedItem.Tag
                ' New slips are always stored as already posted.
                .KEIJO_FL = FKDef.genmKeijoFl.Sumi  '「計上済み」で固定

                '----- 伝票日付と締日
                .DEN_YMD = m_KjnDate.DefaultDenYmd  '表示用に設定しておく
                ' The closing date is derived from the slip date, the closing type and the
                ' closing-day arguments, and comes back through strSimeYmd.
                FK01.FK01_CalcSimeYmd(.DEN_YMD, .SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, strSimeYmd)
                .SIME_YMD = strSimeYmd

                '----- 配達日(初期画面表示用に、伝票日付をセット)
                .HAIT_YMD = .DEN_YMD

                '----- 担当者コード ※ヘッダー部表示後に行うこと
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    ' The staff code is the logged-in user when the input-staff setting is Login,
                    ' otherwise the customer's trimmed sales staff code.
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If
                '----- 20120710 ADD START
                txtGotantou.Text = m_Toksk.GOTANTOU
                '----- 20120710 ADD END
            End With

            '----- ヘッダー部へ編集
            If SetHd_FromStruct(m_UriNew, strErrMsg) <> 0 Then
                ' SetHd_FromStruct returns -255 with an empty message when the staff lookup fails,
                ' so this exit can end silently.
                Exit Sub
            End If

            '----- 明細部 伝区ドロップダウンリスト設定
            If FK07.FK07_SetDenkuLst("5", m_Denku, cboEditor_Denku, strErrMsg, 1, "(C06.GENKAKE_FL IN (" & m_Target.GENKAKE_FL & ", " & genmGenKakeFl.None & "))") < 0 Then
                Exit Sub
            End If


            '----- 初期表示する明細行数はコチラでセット
            Select Case m_Target.GENKAKE_FL '現場現金区分で分岐
                ' Cash targets default new rows to 伝区 "520" and all others to "510"; the stored
                ' value is that code's index within m_Denku.
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "520")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "510")
            End Select

            '----- 明細部へ編集
            If SetSpdFromList(m_UriNew.Bd, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '----- 合計表示
            Hyoji_ZeiSum()
            RefreshTotal()


            '----- モード設定
            SubChangeMode(MyMode.Add_2)

            SetPrintCheck(True) '印刷系ボタンのEnable制御

            '----- 正常終了
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names this class and
            ' method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Me.Enabled = True
            Try
                ' Only an enabled control can take focus; any focusing error is swallowed so it
                ' cannot hide the message in strErrMsg.
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "モード:2 訂正/削除入力"
    ''' <summary>
    ''' モード:2 訂正/削除入力
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <param name="PI_IsQuickEdit"></param>
    ''' <remarks></remarks>
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode, ByVal PI_IsQuickEdit As Boolean, Optional PI_GenkaEditOnly As Boolean = False)

        ' Same error and focus handling as new entry: text is shown in Finally, and focus falls
        ' back to pnlHd.
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing

        Try

            Me.Enabled = False

            ' The reset runs before m_bGenkaOnlyEdit is set, because the reset forces that flag
            ' back to False.
            HensuuClear_On_DataInput()

            '----- 旧値を破棄
            m_UriOld.Initialize()

            ' Keeps the cost-only flag for later steps; it is reset again on the next mode entry.
            m_bGenkaOnlyEdit = PI_GenkaEditOnly

            '----- 単価のみ訂正の場合は基本項目を編集不可
            If (PI_Mode = MyMode.Edit_2 And Not m_Kengen.Edit) _
                Or PI_Mode = MyMode.Delete_2 Then
                With m_GamenKyoka
                    .EditValue = False
                    .RowAdd = False
                    .RowDel = False
                    .RowMov = False
                End With
            Else
                '----- 20110825 単価訂正が可の場合の項目制御はヘッダー部初期化の中で行う
                If PI_GenkaEditOnly = True Then
                    With m_GamenKyoka
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                    End With
                End If
            End If
            ' PI_IsQuickEdit is passed through to the check; a non-zero result aborts before the
            ' header is filled.
            If ErrCheck_Edit_1(ctlFocus, PI_IsQuickEdit, strErrMsg) <> 0 Then
                Exit Sub
            End If
            '----- 上記コールの後でセット
            '----- 20110906 伝票複数％対応修正 add
            If m_Target.JDATA_NO <> 0 Then
                txtHaitYmd.Enabled = False
                txtHaitTime.Enabled = False
            End If

            '----- ヘッダー部へ編集
            If SetHd_FromStruct(m_UriNew, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '----- 明細部 伝区ドロップダウンリスト設定
            If FK07.FK07_SetDenkuLst("5", m_Denku, cboEditor_Denku, strErrMsg, 1, "(C06.GENKAKE_FL IN (" & m_Target.GENKAKE_FL & ", " & genmGenKakeFl.None & "))") < 0 Then
                Exit Sub
            End If


            '----- 初期表示する明細行数はコチラでセット
            Select Case m_Target.GENKAKE_FL '現場現金区分で分岐
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "520")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "510")
            End Select

            '----- 明細部へ編集
            If SetSpdFromList(m_UriNew.Bd, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '----- 合計表示
            Hyoji_ZeiSum()
            ' For an unissued slip number the grand total label is the sum of each line's
            ' IKKATUZEI instead of RefreshTotal's result. Example: lines with 100 and 80 show 180,
            ' and no lines show 0.
            If m_UriNew.DEN_NO = genmDenMishou Then
                Dim decKingaku As Decimal
                For intCnt As Integer = 0 To m_UriNew.Bd.Count - 1
                    decKingaku += (CType(m_UriNew.Bd(intCnt), CLS_D11_Uri.gtypUriBd)).IKKATUZEI
                Next
                SetNumericLabelText(lblGokeiKin, decKingaku)
            Else
                RefreshTotal()
            End If

            '----- 20130705 外税対応
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto Then
                If m_TaxLineOldData.Count > 0 Then
                    ' Cleared before summing. Example: saved tax lines of 800 and 1000 give 1800.
                    txtZeiSum.Value = 0
                    For i As Integer = 0 To m_TaxLineOldData.Count - 1
                        txtZeiSum.Value += m_TaxLineOldData(i).IKKATUZEI

                        Uwagaki_TotalByZeirit(i)
                    Next

                    '----- 消費税合計セット
                    txtZeiSum.Modified = True
                    txtZeiSum_Validating(txtZeiSum, Nothing)
                End If
            End If

            '----- モード設定
            SubChangeMode(PI_Mode)

            SetPrintCheck(True) '印刷系ボタンのEnable制御

            '----- 正常終了
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Me.Enabled = True
            Try
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "モード:2 コピー新規入力"
    ''' <summary>
    ''' モード:2 コピー新規入力
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeCopyAdd_2()

        Dim ret As Integer
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim strDenNo As String = ""
        Dim blnTaxFl As Boolean = False
        ' Stays False on any early exit or exception; Finally then switches to InitErr and tells
        ' the user to close and reopen the screen.
        Dim blnSucceed As Boolean = False

        Try

            Me.Enabled = False

            ' The reset leaves m_UriOld untouched, so it still holds the copy source that is used
            ' for numbering and cloning below.
            HensuuClear_On_DataInput()

            '-----  コピー後のモードは2(新規入力)なので、新伝票№を取得してセット
            ret = FK01.FK01_GetSaiban(False, "5", m_UriOld.DEN_YMD, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, _
                                      m_Saiban.DEN_NO, strErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            If ret <> 0 Then
                Exit Sub
            End If
            '----- 通常はOK、23組は入力番号
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                strDenNo = m_Saiban.DEN_NO
            End If

            '-----  伝票№を新№に
            With g_CopySetting
                ' The site code, names, postcode and addresses are blanked only when the new
                ' customer code differs from the one on screen.
                If txtTokskCd.Text <> .New_TOKSK_CD.Trim Then
                    '----- 得意先コードに変更があったらクリア
                    txtGenbaCd.Text = ""
                    txtGenbaCd.Modified() = False
                    txtGenbaNm1.Text = ""
                    txtGenbaNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtGenbaNm2.Text = ""

                End If
                ' Modified is reset after each programmatic write, so these values are not flagged
                ' as user edits.
                txtDenNo.Text = strDenNo
                txtDenNo.Modified() = False
                txtJyuNo.Text = ""
                txtJyuNo.Modified() = False
                txtKensyuNo.Text = ""
                txtKensyuNo.Modified() = False
                txtSeibiUriNo.Text = ""
                txtSeibiUriNo.Modified() = False
                txtTokskCd.Text = .New_TOKSK_CD.Trim
                txtTokskCd.Modified() = False
                txtTokskNm1.Text = .New_TOKSK_NM1.Trim
                txtTokskNm2.Text = .New_TOKSK_NM2.Trim

                ' Reloads the customer for the new code. Result 15 gets a specific message; other
                ' non-zero results exit with only the closing failure notice.
                ret = GetTokskStruct(g_CopySetting.New_TOKSK_CD, "")
                If ret <> 0 Then
                    If ret = 15 Then
                        strErrMsg = "新伝票に指定された得意先コードは、他端末もしくは自端末で" & vbCrLf & _
                                    "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                    End If
                    Exit Sub
                End If

            End With


            '----- モード設定　※　1、2の順に変更
            SubChangeMode(MyMode.Add_1)

            '----- UriOldをUriNewへコピーする
            m_UriNew = m_UriOld.Clone()

            '----- 引き数のUriNewの内容を所定の新データへ
            ret = ClearHd_ForCopyAdd(strErrMsg)
            ' Only negative results from the header and body clearing count as failure.
            If ret < 0 Then
                Exit Sub
            End If
            ret = ClearBd_ForCopyAdd(strErrMsg)
            If ret < 0 Then
                Exit Sub
            End If

            '----- 20131018 引き渡しデータ整理 add
            With m_UriNew
                ' Walking backwards keeps RemoveAt from shifting indexes not yet visited. Lines
                ' with 伝区 510 or 520 and HIN_SYU_BNR of 101 or more are dropped from the copy.
                ' Example: with three lines where index 1 qualifies, removing it moves index 2,
                ' which was already checked.
                For ii As Integer = .Bd.Count - 1 To 0 Step -1
                    Select Case .Bd(ii).DENKU_CD
                        Case "510", "520"
                            If .Bd(ii).HIN_SYU_BNR >= 101 Then
                                .Bd.RemoveAt(ii)
                            End If
                    End Select
                Next ii
            End With
            '----- 20120224 仕入引き渡し対応 add start
            With m_Target
                ' Zeroing DATA_NO and JDATA_NO detaches the target from the source slip's record
                ' numbers, and a zero JDATA_NO keeps the delivery fields unlocked.
                .DATA_NO = 0
                .JDATA_NO = 0
                .MEMO = m_UriNew.MEMO
            End With
            ' The base dates are reset from the copied slip date and delivery date.
            ResetKjnDate(m_UriNew.DEN_YMD, m_UriNew.DEN_YMD, m_UriNew.HAIT_YMD)

            '----- 20120224 仕入引き渡し対応 add end

            '----- 得意先が異なる場合、取引先情報をクリアする
            If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim Then
                ' Customer-dependent header fields are replaced only when the copy changes the
                ' customer.
                ret = ReplaceHdFields_ForTokskChanging(strErrMsg)
                If ret <> 0 Then
                    Exit Sub
                End If
            End If

            '----- 20130620 add
            ret = PullOutTaxInfoFromBdList_ForCopyAdd(blnTaxFl, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            '----- 得意先が異なる場合、現場クリア
            If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim Then
                m_UriNew.GENBA_CD = ""    '----- 現場ドロップダウンはスルーでも更新時取込むべき
            End If

            '----- UriOldは必要になるまでNEWと切離しておく
            m_UriOld.Initialize()

            '----- ヘッダー部表示
            ret = SetHd_FromStruct(m_UriNew, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            '----- 明細部の伝区ドロップダウンリスト設定
            ret = FK07.FK07_SetDenkuLst("5", m_Denku, cboEditor_Denku, strErrMsg, 1, "(C06.GENKAKE_FL IN (" & m_Target.GENKAKE_FL & ", " & genmGenKakeFl.None & "))")
            If ret < 0 Then
                Exit Sub
            End If

            '----- 初期表示する明細行数はコチラでセット
            Select Case m_Target.GENKAKE_FL '現場現金区分で分岐
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "520")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "510")
            End Select
            '----- 明細部へ送る
            ret = SetSpdFromList(m_UriNew.Bd, strErrMsg)
            If ret <> 0 Then
                Exit Sub
            End If

            '----- 消費税計算、伝票合計の表示
            Hyoji_ZeiSum()
            RefreshTotal()

            '----- 20130621 外税対応 モード設定前 add
            If blnTaxFl Then

                '----- 消費税合計セット
                txtZeiSum.Value = 0
                For i As Integer = 0 To m_TaxLineOldData.Count - 1
                    txtZeiSum.Value += m_TaxLineOldData(i).IKKATUZEI

                    '----- 20141121 適格請求書対応 ---> 
                    Uwagaki_TotalByZeirit(i)
                    '<----- 20141121 適格請求書対応 <---
                Next

                txtZeiSum.Modified = True
                txtZeiSum_Validating(txtZeiSum, Nothing)
            End If

            '----- モード設定
            SubChangeMode(MyMode.Add_2)

            SetPrintCheck(True) '印刷系ボタンのEnable制御

            ' Copy-extended mode is set when the customer changed, or when the billing code now
            ' loaded in m_Seqsk differs from the source; the reset at the start cleared it.
            If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim _
            OrElse g_CopySetting.Old_SEQSK_CD.Trim <> m_Seqsk.CD.Trim Then
                m_bCopyAddExMode = True
            End If

            blnSucceed = True
            '----- 正常終了
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Me.Enabled = True
            If Not blnSucceed Then
                ' A failed copy leaves the screen in InitErr instead of a half-built entry mode.
                SubChangeMode(MyMode.InitErr)
            End If
            Try
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not blnSucceed Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & _
                                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "ヘッダー部" '-----------------------------------------------------------------------------------

#Region "ヘッダー部へ編集"
    ''' <summary>
    ''' ヘッダー部へ編集
    ''' </summary>
    ''' <param name="PI_HdNew">編集元　伝票ヘッダーデータ構造体</param>
    ''' <param name="PO_ErrMsg">           - エラーメッセージ</param>
    ''' <returns>  0:正常終了</returns>
    ''' <remarks>伝票データを構造体からヘッダー部の項目へセットし、画面へ転記する</remarks>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D11_Uri.gtypUriHd, ByRef PO_ErrMsg As String) As Integer
        ' -255 is returned unless Return 0 is reached, which covers both exceptions and a failed
        ' staff lookup.
        SetHd_FromStruct = -255
        Try
            PO_ErrMsg = ""
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 得意先毎台帳繰入済区分（計上済区分)
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            chkKeijoFl.Checked = PI_HdNew.KEIJO_FL

            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 伝票日付
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            txtDenYmd.Text = PI_HdNew.DEN_YMD       'YYYYMMDD
            txtDenYmd.Modified() = False

            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 締日
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            txtSimeYmd.Text = Com06.Com06_99toDD(PI_HdNew.SIME_YMD)
            txtSimeYmd.Modified() = False

            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 現場
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            txtGenbaCd.Text = PI_HdNew.GENBA_CD
            txtGenbaCd.Modified = False
            txtGenbaNm1.Text = PI_HdNew.GENBA_NM1 '必ずセット
            txtGenbaNm2.Text = PI_HdNew.GENBA_NM2 '必ずセット

            txtPostNo.Text = PI_HdNew.POST_NO '必ずセット
            txtAdr1.Text = PI_HdNew.ADR1 '必ずセット
            txtAdr2.Text = PI_HdNew.ADR2 '必ずセット

            txtTelNo.Text = PI_HdNew.TELNO '必ずセット

            txtHaitYmd.Text = PI_HdNew.HAIT_YMD
            txtHaitYmd.Modified = False
            txtHaitTime.Text = PI_HdNew.HAIT_TIME
            txtHaitTime.Modified = False

            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 担当者/事業所
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False) < 0 Then
                Exit Function
            Else
                '+-----+----+----+----+----+----+----+----+----+----+----+----+
                ' 担当者
                '+-----+----+----+----+----+----+----+----+----+----+----+----+
                m_Tanto = FK02.gusrFK02_Tanto
                txtTanCd.Text = m_Tanto.TAN_CD.Trim
                txtTanCd.Modified = False
                lblTanRm.Text = m_Tanto.TAN_RM.Trim

                '----- 事業所名称
                If PI_HdNew.JIGYOU_CD = "" Then
                    lblJigyouRm.Text = m_Tanto.JIGYOU_RM
                Else
                    lblJigyouRm.Text = PI_HdNew.JIGYOU_RM
                End If

                '----- 保証請求区分　20110803 add
                Select Case m_Toksk.HOSYO_SEIQ_FL
                    Case FKDef.genmHosyoSeqFl.Syu
                        lblhosyoSeiqKbnNm.Text = "出庫時"
                    Case FKDef.genmHosyoSeqFl.Nyu
                        lblhosyoSeiqKbnNm.Text = "入庫時"
                    Case FKDef.genmHosyoSeqFl.inValid
                        lblhosyoSeiqKbnNm.Text = "無効"
                    Case Else
                        lblhosyoSeiqKbnNm.Text = ""
                End Select
            End If

            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 御担当者
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            txtGotantou.Text = PI_HdNew.GOTANTOU
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 得意先担当者(工場工事名)
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            txtTokskTno.Text = PI_HdNew.TOKSK_TNO

            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 案件名
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            txtKenmei.Text = PI_HdNew.KENMEI

            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 摘要コード,名称
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            txtTekiCd.Text = PI_HdNew.TEKI_CD
            txtTekiCd.Modified() = False
            txtTekiNm.Text = PI_HdNew.TEKI_NM

            '----- 20131128
            m_Target.MEMO = PI_HdNew.MEMO
            If m_Target.MEMO.Trim = "" Then
                btnMemo.Text = "メモ 無"
                btnMemo.BackColor = btnColorMemoOff
            Else
                btnMemo.Text = "メモ 有"
                btnMemo.BackColor = btnColorMemoOn
            End If
            lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            ' 正常終了
            '+-----+----+----+----+----+----+----+----+----+----+----+----+
            Return 0
        Catch ex As Exception
            ' The error text names this method, and -255 is still returned.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try
    End Function

#End Region


#Region "適格請求書発行事業者対応　消費税の箇所に、消費税(8%対象)(消費税(10%対象)"
    ''' <summary>
    ''' 適格請求書発行事業者対応　消費税の箇所に、消費税(8%対象)(消費税(10%対象)
    ''' </summary>
    ''' <param name="PI_idx"></param>
    ''' <remarks></remarks>
    Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)
        ' Finds the first per-rate entry whose KAZEI_CD and ZEIRIT match saved tax line PI_idx,
        ' and writes that line's IKKATUZEI into it. The record is read into a local, changed and
        ' stored back at index i. With no match the list stays unchanged. PI_idx must be a valid
        ' index into m_TaxLineOldData.
        If g_TotalByZeirit.Count > 0 Then
            Dim zeirit_rec As New FKDef.gtypTotalByZeirit
            For i As Integer = 0 To g_TotalByZeirit.Count - 1
                zeirit_rec = g_TotalByZeirit(i)
                If zeirit_rec.KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD _
                AndAlso zeirit_rec.ZEIRIT = m_TaxLineOldData(PI_idx).ZEIRIT Then
                    zeirit_rec.IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI
                    g_TotalByZeirit(i) = zeirit_rec
                    Exit For
                End If
            Next
        End If
    End Sub
#End Region
    ''' <summary>
    ''' メニューへ戻る
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeInit()

        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing

        Try

            ' Only Add_2, Edit_2 and Delete_2 are handled; any other mode does nothing apart from
            ' resetting focus.
            Select Case m_Mode
                Case MyMode.Add_2 ' 新規入力モード

                    '----- 20090920 該当項目にbtnF5.Enabled追加
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                    End If
                    SubChangeMode(MyMode.Add_1)

                    ' After returning, focus goes to the slip number when numbers are typed in,
                    ' otherwise to the customer code.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        ctlFocus = txtDenNo
                    Else
                        ctlFocus = txtTokskCd
                    End If

                Case MyMode.Edit_2  '訂正入力モード

                    '----- 20090920 該当項目にbtnF5.Enabled追加
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                    End If
                    SubChangeMode(MyMode.Edit_1)
                    ctlFocus = txtDenNo
                    ' When automatic slip search is on, an F4 key press on txtDenNo is simulated
                    ' to open the search again.
                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
                ' Delete mode returns without asking for confirmation.
                Case MyMode.Delete_2 '削除入力モード
                    SubChangeMode(MyMode.Delete_1)
                    ctlFocus = txtDenNo

                    '-----自動伝票検索
                    If m_bAutoDenpyoBox Then
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Try
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "共通サブルーチン"

#Region "データ入力途中の変数クリア"
    ''' <summary>
    ''' データ入力途中の変数クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HensuuClear_On_DataInput()

        Dim strErrMsg As String = ""

        Try

            ' Clears the cost-only flag; SubModeEdit_2 sets it again after calling this method.
            m_bGenkaOnlyEdit = False

            ' Header controls are re-enabled and the Modified flags in the key, header and total
            ' panels are cleared, undoing any lock from a previous slip.
            SetChildCtrlEnabled(CType(pnlHd, Control), True)

            '----- 20130828 外税対応　消費税動的対応
            txtZeiSum.Enabled = True

            InitChildCtrlModified(pnlKey, pnlHd, pnlBd_Total)

            ' -1 marks that no spread cell is current.
            m_curRow = -1
            m_curCol = -1

            ' The active cell editor is hidden and released before the rows it belongs to are
            ' removed.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' Removes every row and the hidden-field list that goes with the rows.
            spd1_Main.RowCount = 0
            m_SpdHideFldLst.Clear()

            ' Resets permissions, the new slip, saved tax lines, body totals and per-rate totals,
            ' so nothing carries over from a previous slip.
            m_GamenKyoka.Initialize()
            m_UriNew.Initialize()
            m_TaxLineOldData.Clear()
            m_BdTotal.Initialize()
            g_TotalByZeirit.Clear()

            m_bCopyAddExMode = False

            ' Pending slip deletions and the bulk-slip flag are discarded too.
            m_DeleteUriDenLst.Clear()
            m_blnIkkatuDenpyo = False

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            ' A failure is only reported here; callers continue with their own setup regardless.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#End Region

End Class
