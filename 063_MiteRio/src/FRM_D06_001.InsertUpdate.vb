' Checks an order slip and starts saving it, as a new record (SubDataInsert) or a change
' (SubDataUpdate), optionally shipping it in the same run when PI_AutoSyukka is True. Each routine
' disables the form, copies the grid rows and header controls into m_JyuNew, runs the
' required-field checks and recalculates slip tax. On the shipping path it also checks warehouse
' stock, the allowed input date range and the customer's billing-confirmed and billing-closed
' dates. Warnings are shown together in one Yes/No prompt, while errors end the routine at once. A
' successful run fills m_BgKousin and starts bgwKousin; every other exit passes through Finally,
' which records an error result in m_BgKousin and calls SubAfterKousinBtn.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports TKCommonSpace
Imports System.Collections.Generic

Partial Public Class FRM_D06_001 : Inherits FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "プライベート変数"

    '出荷取消時、削除する運送伝票（出荷取消した直後の受注明細の状態で検索する）
    'バッチの出荷取消に渡す、パラメータ
    '紐付レンタル/一括レンタル/売伝票の存在状態
    '出荷時、速伝連携Ｆ＝１で、即時連携しないとき、True=1行でも速伝連携チェックON

    '出荷時、出荷連番採番Ｆ＝１で、即時採番しないとき、True=1行でも速伝連携チェックON

    '登録/更新専用　更新情報
    'KICK専用ワーカー起動情報
    '関連存在

