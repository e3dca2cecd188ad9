' Handles the header inputs of a quote entry form: picking or typing a quote number, customer
' code, tax handling flag, staff code and three coded terms, plus the document date, quote state
' radios and a customer receivables calculation. Each code box follows the same pattern: Space or
' F4 opens a search dialog and copies the chosen record into the boxes, Enter either moves focus
' or runs the Validating handler directly, and Validating looks the code up only when Modified is
' True. Every code path that fills a box from a record resets Modified to False, so a later
' Validating returns at once instead of querying again. Shared state is the current mode m_Mode,
' the m_Target record (data number, tax flag, quote state), the loaded customer m_Toksk and staff
' m_Tanto. A chosen quote moves Edit_1 to Edit_2 or Delete_1 to Delete_2 through SubModeEdit_2,
' and a chosen customer in Add_1 moves on through SubModeAdd_2.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel										'2015/07/21
Imports FarPoint.Win.Spread											'2012/01/17（土）　e.Handled=TrueではTABキー制御できない対応

Imports GrapeCity

Imports LornefenCommonCtl.Ctl_GcNum
Imports LornefenCommonCtl.Ctl_GcColorText 
Imports LornefenCommonCtl.Ctl_GcLabel
Imports LornefenCommonCtl.Ctl_GcDate 
Imports LornefenCommonCtl.Ctl_GcCombobox

Imports VBFCShare

Imports MasterSearchWin.FK01
Imports MasterSearchWin.FK02
Imports MasterSearchWin.FK03Kaisya
Imports MasterSearchWin.FK03Syouhin 
Imports MasterSearchWin.FK03Biko
Imports MasterSearchWin.FK03Mit

Imports FKCalc14.FK14
Imports FKCalc14.FK14_Struct

Imports LornefenDataCtl.LornefenDataCtl
Imports LornefenDataCtl.LornefenDataCtl_Struct

Imports WinApi.User32

Imports FKDef
Imports FK01Common
Imports FKCommon.Com01
Imports FKCommon.Com03
Imports FKCommon.Com09

Imports BaseDialog

