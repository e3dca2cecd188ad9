' Handles keys, validation and double-clicks for the order number, estimate number, customer code
' and site code boxes, plus a few shared text and combo behaviours. Space or F4 opens a lookup
' dialog. Enter validates the typed value, or opens the lookup when the box ends up empty.
' Validating looks up the exact number and lets the user choose when several rows match. A chosen
' record fills the customer names, the tax-process combo, the closing-type combo and the shared
' m_Target record, and clears the Modified flags so Validating does not query again. m_Mode
' decides which boxes react, and a successful pick moves the form on through SubModeEdit_2 or
' SubModeAdd_2.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region " < 定義 > "
    '画面名

    '得意先マスタ
    ''' <summary>
    ''' Started through KickMstExe_NoWait together with C_TOKMST_PGID.
    ''' </summary>
    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"
    '現場マスタ
    ''' <summary>
    ''' Started through KickMstExe_NoWait together with C_GENBAMST_PGID.
    ''' </summary>
    Private Const C_GENBAMST_EXENAME As String = "FkHb_M33.exe"

    'モード

#End Region

#Region " < メンバー変数 > "

    '媒体権限区分

    '見積

    '見積伝票一覧初期値用（事業所コード)

#End Region

#Region "NrmEdit"
    ''' <summary>
    ''' A full-width space typed into any of these code boxes is turned into a synthetic Space
    ''' KeyDown sent to that box's own KeyDown handler. Full-width space therefore triggers whatever
    ''' that handler does for Space, which for the order, estimate and customer boxes is opening the
    ''' lookup.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtJyuNo.KeyPress, _
            txtMitNo.KeyPress, _
            txtTokskCd.KeyPress, _
            txtGenbaCd.KeyPress, _
            txtTanCd.KeyPress, _
            txtUnsoTanCd.KeyPress, _
            txtTekiCd.KeyPress, _
            txtZeiSum.KeyPress, _
            txtGotantouCd.KeyPress
        '***** キー入力と一致する下記全角文字を半角スペースへ置き換え *****'
        '"　"
        '****************************************************************'

        '全角スペース
        If e.KeyChar = "　" Then
            ' Marking the key handled keeps the full-width character out of the box's text.
            e.Handled = True
            'OKの時、次のコントロールへ移動する為のイベント時のSenderを偽装
            Dim KeyEvt As New System.Windows.Forms.KeyEventArgs(Keys.Space)

            ' The handler is chosen by control Name, and the original sender is passed on, so
            ' handlers that move focus from sender act on the box that was typed in. A sender not
            ' listed here is ignored.
            Select Case CType(sender, Control).Name
                Case txtJyuNo.Name
                    Call txtJyuNo_KeyDown(sender, KeyEvt)
                Case txtMitNo.Name
                    Call txtMitNo_KeyDown(sender, KeyEvt)
                Case txtTokskCd.Name
                    Call txtTokskCd_KeyDown(sender, KeyEvt)
                Case txtGenbaCd.Name
                    Call txtGenbaCd_KeyDown(sender, KeyEvt)
                Case txtTanCd.Name
                    Call txtTanCd_KeyDown(sender, KeyEvt)
                Case txtUnsoTanCd.Name
                    Call txtUnsoTanCd_KeyDown(sender, KeyEvt)
                Case txtTekiCd.Name
                    Call txtTekiCd_KeyDown(sender, KeyEvt)
                Case txtZeiSum.Name
                    Call txtZeiSum_KeyDown(sender, KeyEvt)
                Case txtGotantouCd.Name
                    Call txtGotantouCd_KeyDown(sender, KeyEvt)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Strips leading and trailing whitespace from these free-text boxes when focus leaves them.
    ''' Validation is never cancelled.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles _
                txtGotantou.Validating, _
                txtTokskNm1.Validating, _
                txtTokskNm2.Validating, _
                txtKenmei.Validating, _
                txtGenbaNm1.Validating, _
                txtGenbaNm2.Validating, _
                txtTekiNm.Validating, _
                txtPostNo.Validating, _
                txtAdr1.Validating, _
                txtAdr2.Validating, _
                txtTelNo.Validating, _
                txtTokskTno.Validating

        ' DirectCast needs every control in the Handles list to be a GcTextBox; any other type
        ' would throw InvalidCastException.
        Dim mytxt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
        mytxt.Text = mytxt.Text.Trim()
    End Sub
