' Drives the header area of a slip-entry form: slip number, customer code, site code, the
' tax-processing and closing-type combos, and the slip and disposal dates. In edit or delete mode,
' a typed slip number loads one header through m_clsUri and copies it into the controls and
' m_Target. A changed customer code reloads m_Toksk, clears the site fields and m_GenbaRec, and
' can move the form on to registration through SubModeAdd_2. Each lookup handler runs only while
' its control's Modified flag is set, and code that fills a control resets Modified to False so no
' second lookup is triggered. Date changes recompute the closing date and push the new dates into
' the detail cells.
Imports System.ComponentModel
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------
    ' 定数定義
    '----------------------------------------------------------------------
    '画面名
    '呼出プログラムＩＤ

    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"

    ''' <summary>
    ''' Executable started by KickMstExe_NoWait from the site-code double-click and F3 handlers,
    ''' paired with C_GENBAMST_PGID; the customer-master handlers use C_TOKMST_EXENAME the same way.
    ''' </summary>
    Private Const C_GENBAMST_EXENAME As String = "FkHb_M33.exe"


    '----------------------------------------------------------------------
    ' 変数定義
    '----------------------------------------------------------------------

#Region "Windows フォーム デザイナーで必要です。"
#End Region

    ''' <summary>
    ''' Loads a slip header for the typed slip number, but only in Edit_1 or Delete_1 mode; in every
    ''' other mode the input is only trimmed. If the lookup succeeds, the header fields and m_Target
    ''' are filled from one record; if it fails or the input is blank, they are all cleared.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As Object, e As CancelEventArgs) Handles txtDenNo.Validating
        Dim sErrMsg As String = ""

        ' Text set by code later in this method is followed by Modified = False, so leaving the
        ' field without editing it does not repeat the database lookup.
        If txtDenNo.Modified = True Then
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Delete_1
                    If txtDenNo.Text <> "" Then
                        With m_clsUri.m_Joken
                            .Initialize()

                            ' Setting the From and To values to the same number asks for an exact
                            ' match. Sorting by slip date and data number descending puts the
                            ' newest header at index 0.
                            .DenNo_Fr = txtDenNo.Text
                            .DenNo_To = txtDenNo.Text
                            .OrderBy = "D11.DEN_YMD DESC, D11.DATA_NO DESC"
                        End With

                        Dim RecLst As New List(Of CLS_D11_Uri.gtypUriHd)
                        Dim rtn As Integer

                        rtn = m_clsUri.GetDenpyoLst(RecLst, sErrMsg, True)
                        If rtn = 0 Then
                            Dim nIdx As Integer = 0

                            ' Several headers can share one slip number, so the reference list is
                            ' shown for the user to choose one. With a single row, nIdx stays 0
                            ' and that row is used directly.
                            If RecLst.Count > 1 Then
                                Me.ShowSansyoForDenNo(RecLst, nIdx)
                            End If

                            With RecLst.Item(nIdx)
                                txtDenNo.Text = .DEN_NO
                                '受注番号
                                txtJyuNo.Text = .JYU_NO
                                ' Each linked field has its Modified flag reset after it is
                                ' filled, so its own Validating logic does not run a second lookup
                                ' on the loaded value.
                                txtJyuNo.Modified = False
                                '建設№
                                If .D53_KENSYU_NO = 0 Then
                                    ' A zero linked number means no link, so the field is left
                                    ' blank instead of showing 0.
                                    txtKensyuNo.Text = ""
                                Else
                                    txtKensyuNo.Text = .D53_KENSYU_NO
                                End If
                                txtKensyuNo.Modified = False
                                '請求№
                                If .D57_SEIBIURI_NO = 0 Then
                                    txtSeibiUriNo.Text = ""
                                Else
                                    txtSeibiUriNo.Text = .D57_SEIBIURI_NO
                                End If
                                txtSeibiUriNo.Modified = False
                                txtTokskCd.Text = .TOKSK_CD
                                txtTokskCd.Modified = False
                                txtTokskNm1.Text = .TOKSK_NM1
                                txtTokskNm2.Text = .TOKSK_NM2
                                ' The tax-processing and closing-type combos follow the loaded
                                ' header rather than the customer master.
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE)
                            End With
                            ' m_Target keeps the data number, order data number and the two flags
                            ' of the chosen header, for the later edit or delete steps that read
                            ' m_Target.
                            m_Target.DATA_NO = RecLst.Item(nIdx).DATA_NO
                            m_Target.JDATA_NO = RecLst.Item(nIdx).JDATA_NO
                            m_Target.GENKAKE_FL = RecLst.Item(nIdx).GENKAKE_FL
                            m_Target.TAX_PROC_FL = RecLst.Item(nIdx).TAX_PROC_FL
                        Else
                            ' On any nonzero return, every header field is cleared and the combos
                            ' go back to their defaults: outside tax by invoice, and closing type
                            ' index 0. m_Target is also reset, so a stale record can't stay
                            ' selected.
                            txtDenNo.Text = ""

                            '受注番号
                            txtJyuNo.Text = ""
                            txtJyuNo.Modified = False
                            '建設№
                            txtKensyuNo.Text = ""
                            txtKensyuNo.Modified = False
                            '請求№
                            txtSeibiUriNo.Text = ""
                            txtSeibiUriNo.Modified = False
                            txtTokskCd.Text = ""
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = ""
                            txtTokskNm2.Text = ""
                            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                            FK04.FK04_GetComboSelectIndex(cboSimeType, 0)
                            m_Target.Initialize()

                            ' A return of 15 clears the fields silently; any other nonzero code
                            ' shows the message filled in by GetDenpyoLst.
                            If rtn <> 15 Then
                                MessageBox.Show(sErrMsg, C_GAMEN_NAME,
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                            End If
                        End If
                    Else
                        ' A blank slip number clears the same fields as a failed lookup, but shows
                        ' no message.
                        txtDenNo.Text = ""
                        '受注番号
                        txtJyuNo.Text = ""
                        txtJyuNo.Modified = False
                        '建設№
                        txtKensyuNo.Text = ""
                        txtKensyuNo.Modified = False
                        '請求№
                        txtSeibiUriNo.Text = ""
                        txtSeibiUriNo.Modified = False
                        txtTokskCd.Text = ""
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""
                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                        FK04.FK04_GetComboSelectIndex(cboSimeType, 0)
                        m_Target.Initialize()

                    End If
                Case Else
                    ' In the other modes the slip number is only trimmed and not looked up, e.g. "
                    ' 123 " becomes "123".
                    txtDenNo.Text = txtDenNo.Text.Trim()
            End Select
            ' Cleared in every mode, so the next Validating does nothing unless the user edits the
            ' field again.
            txtDenNo.Modified = False
        End If
    End Sub
    ''' <summary>
    ''' Opens the customer master program without waiting, passing the trimmed code. It does so only
    ''' if the permission held in m_nKyokaKbn_TokMst allows it.
    ''' </summary>
    Private Sub txtTokskCd_DoubleClick(sender As Object, e As EventArgs) Handles txtTokskCd.DoubleClick
        '取引先マスタ
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) = True Then
            KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim())
        End If
    End Sub


    ''' <summary>
    ''' F3 opens the customer master, F4 or Space opens the customer search, and Enter in Add_1 mode
    ''' validates the code, opening the search if the code is blank. Keys it does not handle are
    ''' passed on.
    ''' </summary>
    Private Sub txtTokskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTokskCd.KeyDown
        Dim rtn As Integer
        ' The text is captured before any search, so it can be compared with the picked code and
        ' also used as the search's starting value.
        Dim sTokskCdTop As String = txtTokskCd.Text

        Select Case e.KeyCode
            Case Keys.F3
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) = True Then
                    ' The key is marked handled only when permission allows, so without permission
                    ' F3 goes through to normal processing.
                    e.Handled = True
                    KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim())
                End If
            Case Keys.F4, Keys.Space
                ' A read-only customer field ignores F4 and Space, and they are not marked
                ' handled.
                If txtTokskCd.ReadOnly <> True Then
                    e.Handled = True

                    '検索画面の初期値設定
                    FK02.gusrFK02_TokskCdTop = sTokskCdTop

                    '検索画面呼出し
                    rtn = FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)

                    '検索の場合
                    If rtn = 0 Then
                        ' The site fields are cleared and the customer is reloaded only when the
                        ' search returns a different code. Picking the same customer again keeps
                        ' the current site.
                        If sTokskCdTop.Trim <> FK02.gusrFK02_Toksk.TOKSK_CD.Trim Then
                            '取引先名等クリア
                            txtGenbaCd.Text = ""
                            txtGenbaCd.Modified = False
                            txtGenbaNm1.Text = ""
                            txtGenbaNm2.Text = ""
                            m_GenbaRec.Initialize()

                            '.取引先情報取得（含 論理削除）
                            rtn = Me.GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
                            ' GetTokskStruct fills m_Toksk, and the fields, combos and m_Target
                            ' flags are taken from it only when it returns 0.
                            If rtn = 0 Then
                                With m_Toksk
                                    txtTokskCd.Text = .CD
                                    txtTokskCd.Modified = False
                                    txtTokskNm1.Text = .NM1
                                    txtTokskNm2.Text = .NM2
                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                    FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE)
                                End With
                                ' m_Target takes both flags from the customer master, so they
                                ' replace any values that came from an earlier loaded slip.
                                m_Target.GENKAKE_FL = m_Toksk.GENKAKE_FL
                                m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                            End If

                        End If
                    End If

                    ' rtn is 0 when the search succeeded and either the code was unchanged or the
                    ' reload worked. A cancelled search or a failed reload leaves the form in its
                    ' current mode.
                    If rtn = 0 Then
                        '登録モードへ
                        Me.SubModeAdd_2()
                    End If
                End If
            Case Keys.Enter
                ' Enter has special handling only in Add_1 mode; in the other modes it just moves
                ' focus.
                If m_Mode = MyMode.Add_1 Then
                    ' Calls the Validating logic directly with no event args, which that handler
                    ' does not read. A typed code is resolved first, and an unknown code comes
                    ' back blank.
                    txtTokskCd_Validating(sender, Nothing)
                    ' A blank code at this point, whether never entered or cleared by a failed
                    ' lookup, opens the search dialog.
                    If Trim(txtTokskCd.Text) = "" Then
                        e.Handled = True

                        '検索画面の初期値設定
                        FK02.gusrFK02_TokskCdTop = sTokskCdTop

                        '検索画面呼出し
                        rtn = FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)

                        '検索の場合
                        If rtn = 0 Then
                            '.取引先情報取得（含 論理削除）
                            rtn = Me.GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
                            If rtn = 0 Then
                                With m_Toksk
                                    txtTokskCd.Text = .CD
                                    txtTokskCd.Modified = False
                                    txtTokskNm1.Text = .NM1
                                    txtTokskNm2.Text = .NM2
                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                    FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE)
                                End With
                                m_Target.GENKAKE_FL = m_Toksk.GENKAKE_FL
                                m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                            End If
                        End If

                    End If
                    ' Any nonblank code, from typing or from the search, moves to registration
                    ' mode; a blank one keeps the form in Add_1.
                    If Trim(txtTokskCd.Text) <> "" Then
                        '登録モードへ
                        Me.SubModeAdd_2()
                    End If

                End If
                ' Enter was not consumed above, so it moves focus to the next control, or to the
                ' previous one when Shift is held.
                If e.Handled = False Then
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Resolves a typed customer code against the master. On success the names, combos and m_Target
    ''' flags are filled; on failure or blank input the fields are cleared.
    ''' </summary>
    Private Sub txtTokskCd_Validating(sender As Object, e As CancelEventArgs) Handles txtTokskCd.Validating
        Dim rtn As Integer

        If txtTokskCd.Modified = True Then
            '取引先名等クリア
            txtGenbaCd.Text = ""
            ' A site belongs to a customer, so any change to the customer code clears the site
            ' code, the site names and m_GenbaRec, whether or not the new code is valid.
            txtGenbaCd.Modified = False
            txtGenbaNm1.Text = ""
            txtGenbaNm2.Text = ""
            m_GenbaRec.Initialize()

            If txtTokskCd.Text <> "" Then
                '.取引先情報取得（含 論理削除）
                rtn = Me.GetTokskStruct(txtTokskCd.Text, "", MstDef.defFindSiyoKbn.SiyoOn)
                ' Only a return of 0 fills the fields from m_Toksk; any other code falls through
                ' to clearing them.
                If rtn = 0 Then
                    With m_Toksk
                        txtTokskCd.Text = .CD
                        txtTokskNm1.Text = .NM1
                        txtTokskNm2.Text = .NM2
                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        FK04.FK04_GetComboSelectIndex(cboSimeType, .SIME_TYPE)
                    End With
                    m_Target.GENKAKE_FL = m_Toksk.GENKAKE_FL
                    m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                Else
                    ' An unknown code clears the code and names and resets both combos. m_Target's
                    ' flags are not changed here.
                    Me.txtTokskCd.Text = ""
                    Me.txtTokskNm1.Text = ""
                    Me.txtTokskNm2.Text = ""
                    SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                    FK04.FK04_GetComboSelectIndex(cboSimeType, 0)
                End If
            Else
                '取引先名等クリア
                Me.txtTokskCd.Text = ""
                Me.txtTokskNm1.Text = ""
                Me.txtTokskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                FK04.FK04_GetComboSelectIndex(cboSimeType, 0)
            End If
            ' Reset in every branch, including after the code was changed to the master's form or
            ' blanked.
            txtTokskCd.Modified = False
        End If
    End Sub
    ''' <summary>
    ''' Opens the site master for the current customer. The key is the customer code and the site
    ''' code joined by one space when both are present, e.g. "A01" and "000123" give "A01 000123";
    ''' otherwise it is just the customer code.
    ''' </summary>
    Private Sub txtGenbaCd_DoubleClick(sender As Object, e As EventArgs) Handles txtGenbaCd.DoubleClick
        '現場マスタ
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_GenbaMst) Then
            Dim sUpKey As String = ""

            If txtTokskCd.Text.Trim() <> "" AndAlso txtGenbaCd.Text.Trim() <> "" Then
                sUpKey = txtTokskCd.Text.Trim() + " " + txtGenbaCd.Text.Trim()
            Else
                sUpKey = txtTokskCd.Text.Trim()
            End If
            KickMstExe_NoWait("現場登録", C_GENBAMST_PGID, C_GENBAMST_EXENAME, sUpKey)
        End If
    End Sub


    ''' <summary>
    ''' Handles the site field like the customer field: F3 opens the site master, F4 or Space opens
    ''' the site search filtered by the customer code, and Enter pads and validates the code.
    ''' </summary>
    Private Sub txtGenbaCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGenbaCd.KeyDown
        Dim sGenbaCdTop As String = txtGenbaCd.Text
        Dim rtn As Integer

        Select Case e.KeyCode
            Case Keys.F3
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_GenbaMst) Then
                    e.Handled = True
                    Dim sUpKey As String = ""

                    If txtTokskCd.Text.Trim() <> "" AndAlso
                        txtGenbaCd.Text.Trim() <> "" Then
                        sUpKey = txtTokskCd.Text.Trim() +
                                " " + txtGenbaCd.Text.Trim()
                    Else
                        sUpKey = txtTokskCd.Text.Trim()
                    End If
                    KickMstExe_NoWait("現場登録", C_GENBAMST_PGID, C_GENBAMST_EXENAME, sUpKey)
                End If
            Case Keys.F4, Keys.Space
                ' A read-only site field ignores F4 and Space, leaving them unhandled.
                If txtGenbaCd.ReadOnly Then Exit Select

                e.Handled = True
                ' Searches sites of the current customer with the typed code as the starting
                ' point. A nonzero return, such as a cancel, leaves everything as it was.
                rtn = FK02.FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, True, FK02.FK02Siyokbn.SiyoOn)
                If rtn <> 0 Then Exit Select

                '***ADD 2013/10/04 変更がない場合に現場情報を再取得しないように修正 <0019>
                m_GenbaRec = FK02.gusrFK02_Genba
                ' m_GenbaRec is replaced by the search result before this check. If the picked
                ' code equals the current text, only the refresh of the controls is skipped.
                If txtGenbaCd.Text = m_GenbaRec.GENBA_CD Then Exit Select
                '***ADD 2013/10/04 <0019>

                With m_GenbaRec
                    txtGenbaCd.Text = .GENBA_CD
                    txtGenbaCd.Modified = False
                    txtGenbaNm1.Text = .GENBA_NM1
                    txtGenbaNm2.Text = .GENBA_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                    ' The contact name is copied only when the master has one, so text already in
                    ' the field is kept when the master value is blank.
                    If .GOTANTOU <> "" Then
                        txtGotantou.Text = .GOTANTOU
                    End If
                    ' Called after the site fields change, as in every other place here that edits
                    ' header data.
                    ChangeKosinBtnStateToCanUse()
                End With
            Case Keys.Enter
                ' Enter is handled only when the field is editable; otherwise it keeps its default
                ' behaviour.
                If txtGenbaCd.ReadOnly = False Then
                    e.Handled = True

                    '***ADD 2009/02/26 -------------------------------------------START
                    If IsNumeric(txtGenbaCd.Text) Then
                        ' A numeric code is left-padded with zeros to 6 characters before
                        ' validation, e.g. "123" becomes "000123", so it can match the stored
                        ' code.
                        txtGenbaCd.Text = txtGenbaCd.Text.PadLeft(6, "0"c)
                    End If
                    '***ADD 2009/02/26 --------------------------------------------------END

                    txtGenbaCd_Validating(sender, Nothing)
                    ' Focus moves on after validation, in the reverse direction when Shift is
                    ' held.
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Resolves a typed site code for the current customer and fills the site name, address, phone
    ''' and contact. A blank code asks whether to clear those fields as well. Any exception is shown
    ''' as a message instead of being raised.
    ''' </summary>
    Private Sub txtGenbaCd_Validating(sender As Object, e As CancelEventArgs) Handles txtGenbaCd.Validating
        Dim rtn As Integer
        Dim sErrMsg As String = ""

        Try
            ' Returning inside Try still runs Finally, but sErrMsg is empty then, so no message
            ' appears.
            If txtGenbaCd.ReadOnly = True Then Exit Sub

            '***ADD 2009/02/26 -------------------------------------------START
            If IsNumeric(txtGenbaCd.Text) Then
                ' The same 6-digit zero padding as the Enter path, so a code typed and left with
                ' Tab is treated the same way.
                txtGenbaCd.Text = txtGenbaCd.Text.PadLeft(6, "0"c)
            End If
            '***ADD 2009/02/26

            If txtGenbaCd.Modified Then
                ' The old site record is dropped first. A lookup that returns something other than
                ' 0 or 15 leaves it empty, while the controls keep their text.
                m_GenbaRec.Initialize()

                If txtGenbaCd.Text <> "" Then
                    ' Unlike the F4 path, this passes False as the third argument.
                    rtn = FK02.FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, False, FK02.FK02Siyokbn.SiyoOn)
                    ' A return of 15 is accepted the same way as 0, and the result in
                    ' FK02.gusrFK02_Genba is copied into the controls.
                    If rtn = 0 Or rtn = 15 Then
                        m_GenbaRec = FK02.gusrFK02_Genba
                        With m_GenbaRec
                            txtGenbaCd.Text = .GENBA_CD
                            txtGenbaCd.Modified = False
                            txtGenbaNm1.Text = .GENBA_NM1
                            txtGenbaNm2.Text = .GENBA_NM2
                            txtPostNo.Text = .POST_NO
                            txtAdr1.Text = .ADR1
                            txtAdr2.Text = .ADR2
                            txtTelNo.Text = .TELNO
                            If .GOTANTOU <> "" Then
                                txtGotantou.Text = .GOTANTOU
                            End If
                        End With
                    End If
                Else  'コード表示クリア時
                    ' With a blank code, the user chooses whether to also clear the name, address,
                    ' phone and contact; answering No keeps them.
                    If MessageBox.Show(
                        "コード以外の現場情報も表示クリアしますか？", C_GAMEN_NAME,
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question
                    ) = DialogResult.Yes Then
                        txtGenbaNm1.Text = ""
                        txtGenbaNm2.Text = ""
                        txtPostNo.Text = ""
                        txtAdr1.Text = ""
                        txtAdr2.Text = ""
                        txtTelNo.Text = ""
                        txtGotantou.Text = ""
                    End If
                End If
                ' Called whether the lookup succeeded, failed or the code was cleared.
                ChangeKosinBtnStateToCanUse()

                txtGenbaCd.Modified = False
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message gives the exception text
            ' followed by this form's type and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message + vbCrLf + vbCrLf +
                      sf.GetMethod().ReflectedType.ToString + vbCrLf +
                      sf.GetMethod().Name

        Finally
            ' The message is filled only by the Catch block, so normal runs finish without a
            ' dialog.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME,
                                          MessageBoxButtons.OK,
                                          MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Enter is ignored while the drop-down is open, so it can pick an item. When closed, it goes
    ''' to registration in Add_1 mode and moves focus in every other mode.
    ''' </summary>
    Private Sub cboTaxProcFl_KeyDown(sender As Object, e As KeyEventArgs) Handles cboTaxProcFl.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode
                Case Keys.Enter
                    If m_Mode = MyMode.Add_1 Then
                        e.Handled = True
                        Me.SubModeAdd_2()
                    Else

                        e.Handled = True
                        SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The selected item's Tag holds the tax-processing value. Storing it in m_Target before
    ''' Hyoji_ZeiSum and RefreshTotal(-1) matters, because Hyoji_ZeiSum reads the value from
    ''' m_Target.
    ''' </summary>
    Private Sub cboTaxProcFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTaxProcFl.SelectedIndexChanged
        m_Target.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, FKDef.genmTaxProcFl)

        '外税計
        Me.Hyoji_ZeiSum()

        '金額の再計算
        RefreshTotal(-1)
    End Sub

    ''' <summary>
    ''' Enter moves focus only when the drop-down is closed; otherwise the combo keeps the key for
    ''' choosing an item.
    ''' </summary>
    Private Sub cboSimeType_KeyDown(sender As Object, e As KeyEventArgs) Handles cboSimeType.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the closing-day label, then recomputes the closing date from the slip date and the
    ''' new closing type, then clears the header print check.
    ''' </summary>
    Private Sub cboSimeType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSimeType.SelectedIndexChanged
        Dim sErrMsg As String = ""
        Dim wkSimeYmd As String = ""

        Try
            '取引先締日
            Call Me.Hyoji_LabelSimeBi()

            ' The closing date is recalculated only when a slip date exists and FK01_CalcSimeYmd
            ' returns 0. It is written only when it differs, with Modified reset so it is not
            ' treated as a user edit.
            If Trim(txtDenYmd.Text) <> "" Then
                If FK01.FK01_CalcSimeYmd(txtDenYmd.Text, CType(cboSimeType.SelectedItem.Tag, FKDef.genmSimeType), m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, wkSimeYmd) = 0 Then
                    If txtSimeYmd.Text <> wkSimeYmd Then
                        txtSimeYmd.Text = wkSimeYmd
                        txtSimeYmd.Modified = False
                    End If
                End If
            End If

            'ヘッダの印刷チェックをクリア
            SetPrintCheck(False)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString + vbCrLf +
                        sf.GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME,
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets the outside-tax total to 0. It shows the total with its title and side button only
    ''' for per-line outside tax; every other tax mode hides both.
    ''' </summary>
    Private Sub Hyoji_ZeiSum()
        txtZeiSum.Value = 0
        txtZeiSum.Modified = False

        Select Case m_Target.TAX_PROC_FL
            Case FKDef.genmTaxProcFl.DenSoto
                '明細毎(外税)
                lblZeiSum_Title.Text = "外税計"
                lblZeiSum_Title.Visible = True
                txtZeiSum.ReadOnly = True
                ' The side button is enabled only in the per-line outside-tax case; the other
                ' branch leaves its state as it is and hides the field.
                txtZeiSum.SideButtons(0).Enabled = True
                txtZeiSum.Visible = True
                '***ADD 2013/02/27 外税の場合に抜けているステートメントを追加 <0023>
            Case Else
                lblZeiSum_Title.Text = ""
                lblZeiSum_Title.Visible = False
                txtZeiSum.ReadOnly = True
                txtZeiSum.Visible = False
                '***ADD 2013/02/27 <0023>
        End Select

    End Sub

    ''' <summary>
    ''' Shows the customer's closing day in the label. It is blank when the closing type's Tag is 2
    ''' or no customer is loaded; SIME_YMD1 of 99 shows as month-end, and any other value such as 20
    ''' shows as "20日締め".
    ''' </summary>
    Private Sub Hyoji_LabelSimeBi()

        If CType(cboSimeType.SelectedItem.Tag, Integer) = 2 Then
            lblTokskSime.Text = ""

        Else
            If m_Toksk.CD.Trim = "" Then
                lblTokskSime.Text = ""
            ElseIf m_Toksk.SIME_YMD1 = 99 Then
                lblTokskSime.Text = "月末締め"
            Else
                lblTokskSime.Text = m_Toksk.SIME_YMD1 & "日締め"

            End If

        End If

    End Sub

    ''' <summary>
    ''' Switches to Edit_2 mode through SubModeEdit_2, passing False and True as its two flags.
    ''' </summary>
    Private Sub btnGenkaOnly_Click(sender As Object, e As EventArgs) Handles btnGenkaOnly.Click

        ' フィルターモードへ
        Me.SubModeEdit_2(MyMode.Edit_2, False, True)

    End Sub

    ''' <summary>
    ''' A change to the booking checkbox counts as a header edit, like the other edits here that
    ''' call this method.
    ''' </summary>
    Private Sub chkKeijoFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKeijoFl.CheckedChanged
        Me.ChangeKosinBtnStateToCanUse()
    End Sub

    ''' <summary>
    ''' A disabled checkbox gets the shared locked back colour, matching the other locked controls;
    ''' an enabled one goes back to transparent.
    ''' </summary>
    Private Sub chkKeijoFl_EnabledChanged(sender As Object, e As EventArgs) Handles chkKeijoFl.EnabledChanged
        With chkKeijoFl
            If .Enabled = True Then
                .BackColor = Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub
    ''' <summary>
    ''' Runs after validation has passed. When the slip date was edited, it recomputes the closing
    ''' date, may copy the slip date into the disposal date, and pushes the dates into the detail
    ''' cells.
    ''' </summary>
    Private Sub txtDenYmd_Validated(sender As Object, e As EventArgs) Handles txtDenYmd.Validated
        Dim wkSimeYmd As String = ""

        '数値に変更が発生した場合
        If txtDenYmd.Modified = True Then
            '締日情報算出
            If Trim(txtDenYmd.Text) <> "" Then
                ' Uses the same calculation and only-if-different update as the closing-type
                ' handler, so both routes give the same closing date.
                If FK01.FK01_CalcSimeYmd(txtDenYmd.Text, CType(cboSimeType.SelectedItem.Tag, FKDef.genmSimeType),
                                         m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, wkSimeYmd) = 0 Then
                    If txtSimeYmd.Text <> wkSimeYmd Then
                        txtSimeYmd.Text = wkSimeYmd
                        txtSimeYmd.Modified = False
                    End If
                End If
            End If

            '登録(追加)の時、廃棄処理日がブランクなら伝票日付で初期設定する
            If (m_Mode = MyMode.Add_2 AndAlso
                m_Target.JDATA_NO = 0 AndAlso
                txtDenYmd.Text.Trim() <> "") Then
                '廃棄処理日
                txtHaitYmd.Text = txtDenYmd.Text
                ' Only in Add_2 mode with no order data number (JDATA_NO = 0) and a nonblank slip
                ' date does the disposal date follow the slip date. Modified is reset so the
                ' disposal handler does not run again for this change.
                txtHaitYmd.Modified = False
            End If

            '対象エディットセル 日付更新
            Call Me.ResetKjnDate(txtDenYmd.Text, txtDenYmd.Text, txtHaitYmd.Text, True, True, True)

            ' ResetKjnDate gets the slip date twice and the disposal date once, and runs before
            ' EditorUpdateFromCell so the editor shows the updated cells.
            Call Me.EditorUpdateFromCell

            ' Reset last, so a second Validated without another edit does nothing.
            Me.txtDenYmd.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' While the mouse is over the closing date, the help label shows the collection method for
    ''' that date. It shows a fixed notice when none is set, or the check's error message when
    ''' FK01_CheckSimeYmd returns nonzero.
    ''' </summary>
    Private Sub txtSimeYmd_MouseEnter(sender As Object, e As EventArgs) Handles txtSimeYmd.MouseEnter
        Dim rtn As Integer
        Dim sErrMsg As String = ""
        Dim sKaisyuMthdNm As String = ""

        ' The check uses the current closing type, the closing arguments shared with the date
        ' handlers, and m_sKaisyuCd, and returns the method name and any error text.
        rtn = FK01.FK01_CheckSimeYmd(txtSimeYmd.Text, CType(cboSimeType.SelectedItem.Tag, FKDef.genmSimeType),
                                      m_SimeYmdChkArgs,
                                     m_sKaisyuCd, sKaisyuMthdNm, sErrMsg)

        If rtn = 0 Then
            If sKaisyuMthdNm.Trim() = "" Then
                sKaisyuMthdNm = "この締日の回収方法は設定されていません"
            Else
                sKaisyuMthdNm = "<この締日の回収方法>" + vbCrLf + sKaisyuMthdNm
            End If
        Else
            sKaisyuMthdNm = sErrMsg
        End If

        lblSetumei.Text = sKaisyuMthdNm

    End Sub

    ''' <summary>
    ''' When the mouse leaves, the label goes back to the help text of the focused control, using
    ''' the current grid row and column.
    ''' </summary>
    Private Sub txtSimeYmd_MouseLeave(sender As Object, e As EventArgs) Handles txtSimeYmd.MouseLeave
        Dim curControl As Control = Me.ActiveControl
        Dim sCurName As String = curControl.Name

        ShowSetumei(sCurName, m_curRow, m_curCol)

    End Sub

    ''' <summary>
    ''' A disposal-date edit refreshes the detail cells the same way a slip-date edit does, passing
    ''' the slip date twice and the new disposal date.
    ''' </summary>
    Private Sub txtHaitYmd_Validated(sender As Object, e As EventArgs) Handles txtHaitYmd.Validated
        If Me.txtHaitYmd.Modified = True Then
            '対象エディットセル 日付更新
            Call Me.ResetKjnDate(Me.txtDenYmd.Text, Me.txtDenYmd.Text, Me.txtHaitYmd.Text, True, True, True)

            Call Me.EditorUpdateFromCell

            ' Reset after the cells are refreshed, so leaving the field again without an edit does
            ' nothing.
            Me.txtHaitYmd.Modified = False
        End If
    End Sub

End Class