#End Region

    ''' <summary>
    ''' データ更新時処理 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubDataInsert( _
             Optional ByVal PI_AutoSyukka As Boolean = False, _
             Optional ByVal PI_F5 As Boolean = True _
             )
        ' The checks below fill ErrMsg, ErrCtl, ErrGyo and ErrCol, and Finally hands them to
        ' SubAfterKousinBtn; the row and column stay -1 when no check names a grid cell.
        Dim ErrMsg As String = ""
        Dim WrnMsg As String = ""
        Dim ErrCtl As Control = Nothing
        Dim ErrGyo As Integer = -1
        Dim ErrCol As Integer = -1
        ' Set True only after the worker has started, so Finally can tell a launched save from any
        ' early exit, including the user answering No.
        Dim BgEntried As Boolean = False
        Dim SkipSimeChk As Boolean = False

        ' Every Exit Sub inside this Try still runs Finally, so a failed check, a cancelled prompt
        ' and an exception all end in the same error report.
        Try
            ' Both flags start False so that any early exit leaves them off; they take the
            ' checkbox values only just before the worker starts.
            m_bLetSokudenSyukka = False
            m_bLetSokudenNhnSeq = False
            ' Runs before the form is disabled and before ReadSpdToList copies the grid rows into
            ' a list.
            CellUpdateFromEditor(btnF5)


            '明細をリスト保持
            Me.Enabled = False
            ' The form is now disabled and this routine never re-enables it, so whatever
            ' SubAfterKousinBtn or the worker does afterwards decides the UI state; any nonzero
            ' return stops the save.
            If ReadSpdToList(ErrMsg) <> 0 Then
                Exit Sub
            End If

            '必須チェック
            If ErrCheck_2(PI_AutoSyukka, ErrCtl, ErrGyo, ErrCol, ErrMsg, PI_F5) <> 0 Then Exit Sub

            'コントロール値を当月構造体に（まだ構造体にメンバーが無いもの）
            If ReadHdControlsToStruct(ErrMsg) <> 0 Then Exit Sub


            '------------------------------------------------------------------------
            '消費税の再計算
            '------------------------------------------------------------------------
            With g_clsJyu
                ' Recomputes slip-level tax from the order's TAX_PROC_FL, the customer's
                ' TAX_HSU_FL cast to genmTaxHsuFl, and GENKAKE_FL, with g_TotalByZeirit and both
                ' m_JyuNew and m_JyuOld passed in; a nonzero return stops.
                If .SetBdList_DenpyoZei(m_JyuNew.TAX_PROC_FL, CType(g_Toksk.TAX_HSU_FL, genmTaxHsuFl), m_JyuNew.GENKAKE_FL, True, g_TotalByZeirit, m_JyuNew, m_JyuOld, ErrMsg) <> 0 Then Exit Sub
            End With

            '反映始まり
            If PI_AutoSyukka Then
                ' Stock is checked only when the warehouse option is on, and only a negative
                ' result stops, so a positive return lets the save go on.
                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    If Souko_ZaikoCheck(ErrCtl, ErrGyo, ErrCol, ErrMsg) < 0 Then Exit Sub
                End If

                ' Closing date for the two billing checks below: with SIME_YMD_FL off,
                ' FK01_CalcSimeYmd computes it from the start date, the closing type in the
                ' cboSimeType tag and the g_SimeYmdChkArgs settings; otherwise the typed
                ' txtSimeYmd is used as it stands.
                Dim SimeYmd As String = ""
                If m_Target.SIME_YMD_FL = FKDef.genmSimeYmdOnFl.Off Then '締日：システム導出
                    '締日計算後、更新
                    Call FK01.FK01_CalcSimeYmd(txtStartYmd.Text, _
                                            CType(cboSimeType.SelectedItem.Tag, FKDef.genmSimeType), _
                                            g_SimeYmdChkArgs.SIME_YMD, _
                                            g_SimeYmdChkArgs.KET_MD, _
                                            SimeYmd)
                Else
                    SimeYmd = txtSimeYmd.Text
                End If

                ' The start date is limited when a bulk rental line exists, or, failing that, when
                ' a sales line exists and sales are dated by shipping date; a blank limit skips
                ' its check.
                If m_MeisaiExist.IkkatuRental Then
                    '入力可能年月日制御
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        ' Dates are compared as strings, which follows calendar order only when
                        ' both sides use the same fixed-width year-month-day digits; e.g. a
                        ' minimum ending in 10 against a start ending in 09 of the same month
                        ' compares greater and rejects the start date.
                        If gunyINP_MIN_YMD > Me.txtStartYmd.Text Then
                            ErrCtl = Me.txtStartYmd
                            ErrMsg = "開始日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                            Exit Sub
                        End If
                    End If
                    '入力可能年月日制御
                    If Trim(gunyINP_MAX_YMD) <> "" Then
                        If Me.txtStartYmd.Text > gunyINP_MAX_YMD Then
                            ErrCtl = Me.txtStartYmd
                            ErrMsg = "開始日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                            Exit Sub
                        End If
                    End If
                ElseIf m_MeisaiExist.Hanbai Then
                    ' When sales are dated by something other than the shipping date, a slip with
                    ' only sales lines gets no start-date limit.
                    If gunySYUKKA_URI_YMD = genmSyukkaUriYmd.SyukkaYmd Then
                        '入力可能年月日制御
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            If gunyINP_MIN_YMD > Me.txtStartYmd.Text Then
                                ErrCtl = Me.txtStartYmd
                                ErrMsg = "開始日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                                Exit Sub
                            End If
                        End If
                        '入力可能年月日制御
                        If Trim(gunyINP_MAX_YMD) <> "" Then
                            If Me.txtStartYmd.Text > gunyINP_MAX_YMD Then
                                ErrCtl = Me.txtStartYmd
                                ErrMsg = "開始日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                ' The delivery date is limited on every shipping save, whatever line types exist,
                ' and it is trimmed before comparing, unlike the start date.
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    If gunyINP_MIN_YMD > Trim(txtHaitYmd.Text) Then
                        ErrCtl = Me.txtHaitYmd
                        ErrMsg = "配達日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                        Exit Sub
                    End If
                End If
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If Trim(txtHaitYmd.Text) > gunyINP_MAX_YMD Then
                        ErrCtl = Me.txtHaitYmd
                        ErrMsg = "配達日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                        Exit Sub
                    End If
                End If

                '請求確定済みチェック
                If Trim(g_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                    ' Only bulk-closing customers are checked; a confirmed date on or after
                    ' SimeYmd is a hard error, e.g. a confirmed date equal to SimeYmd stops the
                    ' save with no prompt. Com06_99toDD converts the stored date before the
                    ' comparison.
                    If m_JyuNew.SIME_TYPE = genmSimeType.IkkatsuSime Then
                        Dim SeiqKakuteiYmd As String = Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD)
                        Dim ChkSimeYmd As String = SimeYmd
                        Dim SimeYmdStr As String = Com06.ToYMDFormat(SimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                        If SeiqKakuteiYmd >= ChkSimeYmd Then
                            ErrMsg = ErrMsg & SimeYmdStr & "の請求確定済みのため、出荷できません。"
                            Exit Sub
                        End If
                    End If
                End If

                '請求締切済みチェック
                If SkipSimeChk = False AndAlso Trim(g_Toksk.SEIQ_SIM_YMD) <> "" Then
                    ' A closed billing period only adds a warning the user may override. Earlier
                    ' than SimeYmd adds nothing; equal picks the text from SEIQ_FL and SEK_PRN_FL;
                    ' later picks it from SEK_PRN_FL alone.
                    If m_JyuNew.SIME_TYPE = genmSimeType.IkkatsuSime Then
                        Dim SeiqSimeYmd As String = Com06_99toDD(g_Toksk.SEIQ_SIM_YMD)
                        Dim ChkSimeYmd As String = SimeYmd
                        Dim SimeYmdStr As String = Com06.ToYMDFormat(SimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                        Select Case SeiqSimeYmd
                            Case Is < ChkSimeYmd
                                '処理なし
                            Case Is = ChkSimeYmd
                                ' With SEIQ_FL 1 and SEK_PRN_FL nonzero, the text says the invoice
                                ' was issued and asks for both re-closing and reissue; with
                                ' SEIQ_FL not 1 and SEK_PRN_FL nonzero, it says the invoice was
                                ' not issued and asks only for re-closing.
                                If g_Toksk.SEIQ_FL = 1 Then
                                    If g_Toksk.SEK_PRN_FL = 0 Then
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    Else
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済み、請求書発行済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                    End If
                                Else
                                    If g_Toksk.SEK_PRN_FL = 0 Then
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    Else
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済み、請求書未発行です。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    End If
                                End If
                            ' Reached when the closed date lies after SimeYmd, so the slip falls
                            ' inside a period already closed.
                            Case Else
                                If g_Toksk.SEK_PRN_FL = 0 Then
                                    WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                        End Select
                    End If
                End If

            End If

            ' All warnings go into one prompt with No as the default button; any answer other than
            ' Yes exits, and Finally reports it as an error result carrying ErrMsg as the checks
            ' left it.
            If WrnMsg.Equals("") = False Then
                If MessageBox.Show(WrnMsg & "この内容で登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            End If

            ' The shipping-link choices are taken from the checkboxes only when shipping in this
            ' run; otherwise they stay False.
            If PI_AutoSyukka Then
                m_bLetSokudenSyukka = Me.chkSokudenSyukka.Checked
                m_bLetSokudenNhnSeq = Me.chkSokudenNhnSeq.Checked
            End If

            '登録更新専用情報
            With m_BgKousin
                ' Initialize clears the previous run's data, and m_BgKousin is fully set before
                ' RunWorkerAsync, so it is ready when the worker starts.
                .Initialize()
                If PI_AutoSyukka Then
                    .TaskType = bgKousinType.DataInsert_with_Syukka
                Else
                    .TaskType = bgKousinType.DataInsert
                End If
                ' MntYmd comes from gcnnMain.GetSvrTime, not from the local clock.
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            ' RunWorkerAsync throws when bgwKousin is already busy; the Catch below takes that
            ' exception, and Finally reports it.
            Me.bgwKousin.RunWorkerAsync()

            ' Set only after the call returns, so an exception from RunWorkerAsync still takes the
            ' error path.
            BgEntried = True
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring class
            ' and this method.
            Dim MyMeth As Reflection.MethodBase = (New StackTrace).GetFrame(0).GetMethod
            ErrMsg = ex.Message & vbCrLf & vbCrLf _
                   & MyMeth.ReflectedType.ToString & vbCrLf & MyMeth.Name
        Finally
            ' Runs for every exit that did not start the worker. The task type is set the same way
            ' as on success, so the error record matches the requested operation, and the focus
            ' fields point at the offending control or grid cell.
            If BgEntried = False Then
                '登録更新専用情報
                With m_BgKousin
                    .Initialize()
                    If PI_AutoSyukka Then
                        .TaskType = bgKousinType.DataInsert_with_Syukka
                    Else
                        .TaskType = bgKousinType.DataInsert
                    End If

                    .Result = bgKousinResult.Err
                    .ErrMsg = ErrMsg
                    .FocusRow = ErrGyo
                    .FocusCol = ErrCol
                    .FocusCtl = ErrCtl
                End With
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' データ更新時処理 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubDataUpdate( _
             Optional ByVal PI_AutoSyukka As Boolean = False, _
             Optional ByVal PI_F5 As Boolean = True _
             )
        ' Same error and focus variables as SubDataInsert, plus rtn to hold each step's return
        ' code.
        Dim ErrMsg As String = ""
        Dim rtn As Integer
        Dim WrnMsg As String = ""
        Dim ErrCtl As Control = Nothing
        Dim ErrGyo As Integer = -1
        Dim ErrCol As Integer = -1
        '--------------------
        Dim BgEntried As Boolean = False
        Dim SkipSimeChk As Boolean = False

        Try

            '出荷時、速伝連携Ｆ＝１で、即時連携しないとき、1行でも速伝連携チェックON
            m_bLetSokudenSyukka = False
            '出荷時、出荷連番採番Ｆ＝１で、即時採番しないとき、1行でも速伝連携チェックON
            m_bLetSokudenNhnSeq = False

            CellUpdateFromEditor(btnF5)

            '明細をリスト保持
            Me.Enabled = False
            rtn = ReadSpdToList(ErrMsg)
            If rtn <> 0 Then
                Exit Sub
            End If

            '必須チェック
            rtn = ErrCheck_2(PI_AutoSyukka, ErrCtl, ErrGyo, ErrCol, ErrMsg, PI_F5)
            If rtn <> 0 Then
                Exit Sub
            End If

            'コントロール値を当月構造体に（まだ構造体にメンバーが無いもの）
            rtn = ReadHdControlsToStruct(ErrMsg)
            If rtn <> 0 Then
                Exit Sub
            End If

            '------------------------------------------------------------------------
            '消費税の再計算
            '------------------------------------------------------------------------
            With g_clsJyu
                rtn = .SetBdList_DenpyoZei(m_JyuNew.TAX_PROC_FL, CType(g_Toksk.TAX_HSU_FL, genmTaxHsuFl), m_JyuNew.GENKAKE_FL, True, g_TotalByZeirit, m_JyuNew, m_JyuOld, ErrMsg)
                If rtn <> 0 Then
                    Exit Sub
                End If
            End With

            '------------------------------------------------------------------------
            '１回目のチェック
            '更新は、複数経路から行とが出来る　その関係上主な更新経路間で警告を表示する必要がある
            'その場合、受注の→関連情報のロックをするため　レンタル開始日、出荷日、配達日等を変更するため警告が必要
            '------------------------------------------------------------------------

            If WrnMsg <> "" Then WrnMsg = WrnMsg & vbCrLf
            '削除時運送手配したものを検索
            m_DeleteUriDenLst.Clear()
            ' Searches for sales slips of this one order, since both ends of the range are
            ' JDATA_NO, with KeizokuInitFl 0 and blnNotKensyu set. Initialize first drops
            ' conditions left by earlier searches, and m_DeleteUriDenLst was cleared so no rows
            ' from an earlier save remain.
            With g_clsUri.m_Joken
                .Initialize()
                .JDataNo_Fr = m_JyuNew.JDATA_NO
                .JDataNo_To = m_JyuNew.JDATA_NO
                .KeizokuInitFl = 0
                .blnNotKensyu = True
            End With
            rtn = g_clsUri.GetDenpyoLst(m_DeleteUriDenLst, ErrMsg, False) '検収済は除く 2010.03.18
            ' Return codes 0 and 15 both go on to the warning step, and any other code stops. In
            ' the call below, comparison binds tighter than Or, so the fourth argument is True
            ' when either m_SeqKakuteiFl_StartYmd or m_SeqKakuteiFl_HaitYmd is True.
            Select Case rtn
                Case 0, 15
                    '運送検収済・・が発生する運送会社のみ検収を行う　　2010.03.18
                    rtn = MakeWrnErrMsg_for_Arai(m_DeleteUriDenLst, _
                                                m_sSyukkaTorikesiWrnMsg, _
                                                m_sSyukkaTorikesiErrMsg, _
                                                m_SeqKakuteiFl_StartYmd = True Or _
                                                m_SeqKakuteiFl_HaitYmd = True, _
                                                ErrMsg)

                    If rtn <> 0 Then
                        Exit Sub
                    End If
                    ' Only the warning text from MakeWrnErrMsg_for_Arai joins WrnMsg here;
                    ' m_sSyukkaTorikesiErrMsg is passed in but not read in this routine.
                    If m_sSyukkaTorikesiWrnMsg.Trim <> "" Then
                        WrnMsg = WrnMsg & vbCrLf & "" & m_sSyukkaTorikesiWrnMsg & vbCrLf
                    End If
                Case Else
                    Exit Sub
            End Select

            ' Adds a separator line only when a warning is already present.
            If WrnMsg <> "" Then WrnMsg = WrnMsg & vbCrLf

            If PI_AutoSyukka = True Then
                Dim bSyukkazumiExist As Boolean = False
                ' Looks for any body line already fully shipped (SYUKKA_FL All), skipping lines at
                ' or beyond gunyTAX_LAST_LINE_NO and lines with DENKU_CD "490"; one such line is
                ' enough to ask the user.
                For idx As Integer = 0 To m_JyuNew.Bd.Count - 1
                    If m_JyuNew.Bd(idx).LINE_NO < gunyTAX_LAST_LINE_NO AndAlso _
                       m_JyuNew.Bd(idx).DENKU_CD <> "490" AndAlso _
                       m_JyuNew.Bd(idx).SYUKKA_FL = FKDef.genmSyukkaFl.All Then
                        bSyukkazumiExist = True
                        Exit For
                    End If
                Next
                If bSyukkazumiExist = True Then
                    ' No is the default, and only Yes goes on; the prompt tells the user that
                    ' existing bulk rental and sales slips will be overwritten.
                    If (MessageBox.Show("既に出荷済みの伝票を更新します。よろしいですか？" & vbCrLf _
                                   & "（既に作成済の一括レンタル・販売品の売上伝票は上書きされます。）",  _
                                    C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) _
                    Then
                        '続行
                    Else
                        Exit Sub
                    End If
                End If

                '------------------------------------------------------------------------
                '出荷時　倉庫使用＝あり　在庫チェック
                '------------------------------------------------------------------------
                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    ' rtn is reused here, and as in SubDataInsert only a negative return stops the
                    ' save.
                    rtn = Souko_ZaikoCheck(ErrCtl, ErrGyo, ErrCol, ErrMsg)
                    If rtn < 0 Then
                        Exit Sub
                    End If
                End If

                Dim SimeYmd_Rentadate As String = ""
                Dim SimeYmd_HanbaiHaiZou As String = ""
                ' Supplies two closing dates: SimeYmd_Rentadate, whose failure focuses the start
                ' date, and SimeYmd_HanbaiHaiZou, whose failure focuses the start or the delivery
                ' date depending on gunySYUKKA_URI_YMD.
                Call Calc_SimeYmd_Rental_Hanbai(SimeYmd_Rentadate, SimeYmd_HanbaiHaiZou)
                ' Same start-date limits as SubDataInsert; Equals("") = False is the same test as
                ' <> "".
                If m_MeisaiExist.IkkatuRental Then
                    '入力可能年月日制御
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        If gunyINP_MIN_YMD > txtStartYmd.Text Then
                            ErrCtl = Me.txtStartYmd
                            ErrMsg = "開始日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                            Exit Sub
                        End If
                    End If
                    '入力可能年月日制御
                    If Trim(gunyINP_MAX_YMD).Equals("") = False Then
                        If txtStartYmd.Text > gunyINP_MAX_YMD Then
                            ErrCtl = Me.txtStartYmd
                            ErrMsg = "開始日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                            Exit Sub
                        End If
                    End If
                ElseIf m_MeisaiExist.Hanbai Then
                    If gunySYUKKA_URI_YMD = genmSyukkaUriYmd.SyukkaYmd Then
                        '入力可能年月日制御
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            If gunyINP_MIN_YMD > txtStartYmd.Text Then
                                ErrCtl = Me.txtStartYmd
                                ErrMsg = "開始日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                                Exit Sub
                            End If
                        End If
                        '入力可能年月日制御
                        If Trim(gunyINP_MAX_YMD).Equals("") = False Then
                            If txtStartYmd.Text > gunyINP_MAX_YMD Then
                                ErrCtl = Me.txtStartYmd
                                ErrMsg = "開始日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                                Exit Sub
                            End If
                        End If
                    End If
                End If
                ' Same delivery-date limits as SubDataInsert, but these two checks do not assign
                ' ErrCtl.
                If Trim(gunyINP_MIN_YMD) <> "" Then
                    If gunyINP_MIN_YMD > Trim(txtHaitYmd.Text) Then
                        ErrMsg = "配達日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                        Exit Sub
                    End If
                End If
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If Trim(txtHaitYmd.Text) > gunyINP_MAX_YMD Then
                        ErrMsg = "配達日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                        Exit Sub
                    End If
                End If

                '請求締切済みチェック（出荷日が請求締日＋1～配達日まで）
                If Trim(g_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                    ' The confirmed date is tested against both closing dates in turn, rental
                    ' first; either one on or before it stops the save. E.g. a rental date after
                    ' the confirmed date but a sales date equal to it still fails on the second
                    ' test.
                    If m_JyuNew.SIME_TYPE = genmSimeType.IkkatsuSime Then
                        Dim SeiqKakuteiYmd As String = Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD)
                        Dim SimeYmd As String = SimeYmd_Rentadate
                        Dim SimeYmdStr As String = Com06.ToYMDFormat(SimeYmd_Rentadate, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                        If SeiqKakuteiYmd >= SimeYmd Then
                            ErrMsg = ErrMsg & SimeYmdStr & "の請求確定済みのため、出荷できません。"
                            ErrCtl = Me.txtStartYmd
                            Exit Sub
                        End If
                        SimeYmd = SimeYmd_HanbaiHaiZou
                        SimeYmdStr = Com06.ToYMDFormat(SimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                        If SeiqKakuteiYmd >= SimeYmd Then
                            ErrMsg = ErrMsg & SimeYmdStr & "の請求確定済みのため、出荷できません。"
                            ' When sales are dated by shipping date, the start date gets focus;
                            ' otherwise the delivery date does.
                            If gunySYUKKA_URI_YMD = genmSyukkaUriYmd.SyukkaYmd Then
                                ErrCtl = Me.txtStartYmd
                            Else
                                ErrCtl = Me.txtHaitYmd
                            End If
                            Exit Sub
                        End If

                    End If

                End If
                '請求締切済みチェック（出荷日の請求締日＝一括レンタル締日または、配達日の請求締日＝売上伝票締日）
                If SkipSimeChk = False AndAlso Trim(g_Toksk.SEIQ_SIM_YMD) <> "" Then
                    ' The rental closing date is tested first, and SimeChk records whether it
                    ' produced a warning (closed date equal or later). Only when it did not is the
                    ' sales closing date tested, so at most one closed-billing warning is added.
                    ' E.g. a closed date earlier than the rental date but equal to the sales date
                    ' gives the warning for the sales date.
                    If m_JyuNew.SIME_TYPE = genmSimeType.IkkatsuSime Then
                        Dim SimeChk As Boolean = False
                        Dim SeiqSimeYmd As String = Com06_99toDD(g_Toksk.SEIQ_SIM_YMD)
                        Dim SimeYmd As String = SimeYmd_Rentadate
                        Dim SimeYmdStr As String = Com06.ToYMDFormat(SimeYmd_Rentadate, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                        Select Case SeiqSimeYmd
                            Case Is < SimeYmd
                                '処理なし
                            Case Is = SimeYmd
                                If g_Toksk.SEIQ_FL = 1 Then
                                    If g_Toksk.SEK_PRN_FL = 0 Then
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    Else
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済み、請求書発行済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                    End If
                                Else
                                    If g_Toksk.SEK_PRN_FL = 0 Then
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    Else
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済み、請求書未発行です。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    End If
                                End If
                                SimeChk = True
                            Case Else
                                If g_Toksk.SEK_PRN_FL = 0 Then
                                    WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                                SimeChk = True
                        End Select

                        If SimeChk = False Then
                            SimeYmd = SimeYmd_HanbaiHaiZou
                            SimeYmdStr = Com06.ToYMDFormat(SimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            Select Case SeiqSimeYmd
                                Case Is < SimeYmd
                                    '処理なし
                                Case Is = SimeYmd
                                    If g_Toksk.SEIQ_FL = 1 Then
                                        If g_Toksk.SEK_PRN_FL = 0 Then
                                            WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                        Else
                                            WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済み、請求書発行済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                        End If
                                    Else
                                        If g_Toksk.SEK_PRN_FL = 0 Then
                                            WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                        Else
                                            WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済み、請求書未発行です。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                        End If
                                    End If
                                    SimeChk = True
                                Case Else
                                    If g_Toksk.SEK_PRN_FL = 0 Then
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                    Else
                                        WrnMsg = WrnMsg & SimeYmdStr & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & SimeYmdStr & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                                    End If
                                    SimeChk = True
                            End Select
                        End If
                    End If
                End If
            End If

            ' One combined prompt with No as the default; any answer but Yes exits through Finally
            ' as an error result.
            If WrnMsg <> "" Then
                If MessageBox.Show(WrnMsg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            ' Unlike SubDataInsert, the checkbox values are also taken when m_KanrenExist.Syukka
            ' is set, so updating an order that already has a related shipment carries the current
            ' choices too.
            If PI_AutoSyukka OrElse m_KanrenExist.Syukka Then
                m_bLetSokudenSyukka = Me.chkSokudenSyukka.Checked
                m_bLetSokudenNhnSeq = Me.chkSokudenNhnSeq.Checked
            End If

            '登録更新専用情報
            With m_BgKousin
                ' Same launch sequence as SubDataInsert, with the update task types.
                .Initialize()
                If PI_AutoSyukka Then
                    .TaskType = bgKousinType.DataUpdate_with_Syukka
                Else
                    .TaskType = bgKousinType.DataUpdate
                End If
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            Me.bgwKousin.RunWorkerAsync()

            BgEntried = True
        Catch ex As Exception
            Dim MyMeth As Reflection.MethodBase = (New StackTrace).GetFrame(0).GetMethod
            ErrMsg = ex.Message & vbCrLf & vbCrLf _
                   & MyMeth.ReflectedType.ToString & vbCrLf & MyMeth.Name
        Finally
            ' Every exit that did not start the worker comes here, with the update task type
            ' chosen by PI_AutoSyukka and the collected focus target.
            If BgEntried = False Then
                With m_BgKousin
                    .Initialize()
                    If PI_AutoSyukka Then
                        .TaskType = bgKousinType.DataUpdate_with_Syukka
                    Else
                        .TaskType = bgKousinType.DataUpdate
                    End If
                    .Result = bgKousinResult.Err
                    .ErrMsg = ErrMsg
                    .FocusRow = ErrGyo
                    .FocusCol = ErrCol
                    .FocusCtl = ErrCtl
                End With
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub

End Class
