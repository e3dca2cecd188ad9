' Loads an existing estimate slip for editing or deletion, fills the header from it, looks up its
' customer and site master records, and drops screen permissions to view-only when the slip fails
' a date-range, numbering-range, office or usage check. ErrCheck_Edit_1 drives this: it reads the
' slip into m_MitOld, works on a clone in m_MitNew, copies shared fields into m_Target, then calls
' ResetKjnDate to record the base dates. ResetKjnDate keeps the tax, cost and stock base dates in
' m_KjnDate and compares them with m_PreVal. When they change it can rework every spreadsheet
' record through SpdResetNissuAndZeirit_AllLine and then refresh the totals. SetSokudenCheck,
' SetRadMitState and SetNumericLabelText set the check box, the radio buttons and the numeric
' labels from the current mode, state and values.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------
    '[Ver4.1.0]リレー区分　2019/09/20　追加ここから
    '[Ver4.1.0]リレー区分　2019/09/20　追加ここまで
    '---------------------------------------------------------------------------

    '----------------------------------------------------------------------
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control, ByVal PI_IsQuickEdit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim nRet As Integer

        ' -255 is returned by every early Exit Function and by the Catch block. Only a run that
        ' passes all lookups reaches the final assignment of 0. A failed permission check still
        ' returns 0, because it only turns the screen view-only.
        ErrCheck_Edit_1 = -255

        Try
            ' Both outputs are cleared first, so a caller never sees a stale focus control or
            ' message from an earlier call.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            'ログインユーザー情報取得
            If FK01_GetUnyoInfoComm(PO_ErrMsg) <> 0 Then Exit Function

            ' Quick edit skips the blank-number check because the slip to load comes from
            ' m_Target.MDATA_NO rather than from what was typed.
            If Not PI_IsQuickEdit AndAlso txtMitNo.Text = "" Then
                PO_FocusCtl = txtMitNo
                PO_ErrMsg = "見積Noを入力して下さい。"
                Exit Function
            End If

            '更新対象データ読込
            nRet = m_clsMit.GetOneDenpyo(m_Target.MDATA_NO, m_MitOld, PO_ErrMsg, False)
            ' Return code 15 is treated as "not found", and its message depends on the path:
            ' already deleted for quick edit, not existing for typed input. For any other nonzero
            ' code the message written by GetOneDenpyo is kept unchanged.
            If nRet <> 0 Then
                PO_FocusCtl = txtMitNo
                If nRet = 15 Then
                    If PI_IsQuickEdit Then
                        PO_ErrMsg = "指定された見積伝票は既に削除されています。" & vbNewLine &
                                    "（見積データヘッダ　データNo[" & m_Target.MDATA_NO & "]）"
                    Else
                        PO_ErrMsg = "入力された見積Noは存在しません。"
                    End If
                End If
                Exit Function
            End If

            If PI_IsQuickEdit Then
                '見積Noに前後空白が含まれている場合があるため、再表示しておく
                txtMitNo.Text = m_MitOld.MIT_NO
                ' Setting Modified to False marks the redisplayed number as not edited by the
                ' user, so code that checks Modified does not treat the reload as an edit.
                CType(txtMitNo, GrapeCity.Win.Editors.EditBase).Modified = False
            End If

            ' The clone is what the screen edits. m_MitOld stays as the slip as it was read.
            m_MitNew = m_MitOld.Clone

            'm_Target() の同一項目設定
            m_Target.TAX_PROC_FL = m_MitNew.TAX_PROC_FL
            m_Target.MIT_STATE = m_MitNew.MIT_STATE
            m_Target.MEMO = m_MitNew.MEMO

            ' The header controls are filled from the clone. Modified on the customer code is
            ' reset for the same reason as the estimate number above.
            With m_MitNew

                'ヘッダ部
                '------------------------------------------------------------
                '[Ver4.1.0]リレー区分　2019/09/20　修正ここから
                lblJyuRelayFl.Visible = (.JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari)
                '[Ver4.1.0]リレー区分　2019/09/20　修正ここまで
                '------------------------------------------------------------

                txtTokskCd.Text = .TOKSK_CD
                CType(txtTokskCd, GrapeCity.Win.Editors.EditBase).Modified = False
                txtTokskNm1.Text = .TOKSK_NM1
                txtTokskNm2.Text = .TOKSK_NM2

                ' The tax-processing combo is selected from the slip's TAX_PROC_FL, which has also
                ' just been copied into m_Target.
                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

            End With

            '得意先マスタデータ取得（FK05_Toksk_Rec）
            nRet = GetTokskStruct(m_MitNew.TOKSK_CD, MstDef.defFindSiyoKbn.All)
            ' The customer lookup includes every usage status, so a customer that is not in use is
            ' still found here and only limits editing later. Code 15 means the code is gone from
            ' the master. Other codes keep the lookup's own message.
            If nRet <> 0 Then
                PO_FocusCtl = txtMitNo
                If nRet = 15 Then
                    PO_ErrMsg = "システムエラーです。" & vbNewLine &
                                vbNewLine &
                                "指定伝票の得意先コード（" & m_MitNew.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbNewLine &
                                "処理を続行できません"
                End If
                Exit Function
            Else
                'OK
            End If

            ' m_GenbaRec is reset before the optional lookup. When GENBA_CD is blank it keeps its
            ' initialized values, and those values are what the usage check further down compares.
            m_GenbaRec.Initialize()

            ' The site lookup runs only for a non-blank site code and, like the customer lookup,
            ' includes every usage status. On success the shared result gguusrFK02_Genba is copied
            ' into m_GenbaRec.
            If m_MitNew.GENBA_CD.Trim() <> "" Then
                '現場マスタデータ取得（gusrFK02_Genba）
                nRet = FK02_Search_Genba(m_MitNew.TOKSK_CD, m_MitNew.GENBA_CD, False, FK02.FK02Siyokbn.SiyoAll)    'All
                If nRet <> 0 Then
                    PO_FocusCtl = txtMitNo
                    If nRet = 15 Then
                        PO_ErrMsg = "システムエラーです。" & vbNewLine &
                                    vbNewLine &
                                    "指定伝票の現場コード（" & m_MitNew.GENBA_CD & "）が現場マスタから削除されているため、" & vbNewLine &
                                    "処理を続行できません"
                    End If
                    Exit Function
                Else
                    'OK
                    m_GenbaRec = gusrFK02_Genba
                End If
            End If

            '==========================================================================================
            Hyoji_LabelSimeBi()

            '温度区分、単価処理区分、見積価格区分、伝票日付、開始日付、配達日付、対象日付の設定値
            ResetKjnDate(m_MitNew.DEN_YMD, m_MitNew.START_YMD, m_MitNew.HAIT_YMD, False, False, False)

            '消費税率取得
            nRet = PullOutTaxInfoFromBdList(PO_ErrMsg)
            ' A failed tax-rate lookup returns -255 with the message filled in by
            ' PullOutTaxInfoFromBdList.
            If nRet <> 0 Then
                PO_FocusCtl = txtMitNo
                Exit Function
            Else
                'OK
            End If
            '==========================================================================================

            '操作ログ書込み（参照）
            FK01_WriteOpeLog("表示", "見積No: " & txtMitNo.Text &
                                     ", 得意先コード: " & txtTokskCd.Text &
                                     ", 伝票日付: " & m_MitNew.DEN_YMD)

            ' The edit modes clear every permission flag on a failed check. The Case Else branch,
            ' whose messages speak of deletion, clears only DbKousin. None of the checks exit, so
            ' several warnings can appear one after another before 0 is returned.
            Select Case m_Mode

                Case MyMode.Edit_1, MyMode.Edit_2

                    '------------------------------------------------------------------------------
                    If m_Kengen.Edit Then
                        ' A blank limit skips its check. The slip date and the limits are compared
                        ' as strings, not parsed, so they order correctly only while both use the
                        ' same fixed-width digit layout.
                        If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then
                            If FK01.gunyINP_MIN_YMD_JYUHTU > m_MitNew.DEN_YMD Then
                                '修正権限チェック：参照のみ
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With

                                ' On the quick-edit path the form is shown first, so the warning
                                ' appears over a visible screen.
                                If PI_IsQuickEdit Then MyBase.Show()
                                MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" & ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                        ' Same check against the upper limit. A slip dated after the maximum also
                        ' turns view-only.
                        If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then
                            If m_MitNew.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                                '修正権限チェック：参照のみ
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With

                                If PI_IsQuickEdit Then MyBase.Show()
                                MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" & ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                        '------------------------------------------------------------------------------

                        '採番範囲チェック
                        Dim bSaiban As Boolean = False
                        ' A MAX_NO of 0 means there is no upper bound. Example: with MIN_NO 1000
                        ' and MAX_NO 1999, a slip number of 2500 is out of range. With MAX_NO 0,
                        ' only a number below 1000 is out of range.
                        If m_Saiban.MAX_NO <> 0 Then
                            If m_Saiban.MIN_NO > m_MitNew.MDATA_NO OrElse m_MitNew.MDATA_NO > m_Saiban.MAX_NO Then
                                bSaiban = True
                            End If
                        Else
                            If m_Saiban.MIN_NO > m_MitNew.MDATA_NO Then
                                bSaiban = True
                            End If
                        End If

                        If bSaiban Then
                            '修正権限チェック：参照のみ
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With

                            If PI_IsQuickEdit Then MyBase.Show()
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbNewLine &
                                            vbNewLine &
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbNewLine &
                                            "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                        'ログインユーザーが入力可能な事業所かどうか
                        If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                            ' The office check applies only when the login role is not
                            ' OtherJigyoOK and both the user's office code and the slip's office
                            ' code are non-blank. Codes are trimmed before they are compared.
                            If FK01.gstrInpJigyou.Trim() <> "" Then
                                If m_MitNew.JIGYOU_CD.Trim() <> "" Then
                                    If FK01.gstrInpJigyou.Trim() <> m_MitNew.JIGYOU_CD.Trim() Then

                                        '修正権限チェック：参照のみ
                                        With m_GamenKyoka
                                            .EditValue = False
                                            .RowAdd = False
                                            .RowDel = False
                                            .RowMov = False
                                            .DbKousin = False
                                        End With

                                        If PI_IsQuickEdit Then MyBase.Show()
                                        MessageBox.Show("指定されたデータは、ログイン担当者とは別の事業所の伝票のため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If
                                End If
                            End If
                        End If

                        ' Or evaluates both sides. The message is then chosen in order: both not
                        ' in use, customer only, otherwise site only.
                        If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Or
                            m_GenbaRec.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then

                            '修正権限チェック：参照のみ
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With

                            If PI_IsQuickEdit Then MyBase.Show()

                            If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn And m_GenbaRec.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                                MessageBox.Show("指定されたデータは、得意先・現場ともに使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            ElseIf m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                                MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Else
                                MessageBox.Show("指定されたデータは、現場の使用区分が「使用する」に設定されていないため、修正できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    End If

                ' The same checks run here, but a failure clears only DbKousin, so values can
                ' still be edited while the database update stays blocked.
                Case Else

                    '------------------------------------------------------------------------------
                    If Trim(FK01.gunyINP_MIN_YMD_JYUHTU) <> "" Then
                        If FK01.gunyINP_MIN_YMD_JYUHTU > m_MitNew.DEN_YMD Then
                            '削除権限チェック：参照のみ
                            m_GamenKyoka.DbKousin = False

                            MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" & ToYMDFormat(FK01.gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                    If Trim(FK01.gunyINP_MAX_YMD_JYUHTU) <> "" Then
                        If m_MitNew.DEN_YMD > FK01.gunyINP_MAX_YMD_JYUHTU Then
                            '削除権限チェック：参照のみ
                            m_GamenKyoka.DbKousin = False

                            MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" & ToYMDFormat(FK01.gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                    '------------------------------------------------------------------------------

                    '採番範囲チェック
                    Dim bSaiban As Boolean = False
                    ' The numbering range is checked with the same rule as in the edit branch,
                    ' where a MAX_NO of 0 leaves no upper bound.
                    If m_Saiban.MAX_NO <> 0 Then
                        If m_Saiban.MIN_NO > m_MitNew.MDATA_NO OrElse m_MitNew.MDATA_NO > m_Saiban.MAX_NO Then
                            bSaiban = True
                        End If
                    Else
                        If m_Saiban.MIN_NO > m_MitNew.MDATA_NO Then
                            bSaiban = True
                        End If
                    End If

                    If bSaiban Then
                        '削除権限チェック：参照のみ
                        m_GamenKyoka.DbKousin = False

                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbNewLine &
                                        vbNewLine &
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbNewLine &
                                        "　拠点間で採番範囲が重複しないように設定されています。）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If


                    'ログインユーザーが入力可能な事業所かどうか
                    If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                        ' The office check uses the same conditions as in the edit branch.
                        If FK01.gstrInpJigyou.Trim() <> "" Then
                            If m_MitNew.JIGYOU_CD.Trim() <> "" Then
                                If FK01.gstrInpJigyou.Trim() <> m_MitNew.JIGYOU_CD.Trim() Then
                                    '削除権限チェック：参照のみ
                                    m_GamenKyoka.DbKousin = False

                                    MessageBox.Show("指定されたデータは、ログイン担当者とは別の事業所の伝票のため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                            End If
                        End If
                    End If

                    If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Or
                        m_GenbaRec.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then

                        '削除権限チェック：参照のみ
                        m_GamenKyoka.DbKousin = False

                        ' In this branch only the usage check shows the form before its warning.
                        If PI_IsQuickEdit Then MyBase.Show()

                        If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn And m_GenbaRec.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            MessageBox.Show("指定されたデータは、得意先・現場ともに使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ElseIf m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                            MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            MessageBox.Show("指定されたデータは、現場の使用区分が「使用する」に設定されていないため、削除できません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If

            End Select

            ' Reached only after every lookup has succeeded. Any permission downgrade made above
            ' stays in m_GamenKyoka.
            ErrCheck_Edit_1 = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds its class and method
            ' name to the exception text. The function then returns -255.
            Dim objTrace As New StackTrace
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                objTrace.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '見積の場合の速報チェック欄の状態設定（ロック）
    Private Sub SetSokudenCheck(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            ' The check box is first disabled, hidden and unchecked. It stays that way unless
            ' every condition below holds.
            With chkSokuden_Mit
                .Enabled = False
                .Visible = False
                .Checked = False
            End With

            ' The box is offered only in Add_2 or Edit_2 mode, only while values are editable,
            ' only when the estimate state is not already SokuHou, and only when the user holds
            ' the m_nKyokaKbn_MitLst permission.
            If PI_Mode = MyMode.Add_2 OrElse PI_Mode = MyMode.Edit_2 Then
                If m_GamenKyoka.EditValue AndAlso
                    Not (m_Target.MIT_STATE = FKDef.genmMitState.SokuHou) Then

                    With chkSokuden_Mit
                        If FK01_Kengen_CanUse(m_nKyokaKbn_MitLst) Then
                            .Enabled = True
                            .Visible = True
                            .Checked = False
                        End If
                    End With

                End If

            End If

        Catch ex As Exception
            ' The error text is built here and shown in Finally, so the user sees any failure
            ' while the method itself returns normally.
            Dim objTrace As New StackTrace
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                objTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '速報チェック欄操作時のボタンの状態変更
    Private Sub chkSokuden_Mit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSokuden_Mit.CheckedChanged
        ' Toggling the box counts as a change, so the update button is switched to usable.
        ChangeKosinBtnStateToCanUse()
    End Sub


    ''' <summary>
    ''' Selects the radio button for the state. SokuHou and KariMitumori each have their own button,
    ''' and any other value selects the Mit button.
    ''' </summary>
    Private Sub SetRadMitState(ByVal PI_MitState As FKDef.genmMitState)

        Select Case PI_MitState
            Case FKDef.genmMitState.SokuHou
                radMitState_Sit.Checked = True
            Case FKDef.genmMitState.KariMitumori
                radMitState_Kari.Checked = True
            Case Else
                radMitState_Mit.Checked = True
        End Select

        ' When m_IsSkip_MitState is set, the three buttons are removed from the tab order. This
        ' method never turns TabStop back on.
        If m_IsSkip_MitState Then
            radMitState_Kari.TabStop = False
            radMitState_Mit.TabStop = False
            radMitState_Sit.TabStop = False
        End If

    End Sub

    '----------------------------------------------------------------------

    '数値系ラベルへの値設定
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        ' A Nothing label is ignored. For any other label the text is cleared first, so a
        ' non-numeric value leaves it blank.
        If PI_Label IsNot Nothing Then
            With PI_Label
                ' The IsNumeric test runs before CDec, so a non-numeric value never reaches the
                ' conversion and shows in black.
                If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If
                .Text = ""

                If IsNumeric(PI_Value) Then
                    ' The format is chosen by comparing the label's Name with known labels, so a
                    ' renamed label falls through to the default format.
                    Select Case PI_Label.Name
                        Case lblArariRitu.Name
                            '粗利率
                            .Text = CInt(PI_Value) & "%"
                        Case lblJurSum.Name
                            'ヘッダ部：売上計
                            .Text = Format(CDec(PI_Value), FK01.gstrFmtJurSyosuDisp)
                        Case Else
                            ' The default format shows thousands separators and no decimals, so
                            ' 1234567.6 shows as "1,234,568".
                            .Text = Format(CDec(PI_Value), "#,##0")
                    End Select
                End If
            End With
        End If

    End Sub

    '----------------------------------------------------------------------
    'ヘッダ部の日付が変わった際の処理
    '全行に対して消費税情報と取引期間を再設定する
    '----------------------------------------------------------------------
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, ByVal PI_StartYmd As String, ByVal PI_HaitYmd As String,
                             Optional ByVal PI_ResetZeiritAndKikan_AllLine As Boolean = True,
                             Optional ByVal PI_ResetGentnk_AllLine As Boolean = True,
                             Optional ByVal PI_RefreshGenZaiko As Boolean = True)


        ' bRefreshTotal collects changes from both reset passes, so totals are recalculated only
        ' once at the end.
        Dim strErrMsg As String = ""
        Dim bRefreshTotal As Boolean = False

        Try

            PI_DenYmd = PI_DenYmd.Trim    '各担当者がブレないようここでTrim()を実施する
            PI_StartYmd = PI_StartYmd.Trim
            PI_HaitYmd = PI_HaitYmd.Trim

            With m_KjnDate

                ' The tax base date is the start date, the cost base date is the slip date, and a
                ' blank date falls back to StartUpSysYmd.
                If PI_StartYmd <> "" Then .TaxKjnYmd = PI_StartYmd Else .TaxKjnYmd = .StartUpSysYmd
                If PI_DenYmd <> "" Then .GenkaKjnYmd = PI_DenYmd Else .GenkaKjnYmd = .StartUpSysYmd
                ' The stock base date is the delivery date only when gunyZAIKO_KJN selects HaitYmd
                ' and a delivery date is given. Otherwise it follows the slip date, with the same
                ' fallback.
                If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd AndAlso
                    PI_HaitYmd <> "" Then
                    .ZaikoKjnYmd = PI_HaitYmd
                Else
                    If PI_DenYmd <> "" Then .ZaikoKjnYmd = PI_DenYmd Else .ZaikoKjnYmd = .StartUpSysYmd
                End If

                '【消費税情報再設定】
                If m_PreVal.TaxKjnYmd <> m_KjnDate.TaxKjnYmd Or
                   m_PreVal.ZaikoKjnYmd <> m_KjnDate.ZaikoKjnYmd Then

                    ' Reached only when the tax or stock base date differs from m_PreVal. Storing
                    ' the new dates first means a second call with the same dates does nothing.
                    ' They are stored even when the per-line flag is False, as in
                    ' ErrCheck_Edit_1's call, which records the dates without touching any rows.
                    m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd    '消費税基準日更新
                    m_PreVal.ZaikoKjnYmd = m_KjnDate.ZaikoKjnYmd    '在庫基準日更新

                    ' The spreadsheet pass runs only when the caller asks for it, and totals are
                    ' marked for refresh only when it reports at least one changed record.
                    If PI_ResetZeiritAndKikan_AllLine Then
                        '全行対象
                        If SpdResetNissuAndZeirit_AllLine(m_KjnDate.TaxKjnYmd,
                                                          PI_StartYmd,
                                                          PI_HaitYmd) > 0 Then
                            'いずれかの行に変更あり
                            bRefreshTotal = True
                        End If
                    End If

                End If

                '【元単価、元金額に変更を加えるフラグの再設定】
                If m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd Then

                    ' The cost base date is tracked on its own, so a change in the slip date alone
                    ' can trigger the cost-price pass without the tax pass.
                    m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd    '元単価更新

                    ' SpdResetGenTnk_AllLine returns how many records changed, and a positive
                    ' count marks totals for refresh.
                    If PI_ResetGentnk_AllLine Then
                        '全行対象
                        If SpdResetGenTnk_AllLine(m_KjnDate.GenkaKjnYmd) > 0 Then
                            bRefreshTotal = True
                        End If
                    End If

                End If


            End With

            ' -1 is passed to RefreshTotal once, after both passes.
            If bRefreshTotal Then
                RefreshTotal(-1)
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                objTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------
    '消費税情報と取引期間を再設定する（全行）
    '----------------------------------------------------------------------
    Private Function SpdResetNissuAndZeirit_AllLine(ByVal PI_TaxKjnYmd As String,
                                                    ByVal PI_StartYmd As String,
                                                    ByVal PI_HaitYmd As String) As Integer

        ' These variables are declared outside the loop and not reset for each record.
        Dim dKIHON_GENKA_TNK As Decimal
        Dim bZeiritChanged As Boolean
        Dim strErrMsg As String = ""

        Dim row As Integer
        Dim bYoteiNissuChanged As Boolean
        Dim nChanged_GyoCnt As Integer = 0

        Dim lstSagyoErr As Generic.List(Of String) = New Generic.List(Of String)

        Try
            '----------------------------------------------------------------------
            'スプレッドの設定
            Dim nLastDataRow As Integer = spd1_Main.RowCount - 1

            ' Example: with RowCount 10, DanSuu 2 and RowAdd on, nLastDataRow becomes 9 - 2 = 7.
            ' The loop then visits rows 0, 2, 4 and 6, which are four records covering rows 0 to
            ' 7, and skips the blank block in rows 8 and 9.
            If m_GamenKyoka.RowAdd Then nLastDataRow -= m_SpdInfo.DanSuu    '空白を表す行が追加されている場合は、その分を減じる
            '----------------------------------------------------------------------

            For row = 0 To nLastDataRow - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                ' Each record spans DanSuu spreadsheet rows. row is the first row of the record,
                ' and every field is read or written at row plus the field's Dan offset, in its
                ' Retu column.
                Dim bYoteiNissuChanged2 As Boolean = False
                Dim bChanged_Kikan As Boolean = False
                Dim bChanged_Zeirit As Boolean = False

                ' The change flags are cleared for each record, so one record's change is not
                ' counted for the next.
                bYoteiNissuChanged = False

                With m_SpdInfo

                    Dim bSagyoChanged As Boolean
                    Dim DEN_KBN_CD As String
                    Dim nHinsyuBunrui As Integer
                    Dim strSagyoKijyunYmd As String
                    Dim dKIHON_TNK As Decimal
                    Dim dYOTEI_NISSU As Decimal
                    Dim strBIKO1 As String
                    Dim nZEIRIT As Integer

                    With .Fld(fldId.DelChk)
                        ' The DelChk cell is read here. When it is checked, recalculated values
                        ' are still written, but the record is not counted as changed.
                        bSagyoChanged = GetCellValue_Boolean(spd1_Main, row + .Dan, .Retu)
                    End With
                    With .Fld(fldId.DENKU_CD)
                        DEN_KBN_CD = GetCellValue_String(spd1_Main, row + .Dan, .Retu)
                        FK07.FK07_GetDenkuIdx(m_DenkuMit, DEN_KBN_CD)
                    End With
                    With .Fld(fldId.HIN_CD)
                        GetCellValue_String(spd1_Main, row + .Dan, .Retu)
                    End With
                    With .Fld(fldId.HIN_SYU_BNR)
                        nHinsyuBunrui = GetCellValue_Integer(spd1_Main, row + .Dan, .Retu)
                    End With
                    With .Fld(fldId.HENK_YMD)
                        strSagyoKijyunYmd = GetCellValue_Date(spd1_Main, row + .Dan, .Retu)
                    End With
                    With .Fld(fldId.TUKISU)    '1行あたりの単価
                        dKIHON_TNK = CType(GetCellValue_Decimal(spd1_Main, row + .Dan, .Retu), Decimal)
                    End With
                    With .Fld(fldId.NISSU)
                        dYOTEI_NISSU = CType(GetCellValue_Decimal(spd1_Main, row + .Dan, .Retu), Decimal)
                    End With
                    With .Fld(fldId.KAZEI_CD)
                        strBIKO1 = GetCellValue_String(spd1_Main, row + .Dan, .Retu)
                    End With

                    ' The period values are computed from the product category, the start date and
                    ' the record's base date. The variables passed here are the ones written back
                    ' to the cells below.
                    Com06_CalcYoteiNissu(CType(nHinsyuBunrui, FKDef.genmHinSyuBnr), PI_StartYmd, strSagyoKijyunYmd, dKIHON_TNK, dYOTEI_NISSU, dKIHON_GENKA_TNK, m_Toksk.SIME_YMD1)

                    '開始日付、作業基準日が特定の状態を満たしていないと実行できない処理Start
                    If PI_StartYmd.Trim() <> "" And
                        strSagyoKijyunYmd.Trim() <> "" Then

                        ' Write-back happens only when both the start date and the record's base
                        ' date are non-blank. C10 rewrites both the TUKISU and NISSU cells. C12
                        ' writes dKIHON_GENKA_TNK into the NISSU cell. Any other code writes
                        ' nothing.
                        Select Case DEN_KBN_CD
                            Case "C10"
                                With .Fld(fldId.TUKISU)    '1行あたりの単価
                                    SetCellValue_Decimal(spd1_Main, row + .Dan, .Retu, dKIHON_TNK, bYoteiNissuChanged2)
                                End With
                                With .Fld(fldId.NISSU)
                                    SetCellValue_Decimal(spd1_Main, row + .Dan, .Retu, dYOTEI_NISSU, bYoteiNissuChanged)
                                End With
                            Case "C12"
                                '見合いの単価を算出すべし
                                With .Fld(fldId.NISSU)
                                    SetCellValue_Decimal(spd1_Main, row + .Dan, .Retu, dKIHON_GENKA_TNK, bYoteiNissuChanged)
                                End With
                        End Select

                        ' When either period cell changed, the dependent values of the record are
                        ' recalculated through SpdInput_On_Tukisu_Nissu before the tax rate is
                        ' checked.
                        If bYoteiNissuChanged Or
                           bYoteiNissuChanged2 Then
                            If Not bSagyoChanged Then
                                bChanged_Kikan = True
                            End If

                            SpdInput_On_Tukisu_Nissu(row, True)    '月数・日数更新
                            '↑ここで対象行のセルの値の一時変数は更新済み
                        End If

                    End If
                    '開始日付、作業基準日が特定の状態を満たしていないと実行できない処理End

                    '消費税率の見直し
                    nZEIRIT = FK14_GetZeirit(m_KazeiAll, strBIKO1, PI_TaxKjnYmd)
                    ' The tax rate is looked up in m_KazeiAll from the record's KAZEI_CD cell and
                    ' the tax base date. SetCellValue_Integer reports through bZeiritChanged
                    ' whether the cell value changed.
                    With .Fld(fldId.ZEIRIT)    '消費税率
                        SetCellValue_Integer(spd1_Main, row + .Dan, .Retu, nZEIRIT, bZeiritChanged)
                    End With
                    ' A new rate means cost, amount, base cost and base amount are recalculated in
                    ' that order, each called with False.
                    If bZeiritChanged Then
                        If Not bSagyoChanged Then
                            bChanged_Zeirit = True
                        End If

                        SpdInput_On_Genka(row, False)
                        SpdInput_On_Kin(row, False)
                        SpdInput_On_KihonGenka(row, False)
                        SpdInput_On_KihonKin(row, False)
                    End If

                    ' A record is counted once, even when both its period and its rate changed.
                    If bChanged_Kikan OrElse bChanged_Zeirit Then
                        nChanged_GyoCnt += 1
                    End If

                End With
            Next

        Catch ex As Exception
            Dim objTrace As New StackTrace
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                objTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                objTrace.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' After an exception has been shown, the count of records changed so far is still
        ' returned.
        Return nChanged_GyoCnt

    End Function

End Class