Imports CommonConst.CommonConst
Imports FKSaimu
Imports LornefenCommonCtl
Imports Grapecity.Win.Editors


Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    '************************************************************************************************
    '* Method name   : txtMitNo_KeyDown
    '* 
    '* Content       : 
    '*　　       見積No TextBoxのKeyDownイベント時処理
    '*             Point) 「スペース」「F4」キー押下 → 見積参照画面出す
    '*             Point) 「Enter」キー押下 → 入力チェックあり。
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs 
    '* 
    '* Return value  : None
    '*
    '* Create        : 
    '* Update        : 
    '************************************************************************************************
    Private Sub txtMitNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMitNo.KeyDown

        '見積データ構造体
        Dim lt_arAskm As New List(Of gtypFK03Mit)
        Dim nRtn As Integer											'リターン値

        ' Space and F4 open the quote search in every mode; what Enter does depends on m_Mode.
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                ' Returning before e.Handled is set leaves the key to the read-only box's own
                ' handling, so no dialog opens.
                If txtMitNo.ReadOnly = True Then Return
                e.Handled = True

                ' On RTN_OK only element 0 of lt_arAskm is read, so the selection is taken as a
                ' single quote.
                nRtn = FK03Mit.ShowSansyo(Me, lt_arAskm, genmFK03MitStateBit.Any, genmFK03InitialCond_JyuRelayFl.Any, False, False, genmFK03MitInitialCond_LogData.OutOfUse)
                FK01_FncToTopGamen(Me.Handle, "")

                If nRtn = RTN_OK Then
                    txtMitNo.Text = lt_arAskm(0).MIT_NO
                    ' Clearing Modified stops txtMitNo_Validating from looking up again the number
                    ' that was just filled from the dialog.
                    txtMitNo.Modified = False

                    With lt_arAskm(0)
                        ' The relay label is shown only when the quote's JYU_RELAY_FL equals Ari,
                        ' and hidden for any other value.
                        lblJyuRelayFl.Visible = (.JYU_RELAY_FL = genmJyuRelayFl.Ari)
                        txtTokskCd.Text = .TOKSK_CD
                        ' Same for the customer code: with Modified False, txtTokskCd_Validating
                        ' will not clear m_GenbaRec or look up the customer again.
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = .TOKSK_NM1
                        txtTokskNm2.Text = .TOKSK_NM2
                        Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                    End With
                    ' m_Target gets the chosen quote's key and flags; txtMitNo_Validating fills or
                    ' clears the same three fields on its own path.
                    With m_Target
                        .MDATA_NO = lt_arAskm(0).MDATA_NO
                        .TAX_PROC_FL = lt_arAskm(0).TAX_PROC_FL
                        .MIT_STATE = lt_arAskm(0).MIT_STATE
                    End With
                    ' m_bAutoDenpyoBox records whether the last dialog returned a quote: True
                    ' here, False when it was cancelled.
                    m_bAutoDenpyoBox = True

                    ' Only Edit_1 and Delete_1 move on to their second stage; in any other mode
                    ' the boxes are filled but the mode stays.
                    If m_Mode = MyMode.Edit_1 Then
                        SubModeEdit_2(MyMode.Edit_2, False)		' 一応コールしないといけない
                    ElseIf m_Mode = MyMode.Delete_1 Then
                        SubModeEdit_2(MyMode.Delete_2, False)		' 一応コールしないといけない
                    Else
                    End If
                Else
                    m_bAutoDenpyoBox = False
                End If
            Case Keys.Return
                ' In modes other than Edit_1 and Delete_1, Enter only moves focus: forward, or
                ' backward when Shift is held.
                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                Else
                    e.Handled = True
                    Call Com09.SetFocusToNextControl(Me, CType(sender, Control), (Not e.Shift), CType(sender, Control).TabStop, True)
                    Exit Select
                End If
                e.Handled = True
                ' The Validating handler never reads e, so Nothing is passed; this checks a typed
                ' number before focus would leave the box.
                txtMitNo_Validating(sender, Nothing)

                ' An empty box here means nothing was typed or the lookup failed and cleared it,
                ' so the search dialog opens as a fallback.
                If Trim(txtMitNo.Text) = "" Then
                    nRtn = FK03Mit.ShowSansyo(Me, lt_arAskm, genmFK03MitStateBit.Any, genmFK03InitialCond_JyuRelayFl.Any, False, False, genmFK03MitInitialCond_LogData.OutOfUse)
                    FK01_FncToTopGamen(Me.Handle, "")

                    If nRtn = RTN_OK Then

                        With lt_arAskm(0)
                            txtMitNo.Text = .MIT_NO
                            txtMitNo.Modified = False
                            lblJyuRelayFl.Visible = (.JYU_RELAY_FL = genmJyuRelayFl.Ari)
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2
                            Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                        End With
                        With m_Target
                            .MDATA_NO = lt_arAskm(0).MDATA_NO
                            .TAX_PROC_FL = lt_arAskm(0).TAX_PROC_FL
                            .MIT_STATE = lt_arAskm(0).MIT_STATE
                        End With
                        m_bAutoDenpyoBox = True
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If

                ' Any number left after validation or the dialog moves the mode on; only Edit_1
                ' and Delete_1 reach here, so the Else branch means Delete_1 moves to Delete_2.
                If Trim(txtMitNo.Text) <> "" Then
                    If m_Mode = MyMode.Edit_1 Then
                        SubModeEdit_2(MyMode.Edit_2, False)
                    Else
                        SubModeEdit_2(MyMode.Delete_2, False)
                    End If
                End If
        End Select

    End Sub

    '************************************************************************************************
    '* Method name   : txtMitNo_Validating
    '* 
    '* Content       : 
    '*　　       見積No TextBoxのValidatingイベント時処理
    '*             見積No存在チェックあり「入力されているNoの見積データが
    '*             登録済みかどうか」
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs 
    '* 
    '* Return value  : None
    '*
    '* Create        : 
    '* Update        : 
    '************************************************************************************************
    Private Sub txtMitNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMitNo.Validating

        Dim sMsg As String = ""
        Dim nRtn As Integer
        Dim lt_lstMitHd As List(Of CLS_D01_Mit.gtypMitHd)
        lt_lstMitHd = New List(Of CLS_D01_Mit.gtypMitHd)

        ' Values set by code with Modified False skip the lookup, e.g. a number just filled from
        ' the search dialog.
        If txtMitNo.Modified = False Then Return

        ' Only Edit_1 and Delete_1 look up an existing quote; other modes just trim the text.
        Select Case m_Mode
            Case MyMode.Edit_1, MyMode.Delete_1
                If txtMitNo.Text <> "" Then
                    With m_clsMit.m_Joken
                        .Initialize()
                        .MitNo_Fr = txtMitNo.Text
                        .MitNo_To = txtMitNo.Text
                        ' The number range is a single value, and the sort puts the newest
                        ' document date first and, within one date, the highest MDATA_NO first, so
                        ' row 0 is the latest header.
                        .OrderBy = "D01.DEN_YMD DESC, D01.MDATA_NO DESC"
                    End With

                    ' The lookup fills lt_lstMitHd and, when it fails, writes its message into
                    ' sMsg.
                    nRtn = m_clsMit.GetDenpyoLst(lt_lstMitHd, sMsg, True)
                    If nRtn = RTN_OK Then
                        ' With one match, row 0 is used; with several, ShowSansyoForMitNo is given
                        ' the list and nSelIdx so the user can pick one.
                        Dim nSelIdx As Integer = 0
                        If lt_lstMitHd.Count > 1 Then
                            ShowSansyoForMitNo(lt_lstMitHd, nSelIdx)
                        End If
                        With lt_lstMitHd(nSelIdx)
                            ' The text is rewritten from the record, so the box holds the number
                            ' exactly as it is stored.
                            txtMitNo.Text = .MIT_NO
                            lblJyuRelayFl.Visible = (.JYU_RELAY_FL = genmJyuRelayFl.Ari)
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2
                            Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                        End With

                        With m_Target
                            .MDATA_NO = lt_lstMitHd(nSelIdx).MDATA_NO
                            .TAX_PROC_FL = lt_lstMitHd(nSelIdx).TAX_PROC_FL
                            .MIT_STATE = lt_lstMitHd(nSelIdx).MIT_STATE
                        End With

                    Else
                        ' A failed lookup clears every header box, resets the tax combo to
                        ' SeiqSoto and reinitialises m_Target, so no earlier quote's key stays
                        ' behind.
                        txtMitNo.Text = ""
                        lblJyuRelayFl.Visible = False
                        txtTokskCd.Text = ""
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""
                        Call SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)

                        m_Target.Initialize()

                        ' Return code 15 clears the boxes without a message; any other non-OK code
                        ' shows sMsg as a warning.
                        If nRtn <> 15 Then
                            MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                Else
                    ' An emptied number clears the same boxes and m_Target as a failed lookup, but
                    ' shows no message.
                    txtMitNo.Text = ""
                    lblJyuRelayFl.Visible = False
                    txtTokskCd.Text = ""
                    txtTokskCd.Modified = False
                    txtTokskNm1.Text = ""
                    txtTokskNm2.Text = ""
                    Call SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
                    m_Target.Initialize()
                End If
            Case Else
                With txtMitNo
                    ' In other modes only spaces are trimmed, e.g. " 123 " becomes "123"; no
                    ' lookup is made.
                    .Text = .Text.Trim
                End With
        End Select

        ' Resetting Modified makes a later Validating without new typing a no-op.
        txtMitNo.Modified = False
    End Sub

    '************************************************************************************************
    '* Method name   : txtTokskCd_DoubleClick
    '* 
    '* Content       : 
    '*　　       得意先 TextBoxのDBクリックイベント時処理
    '*             権限チェックを行い、得意先登録生マスタのPGIDを起動する
    '* 
    '* Argument      : sender - 呼出元のオブジェクト
    '*                 e - イベントの引数
    '* 
    '* Return value  : None
    '*
    '* Create        : 2021/01/20
    '* Update        :
    '************************************************************************************************
    Private Sub txtTokskCd_DoubleClick(sender As Object, e As EventArgs) Handles txtTokskCd.DoubleClick
        ' Without permission for m_nKyokaKbn_TokMst the double-click does nothing.
        If Not FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then Return

        ' Starts the customer master program without waiting for it, passing the trimmed code
        ' currently in the box.
        KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
    End Sub

    '************************************************************************************************
    '* Method name   : txtTokskCd_KeyDown
    '* 
    '* Content       : 
    '*　　       得意先CD TextBoxのKeyDownイベント時処理
    '*             「Space」や「F4」キー押下 → 得意先選択画面出す
    '*             「Enter」キー押下 → 入力チェック実行
    '*             「F3」キー押下 → 得意先登録(生マスタ)起動
    '* 
    '* Argument      : ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtTokskCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown

        Dim nRet As Integer
        Dim sBefCode As String

        ' The code before any change is kept so the dialog path can tell whether a different
        ' customer was picked, and is stored in FK02.gusrFK02_TokskCdTop before the search.
        sBefCode = txtTokskCd.Text

        Select Case e.KeyCode
            ' F3 needs the same permission as the double-click; without it the key is left
            ' unhandled.
            Case Keys.F3
                If Not FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then Return

                e.Handled = True

                ' 20131203 FKDMを参考にchange Start
                KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
                ' 20131203 FKDMを参考にchange End

            Case Keys.Space, Keys.F4
                ' A read-only box returns before e.Handled is set, so no dialog opens.
                If txtTokskCd.ReadOnly = True Then Return
                e.Handled = True

                FK02.gusrFK02_TokskCdTop = sBefCode        '連動表示時のバックアップ

                ' On RTN_OK the chosen customer is in FK02.gusrFK02_Toksk.
                nRet = FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)

                ' Only a different customer resets m_GenbaRec and reloads m_Toksk; picking the
                ' same code again leaves every box as it was.
                If nRet = RTN_OK AndAlso sBefCode.Trim <> FK02.gusrFK02_Toksk.TOKSK_CD.Trim Then
                    m_GenbaRec.Initialize()
                    ' Dialog choices are reloaded with defFindSiyoKbn.All, while typed codes in
                    ' txtTokskCd_Validating use SiyoOn.
                    nRet = GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, MstDef.defFindSiyoKbn.All)
                    If nRet = RTN_OK Then	'動いているはず
                        With m_Toksk
                            txtTokskCd.Text = .CD
                            txtTokskCd.Modified = False		'2014/03/06
                            txtTokskNm1.Text = .NM1.Trim()
                            txtTokskNm2.Text = .NM2.Trim()
                            Call SetSelectedIndex_CboTaxProcFl(CType(.TAX_PROC_FL, genmTaxProcFl))
                        End With
                        ' m_Target.TAX_PROC_FL follows the customer's own flag so later tax
                        ' display uses it.
                        m_Target.TAX_PROC_FL = CType(m_Toksk.TAX_PROC_FL, genmTaxProcFl)
                    End If
                End If

                ' SubModeAdd_2 runs after any OK result, including a re-pick of the same customer;
                ' if GetTokskStruct failed, nRet is not OK and it is skipped.
                If nRet = RTN_OK Then SubModeAdd_2()

            Case Keys.Enter
                ' Outside Add_1, Enter leaves the Select with e.Handled False and falls through to
                ' the focus move at the end.
                If m_Mode <> MyMode.Add_1 Then
                    Exit Select
                End If
                e.Handled = True
                ' Runs the lookup for a typed code at once, without waiting for focus to leave.
                txtTokskCd_Validating(sender, Nothing)

                ' An empty box after validation opens the customer search; here any OK choice
                ' reloads m_Toksk, with no comparison against sBefCode.
                If Trim(txtTokskCd.Text) = "" Then
                    FK02.gusrFK02_TokskCdTop = sBefCode        '連動表示時のバックアップ

                    nRet = FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd)
                    If nRet = RTN_OK Then
                        nRet = GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, MstDef.defFindSiyoKbn.All)
                        If nRet = RTN_OK Then	'動いているはず
                            With m_Toksk
                                txtTokskCd.Text = .CD
                                txtTokskCd.Modified = False		'2014/03/06
                                txtTokskNm1.Text = .NM1.Trim()
                                txtTokskNm2.Text = .NM2.Trim()
                                Call SetSelectedIndex_CboTaxProcFl(CType(.TAX_PROC_FL, genmTaxProcFl))
                            End With
                            m_Target.TAX_PROC_FL = CType(m_Toksk.TAX_PROC_FL, genmTaxProcFl)
                        End If
                    End If
                End If

                ' Any customer code left after the lookup or dialog moves Add_1 on through
                ' SubModeAdd_2.
                If Trim(txtTokskCd.Text) <> "" Then SubModeAdd_2()
            Case Else
                ' All other keys return here and keep their normal handling.
                Return
        End Select

        ' F3, Space, F4 and Enter in Add_1 have set e.Handled and stop here, so only Enter outside
        ' Add_1 reaches the focus move.
        If e.Handled Then Return

        e.Handled = True
        Call Com09.SetFocusToNextControl(Me, CType(sender, Control), (Not e.Shift), CType(sender, Control).TabStop, True)

    End Sub

    '************************************************************************************************
    '* Method name   : txtTokskCd_Validating
    '* 
    '* Content       : 
    '*　　       得意先CD TextBoxのValidatingイベント時処理
    '*             存在+休止チェックあり「得意先マスタに存在しているか」（必須入力はなし）
    '* 
    '* Argument      : ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtTokskCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd.Validating

        Dim nRtn As Integer

        ' Only typed changes are checked; codes filled from the dialog have Modified False and
        ' skip this.
        If txtTokskCd.Modified = False Then Return

        ' m_GenbaRec is cleared on every edited code, even when the same code is typed again.
        m_GenbaRec.Initialize()

        If txtTokskCd.Text <> "" Then

            ' Typed codes are looked up with SiyoOn; on success m_Toksk holds the customer.
            nRtn = GetTokskStruct(txtTokskCd.Text, MstDef.defFindSiyoKbn.SiyoOn)
            If nRtn = RTN_OK Then
                With m_Toksk
                    txtTokskCd.Text = .CD
                    txtTokskNm1.Text = .NM1.Trim()
                    txtTokskNm2.Text = .NM2.Trim()
                    Call SetSelectedIndex_CboTaxProcFl(CType(.TAX_PROC_FL, genmTaxProcFl))
                End With
                ' The tax flag in m_Target is updated only when the customer is found.
                m_Target.TAX_PROC_FL = CType(m_Toksk.TAX_PROC_FL, genmTaxProcFl)
            Else
                ' An unknown code empties the code and name boxes and resets the combo to
                ' SeiqSoto.
                txtTokskCd.Text = ""
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                Call SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
            End If
        Else
            txtTokskCd.Text = ""
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""
            Call SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
        End If

        ' Resetting Modified keeps the next Validating from looking up the same code again.
        txtTokskCd.Modified = False		'2014/03/06

    End Sub

    '************************************************************************************************
    '* Method name   : cboTaxProcFl_KeyDown
    '* 
    '* Content       : 
    '*　　       課税区分 ComboBoxのKeyDownイベント時処理
    '*             Point) 「Enter」キー押下 → INSERT実行
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs
    '* 
    '* Return value  : None
    '*
    '* Create        : 2011/01/26
    '* Update        : 
    '************************************************************************************************
    Private Sub cboTaxProcFl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboTaxProcFl.KeyDown

        ' While the list is dropped down, Enter is left to the dropdown for picking an item.
        If GetCustomControlIsDroppedDown(sender) Then
            Return
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                ' In Add_1, Enter moves the mode on; in other modes it only moves focus, backward
                ' when Shift is held.
                If m_Mode = MyMode.Add_1 Then
                    e.Handled = True
                    SubModeAdd_2()
                Else
                    e.Handled = True
                    Call Com09.SetFocusToNextControl(Me, CType(sender, Control), (Not e.Shift), CType(sender, Control).TabStop, True)
                End If
            Case Else
        End Select

    End Sub

    '************************************************************************************************
    '* Method name   : cboTaxProcFl_SelectedIndexChanged
    '* 
    '* Content       : 
    '*　　       課税区分 ComboBoxのSelectedIndexChangedイベント時処理
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.EventArgs 
    '* 
    '* Return value  : None
    '*
    '* Create        : 2011/12/26
    '* Update        : 
    '************************************************************************************************
    Private Sub cboTaxProcFl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTaxProcFl.SelectedIndexChanged

        ' 20120507 モード関係なくスイッチと項目クリアする Start
        '納品見積から修正等で内外税区分が変わった時の処理
        m_Target.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, genmTaxProcFl)

        ' m_Target.TAX_PROC_FL must be set from the item's Tag first, because Hyoji_ZeiSum
        ' switches on it before RefreshTotal is given -1.
        Call Hyoji_ZeiSum()
        Call RefreshTotal(-1)
        ' 20120507 モード関係なくスイッチと項目クリアする End

    End Sub

    '************************************************************************************************
    '* Method name   : Hyoji_ZeiSum
    '* 
    '* Content       : 
    '*　　       消費税の表示・非表示を制御、値クリア
    '* 
    '* Argument      : 
    '* 
    '* Return value  : None
    '*
    '* Create        : 2017/12/18
    '* Update        : 
    '************************************************************************************************
    Private Sub Hyoji_ZeiSum()
        ' 税額クリア
        txtZeiSum.Value = Decimal.Zero
        ' The tax total is zeroed and Modified cleared on every call, so a change of flag drops
        ' the old tax amount.
        txtZeiSum.Modified = False

        ' Only DenSoto shows the title and enables side button 0; the tax box is read-only in both
        ' branches.
        Select Case m_Target.TAX_PROC_FL
            Case genmTaxProcFl.DenSoto
                lblZeiSum_Title.Text = "外税計"
                lblZeiSum_Title.Visible = True
                txtZeiSum.ReadOnly = True
                txtZeiSum.SideButtons(0).Enabled = True

            Case Else
                lblZeiSum_Title.Text = ""
                lblZeiSum_Title.Visible = False
                txtZeiSum.ReadOnly = True
        End Select

        ' The tax box is shown exactly when its title is, so it is hidden for every flag but
        ' DenSoto.
        txtZeiSum.Visible = lblZeiSum_Title.Visible

    End Sub

    '************************************************************************************************
    '* Method name   : Hyoji_LabelSimeBi
    '* 
    '* Content       : 
    '*　　       得意先欄の締め日表示
    '* 
    '* Argument      : なし
    ' Return value   : なし
    '*
    '* Create        : 2019/06/14
    '* Update        : 
    '*               : 2019/07/30
    '************************************************************************************************
    Private Sub Hyoji_LabelSimeBi()
        '締日欄クリア
        If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
            ' The Tudo closing type shows no closing-day text.
            lblTokskSime.Text = ""
        Else
            ' A blank customer code also shows no closing-day text.
            If m_Toksk.CD.Trim() = "" Then
                lblTokskSime.Text = ""
            Else
                ' 99 is shown as the month-end text; any other value n shows as n followed by
                ' "日締め", e.g. 20 gives "20日締め".
                If m_Toksk.SIME_YMD1 = 99 Then
                    lblTokskSime.Text = "月末締め"
                Else
                    lblTokskSime.Text = m_Toksk.SIME_YMD1 & "日締め"
                End If
            End If
        End If
    End Sub

    '************************************************************************************************
    '* Method name   : txtDenYmd_Validated
    '* 
    '* Content       : 
    '*　　       伝票日付 Ctl_GcDateのValidatedイベント完了通知時処理
    '*             修正前と後の値が違う場合のみ処理
    '*             締め期を再編集する
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.EventArgs 
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtDenYmd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmd.Validated
        ' Validated runs after validation has passed; an unedited date skips the recalculation.
        If txtDenYmd.Modified = False Then Return

        ' The document, start and delivery date texts are passed together so ResetKjnDate can work
        ' on all three at once.
        ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True, True)

        ' EditorUpdateFromCell is called after the dates have been reset.
        EditorUpdateFromCell()
        ' Clearing Modified stops a later Validated from running the reset again without a new
        ' edit.
        txtDenYmd.Modified = False		'2014/03/06

    End Sub

    '************************************************************************************************
    '* Method name   : radMitState_Click
    '* 
    '* Content       : 
    '*　　       データ区分RadioButtonのClickイベント時処理
    '*             ・変更ボタンを使用可にする
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.EventArgs 
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/18
    '* Update        : 2016/01/19 ボタン変更可
    '************************************************************************************************
    Private Sub radMitState_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radMitState_Kari.Click, radMitState_Sit.Click, radMitState_Mit.Click
        Dim sMsg As String = ""
        Dim eMitState As genmMitState
        Dim sRadName As String

        Try

            ' The three radios share this handler and are told apart by the sender's Name.
            sRadName = CType(sender, Control).Name

            Select Case sRadName
                Case radMitState_Kari.Name
                    eMitState = genmMitState.KariMitumori
                Case radMitState_Sit.Name
                    eMitState = genmMitState.Sittyu
                ' Case Else covers radMitState_Mit and any other sender, mapping them to Mitumori.
                Case Else
                    eMitState = genmMitState.Mitumori
            End Select

            ' Clicking the state that is already set does nothing; only a change updates
            ' m_Target.MIT_STATE, calls SetSokudenCheck for the current mode and enables the
            ' update buttons.
            If m_Target.MIT_STATE <> eMitState Then
                m_Target.MIT_STATE = eMitState

                SetSokudenCheck(m_Mode)

                '（必要な）ボタン変更可
                Call ChangeKosinBtnStateToCanUse()

            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name.
            sMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() &
                   vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally

            ' The Finally block runs on every click, changed state or not; with m_IsSkip_MitState
            ' set, all three radios lose their tab stops and Tab skips them.
            If m_IsSkip_MitState Then
                'タブストップは全て無効にする
                radMitState_Kari.TabStop = False
                radMitState_Mit.TabStop = False
                radMitState_Sit.TabStop = False
            End If

            ' Only an exception fills sMsg, so the warning appears only then.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    '************************************************************************************************
    '* Method name   : GetSaikenInfo
    '* 
    '* Content       : 
    '*　　       得意先債権情報を算出
    '*             
    '* 
    '* Argument      : PI_ShowUtiwake  ＩＮ  ”内訳”を表示(Trueは表示)
    '* 
    '* Return value  : 0 - 成功
    '*               : PO_usrSaiken  OUT   債権情報を返す
    '* 
    '* Create        : 
    ' Update         :　2015/02/25
    '************************************************************************************************
    Private Function GetSaikenInfo(ByVal PI_ShowUtiwake As Boolean,
                                    Optional ByRef PO_usrSaiken As FK20.typFK20Saiken = Nothing) As Integer
        ' nRtn starts at -255, so an exception before FK20.CalcTokskSaiken returns leaves a non-OK
        ' result.
        Dim nRtn As Integer = -255
        Dim strErrMsg As String = ""
        Dim clsFK20URI As FRM_FK20_URI = Nothing
        Dim usrSaiken As FK20.typFK20Saiken							'債権情報

        usrSaiken = New FK20.typFK20Saiken

        Try
            '----------------------------------------------------------------------------
            ' 得意先金銭債務情報の作成［共通処理]
            '----------------------------------------------------------------------------
            ' 得意先金銭債務情報（出荷日時点）の算出に必要な最小限の情報
            With usrSaiken
                ' The conditions come from m_Toksk, so the customer must already be loaded before
                ' this is called.
                .Initialize_Joken()
                .SeqskCd = m_Toksk.SEQSK_CD                           '請求先コード
                .SeqskRm = m_Toksk.SEQSK_RM                           '請求先コード(略称)		'2013.07.03
                .SousaiSirskCd = m_Toksk.SOUSAI_SIRSK_CD	            '仕入先コード     		'2012.02.18
                ' Both exclusion data numbers are set to 0 before the calculation.
                .JogaiUriDataNo = 0                                 '除外売上データNO
                .JogaiNykDataNo = 0                                 '除外入金データNO

                .YSN_T_DAY = m_Toksk.YSN_T_DAY                         '前締予算日(売上計上)
                .YSN_T_GAK = m_Toksk.YSN_T_GAK                         '前締予算額(売上計上)
                .YSN_R_DAY = m_Toksk.YSN_R_DAY                         '当締予算日(売上計上)
                .YSN_R_GAK = m_Toksk.YSN_R_GAK                         '当締予算額(売上計上)

                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL                       ' 消費税小数点区分
            End With


            ' 債権計算
            '----------------------------------------------------------------------------
            nRtn = FK20.CalcTokskSaiken(
                            txtDenYmd.Text,
                            usrSaiken,
                            strErrMsg)

            ' The calculation is made as of txtDenYmd.Text; on failure its message gets a prefix
            ' and GoTo skips the dialog and the copy into PO_usrSaiken.
            If nRtn <> RTN_OK Then   '関数成功？
                strErrMsg = "得意先債権情報の失敗しました。" & vbCrLf & vbCrLf & strErrMsg
                GoTo GetSaikenInfo_END
            End If
            '----------------------------------------------------------------------------

            If PI_ShowUtiwake Then
                ' 得意先債権情報計算内訳画面
                clsFK20URI = New FRM_FK20_URI(usrSaiken)
                ' The breakdown dialog is modal; it is disposed and set to Nothing at once, so the
                ' Finally block does not dispose it again.
                clsFK20URI.ShowDialog(Me)
                clsFK20URI.Dispose()
                clsFK20URI = Nothing
            End If

            ' PO_usrSaiken is assigned only on this success path.
            PO_usrSaiken = usrSaiken.Clone

            nRtn = RTN_OK