#End Region

    '20240627 add start
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEditor_HaitKbn.KeyDown, cboEditor_HenkKbn.KeyDown
        'ドロップダウン中は処理終了
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Return

        ' Backspace or Delete resets the combo to its first item (index 0) instead of editing
        ' text. Other keys pass through untouched.
        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete                             'BackSpace:08, Del:2E
                ' The key is consumed even when the combo is disabled, read-only or already at
                ' index 0, so it never reaches the control's own handling.
                e.Handled = True

                Dim cbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

                ' The reset happens only when the combo is editable and not already at index 0.
                ' Modified is therefore raised only for a real change.
                If cbo.Enabled AndAlso Not cbo.ReadOnly AndAlso cbo.SelectedIndex <> 0 Then
                    cbo.SelectedIndex = 0
                    ' The selection was changed in code, so Modified is set by hand to record it
                    ' as a user edit.
                    cbo.Modified = True
                End If
                cbo = Nothing
        End Select
    End Sub
    '20240627 add end

#Region "伝票番号"
    '''=========================================================================
    ''' <summary>
    ''' 【受注Key】KeyDown処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    '''=========================================================================
    Private Sub txtJyuNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJyuNo.KeyDown
        ' Receives the row chosen in the order lookup dialog. Element 0 is read only when the
        ' dialog returns 0.
        Dim aryParam As New List(Of FK03Jyu.gtypFK03Jyu)
        Dim nRes As Integer

        ' A guard pass: Space or F4 in a read-only box jumps to the exit label without setting
        ' Handled, so the key gets default processing.
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                '操作ＮＧチェック
                If txtJyuNo.ReadOnly = True Then
                    GoTo Exit_KeyDown
                End If
        End Select

        ' This second pass does the real work; the guard above has already filtered out read-only
        ' boxes.
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                ' Handled stops Space from being typed into the box.
                e.Handled = True

                ' Opens the order lookup dialog with the shipment condition set to Any. A return
                ' of 0 means a row was chosen; anything else is treated as cancelled.
                nRes = FK03Jyu.ShowSansyo(Me, aryParam, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                'ウィンドウをアクティブにする
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                If nRes = 0 Then
                    '----------------------------------------
                    '受注伝票番号
                    '見積番号
                    '得意先コード・名称１，２
                    '得意先課税区分・計算区分
                    'データNO等
                    '----------------------------------------
                    '### 選択処理受注伝票番号 ########################################################
                    '受注伝票番号
                    txtJyuNo.Text = aryParam(0).JYU_NO      '受注NO
                    ' Modified is cleared so that txtJyuNo_Validating, which acts only when
                    ' Modified is True, does not query again for the number just filled in.
                    txtJyuNo.Modified = False
                    '###################################################################################
                    '################################################################
                    '処理コード：A(追加)以外は見積情報もセット
                    '################################################################
                    If m_Mode <> MyMode.Add_2 Then
                        ' In every mode except Add_2, the estimate, customer, tax and closing
                        ' fields are also copied from the chosen order. In Add_2 only the order
                        ' number is filled.
                        With aryParam(0)
                            '見積番号
                            txtMitNo.Text = .MIT_NO
                            txtMitNo.Modified = False
                            '得意先コード
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            '得意先名称１・２
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2

                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            ' Selects the closing-type combo entry that matches the order's
                            ' SIME_TYPE.
                            FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)
                        End With

                        ' m_Target keeps the chosen slip's data numbers and flags for use after
                        ' the field values. JDATA_NO and MDATA_NO identify the order and its
                        ' estimate record.
                        With m_Target
                            .JDATA_NO = aryParam(0).JDATA_NO
                            .MDATA_NO = aryParam(0).MDATA_NO
                            .GENKAKE_FL = aryParam(0).GENKAKE_FL
                            .TAX_PROC_FL = aryParam(0).TAX_PROC_FL
                        End With
                    End If
                    '################################################################

                    'Nextコントロールへ
                    m_bAutoDenpyoBox = True

                    ' A pick moves Edit_1 to Edit_2 and Delete_1 to Delete_2. In any other mode
                    ' the form stays in its current mode.
                    If m_Mode = MyMode.Edit_1 Then
                        SubModeEdit_2(MyMode.Edit_2, False)

                    ElseIf m_Mode = MyMode.Delete_1 Then
                        SubModeEdit_2(MyMode.Delete_2, False)

                    End If
                Else
                    ' A cancelled lookup clears the auto flag set on the success path.
                    m_bAutoDenpyoBox = False
                End If

            ' In Edit_1 or Delete_1, Enter validates the number. In other modes it only moves
            ' focus.
            Case Keys.Enter
                Select Case m_Mode
                    Case MyMode.Edit_1, MyMode.Delete_1

                        e.Handled = True
                        ' Validating is called directly with Nothing as its event argument. This
                        ' works because that handler never reads e.
                        Call txtJyuNo_Validating(sender, Nothing)

                        ' The box is still empty when nothing was typed or the typed number was
                        ' not found, since Validating clears it on failure. In either case Enter
                        ' falls back to the lookup dialog.
                        If Trim(txtJyuNo.Text) = "" Then
                            nRes = FK03Jyu.ShowSansyo(Me, aryParam, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                            'ウィンドウをアクティブにする
                            FK01.FK01_FncToTopGamen(Me.Handle, "")

                            If nRes = 0 Then

                                '### 選択処理受注伝票番号 ########################################################
                                With aryParam(0)
                                    '受注伝票番号
                                    txtJyuNo.Text = .JYU_NO
                                    txtJyuNo.Modified = False
                                    '見積番号
                                    txtMitNo.Text = .MIT_NO
                                    txtMitNo.Modified = False
                                    '得意先コード
                                    txtTokskCd.Text = .TOKSK_CD
                                    txtTokskCd.Modified = False
                                    '得意先名称１・２
                                    txtTokskNm1.Text = .TOKSK_NM1
                                    txtTokskNm2.Text = .TOKSK_NM2

                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                    FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)
                                End With

                                With m_Target
                                    .JDATA_NO = aryParam(0).JDATA_NO
                                    .MDATA_NO = aryParam(0).MDATA_NO
                                    .GENKAKE_FL = aryParam(0).GENKAKE_FL
                                    .TAX_PROC_FL = aryParam(0).TAX_PROC_FL
                                End With

                                m_bAutoDenpyoBox = True
                                '################################################################
                            Else
                                m_bAutoDenpyoBox = False
                            End If
                        End If

                        ' The form advances only when a number ended up in the box. Otherwise
                        ' focus stays so the user can retry.
                        If Trim(txtJyuNo.Text) <> "" Then
                            If m_Mode = MyMode.Edit_1 Then
                                SubModeEdit_2(MyMode.Edit_2, False)

                            Else
                                SubModeEdit_2(MyMode.Delete_2, False)
                            End If

                        End If
                    Case Else

                        e.Handled = True
                        ' Focus moves forward on Enter and backward on Shift+Enter, because the
                        ' direction argument is Not e.Shift.
                        Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End Select
        End Select
