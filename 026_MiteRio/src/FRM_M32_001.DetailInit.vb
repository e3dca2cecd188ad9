' Runs the detail panel of the customer registration screen. KobetuInitContorl resets the panel
' for a new entry: InitContainer blanks every editor, then per-field defaults and values from a
' freshly initialized CLS_M32_Toksk.gtypToksk record are applied on top. txtCd_Validated decides
' the mode: it checks for a case-only duplicate, loads the code through m_clsToksk.GetOneToksk,
' and then either opens the empty panel in add mode or copies m_clsToksk.myData into the controls
' in edit mode. Both paths call InitKobetuModified once the fields hold their values and then call
' SubChangeMode. Enter-key handlers move focus on or open the lookup, and each Try block reports
' errors in a message box titled 得意先登録.
Imports FK_Common.FK01
Imports FK_Common.FK04
Imports FKCommon
Imports FKCommon.Util
Imports VBReport10

Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

#Region "変数"
#End Region


#Region "クラス初期化"
    ''' <summary>
    ''' 個別画面初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub KobetuInitContorl()
        ' Collects an error text, and the Finally block shows a message box only when it is
        ' non-empty.
        Dim WW_ErrMsg As String = ""

        ' Source of record-level defaults, read only after Initialize(True) runs further down.
        Dim wToksk As New CLS_M32_Toksk.gtypToksk

        Try
            '初期表示は追加
            Me.lblMode.Text = "新規"
            ' The mode label and the body panel stay hidden until txtCd_Validated accepts a code
            ' and makes them visible.
            Me.lblMode.BackColor = gcolorModeNew
            lblMode.Visible = False
            pnlKobetuBody.Visible = False

            ' The generic reset must run before the field-specific defaults below, because it sets
            ' every combo to its first item and every number to 0, which would otherwise overwrite
            ' those defaults.
            Call Me.InitContainer(DirectCast(Me.pnlKobetuBody, Control))
            ' txtCd_Validated makes the code box read-only and removes it from the tab order once
            ' a code is accepted, so these lines let a new code be typed again.
            Me.txtCd.Text = ""
            Me.txtCd.ReadOnly = False
            Me.txtCd.TabStop = True
            ' Picks "御中" in the honorific combo as the starting choice.
            FK04_GetComboSelectIndex(Me.cboKeisyoNm, "御中", True, 0, 1)
            Me.cboSiyoKbn.SelectedIndex = MstDef.GetValListIdx(m_listSiyoKbn, CStr(genmSiyoKbn.SiyoOn))

            ' Setting False and then True guarantees a real change to True, so any CheckedChanged
            ' handler on this box runs even if it was already checked.
            Me.chkOyaFl.Checked = False
            Me.chkOyaFl.Checked = True

            Me.lblSeqskRm.Text = ""

            '入金グループ区分
            Me.cboNyukinGrpKbn.Items.Clear()
            ' The list is cleared before being refilled, so repeated initialization does not
            ' duplicate items. The Text and index reset that follows leaves no group preselected.
            FK04_SetCombo_NyukinGrp(True, WW_ErrMsg, cboNyukinGrpKbn)
            Me.cboNyukinGrpKbn.Text = ""
            Me.cboNyukinGrpKbn.SelectedIndex = -1

            ' These are lookup code boxes whose Enter handler opens the lookup only when empty, so
            ' the "0000" default lets Enter move straight on.
            Me.txtKaisyuCd1.Text = "0000"
            Me.txtKaisyuCdTudo.Text = "0000"
            Me.txtChuketKaisyuCd.Text = "0000"
            Me.txtHonketKaisyuCd.Text = "0000"
            Me.cboSiyoKbn.SelectedIndex = MstDef.GetValListIdx(m_listSiyoKbn, CStr(genmSiyoKbn.SiyoOn))

            '事業初期化
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' Only when the setting selects the login office; otherwise the combo keeps the
                ' selection it already has.
                FK04_GetComboSelectIndex(Me.cboJigyou, gstrInpJigyou, True, 0, 0)
            End If

            '担当者区分
            Me.lblTanRm.Text = ""

            '請求締区分
            Me.radSimeTuki.Checked = True
            ' The handler is called directly because setting Checked to True raises no event when
            ' the radio is already checked, and the dependent state must still be applied.
            radSimeTuki_CheckedChanged(Me.radSimeTuki, Nothing)

            '請求書出力区分
            Me.cboSekPrnFl.SelectedIndex = MstDef.GetValListIdx(m_listSekPrnFl, CStr(genmSekPrnFl.Normal))

            '消費税処理区分
            Me.cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(m_listTaxProcFl, CStr(genmTaxProcFl.SeiqSoto))

            '消費税現場別
            Me.chkTaxGenbaBetu.Checked = False

            'BtoP口座をクリア
            lblKozaNm.Text = ""

            ' Display-only name labels are not touched by InitContainer, which resets only the
            ' editor types, so each one is cleared explicitly.
            lblSousaiSirskRm.Text = ""

            '得意先種別
            Me.cboTokskSyubetu.SelectedIndex = MstDef.GetValListIdx(m_listTokskSyubetu, CStr(genmTokskSyubetu.Normal))

            '請求書保証シーケンス
            Me.cboHosyoSeq.SelectedIndex = MstDef.GetValListIdx(m_listHosyoSeqFl, CStr(gunyHOSYO_SEQ_KBN_INI))

            '単価種類
            Me.cboTkaSyurui.SelectedIndex = MstDef.GetValListIdx(m_listTkaSyurui, CStr(genmTokskTkaSyurui.HyojunUri))
            ' The rate boxes start at 100 rather than the 0 that a container reset would leave.
            Me.txtTkaKakeRate.Value = 100

            '単価種類_ﾃﾞﾌｫﾙﾄ単価レンタル用
            Me.cboTkaSyuruiRent.SelectedIndex = MstDef.GetValListIdx(m_listTkaSyuruiRent, CStr(genmTokskTkaSyurui.HyojunUri))
            Me.txtTkaKakeRateRent.Value = 100

            '単価種類_ﾃﾞﾌｫﾙﾄ単価基本料用
            Me.cboTkaSyuruiKihon.SelectedIndex = MstDef.GetValListIdx(m_listTkaSyuruiKihon, CStr(genmTokskTkaSyurui.HyojunUri))
            Me.txtTkaKakeRateKihon.Value = 100

            '荷主情報
            '荷主Ｐ
            Me.cboNhnPrnFl.SelectedIndex = MstDef.GetValListIdx(m_listNhnPrnFl, CStr(genmNhnPrnFl.Normal))
            '明細行連番
            Me.cboNhnSeqPrnFl.SelectedIndex = MstDef.GetValListIdx(m_listNhnSeqPrnFl, CStr(genmNhnSeqPrnFl.Normal))
            '引取
            Me.cboHikitoriPrnFl.SelectedIndex = MstDef.GetValListIdx(m_listHikitoriPrnFl, CStr(genmHikitoriPrnFl.Normal))
            '検収書
            Me.cboKensyuPrnFl.SelectedIndex = MstDef.GetValListIdx(m_listKensyuPrnFl, CStr(genmKensyuPrnFl.Normal))

            '得意先分類
            Me.lblTokskBnrNm.Text = ""

            'Storageの得意先情報
            Me.lblSeiqSim.Text = ""           '請求締名称(技術上使っていない。表示用のみ)
            ' Status and update-history labels are blanked for a new record; the counter starts as
            ' "0回".
            Me.lblSeiqKakutei.Text = ""       '請求確定
            Me.lblMntYmd.Text = ""            '最終更新日時
            Me.lblInpman.Text = ""            '最終更新者
            Me.lblCnter.Text = "0" & "回"    '更新回数

            '自動引き落とし利用
            Me.chkJidoHikiYouhi.Checked = False
            ' Same pattern as the billing-cycle radio: set the radio, then run its handler
            ' directly so the dependent state is applied even without an event.
            Me.radJidoHikiKozaFl_Toksk.Checked = True
            radSiyoOn_CheckedChanged(Me.radJidoHikiKozaFl_Toksk, Nothing)
            Me.radJidoKozaSyu_Futu.Checked = True


            '依頼人名の非表示
            If gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                ' With the option value 0, the requester name and the transfer panel are hidden;
                ' nothing in this code shows them again.
                Me.lblTitle_IraininNm.Visible = False
                Me.txtIraininNm.Visible = False
                Me.pnlFurikae.Visible = False
            End If

            ' Values from the initialized record override some list defaults set above. For
            ' example, the tax processing combo is set first from the list and then again from
            ' wToksk.TAX_PROC_FL.
            wToksk.Initialize(True)
            cboKeisyoNm.Text = wToksk.KEISYO_NM
            Call FK04_GetComboSelectIndex(cboTaxProcFl, wToksk.TAX_PROC_FL, True, 0, 0)

            'チェックボックスの初期設定
            chkTaxGenbaBetu.Checked = (wToksk.TAX_GENBA_BETU = genmTaxGenbaBetu.chkOn)
            ' The per-site tax box can be used only when the selected tax processing item has Tag
            ' 0. This needs an item to be selected, because SelectedItem.Tag is read directly.
            chkTaxGenbaBetu.Enabled = (CInt(cboTaxProcFl.SelectedItem.Tag) = 0)

            Call FK04_GetComboSelectIndex(cboTaxHsuFl, wToksk.TAX_HSU_FL, True, 0, 0)
            Call FK04_GetComboSelectIndex(cboKngHsuFl, wToksk.KNG_HSU_FL, True, 0, 0)

            '初期状態にする 
            InitKobetuModified()

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the current method, so the message gets the exception
            ' text plus this method's class and name.
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If WW_ErrMsg <> "" Then
                ' Runs from Finally, so it covers both a caught exception and any error text left
                ' in WW_ErrMsg.
                MessageBox.Show(WW_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' コンテナの初期化
    ''' </summary>
    ''' <param name="PI_Container">対象のコンテナオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub InitContainer(ByRef PI_Container As Control)
        ' Errors are reported per call, so a failure inside a nested container is shown by that
        ' recursive call, and the outer loop carries on with the next control.
        Dim WW_ErrMsg As String = ""
        Dim WW_Control As Control

        Try
            ' Only direct children are visited here; nested Panels and GroupBoxes are reached by
            ' recursion, while other containers and non-editor controls are left as they are.
            For Each WW_Control In PI_Container.Controls
                ' Select Case True runs only the first Case whose type test is true.
                Select Case True
                    Case TypeOf WW_Control Is GrapeCity.Win.Editors.GcTextBox
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcTextBox).Text = ""
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcTextBox).TabStop = True

                    Case TypeOf WW_Control Is GrapeCity.Win.Editors.GcNumber
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcNumber).Value = 0
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcNumber).ReadOnly = False
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcNumber).TabStop = True

                    Case TypeOf WW_Control Is GrapeCity.Win.Editors.GcDateTime
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcDateTime).Text = ""
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcDateTime).ReadOnly = False
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcDateTime).TabStop = True

                    Case TypeOf WW_Control Is GrapeCity.Win.Editors.GcComboBox
                        ' A combo with items is set to its first entry; an empty combo is set to
                        ' -1, since index 0 would not exist.
                        If DirectCast(WW_Control, GrapeCity.Win.Editors.GcComboBox).Items.Count > 0 Then
                            DirectCast(WW_Control, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
                        Else
                            DirectCast(WW_Control, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = -1
                        End If
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcComboBox).ReadOnly = False
                        DirectCast(WW_Control, GrapeCity.Win.Editors.GcComboBox).TabStop = True

                    Case TypeOf WW_Control Is Panel, TypeOf WW_Control Is GroupBox
                        ' Recursion gives each nested Panel or GroupBox the same reset, however
                        ' deep it sits.
                        Call InitContainer(WW_Control)
                End Select
            Next WW_Control
        Catch ex As Exception
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region


#Region "イベントプロシージャ"

    '10個別＿回収サイトを入力後、Enterで詳細1へ移る。
    '   F4でサブ呼出し表示
    Private Sub txtEigTntCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEigTntCd.KeyDown,
                                                                                            txtSeqskCd.KeyDown
        ' On Enter, a box with text moves focus forward with wrap-around. An empty box instead
        ' opens its lookup by passing a synthetic F4 key event. Both handled boxes must be
        ' Ctl_GcCdBox for the cast to work.
        If e.KeyCode = Keys.Enter Then
            If DirectCast(sender, Control).Text <> "" Then
                Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            Else
                DirectCast(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Collection-code boxes use the same rule: an empty box opens the lookup, and a filled one
    ''' moves on.
    ''' </summary>
    Private Sub txtKaisyuCd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtKaisyuCd1.KeyDown,
                                                                                            txtKaisyuCdTudo.KeyDown,
                                                                                            txtChuketKaisyuCd.KeyDown,
                                                                                            txtHonketKaisyuCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If DirectCast(sender, Control).Text = "" Then
                DirectCast(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            End If
        End If
    End Sub

    Private Sub txtCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCd.KeyDown
        ' The code box follows the same rule as the other code boxes: move on when filled, open
        ' the lookup when empty.
        If e.KeyCode = Keys.Enter Then
            If txtCd.Text <> "" Then
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads or opens the record for the entered code. Every path leaves through Finally, which
    ''' shows any error and re-enables the form.
    ''' </summary>
    Private Sub txtCd_Validated(sender As Object, e As System.EventArgs) Handles txtCd.Validated
        Dim WW_ErrMsg As String = ""

        Try
            ' An empty code does nothing, so tabbing through a blank code box loads nothing.
            If txtCd.Text <> "" Then
                ' A read-only code box means a record is already open, so focus just moves to the
                ' name and nothing is reloaded.
                If txtCd.ReadOnly Then
                    Me.ActiveControl = Me.txtNm1
                    Exit Sub
                End If

                ' The form is locked with a wait cursor during the lookup. Exit Sub inside Try
                ' still runs Finally, which always restores both.
                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor

                If txtCd.ReadOnly Then
                    Exit Sub
                End If

                '大文字小文字統一
                Dim WW_RetVal As Integer = m_clsToksk.CheckCd_Lower(txtCd.Text, WW_ErrMsg)
                If WW_RetVal < 0 Then
                    If WW_RetVal = -100 Then
                        MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtCd.Text = ""
                        Me.ActiveControl = Me.txtCd
                    End If
                    Exit Sub
                End If

                ' Searches every usage class, so records marked as not in use are also found and
                ' opened. The loaded record becomes m_clsToksk.myData.
                WW_RetVal = m_clsToksk.GetOneToksk(txtCd.Text, WW_ErrMsg, MstDef.defFindSiyoKbn.All)
                If WW_RetVal < 0 Then
                    Exit Sub
                End If

                ' A return of 15 leads to the add path; any other non-negative result is treated
                ' as an existing record.
                If WW_RetVal = 15 Then
                    ' Add mode needs the add permission; without it the code is cleared and focus
                    ' returns to the code box.
                    If m_kengenAdd = True Then
                        lblMode.Visible = True
                        txtCd.ReadOnly = True
                        txtCd.TabStop = False
                        pnlKobetuBody.Enabled = True
                        Me.Enabled = True
                        Me.Cursor = Cursors.Default
                        pnlKobetuBody.Visible = True

                        Me.ActiveControl = Me.txtNm1
                        ' For a new customer, the billing-destination code starts as the
                        ' customer's own code.
                        txtSeqskCd.Text = txtCd.Text

                        Call SubChangeMode(MyMode.KobetuAdd)
                    Else
                        MessageBox.Show("追加権限がないので新しい得意先は登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtCd.Text = ""
                        Me.ActiveControl = Me.txtCd
                    End If

                Else
                    'OpeLog用
                    Call FK01_WriteOpeLog("個別表示", "得意先コード: " & txtCd.Text)

                    '======================================================================
                    'MessageBoxでの権限チェック追加
                    '======================================================================

                    '表示権限なし時
                    If m_kengenHyj = False Then
                        ' Without view permission, the code is cleared and the method exits before
                        ' any data reaches the panel.
                        MessageBox.Show("権限が無いので表示できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtCd.Text = ""
                        Me.ActiveControl = Me.txtCd
                        Exit Sub

                    End If

                    '変更権限なし時
                    If m_kengenEdt = False Then
                        ' Without edit permission the record is still shown; the user is only
                        ' warned that changes cannot be saved.
                        MessageBox.Show("修正権限がないので修正後の登録はできません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                    pnlKobetuBody.Visible = True

                    lblMode.Text = "修正"
                    lblMode.BackColor = gcolorModeEdt
                    lblMode.Visible = True

                    ' Reads the record loaded by the GetOneToksk call above.
                    Dim wData As CLS_M32_Toksk.gtypToksk = m_clsToksk.myData
                    txtCd.ReadOnly = True
                    txtCd.TabStop = False

                    ' Text fields are trimmed before display, whereas the collection codes and
                    ' YAYOI_HJO are assigned as stored.
                    Me.txtNm1.Text = Trim(wData.NM1)
                    Me.txtNm2.Text = Trim(wData.NM2)
                    Me.txtKeisyoNm.Text = Trim(wData.KEISYO_NM)
                    Me.cboKeisyoNm.Text = Trim(wData.KEISYO_NM)
                    Me.txtRm.Text = Trim(wData.RM)
                    Me.txtPostNo.Text = Trim(wData.POST_NO)
                    Me.txtAdr1.Text = Trim(wData.ADR1)
                    Me.txtAdr2.Text = Trim(wData.ADR2)
                    Me.txtTelno.Text = Trim(wData.TELNO)
                    Me.txtFaxno.Text = Trim(wData.FAXNO)
                    Me.txtMail.Text = Trim(wData.MAIL)
                    Me.txtUrl.Text = Trim(wData.URL)
                    Me.txtKm.Text = Trim(wData.KM)
                    Me.txtBikou.Text = Trim(wData.BIKOU)
                    Me.txtBikou2.Text = Trim(wData.BIKOU2)
                    Me.txtBikou3.Text = Trim(wData.BIKOU3)
                    Me.txtGotantou.Text = Trim(wData.GOTANTOU)
                    Call FK04_GetComboSelectIndex(Me.cboSiyoKbn, wData.SIYO_KBN, True, 0, 0)
                    Me.txtEigTntCd.Text = Trim(wData.EIG_TNT_CD)
                    Me.lblTanRm.Text = Trim(wData.EIG_TNT_RM)

                    Call FK04_GetComboSelectIndex(Me.cboJigyou, wData.JIGYOU_CD, True, 0, 0)

                    ' Only the Oya value checks the parent box; any other value unchecks it.
                    If wData.OYA_FL = genmOyaFl.Oya Then
                        chkOyaFl.Checked = True
                    Else
                        chkOyaFl.Checked = False
                    End If

                    Me.txtSeqskCd.Text = Trim(wData.SEQSK_CD)
                    Me.lblSeqskRm.Text = Trim(wData.SEQSK_RM)

                    ' The payment group is set through Text rather than by index.
                    Me.cboNyukinGrpKbn.Text = Trim(wData.NYUKIN_GRP_KBN)

                    ' Any SIME_TYPE other than Tuki selects the other billing-cycle radio.
                    If wData.SIME_TYPE = genmSimeType.Tuki Then
                        Me.radSimeTuki.Checked = True
                    Else
                        Me.radSimeTudo.Checked = True
                    End If

                    Me.txtKaisyuCd1.Text = wData.KAISYU_CD1
                    ' m_Rm carries the display name that goes with each code box's code.
                    Me.txtKaisyuCd1.m_Rm = wData.KAISYU_NM1
                    Me.txtKaisyuCdTudo.Text = wData.KAISYU_CD_TUDO
                    Me.txtKaisyuCdTudo.m_Rm = wData.KAISYU_NM_TUDO
                    Me.txtChuketKaisyuCd.Text = wData.CHUKET_KAISYU_CD
                    Me.txtChuketKaisyuCd.m_Rm = wData.CHUKET_KAISYU_NM
                    Me.txtHonketKaisyuCd.Text = wData.HONKET_KAISYU_CD
                    Me.txtHonketKaisyuCd.m_Rm = wData.HONKET_KAISYU_NM

                    Call FK04_GetComboSelectIndex(Me.cboSimeYmd1, CStr(wData.SIME_YMD1), True, 0, 1)
                    ' The four-character date fields are split into two combos. For example,
                    ' "0315" gives Left "03" to the M combo and Right "15" to the D combo.
                    Call FK04_GetComboSelectIndex(Me.cboChuketM, Strings.Left(wData.CHUKET_MD, 2), True, 0, 1)
                    Call FK04_GetComboSelectIndex(Me.cboChuketD, Strings.Right(wData.CHUKET_MD, 2), True, 0, 1)
                    Call FK04_GetComboSelectIndex(Me.cboHonketM, Strings.Left(wData.HONKET_MD, 2), True, 0, 1)
                    Call FK04_GetComboSelectIndex(Me.cboHonketD, Strings.Right(wData.HONKET_MD, 2), True, 0, 1)

                    Call FK04_GetComboSelectIndex(Me.cboSekPrnFl, wData.SEK_PRN_FL, True, 0, 0)
                    Call FK04_GetComboSelectIndex(Me.cboKngHsuFl, wData.KNG_HSU_FL, True, 0, 0)
                    Call FK04_GetComboSelectIndex(Me.cboTaxProcFl, wData.TAX_PROC_FL, True, 0, 0)

                    'チェックボックスの初期設定
                    chkTaxGenbaBetu.Checked = (wData.TAX_GENBA_BETU = genmTaxGenbaBetu.chkOn)
                    ' Must follow the cboTaxProcFl assignment above, so the Enabled state reflects
                    ' the loaded tax processing type.
                    chkTaxGenbaBetu.Enabled = (CInt(cboTaxProcFl.SelectedItem.Tag) = 0)

                    Call FK04_GetComboSelectIndex(Me.cboTaxHsuFl, wData.TAX_HSU_FL, True, 0, 0)
                    Call FK04_GetComboSelectIndex(Me.cboGenkakeFl, wData.GENKAKE_FL, True, 0, 0)
                    Call FK04_GetComboSelectIndex(Me.cboTokskSyubetu, wData.TOKSK_SYUBETU, True, 0, 0)
                    Call FK04_GetComboSelectIndex(Me.cboTesuuryoFl, wData.TESUURYO_FL, True, 0, 0)

                    Me.txtTegataSite.Value = wData.TEGATA_SITE
                    Me.txtKozaCd.Text = Trim(wData.KOZA_CD)
                    lblKozaNm.Text = Trim(wData.KOZA_NM)
                    Me.txtSousaiSirskCd.Text = Trim(wData.SOUSAI_SIRSK_CD)
                    lblSousaiSirskRm.Text = Trim(wData.SOUSAI_SIRSK_RM)

                    Me.txtIraininNm.Text = Trim(wData.IRAININ_NM)

                    ' Only the stored value 1 checks the box.
                    chkJidoHikiYouhi.Checked = (wData.JIDO_HIKI_YOUHI = 1)

                    ' A stored 0 selects the account-code radio, and any other value selects the
                    ' customer radio. Unlike initialization, no handler is called here.
                    If wData.JIDO_HIKI_KOZA_FL = 0 Then
                        Me.radJidoHikiKozaFl_KozaCd.Checked = True
                    Else
                        Me.radJidoHikiKozaFl_Toksk.Checked = True
                    End If

                    Me.txtJidoBankCd.Text = Trim(wData.JIDO_BANK_CD)
                    Me.txtJidoBankNm.Text = Trim(wData.JIDO_BANK_NM)
                    Me.txtJidoSitenCd.Text = Trim(wData.JIDO_SITEN_CD)
                    Me.txtJidoSitenNm.Text = Trim(wData.JIDO_SITEN_NM)
                    ' Any account type other than Futu selects the other account-type radio.
                    If wData.JIDO_KOZA_SYU = FKDef.genmKozaSyu.Futu Then
                        Me.radJidoKozaSyu_Futu.Checked = True
                    Else
                        Me.radJidoKozaSyu_Toza.Checked = True
                    End If
                    Me.txtJidoKozaNo.Text = Trim(wData.JIDO_KOZA_NO)
                    Me.txtJidoMeigi.Text = Trim(wData.JIDO_MEIGI)

                    Me.txtYayoiHjo.Text = wData.YAYOI_HJO

                    Me.txtBugyoTorisk.Text = Trim(wData.BUGYO_TORISK)
                    Me.txtDaijinHjo.Text = Trim(wData.DAIJIN_HJO)

                    Me.txtYsn_t_day.Text = Trim(wData.YSN_T_DAY)
                    Me.txtYsn_t_gak.Value = wData.YSN_T_GAK
                    Me.txtYsn_r_day.Text = Trim(wData.YSN_R_DAY)
                    Me.txtYsn_r_gak.Value = wData.YSN_R_GAK

                    Call FK04_GetComboSelectIndex(Me.cboHosyoSeq, wData.HOSYO_SEIQ_FL, True, 0, 0)
                    Me.txtHosyoNissu.Value = wData.HOSYO_NISSU
                    Call FK04_GetComboSelectIndex(Me.cboTkaSyurui, wData.TKA_SYURUI, True, 0, 0)
                    Me.txtTkaKakeRate.Value = wData.TKA_KAKE_RATE
                    Call FK04_GetComboSelectIndex(Me.cboTkaSyuruiRent, wData.TKA_SYURUI_RENT, True, 0, 0)
                    Me.txtTkaKakeRateRent.Value = wData.TKA_KAKE_RATE_RENT
                    Call FK04_GetComboSelectIndex(Me.cboTkaSyuruiKihon, wData.TKA_SYURUI_KIHON, True, 0, 0)
                    Me.txtTkaKakeRateKihon.Value = wData.TKA_KAKE_RATE_KIHON

                    '荷主情報
                    '荷主Ｐ
                    Call FK04_GetComboSelectIndex(Me.cboNhnPrnFl, wData.NHN_PRN_FL, True, 0, 0)
                    '明細行連番
                    Call FK04_GetComboSelectIndex(Me.cboNhnSeqPrnFl, wData.NHNSEQ_PRN_FL, True, 0, 0)
                    '引取
                    Call FK04_GetComboSelectIndex(Me.cboHikitoriPrnFl, wData.HIKITORI_PRN_FL, True, 0, 0)
                    '検収書
                    Call FK04_GetComboSelectIndex(Me.cboKensyuPrnFl, wData.KENSYU_PRN_FL, True, 0, 0)

                    '得意先分類
                    Me.txtTokskBnrCd.Text = Trim(wData.TOKSK_BNR_CD)
                    Me.lblTokskBnrNm.Text = Trim(wData.TOKSK_BNR_NM)

                    '得意先区分
                    Me.txtTokskKbn1.Text = Trim(wData.TOKSK_KBN1)
                    Me.txtTokskKbn2.Text = Trim(wData.TOKSK_KBN2)
                    Me.txtTokskKbn3.Text = Trim(wData.TOKSK_KBN3)
                    Me.txtTokskKbn4.Text = Trim(wData.TOKSK_KBN4)
                    Me.txtTokskKbn5.Text = Trim(wData.TOKSK_KBN5)

                    '請求締状態・更新情報
                    Me.lblSeiqSim.Text = CreateSeiqSimString(wData.SEIQ_SIM_YMD, wData.SEIQ_FL)
                    Me.lblSeiqKakutei.Text = CreateSeiqKakuteiString(wData.SEIQ_KAKUTEI_YMD)
                    Me.lblMntYmd.Text = wData.MNT_YMD
                    Me.lblInpman.Text = wData.INPMAN
                    ' The counter is shown with a suffix, for example 3 becomes "3回".
                    Me.lblCnter.Text = wData.CNTER & "回"

                    wData = Nothing


                    '初期状態にする
                    Call InitKobetuModified()

                    ' InitKobetuModified has just run with every field filled, so the loaded
                    ' values become the unmodified baseline.
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    pnlKobetuBody.Visible = True

                    Me.ActiveControl = Me.txtNm1

                    ' The edit mode is set last, after the fields and the baseline are in place.
                    Call SubChangeMode(MyMode.KobetuEdit)

                End If
            End If

        Catch ex As Exception
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Always restores the form and cursor, whether the method finished, exited early or
            ' failed.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A blank short name is filled from the first name line. In add mode the field after it is
    ''' overwritten from the name line on every validation.
    ''' </summary>
    Private Sub txtKobetuNm1_Validated(sender As Object, e As System.EventArgs) Handles txtNm1.Validated
        If Trim(Me.txtRm.Text) = "" Then
            Me.txtRm.Text = Me.txtNm1.Text
        End If

        If m_mode = MyMode.KobetuAdd Then
            Me.txtYayoiHjo.Text = Me.txtNm1.Text
        End If
    End Sub


    ''' <summary>
    ''' Moving focus off txtCd raises its Validated event, so a code picked from the lookup is
    ''' loaded just as a typed one would be.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtCd.SansyoSelected
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub


#End Region

End Class