' The failure jump and the success path both end here before leaving the Try.
GetSaikenInfo_END:

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' If an exception left the dialog alive, it is disposed here, and any error from
            ' Dispose is ignored.
            If clsFK20URI IsNot Nothing Then
                Try
                    clsFK20URI.Dispose()
                    clsFK20URI = Nothing
                Catch ex As Exception
                End Try
            End If

            ' Failure and exception messages are shown here, so callers only need to check the
            ' return code.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return nRtn

    End Function
    '===============================================================================

    '************************************************************************************************
    '* Method name   : txtTanCd_KeyDown
    '* 
    '* Content       : 
    '*　　       担当者CD TextBoxのKeyDownイベント時処理
    '*             「Space」や「F4」キー押下 → 担当者選択画面出す
    '*             「Enter」キー押下 → 入力チェックあり
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown

        ' Enter always moves focus, in every mode, with no lookup.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), (Not e.Shift), CType(sender, Control).TabStop, True)
                Return
            Case Keys.Space, Keys.F4
                ' Only Space and F4 go on to the search, and not when the box is read-only.
                If txtTanCd.ReadOnly = True Then Return
            Case Else
                Return
        End Select

        e.Handled = True
        ' A cancelled or failed search returns with nothing changed.
        If FK02_Search_Tanto(txtTanCd.Text, True, FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) <> RTN_OK Then Return

        ' The old text is compared with the chosen code before it is overwritten, so only a
        ' different staff code enables the update buttons.
        If txtTanCd.Text <> gusrFK02_Tanto.TAN_CD Then
            ChangeKosinBtnStateToCanUse()
        End If

        ' m_Tanto takes the chosen record, and the boxes are filled from it.
        m_Tanto = gusrFK02_Tanto
        With m_Tanto
            txtTanCd.Text = .TAN_CD
            txtTanCd.Modified = False							'2014/03/05
            lblTanRm.Text = .TAN_RM
            lblJigyouRm.Text = .JIGYOU_RM
        End With
        txtTanCd_Validating(txtTanCd, Nothing)

    End Sub

    '************************************************************************************************
    '* Method name   : txtTanCd_Validating
    '* 
    '* Content       : 
    '*　　       担当者CD TextBoxのValidatingイベント時処理
    '*             存在入力チェックあり（必須入力はなし）「担当者マスタに設定されているか」
    '*             フォーカスアウト時なので、0ｼﾞｬﾝは想定していない
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs 
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating

        ' Codes filled from the dialog have Modified False and are not looked up again.
        If txtTanCd.Modified = False Then Return

        If txtTanCd.Text <> "" Then
            ' A typed code is looked up with False and empty strings for the last two arguments,
            ' unlike the dialog call, which passes m_sKnskInitJigyouCd.
            If FK02_Search_Tanto(txtTanCd.Text, False, FK02Siyokbn.SiyoOn, "", "") = RTN_OK Then
                m_Tanto = gusrFK02_Tanto
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                End With
            Else
                ' An unknown code clears m_Tanto and both labels, so no earlier staff record stays
                ' behind.
                m_Tanto.Initialize()

                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""
            End If
        Else
            ' An emptied code clears the same way as an unknown one.
            m_Tanto.Initialize()

            txtTanCd.Text = ""
            lblTanRm.Text = ""
            lblJigyouRm.Text = ""
        End If

        txtTanCd.Modified = False		'2014/03/05

    End Sub

    '----------------------------------------------------------------------------------------------------------------------

    '************************************************************************************************
    '* Method name   : txtNounyuKigenCd_KeyDown
    '* 
    '* Content       : 
    '*　　       納入期限 TextBoxのKeyDownイベント時処理
    '*             「Space」や「F4」キー押下 → 期限選択画面出す
    '*             「Enter」キー押下 → 入力チェックあり
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtNounyuKigenCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNounyuKigenCd.KeyDown

        ' Enter only moves focus; Space and F4 open the search unless the box is read-only; other
        ' keys are left alone.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), (Not e.Shift), CType(sender, Control).TabStop, True)
                Return
            Case Keys.Space, Keys.F4
                If txtNounyuKigenCd.ReadOnly = True Then Return
            Case Else
                Return
        End Select

        e.Handled = True
        ' The result lands in gusrFK02_MitTekiyo, which all three coded-term handlers use, so it
        ' is read straight after the call.
        If FK02_Search_MitTekiyo(txtNounyuKigenCd.Text, True) <> RTN_OK Then Return

        ' Only a code that differs from the box's current text enables the update buttons.
        If txtNounyuKigenCd.Text <> gusrFK02_MitTekiyo.BNR_CD Then
            ChangeKosinBtnStateToCanUse()
        End If

        With gusrFK02_MitTekiyo
            txtNounyuKigenCd.Text = .BNR_CD
            txtNounyuKigenCd.Modified = False		'2014/03/05
            txtNounyuKigenNm.Text = .BNR_NM
        End With

    End Sub

    '************************************************************************************************
    '* Method name   : txtNounyuKigenCd_Validating
    '* 
    '* Content       : 
    '*　　       納入期限 TextBoxのValidatingイベント時処理
    '*             存在チェックあり（必須入力はなし）「マスタにあるか」
    '*             フォーカスアウト時なので、0ｼﾞｬﾝは想定していない
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs 
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtNounyuKigenCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNounyuKigenCd.Validating

        ' Only typed changes are looked up.
        If txtNounyuKigenCd.Modified = False Then Return

        ' An empty code is left as it is; the name box is not cleared in that case.
        If txtNounyuKigenCd.Text <> "" Then
            If FK02_Search_MitTekiyo(txtNounyuKigenCd.Text, False) = RTN_OK Then
                With gusrFK02_MitTekiyo
                    txtNounyuKigenCd.Text = .BNR_CD
                    txtNounyuKigenNm.Text = .BNR_NM
                End With
            Else
                ' An unknown code clears both the code and its name.
                txtNounyuKigenCd.Text = ""
                txtNounyuKigenNm.Text = ""
            End If
        End If

        ' Clearing Modified keeps a later Validating from repeating the lookup.
        txtNounyuKigenCd.Modified = False		'2014/03/05

    End Sub

    '----------------------------------------------------------------------------------------------------------------------

    '************************************************************************************************
    '* Method name   : txtTorihikiCd_KeyDown
    '* 
    '* Content       : 
    '*　　       取引条件 TextBoxのKeyDownイベント時処理
    '*             「Space」や「F4」キー押下 → 条件選択画面出す
    '*             「Enter」キー押下 → 入力チェックあり
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtTorihikiCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTorihikiCd.KeyDown

        ' Same key rules as the delivery deadline box: Enter moves focus, Space and F4 search,
        ' other keys return.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), (Not e.Shift), CType(sender, Control).TabStop, True)
                Return
            Case Keys.Space, Keys.F4
                If txtTorihikiCd.ReadOnly = True Then Return
            Case Else
                Return
        End Select

        e.Handled = True
        ' Uses the same FK02_Search_MitTekiyo call and shared gusrFK02_MitTekiyo result as the
        ' other coded-term boxes.
        If FK02_Search_MitTekiyo(txtTorihikiCd.Text, True) <> RTN_OK Then Return

        ' The update buttons are enabled only when the chosen code differs from the current text.
        If txtTorihikiCd.Text <> gusrFK02_MitTekiyo.BNR_CD Then
            ChangeKosinBtnStateToCanUse()
        End If

        With gusrFK02_MitTekiyo
            txtTorihikiCd.Text = .BNR_CD
            txtTorihikiCd.Modified = False							'2014/03/05
            txtTorihikiNm.Text = .BNR_NM
        End With

    End Sub

    '************************************************************************************************
    '* Method name   : txtTorihikiCd_Validating
    '* 
    '* Content       : 
    '*　　       取引条件 TextBoxのValidatingイベント時処理
    '*             存在入力チェックあり（必須入力はなし）「マスタに存在しているか」
    '*             フォーカスアウト時なので、0ｼﾞｬﾝは想定していない
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs 
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtTorihikiCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTorihikiCd.Validating

        If txtTorihikiCd.Modified = False Then Return

        ' An empty code is left unchanged; only a non-empty code is looked up.
        If txtTorihikiCd.Text <> "" Then
            If FK02_Search_MitTekiyo(txtTorihikiCd.Text, False) = RTN_OK Then
                With gusrFK02_MitTekiyo
                    txtTorihikiCd.Text = .BNR_CD
                    txtTorihikiNm.Text = .BNR_NM
                End With
            Else
                ' An unknown code clears the code and name boxes.
                txtTorihikiCd.Text = ""
                txtTorihikiNm.Text = ""
            End If
        End If
        ' Modified is reset on every path that gets past the first check.
        txtTorihikiCd.Modified = False							'2014/03/05

    End Sub

    '----------------------------------------------------------------------------------------------------------------------

    '************************************************************************************************
    '* Method name   : txtYukoKigenCd_KeyDown
    '* 
    '* Content       : 
    '*　　       有効期限 TextBoxのKeyDownイベント時処理
    '*             「Space」や「F4」キー押下 → 期限選択画面出す
    '*             「Enter」キー押下 → 入力チェックあり
    '* 
    '* Argument      : ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs
    '* 
    '* Return value  : None
    '*
    '* Create        : 2010/11/09
    '* Update        : 
    '************************************************************************************************
    Private Sub txtYukoKigenCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtYukoKigenCd.KeyDown

        ' Same key rules as the other coded-term boxes; only Space and F4 on an editable box open
        ' the search.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), (Not e.Shift), CType(sender, Control).TabStop, True)
                Return
            Case Keys.Space, Keys.F4
                If txtYukoKigenCd.ReadOnly = True Then Return
            Case Else
                Return
        End Select

        e.Handled = True
        ' The shared search result is read at once; a non-OK result leaves both boxes unchanged.
        If FK02_Search_MitTekiyo(txtYukoKigenCd.Text, True) <> RTN_OK Then Return

        ' Only a different code enables the update buttons.
        If txtYukoKigenCd.Text <> gusrFK02_MitTekiyo.BNR_CD Then
            ChangeKosinBtnStateToCanUse()
        End If

        ' Modified is cleared with the fill, so a later Validating does not look up the chosen
        ' code again.
        With gusrFK02_MitTekiyo
            txtYukoKigenCd.Text = .BNR_CD
            txtYukoKigenCd.Modified = False		'2014/03/05
            txtYukoKigenNm.Text = .BNR_NM
        End With

    End Sub

End Class