' Target of the read-only guard; reached with Handled still False.
Exit_KeyDown:
    End Sub

    ''' <summary>
    ''' Looks up a typed order number in Edit_1 and Delete_1, and only trims it in other modes. The
    ''' box is filled from the chosen row, or everything is cleared on an empty or failed lookup.
    ''' </summary>
    Private Sub txtJyuNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtJyuNo.Validating
        Dim strEteMsg As String = ""
        Dim nRes As Integer
        Dim aryParam As New List(Of CLS_D06_Jyu.gtypJyuHd)

        ' Only user edits are processed. Values filled in by code have Modified cleared first, so
        ' they do not trigger a query.
        If txtJyuNo.Modified = True Then
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Delete_1
                    If txtJyuNo.Text <> "" Then
                        ' The shared condition object is reset, then its From and To bounds are
                        ' set to the same number so only that number matches. Rows come newest
                        ' slip date first, then highest data number, so index 0 is the most recent
                        ' slip.
                        With g_clsJyu.m_Joken   '---変更 20110815 抽出条件クラスへ移行
                            .Initialize()

                            .JyuNo_Fr = txtJyuNo.Text
                            .JyuNo_To = txtJyuNo.Text

                            .OrderBy = "H.DEN_YMD DESC, H.JDATA_NO DESC"
                        End With
                        ' A result of 0 means rows were found. Any other code leaves strEteMsg to
                        ' report.
                        nRes = g_clsJyu.GetDenpyoLst(aryParam, strEteMsg, True)
                        '---変更 20110815 抽出条件クラスへ移行
                        If nRes = 0 Then
                            Dim ix As Integer = 0

                            ' With several rows for the same number, ShowSansyoForJyuNo lets the
                            ' user pick and returns the choice in ix. With one row, ix stays 0.
                            ' For example, three rows and a pick of the third give ix = 2, and
                            ' aryParam(2) fills the form.
                            If aryParam.Count > 1 Then
                                ShowSansyoForJyuNo(aryParam, ix)
                            End If


                            '### 選択処理受注伝票番号 ########################################################
                            With aryParam(ix)
                                '受注伝票番号
                                txtJyuNo.Text = .JYU_NO
                                '見積番号
                                txtMitNo.Text = .MIT_NO
                                txtMitNo.Modified = False
                                '得意先コード
                                txtTokskCd.Text = .TOKSK_CD
                                txtTokskCd.Modified = False
                                '得意先名称１・２
                                txtTokskNm1.Text = .TOKSK_NM1
                                txtTokskNm2.Text = .TOKSK_NM2

                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)

                                '2011/05/18 ADD START
                                With m_Target
                                    .JDATA_NO = aryParam(ix).JDATA_NO
                                    .MDATA_NO = aryParam(ix).MDATA_NO
                                    .GENKAKE_FL = aryParam(ix).GENKAKE_FL
                                    .TAX_PROC_FL = aryParam(ix).TAX_PROC_FL
                                End With
                                '2011/05/18 ADD END


                            End With
                            '################################################################
                        Else

                            ' On failure every dependent field is cleared. The tax combo is reset
                            ' to SeiqSoto, the closing combo to index 0, and m_Target is
                            ' reinitialised so stale data numbers are not reused.
                            txtJyuNo.Text = ""
                            '見積番号
                            txtMitNo.Text = ""
                            txtMitNo.Modified = False
                            '得意先コード
                            txtTokskCd.Text = ""
                            txtTokskCd.Modified = False
                            '得意先名称１・２
                            txtTokskNm1.Text = ""
                            txtTokskNm2.Text = ""

                            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                            FK04.FK04_GetComboSelectIndex(cboSimeType, 0, True, 0, 0)

                            m_Target.Initialize()   '---追加 20110815

                            ' Result code 15 clears the fields without a message. Every other
                            ' nonzero code shows strEteMsg.
                            If nRes <> 15 Then      '---追加 20110815
                                MessageBox.Show(strEteMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If

                        End If
                    Else
                        ' Emptying the box gives the same reset as a failed lookup, with no query
                        ' and no message.
                        txtJyuNo.Text = ""
                        '見積番号
                        txtMitNo.Text = ""
                        txtMitNo.Modified = False
                        '得意先コード
                        txtTokskCd.Text = ""
                        txtTokskCd.Modified = False
                        '得意先名称１・２
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""

                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                        FK04.FK04_GetComboSelectIndex(cboSimeType, 0, True, 0, 0)

                        m_Target.Initialize()   '---追加 20110815

                    End If

                ' Outside Edit_1 and Delete_1 the number is only trimmed and never looked up.
                Case Else
                    With txtJyuNo
                        .Text = .Text.Trim()
                    End With
            End Select


            ' Cleared last, so the text assignments made above do not leave the box looking
            ' user-modified.
            txtJyuNo.Modified = False
        End If
    End Sub
#End Region

#Region "見積番号"
    '''=========================================================================
    ''' <summary>
    ''' 【見積Key】KeyDown処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    '''=========================================================================
    Private Sub txtMitNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMitNo.KeyDown
        ' Receives the row chosen in the estimate lookup dialog. Element 0 is read only when the
        ' dialog returns 0.
        Dim aryParam As New List(Of FK03Mit.gtypFK03Mit)
        Dim nRes As Integer

        ' Same read-only guard as the order box: the key is left unhandled and processing exits.
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                '操作ＮＧチェック
                If txtMitNo.ReadOnly = True Then
                    GoTo Exit_KeyDown
                End If
        End Select

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                e.Handled = True
                ' The state filter combines the Mit and Lock bits. The fifth argument is True only
                ' when the user has both use and inquiry rights for estimate display, because
                ' Boolean And needs both.
                nRes = FK03Mit.ShowSansyo(Me, aryParam, FK03Mit.genmFK03MitStateBit.Mit Or _
                                                FK03Mit.genmFK03MitStateBit.Lock, FK03Mit.genmFK03InitialCond_JyuRelayFl.Nasi, False, _
                                                (FK01.FK01_Kengen_CanUse(m_nKyokaKbn_MitDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_MitDsp)), _
                                                FK03Mit.genmFK03MitInitialCond_LogData.OutOfUse)
                'ウィンドウをアクティブにする
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                ' On a pick, customer data comes from the estimate row, but the closing type comes
                ' from the customer master.
                If nRes = 0 Then
                    '----------------------------------------
                    '得意先コード
                    '得意先名称１，２
                    '得意先課税区分
                    '消費税
                    '請求内税外税区分
                    'データNO等
                    '----------------------------------------
                    '### 選択処理見積番号 ########################################################
                    With aryParam(0)
                        '見積番号
                        txtMitNo.Text = .MIT_NO
                        txtMitNo.Modified = False
                        '得意先コード
                        txtTokskCd.Text = .TOKSK_CD
                        txtTokskCd.Modified = False
                        '得意先名称１・２
                        txtTokskNm1.Text = .TOKSK_NM1
                        txtTokskNm2.Text = .TOKSK_NM2

                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                        ' FK02_Search_Toksk loads the customer into the shared
                        ' FK02.gusrFK02_Toksk. It must run before the next line, which reads
                        ' SIME_TYPE from that record.
                        FK02.FK02_Search_Toksk(.TOKSK_CD, False, FK02.FK02Siyokbn.SiyoAll, "")
                        FK04.FK04_GetComboSelectIndex(cboSimeType, FK02.gusrFK02_Toksk.SIME_TYPE, True, 0, 0)

                    End With
                    '###################################################################################

                    With m_Target
                        ' Only the estimate data number and tax flag are updated here. JDATA_NO
                        ' and GENKAKE_FL in m_Target keep their previous values.
                        .MDATA_NO = aryParam(0).MDATA_NO
                        .TAX_PROC_FL = aryParam(0).TAX_PROC_FL  '受注伝票で使用
                    End With

                    ' The estimate fixes the customer, so the customer code is locked.
                    txtTokskCd.ReadOnly = True
                    ' SubModeAdd_2 is called after every successful pick, whatever the current
                    ' mode.
                    SubModeAdd_2()
                End If

            ' In Add_1, Enter validates the number and advances when a value remains. Any other
            ' case falls through to a plain focus move.
            Case Keys.Enter
                Select Case m_Mode
                    Case MyMode.Add_1
                        Call txtMitNo_Validating(sender, Nothing)

                        If Trim(txtMitNo.Text) <> "" Then
                            e.Handled = True
                            SubModeAdd_2()
                        End If
                End Select

                ' Handled is still False when no mode change happened, so the key becomes a focus
                ' move.
                If e.Handled = False Then
                    e.Handled = True
                    Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If

        End Select
Exit_KeyDown:

    End Sub

    ''' <summary>
    ''' In Add_1 the customer code can be edited only while the estimate number is blank. Typing any
    ''' character locks it, and clearing the box unlocks it.
    ''' </summary>
    Private Sub txtMitNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMitNo.TextChanged
        If m_Mode = MyMode.Add_1 Then
            '見積番号の未入力の場合（主キーである為）
            If Trim(txtMitNo.Text) = "" Then
                txtTokskCd.ReadOnly = False
            Else
                txtTokskCd.ReadOnly = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only Add_1 looks up the estimate. In other modes an edit just has its Modified flag cleared.
    ''' </summary>
    Private Sub txtMitNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMitNo.Validating
        Dim strEteMsg As String = ""
        Dim nRes As Integer
        Dim aryParam As New List(Of CLS_D01_Mit.gtypMitHd)

        If txtMitNo.Modified = True Then
            If m_Mode = MyMode.Add_1 Then

                If txtMitNo.Text <> "" Then
                    ' From and To are set to the same number so only that estimate matches. Rows
                    ' come newest slip date first, then highest data number, so index 0 is the
                    ' latest.
                    With m_clsMit.m_Joken
                        .Initialize()

                        .MitNo_Fr = txtMitNo.Text
                        .MitNo_To = txtMitNo.Text

                        .OrderBy = "D01.DEN_YMD DESC, D01.MDATA_NO DESC"
                    End With

                    '---変更 20110815 抽出条件クラスへ移行
                    nRes = m_clsMit.GetDenpyoLst(aryParam, strEteMsg, True)
                    '---変更 20110815 抽出条件クラスへ移行
                    '---変更 20110815 追加(nIX)、それに伴う見積番号選択処理等追加
                    If nRes = 0 Then
                        Dim nIx As Integer = 0
                        ' Several matching rows go to ShowSansyoForMitNo, which returns the user's
                        ' choice in nIx. With a single row, nIx stays 0.
                        If aryParam.Count > 1 Then
                            ShowSansyoForMitNo(aryParam, nIx)
                        End If

                        '### 選択処理見積番号 ########################################################
                        With aryParam(nIx)
                            '見積番号
                            txtMitNo.Text = .MIT_NO
                            '得意先コード
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            '得意先名称１・２
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2

                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)       '---追加 20110815
                            ' As in the KeyDown path, the customer master load must come before
                            ' the closing combo reads FK02.gusrFK02_Toksk.SIME_TYPE.
                            FK02.FK02_Search_Toksk(.TOKSK_CD, False, FK02.FK02Siyokbn.SiyoAll, "")
                            FK04.FK04_GetComboSelectIndex(cboSimeType, FK02.gusrFK02_Toksk.SIME_TYPE, True, 0, 0)

                        End With
                        '###################################################################################
                        With m_Target
                            .MDATA_NO = aryParam(nIx).MDATA_NO
                            .TAX_PROC_FL = aryParam(nIx).TAX_PROC_FL  '受注伝票で使用
                        End With
                    Else
                        ' Clearing the number raises TextChanged, which in Add_1 unlocks the
                        ' customer code again so it can be entered by hand.
                        txtMitNo.Text = ""
                        txtTokskCd.Text = ""
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""

                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                        FK04.FK04_GetComboSelectIndex(cboSimeType, 0, True, 0, 0)

                        m_Target.Initialize()   '---追加 20110815

                        ' Result code 15 clears the fields silently. Other failures show the
                        ' returned message.
                        If nRes <> 15 Then      '---追加 20110815
                            MessageBox.Show(strEteMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                    End If
                Else
                    ' An emptied estimate box only resets the estimate data number. The customer
                    ' fields already on screen are kept.
                    txtMitNo.Text = ""

                    '2011/05/18 ADD START
                    m_Target.MDATA_NO = 0
                    '2011/05/18 ADD END

                End If
            End If
            ' Cleared after the fills above so that leaving the box again does not repeat the
            ' query.
            txtMitNo.Modified = False
        End If
    End Sub
#End Region

#Region "得意先"
    ''' <summary>
    ''' With customer-master use rights, double-clicking starts the customer master program without
    ''' waiting and passes the trimmed code. The return value is ignored.
    ''' </summary>
    Private Sub txtTokskCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTokskCd.DoubleClick
        '権限チェック
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then   '※得意先マスタの権限があればプログラム起動
            If KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim) = True Then
                '終了した時の処理
            End If
        End If
    End Sub

    '''=========================================================================
    ''' <summary>
    ''' 【得意先】KeyDown処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    '''=========================================================================
    Private Sub txtTokskCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown
        Dim nRes As Integer
        ' The value is captured before any search, so it can be compared with the chosen customer
        ' and passed to the search.
        Dim strCurVal As String = txtTokskCd.Text    'キーダウン時の値を保持する為

        ' F3 opens the customer master only when the user has rights. Without rights the key is
        ' left unhandled.
        Select Case e.KeyCode
            Case Keys.F3    '権限連動型

                '権限チェック
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then
                    e.Handled = True
                    If KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim) = True Then
                        '終了した時の処理
                    End If
                End If

            ' Read-only exits without handling the key. Otherwise the customer search dialog
            ' opens.
            Case Keys.Space, Keys.F4
                '操作ＮＧチェック
                If txtTokskCd.ReadOnly = True Then
                    GoTo Exit_KeyDown
                End If

                e.Handled = True

                ' The current box value is placed in the shared FK02.gusrFK02_TokskCdTop before
                ' the search runs.
                FK02.gusrFK02_TokskCdTop = strCurVal
                ' The search lists only customers matching SiyoOn and starts from the office code
                ' in m_sKnskInitJigyouCd. A return of 0 means one was chosen.
                nRes = FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)
                If nRes = 0 Then
                    '変更ありの場合のみ処理を行う
                    '###[2011/01/26] 半角スペース/全角スペース再検索への対応、及び件数１件時の検証チェックオフ不具合対応 #############
                    If strCurVal.Trim <> FK02.gusrFK02_Toksk.TOKSK_CD.Trim Then
                    '################################################################################################################################
                        '検索内容のセット
                        g_GenbaRec.Initialize()
                        ' This reload runs only when the trimmed chosen code differs from the one
                        ' already shown. For example, a box holding "001 " and a pick of "001"
                        ' skips it, and nRes stays 0. g_GenbaRec is reset first so site data from
                        ' the old customer is dropped.
                        nRes = GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, MstDef.defFindSiyoKbn.All)

                        If nRes = 0 Then
                            With g_Toksk
                                '得意先コード
                                txtTokskCd.Text = .CD
                                txtTokskCd.Modified = False
                                '得意先名称１・２
                                txtTokskNm1.Text = .NM1.Trim
                                txtTokskNm2.Text = .NM2.Trim

                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)

                                With m_Target
                                    .GENKAKE_FL = g_Toksk.GENKAKE_FL
                                    .TAX_PROC_FL = g_Toksk.TAX_PROC_FL
                                End With
                            End With
                        End If
                    End If
                End If
                ' nRes is 0 when the search succeeded and either the code was unchanged or the
                ' master load succeeded. A failed load leaves it nonzero, so the form does not
                ' advance.
                If nRes = 0 Then
                    'Nextコントロールへ
                    SubModeAdd_2()
                End If


            ' In Add_1, Enter validates the code and falls back to the search dialog when the box
            ' ends up empty. Other modes just move focus.
            Case Keys.Enter
                Select Case m_Mode
                    Case MyMode.Add_1
                        e.Handled = True
                        Call txtTokskCd_Validating(sender, Nothing)

                        ' An empty box or an unknown code, which Validating clears, opens the
                        ' search. Unlike the Space path, the result is loaded even if it matches
                        ' the old value.
                        If Trim(txtTokskCd.Text) = "" Then
                            FK02.gusrFK02_TokskCdTop = strCurVal
                            nRes = FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)

                            If nRes = 0 Then
                                '###[2011/01/26] 半角スペース/全角スペース再検索への対応 ################################
                                nRes = GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, MstDef.defFindSiyoKbn.All)
                                '#########################################################################################
                                If nRes = 0 Then
                                    With g_Toksk
                                        '得意先コード
                                        txtTokskCd.Text = .CD
                                        txtTokskCd.Modified = False
                                        '得意先名称１・２
                                        txtTokskNm1.Text = .NM1.Trim
                                        txtTokskNm2.Text = .NM2.Trim

                                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                        FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)

                                        With m_Target
                                            .GENKAKE_FL = g_Toksk.GENKAKE_FL
                                            .TAX_PROC_FL = g_Toksk.TAX_PROC_FL
                                        End With
                                    End With
                                End If
                            End If
                        End If

                        ' The form advances only when a customer code is present. Otherwise the
                        ' following branch just moves focus.
                        If Trim(txtTokskCd.Text) <> "" Then
                            'Nextコントロールへ
                            SubModeAdd_2()
                        End If
                End Select

                ' Handled is still False outside Add_1, so Enter becomes a plain focus move.
                If e.Handled = False Then
                    e.Handled = True
                    Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If

        End Select
Exit_KeyDown:
    End Sub

    '''=========================================================================
    ''' <summary>
    ''' 【得意先】入力チェック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    '''=========================================================================
    Private Sub txtTokskCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd.Validating

        ' Runs in every mode whenever the user changed the code. The earlier site record is always
        ' reset first.
        If txtTokskCd.Modified = True Then

            '検索内容のセット
            g_GenbaRec.Initialize()

            ' Typed codes are checked against customers matching SiyoOn, while loads after a
            ' dialog pick use All. An unknown code clears the code and names and resets both
            ' combos.
            If txtTokskCd.Text <> "" Then
                '###[2011/01/26] 半角スペース/全角スペース再検索への対応 ########################################################
                If GetTokskStruct(txtTokskCd.Text, MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                    '###########################################################################################################################
                    With g_Toksk
                        '得意先コード
                        txtTokskCd.Text = .CD
                        '得意先名称１・２
                        txtTokskNm1.Text = .NM1.Trim
                        txtTokskNm2.Text = .NM2.Trim

                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE, True, 0, 0)

                        With m_Target
                            .GENKAKE_FL = g_Toksk.GENKAKE_FL
                            .TAX_PROC_FL = g_Toksk.TAX_PROC_FL
                        End With
                    End With
                Else
                    txtTokskCd.Text = ""
                    txtTokskNm1.Text = ""
                    txtTokskNm2.Text = ""

                    SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                    FK04.FK04_GetComboSelectIndex(cboSimeType, 0, True, 0, 0)

                End If
            Else
                txtTokskCd.Text = ""
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""

                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                FK04.FK04_GetComboSelectIndex(cboSimeType, 0, True, 0, 0)

            End If
            ' Cleared last, so the code assignments above do not count as user edits.
            txtTokskCd.Modified = False
        End If
    End Sub
#End Region

#Region "現場"

    ''' <summary>
    ''' With site-master use rights, double-clicking starts the site master program without waiting.
    ''' </summary>
    Private Sub txtGenbaCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGenbaCd.DoubleClick
        '権限チェック
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_GenbaMst) Then   '現場マスタの権限があればプログラム起動
            Dim strArg As String = ""

            ' When both codes are present they are sent as one argument separated by a space. For
            ' example, customer "1001" and site "05" give "1001 05". Otherwise only the trimmed
            ' customer code is sent, which may be empty.
            If txtTokskCd.Text.Trim <> "" AndAlso txtGenbaCd.Text.Trim <> "" Then
                '選択されている行に得意先CD、現場CDがある場合
                strArg = txtTokskCd.Text.Trim & " " & txtGenbaCd.Text.Trim
            Else
                strArg = txtTokskCd.Text.Trim
            End If
            ' The launch result is ignored; nothing is refreshed when the program returns.
            If KickMstExe_NoWait("現場登録", C_GENBAMST_PGID, C_GENBAMST_EXENAME, strArg) = True Then
                '終了した時の処理
            End If
        End If
    End Sub
#End Region

End Class
