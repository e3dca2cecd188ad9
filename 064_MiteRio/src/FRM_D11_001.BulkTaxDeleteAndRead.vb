' Supports the sales-entry form's deletion of a whole slip and the reading of its header and
' detail grid into the work records that the update step saves. Deletion checks billing
' confirmation and closing state, builds one confirmation prompt, then loads m_BgKousin and starts
' the bgwKousin worker. Any early exit goes to SubAfterKousinBtn instead. ReadHdControlsToStruct
' fills m_UriNew's header from screen controls and the customer, staff and old-slip records.
' ReadSpdToList then rebuilds m_UriNew.Bd from the grid, matching each row to m_UriOld.Bd by
' MEI_SEQ and setting an update instruction for the line and its base line.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001
    '売上入力

#Region "一括伝票削除"
    ''' <summary>
    ''' Runs as two stages: validation and confirmation here, then the actual delete on the
    ''' background worker. Every path that does not reach RunWorkerAsync reports through m_BgKousin
    ''' and SubAfterKousinBtn in the Finally block.
    ''' </summary>
    Private Sub SubDataDelete_IkkatuZei()
        Dim strErrMsg As String = ""
        Dim strAddMsg As String = ""
        Dim objCtlFocus As Control = Nothing
        Dim intRowFocus As Integer = -1
        Dim intColFocus As Integer = -1
        ' Set to True only after the worker has been started, so the Finally block can tell a
        ' handed-off delete from an early exit, a cancel or an exception.
        Dim bNini As Boolean = False

        Try
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            m_bLetSokudenNouhin = False
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            'ユーザーオペログ記録
            FK01.FK01_WriteOpeLog("削除", _
                        "売上No: " & txtDenNo.Text & ", " & _
                        "得意先コード: " & txtTokskCd.Text & ", " & _
                        "伝票日付: " & txtDenYmd.Text.Trim())
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            'フォーム基本設定
            Me.Enabled = False
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            'データを削除>>売上データ(画面情報よりワークを入力) 
            m_UriOld.KousinSiji = CLS_D11_Uri.enmKouSiji.Del           '削除 
            '請求確定済のデータは削除できない(R071004追加
            If m_bGenkaOnlyEdit = False Then
                ' The billing-confirmed check runs only when m_bGenkaOnlyEdit is False and a
                ' confirmation date exists. A blank SEIQ_KAKUTEI_YMD means nothing has been
                ' confirmed, so there is nothing to block.
                If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                    Dim strKakuteiYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                    Dim strWkSimeYmd As String = txtSimeYmd.Text
                    Dim strDispWkSimeYmd As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    ' This is a string comparison, so it orders dates correctly only when both
                    ' sides are in the same fixed-width layout. A confirmation date equal to or
                    ' later than the slip's closing date blocks the delete.
                    If strKakuteiYmd >= strWkSimeYmd Then
                        strErrMsg &= strDispWkSimeYmd & "の請求確定済みのため、削除できません。"
                        ' Leaves with strErrMsg filled and bNini still False, so the Finally block
                        ' passes the message on as an error result.
                        Exit Sub
                    End If
                End If
            End If
            '請求残高マスタより前月再請求日付を求める
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                ' Both dates are converted with Com06_99toDD so the Select Case below compares
                ' them in one layout. Only the converted slip date is reformatted for display in
                ' the messages.
                Dim strZanSimeYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                Dim strWkSimeYmd As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                Dim strDispWkSimeYmd As String = Com06.ToYMDFormat(strWkSimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' Compares the latest closing date in the billing-balance record with the slip's
                ' closing date. If the latest closing is earlier, the slip is still unclosed and
                ' no warning is added. If the two are equal, the slip falls in the latest closed
                ' period. Otherwise the slip belongs to an older, already closed period.
                Select Case strZanSimeYmd
                    Case Is < strWkSimeYmd
                        '締処理以降の伝票（未締）
                    Case Is = strWkSimeYmd
                        '最新の請求締切の日付と同じ日付の伝票削除での注意メッセージ 
                        If m_Seqsk.SEIQ_FL = enmSeiqFl.Sumi Then
                            ' In the equal-date case the wording depends on both the closing flag
                            ' and the print flag. The text names the redo of billing closing, and
                            ' also invoice issue only when SEIQ_FL is Sumi and an invoice was
                            ' printed.
                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                strAddMsg &= strDispWkSimeYmd & "の請求締切済みです。" + vbNewLine + _
                                                         "（[はい]を押下した場合は、再度" & strDispWkSimeYmd & _
                                                         "の請求締切処理を行って下さい。）" + vbNewLine + vbNewLine
                            Else
                                strAddMsg &= strDispWkSimeYmd & "の請求締切済み、請求書発行済みです。" + vbNewLine + _
                                                         "（[はい]を押下した場合は、再度" & strDispWkSimeYmd & _
                                                         "の請求締切処理及び請求書発行を行って下さい。）" + vbNewLine + vbNewLine
                            End If
                        Else
                            If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                                strAddMsg &= strDispWkSimeYmd & "の請求締切済みです。" + vbNewLine + _
                                                         "（[はい]を押下した場合は、再度" & strDispWkSimeYmd & _
                                                         "の請求締切処理を行って下さい。）" + vbNewLine + vbNewLine
                            Else
                                strAddMsg &= strDispWkSimeYmd & "の請求締切済み、請求書未発行です。" + vbNewLine + _
                                                         "（[はい]を押下した場合は、再度" & strDispWkSimeYmd & _
                                                         "の請求締切処理を行って下さい。）" + vbNewLine + vbNewLine
                            End If
                        End If
                    ' For slips older than the latest closing, the closing flag is not consulted.
                    ' Only SEK_PRN_FL decides whether the warning also asks for invoice reissue.
                    Case Else
                        '過去の伝票の削除（最新の請求締切より前の伝票の削除）
                        If m_Seqsk.SEK_PRN_FL = genmSekPrnFl.None Then
                            strAddMsg &= strDispWkSimeYmd & "の請求締切済みです。" + vbNewLine + _
                                                     "（[はい]を押下した場合は、再度" & strDispWkSimeYmd & _
                                                     "の請求締切処理を行って下さい。）" + vbNewLine + vbNewLine
                        Else
                            strAddMsg &= strDispWkSimeYmd & "の請求締切済みです。" + vbNewLine + _
                                                     "（[はい]を押下した場合は、再度" & strDispWkSimeYmd & _
                                                     "の請求締切処理及び請求書発行を行って下さい。）" + vbNewLine + vbNewLine
                        End If
                End Select
            End If
            '-----------------------------
            '転記済みの伝票入力の警告メッセージの変更 Mar.19 2021 START
            If m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                '転記済みのデータを削除しようとしている
                strAddMsg += "転記済みのデータを削除しようとしています。" + vbNewLine
                ' Posted slips get an extra warning. When red/black posting is enabled, the text
                ' says a reversing slip will be issued. Otherwise it asks the user to delete the
                ' accounting data by hand.
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    '削除前赤伝を発行
                    strAddMsg += "（[はい]を選択した場合は削除前赤伝を発行します。）" + vbNewLine
                Else
                    '会計データの削除
                    strAddMsg += "（[はい]を選択した場合は会計データの削除もして下さい。）" + vbNewLine
                End If
                strAddMsg += vbNewLine
            End If
            '-----------------------------
            '転記済みの伝票入力の警告メッセージの変更 Mar.19 2021 END

            If MessageBox.Show(strAddMsg & _
                        "この伝票を削除してもよろしいですか？", _
                        C_GAMEN_NAME, _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                ' The prompt defaults to No, and all collected warnings are shown above the
                ' question. Declining exits with strErrMsg still empty, so the Finally block
                ' reports an error result with no message.
                Exit Sub
            End If
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '背景色更新メインルーチン移行用グローバル変数に必要な値を詰める処理
            With Me.m_BgKousin
                ' Initialize clears m_BgKousin before the task type and maintenance time are set,
                ' so no values left from an earlier run reach the worker.
                .Initialize()
                .TaskType = bgKousinType.DataDelete_IkkatuZei       '処理の種類を＞＞＞更新処理
                ' The maintenance timestamp comes from the database server's clock, not the local
                ' machine, so all clients stamp deletes on the same time base.
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)               'メンテ年月
            End With
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '更新処理実行前に処理価確認用変数を初期化
            With Me.m_BgKick_WithWait
                ' The wait-tracking state is reset before the worker starts, so the worker begins
                ' from a cleared state.
                .Initialize()
            End With
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '背景色更新メインルーチン実行
            Me.bgwKousin.RunWorkerAsync()

            ' Reached only if RunWorkerAsync did not throw. From here the form stays disabled, and
            ' the Finally block does nothing more.
            bNini = True
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method. The error text therefore ends
            ' with this class and method name after the exception message.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & _
                            vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & _
                            vbNewLine & objFrame.GetMethod.Name
        Finally
            ' Covers the blocking check, the user's No, and any exception. It builds an error
            ' result with the message and the unset focus targets (-1, -1, Nothing), then runs the
            ' same after-update routine the worker path would use.
            If bNini = False Then
                'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                With Me.m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete_IkkatuZei       '処理の種類を＞＞＞更新処理
                    .Result = FRM_D11_001.bgKousinResult.Err            '戻り値にエラーセット
                    .ErrMsg = strErrMsg
                    .FocusRow = intRowFocus
                    .FocusCol = intColFocus
                    .FocusCtl = objCtlFocus
                End With
                '更新後処理
                SubAfterKousinBtn()
            End If
        End Try
    End Sub
#End Region

#Region "frmデータ>>ワークエリアへ読み込み"
    ''' <summary>
    ''' 画面ヘッダー項目をワークエリアへ読み込む
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>エラーコード（0=Success, 0以外=Err）</returns>
    Private Function ReadHdControlsToStruct( _
                        ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step finishes. Both the fiscal-date failure and an exception
        ' therefore return a non-zero code.
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            With Me.m_UriNew
                .KAISYA_CD = FK01.gstrKaiCd

                Dim intRet1 As Integer
                ' Derives the settlement date from the slip date. A non-zero return ends the read
                ' before any other header field is written.
                intRet1 = FK01.FK01_CalcKessanYmd(Me.txtDenYmd.Text, .SETL_YMD)
                If intRet1 <> 0 Then
                    ' Only code -100 (a date earlier than the oldest registered fiscal period)
                    ' gets a message. Any other non-zero code returns -255 with PO_ErrMsg left
                    ' empty.
                    If intRet1 = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" _
                                                & vbNewLine _
                                                & "売上日に入力することはできません。"
                    End If
                    ' Jumps past the Catch straight to the return, keeping intRet at -255.
                    GoTo EXIT_FUNC
                End If
                ' The monthly closing date is derived from the same slip date. Its return value is
                ' not checked.
                FK01.FK01_CalcMonSimYmd(Me.txtDenYmd.Text, .MON_SIMYMD)

                .DEN_YMD = Me.txtDenYmd.Text
                .HAIT_YMD = Me.txtHaitYmd.Text
                ' A delivery time with no value is stored as an empty string, not the control's
                ' text.
                If txtHaitTime.Value.HasValue Then
                    .HAIT_TIME = Me.txtHaitTime.Text
                Else
                    .HAIT_TIME = ""
                End If
                ' The billing customer code comes from the loaded billing record m_Seqsk, not from
                ' a screen field. The ship-to code comes from the screen.
                .SEQSK_CD = Me.m_Seqsk.CD
                .TOKSK_CD = Me.txtTokskCd.Text
                .TOKSK_NM1 = Me.txtTokskNm1.Text
                .TOKSK_NM2 = Me.txtTokskNm2.Text
                .GENBA_CD = Me.txtGenbaCd.Text
                .GENBA_NM1 = Me.txtGenbaNm1.Text
                .GENBA_NM2 = Me.txtGenbaNm2.Text
                .GOTANTOU = Me.txtGotantou.Text
                .GENKAKE_FL = Me.m_Target.GENKAKE_FL
                ' The closing type is read from the selected item's Tag. With no item selected
                ' this access throws, and the Catch turns it into the error message.
                .SIME_TYPE = cboSimeType.SelectedItem.Tag
                .TAX_PROC_FL = Me.m_Target.TAX_PROC_FL
                .JDATA_NO = Me.m_Target.JDATA_NO
                .JYU_NO = Me.txtJyuNo.Text
                .TOKSK_TNO = Me.txtTokskTno.Text
                .TAN_CD = Me.txtTanCd.Text
                .BUKA_CD = m_Tanto.BUKA_CD                              '（得意先担当単価適用のある場合）
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .KENMEI = Me.txtKenmei.Text
                .POST_NO = Me.txtPostNo.Text
                .ADR1 = Me.txtAdr1.Text
                .ADR2 = Me.txtAdr2.Text
                .TELNO = Me.txtTelNo.Text
                ' Converts the slash-formatted screen date to the 8-digit form. SIME_YMD_INIT then
                ' keeps that converted value alongside it.
                .SIME_YMD = Com06.Com06_DDto99(Me.txtSimeYmd.Text)        'スラッシュ編集→西暦8桁へ
                .SIME_YMD_INIT = .SIME_YMD
                ' The checkbox maps to the Sumi and Mi values of the recorded flag.
                If Me.chkKeijoFl.Checked = True Then
                    .KEIJO_FL = FKDef.genmKeijoFl.Sumi
                Else
                    .KEIJO_FL = FKDef.genmKeijoFl.Mi
                End If
                .TEKI_CD = Me.txtTekiCd.Text
                .TEKI_NM = Me.txtTekiNm.Text
                .MEMO = Me.m_Target.MEMO
                .INPMAN = FK01.gstrInpMan
                'マスタ独自属性
                .M32_TAN_CD = m_Toksk.EIG_TNT_CD.Trim           '(得意先マスタより) 営業担当者コード
                ' Rounding rules for amount and tax are taken from the customer record, not the
                ' screen, so later calculations follow that customer's settings.
                .M32_KNG_HSU_FL = m_Toksk.KNG_HSU_FL            '(得意先マスタより) 金額端数処理
                .M32_TAX_HSU_FL = m_Toksk.TAX_HSU_FL            '(得意先マスタより) 消費税端数処理
                .TOKSK_RM = m_Toksk.RM.Trim                     '(得意先マスタより)

                .TAN_RM = lblTanRm.Text
                .JIGYOU_RM = lblJigyouRm.Text

                ' Only the Add_2 and Edit_2 modes set DATA_NO, DEN_NO, TENSO_FL and KousinSiji. In
                ' any other mode those fields keep whatever m_UriNew already held.
                Select Case Me.m_Mode
                    Case MyMode.Add_2
                        '追加モードの場合
                        .DATA_NO = 0
                        ' A new slip has DATA_NO 0 and takes the slip number typed on screen. It
                        ' always starts as not transferred, with the customer record's counter as
                        ' its initial counter.
                        .DEN_NO = Me.txtDenNo.Text
                        .TENSO_FL = FKDef.genmTensoFl.Mi               '未転送
                        .M32_CNTER = m_Toksk.CNTER                     '(得意先マスタより) 中間データファイル更新回数(INIT)
                        .KousinSiji = CLS_D11_Uri.enmKouSiji.Add       '追加 
                        .IsGenkaOnlyEdit = False
                    Case MyMode.Edit_2
                        '変更モードの場合
                        .DATA_NO = Me.m_UriOld.DATA_NO
                        ' An edit keeps the old slip's data and slip numbers, so the update
                        ' targets the same record.
                        .DEN_NO = Me.m_UriOld.DEN_NO
                        ' An edited slip that was already transferred is marked as changed only
                        ' when red/black posting is enabled. In every other case the old transfer
                        ' flag is kept.
                        If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso _
                            m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                            .TENSO_FL = FKDef.genmTensoFl.Henko         '変更
                        Else
                            .TENSO_FL = m_UriOld.TENSO_FL               '赤黒転記区分 = 0:なし のとき 未転送→未転送 転送済→転送済
                        End If
                        .KousinSiji = CLS_D11_Uri.enmKouSiji.Upd       '更新 
                        ' The cost-only edit flag is passed through only for edits. Adds always
                        ' clear it.
                        .IsGenkaOnlyEdit = m_bGenkaOnlyEdit
                End Select
            End With

            ' Reached only when every assignment succeeded.
            intRet = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & _
                            vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & _
                            vbNewLine & objFrame.GetMethod.Name
        End Try
' Both the normal end and the early GoTo land here, so intRet is 0 only on full success.
EXIT_FUNC:
        Return intRet
    End Function

    ''' <summary>
    ''' SpreadからListへ読込を行う
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>エラーコード（0=Success, 0以外=Err）</returns>
    Private Function ReadSpdToList( _
                    ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on an unmatched detail row or an exception, and becomes 0 only after every
        ' block has been read.
        Dim intRet As Integer = -255
        Dim intSpdDataIdx As Integer                            'SPREAD1のデータ戴きNo
        Dim m_SpdHideOtherFld As New typSpdHideFld
        Dim intHosyuIdx As Integer
        Dim intStartRow As Integer                              'データ保存先頭行

        Dim typ_sBase As New CLS_D11_Uri.gtypUriBd
        ' Marks whether the current line carries a base line. It is reset for each Add or Upd line
        ' before being decided.
        Dim blnKihon As Boolean                                 '基本：本線判定フラグ

        Try
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            PO_ErrMsg = ""
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            m_UriNew.Bd.Clear()
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            intStartRow = Me.spd1_Main.RowCount - 1
            ' When the grid allows adding rows, the last DanSuu rows are the empty entry block and
            ' are left out. Example with DanSuu 2 and 10 rows: the start becomes 9-2=7, and the
            ' loop reads rows 0, 2, 4 and 6. Without row adding it reads 0, 2, 4, 6 and 8.
            If Me.m_GamenKyoka.RowAdd = True Then
                '(SPREADに行追加がある場合は保存の先頭行をシフトする)
                intStartRow = intStartRow - Me.m_SpdInfo.DanSuu
            End If
            With Me.m_SpdInfo
                ' Each record spans DanSuu grid rows, and intDataCnt is the first row of the
                ' current record. Each field is read at intDataCnt plus that field's Dan offset,
                ' in that field's Retu column.
                For intDataCnt As Integer = 0 To intStartRow - .DanSuu + 1 Step .DanSuu
                    ' A hidden grid cell holds an index into m_SpdHideFldLst. That list carries
                    ' the values the grid does not show, such as codes, order links and tax
                    ' amounts.
                    intSpdDataIdx = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.HidOther).Dan, .Fld(CLS_D11_Uri.enmSpdFld.HidOther).Retu)
                    ' MEI_SEQ 0 marks a row that was added on screen. A non-zero value ties the
                    ' row to a detail line loaded from the database.
                    m_SpdHideOtherFld = m_SpdHideFldLst(intSpdDataIdx)
                    '--------------------------------------------------------------
                    'まず既存のリストから読込行にてセットする
                    If m_SpdHideOtherFld.MEI_SEQ = 0 Then
                        '---SPREAD読込時に新規行の場合（行編集として）---
                        'イニシャライズされていない場合あるのでここで再イニシャライズする
                        typ_sBase.Initialize()
                    Else
                        '---SPREAD読込時に既存行のデータが残っている行の場合---
                        'MEI_SEQが等しいデータをリストから探す
                        intHosyuIdx = -1
                        ' Linear search of the loaded details for the first line with the same
                        ' MEI_SEQ. That line becomes the base, so fields not overwritten below
                        ' keep their loaded values.
                        For intRetuCnt As Integer = 0 To m_UriOld.Bd.Count - 1
                            If m_UriOld.Bd(intRetuCnt).MEI_SEQ = m_SpdHideOtherFld.MEI_SEQ Then
                                intHosyuIdx = intRetuCnt
                                Exit For
                            End If
                        Next
                        ' A row whose MEI_SEQ is missing from m_UriOld.Bd stops the whole read
                        ' with a message naming that sequence. m_UriNew.Bd is left holding only
                        ' the rows read so far.
                        If intHosyuIdx = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbNewLine & _
                                        "明細SEQ＝" & CStr(m_SpdHideOtherFld.MEI_SEQ) & _
                                        "のデータが読み込み時のリスト内に見つかりません。"
                            GoTo EXIT_FUNC
                        End If
                        'リストから戴き、変更を行う
                        typ_sBase = Me.m_UriOld.Bd.Item(intHosyuIdx)
                    End If
                    ' The row's delete checkbox is read first, because it later decides the line's
                    ' update instruction.
                    typ_sBase.DelChk = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.DelChk).Dan, .Fld(CLS_D11_Uri.enmSpdFld.DelChk).Retu)

                    'SPREADの行ヘッダーを入れる
                    With Me.spd1_Main.RowHeader.Cells(intDataCnt, 0)    'データNo
                        ' A non-numeric row header, such as a blank, gives line number 0.
                        If IsNumeric(.Value) = True Then
                            typ_sBase.LINE_NO = .Value
                        Else
                            typ_sBase.LINE_NO = 0
                        End If
                    End With

                    ' Codes come from the hidden fields, and most display names and amounts come
                    ' from grid cells. Both kinds are written over the base taken from the loaded
                    ' line or the freshly initialized one.
                    typ_sBase.DENKU_CD = m_SpdHideOtherFld.DENKU_CD
                    typ_sBase.SYUKKA_FL = m_SpdHideOtherFld.SYUKKA_FL
                    typ_sBase.HIN_CD = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.HinCd).Dan, .Fld(CLS_D11_Uri.enmSpdFld.HinCd).Retu)
                    typ_sBase.HIN_NM1 = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.HinNm1).Dan, .Fld(CLS_D11_Uri.enmSpdFld.HinNm1).Retu)
                    typ_sBase.KIKAKU = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Kikaku).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Kikaku).Retu)
                    'R100712 倉庫項目が使用していない場合の処理を追加
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        ' Warehouse fields are set only when warehouses are in use. Otherwise they
                        ' keep the loaded value for existing rows, or the initialized value for
                        ' new rows.
                        typ_sBase.SOUKO_CD = m_SpdHideOtherFld.SOUKO_CD
                        typ_sBase.SOUKO_RM = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.SoukoRM).Dan, .Fld(CLS_D11_Uri.enmSpdFld.SoukoRM).Retu)
                    End If
                    ' Quantity, unit name, period and amount cells are assigned directly from
                    ' GetValue, so their types must fit the corresponding fields.
                    typ_sBase.SUR = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Sur).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Sur).Retu)
                    'R071210追加
                    typ_sBase.TANI_NM = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Tani).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Tani).Retu)
                    'R090930
                    typ_sBase.HIN_SYU_CD = m_SpdHideOtherFld.HIN_SYU_CD
                    typ_sBase.HIN_SYU_RM = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.HinSyuRm).Dan, .Fld(CLS_D11_Uri.enmSpdFld.HinSyuRm).Retu)
                    typ_sBase.HIN_SYU_BNR = m_SpdHideOtherFld.HIN_SYU_BNR   'R100713
                    typ_sBase.KIKAN_FROM = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Kikan).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Kikan).Retu)
                    typ_sBase.KIKAN_TO = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.KikanTo).Dan, .Fld(CLS_D11_Uri.enmSpdFld.KikanTo).Retu)
                    'R090930
                    typ_sBase.HAIT_KBN = m_SpdHideOtherFld.HAIT_KBN_CD
                    'R090930
                    typ_sBase.TUKISU = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Tukisu).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Tukisu).Retu)
                    typ_sBase.NISSU = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Nissu).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Nissu).Retu)
                    typ_sBase.GENTANKA = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.GenTanka).Dan, .Fld(CLS_D11_Uri.enmSpdFld.GenTanka).Retu)
                    typ_sBase.GENKA = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Genka).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Genka).Retu)
                    typ_sBase.TANKA = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Tanka).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Tanka).Retu)
                    typ_sBase.KIN = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Kin).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Kin).Retu)
                    'R100311
                    typ_sBase.SIRSK_CD = m_SpdHideOtherFld.SIRSK_CD
                    typ_sBase.SIRSK_RM = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.SirskRM).Dan, .Fld(CLS_D11_Uri.enmSpdFld.SirskRM).Retu)
                    typ_sBase.BIKOU = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Bikou).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Bikou).Retu)
                    'R090902
                    If Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.Check).Dan, .Fld(CLS_D11_Uri.enmSpdFld.Check).Retu) = True Then
                        ' The check cell compared with True becomes 1 or 0. Any other cell value,
                        ' including empty, gives 0.
                        typ_sBase.CHECK_MK = 1 '（ＯＮ）
                    Else
                        typ_sBase.CHECK_MK = 0 '（ＯＦＦ）
                    End If
                    typ_sBase.SET_OYAKO_FL = m_SpdHideOtherFld.SET_OYAKO_FL

                    '課税1
                    typ_sBase.KAZEI_CD = m_SpdHideOtherFld.KAZEI_CD
                    'R100713 追加 20130804 END
                    'R110714
                    typ_sBase.KAZEI_RM = Me.spd1_Main.GetValue(intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.KazeiRM).Dan, .Fld(CLS_D11_Uri.enmSpdFld.KazeiRM).Retu)
                    'R100713 END
                    typ_sBase.JDATA_NO = m_SpdHideOtherFld.JDATA_NO
                    ' The order-side link and counter are copied from the hidden fields, so the
                    ' update can reach the order line this sale came from.
                    typ_sBase.JYU_NO = m_SpdHideOtherFld.JYU_NO
                    typ_sBase.CNTER_Jyu = m_SpdHideOtherFld.JCNTER
                    typ_sBase.JMEI_SEQ = m_SpdHideOtherFld.JMEI_SEQ
                    typ_sBase.JLINE_NO = m_SpdHideOtherFld.JLINE_NO
                    'R100622
                    typ_sBase.SYUKKA_DATA_NO = m_SpdHideOtherFld.SYUKKA_DATA_NO
                    typ_sBase.HENK_YMD = m_SpdHideOtherFld.HENK_YMD
                    'R100622 END
                    typ_sBase.KENSYU_DATA_NO = m_SpdHideOtherFld.KENSYU_DATA_NO
                    typ_sBase.KENSYU_MEI_SEQ = m_SpdHideOtherFld.KENSYU_MEI_SEQ
                    typ_sBase.SEIBIURI_DATA_NO = m_SpdHideOtherFld.SEIBIURI_DATA_NO
                    typ_sBase.SEIBIURI_MEI_SEQ = m_SpdHideOtherFld.SEIBIURI_MEI_SEQ
                    typ_sBase.SEIBIURI_LINE_NO = m_SpdHideOtherFld.SEIBIURI_LINE_NO
                    typ_sBase.SEIBI_FL = m_SpdHideOtherFld.SEIBI_FL
                    ' Tax rate, tax-exclusive value and tax are taken from the hidden fields, not
                    ' recomputed here.
                    typ_sBase.ZEIRIT = m_SpdHideOtherFld.ZEIRIT
                    typ_sBase.ZEIOFF = m_SpdHideOtherFld.ZEIOFF
                    typ_sBase.ZEI = m_SpdHideOtherFld.ZEI
                    ' Lump-sum tax is zeroed on every detail line, for both new and existing rows.
                    typ_sBase.IKKATUZEI = 0
                    typ_sBase.SyukkaCnt_Other = m_SpdHideOtherFld.SyukkaCnt_Other
                    typ_sBase.SyukkaSur_Other = m_SpdHideOtherFld.SyukkaSur_Other
                    'R100216追加
                    typ_sBase.JyuHinSyuCd = m_SpdHideOtherFld.JyuHinSyuCd
                    typ_sBase.JyuSur = m_SpdHideOtherFld.JyuSur
                    typ_sBase.JyuTanka = m_SpdHideOtherFld.JyuTanka
                    typ_sBase.JyuGentanka = m_SpdHideOtherFld.JyuGenTanka
                    typ_sBase.JyuGenka = m_SpdHideOtherFld.JyuGenka
                    typ_sBase.JyuKin = m_SpdHideOtherFld.JyuKin
                    typ_sBase.JyuStartYmd = m_SpdHideOtherFld.JyuStartYmd
                    'R100405追加
                    typ_sBase.Hin_JIGYOU_CD = m_SpdHideOtherFld.Hin_JIGYOU_CD
                    typ_sBase.Hin_TANI_JUR = m_SpdHideOtherFld.Hin_TANI_JUR
                    typ_sBase.Hin_HGEN_TNK_NUKI_RENT = m_SpdHideOtherFld.Hin_HGEN_TNK_NUKI_RENT
                    typ_sBase.Hin_HGEN_TNK_NUKI_HI = m_SpdHideOtherFld.Hin_HGEN_TNK_NUKI_HI
                    typ_sBase.Hin_HGEN_TNK_NUKI_TUKI = m_SpdHideOtherFld.Hin_HGEN_TNK_NUKI_TUKI
                    typ_sBase.Hin_HURI_TNK_NUKI_KIHON = m_SpdHideOtherFld.Hin_HURI_TNK_NUKI_KIHON
                    typ_sBase.Hin_MESSON_TNK_NUKI = m_SpdHideOtherFld.Hin_MESSON_TNK_NUKI
                    typ_sBase.Hin_MESSON_GEN_TNK_NUKI = m_SpdHideOtherFld.Hin_MESSON_GEN_TNK_NUKI
                    typ_sBase.Hin_ZAIKO_YOUHI = m_SpdHideOtherFld.Hin_ZAIKO_YOUHI
                    typ_sBase.Hin_TANPIN_FL = m_SpdHideOtherFld.Hin_TANPIN_FL
                    typ_sBase.Hin_GENKA_HOU = m_SpdHideOtherFld.Hin_GENKA_HOU
                    typ_sBase.INPMAN = FK01.gstrInpMan
                    ' Every line read here gets counter -1, whatever value the loaded line had.
                    typ_sBase.CNTER = -1
                    '更新指示
                    If m_SpdHideOtherFld.MEI_SEQ = 0 Then
                        '追加行の場合
                        If typ_sBase.DelChk = True Then
                            ' A new row that is also ticked for deletion never existed in the
                            ' database, so it is skipped instead of deleted.
                            typ_sBase.KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                        Else
                            typ_sBase.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                        End If
                    Else
                        'シート上の行データの削除区分がTrueの場合
                        If typ_sBase.DelChk = True Then
                            ' Existing rows become Del when ticked and Upd otherwise, so every
                            ' loaded line that is still on screen is written back.
                            typ_sBase.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        Else
                            typ_sBase.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                        End If
                    End If
                    ' The base line's instruction follows the detail line's instruction. Add and
                    ' Upd lines may create, update or remove a base line. Deleted lines remove it
                    ' if it exists. Skipped lines skip it.
                    Select Case typ_sBase.KousinSiji
                        Case CLS_D11_Uri.enmKouSiji.Add, CLS_D11_Uri.enmKouSiji.Upd
                            blnKihon = False
                            ' A base line applies only to slip types "510" and "520" with
                            ' HIN_SYU_BNR of 101 or more. Example: "520" with 101 gives True,
                            ' while "520" with 100, or any other slip type, gives False.
                            Select Case typ_sBase.DENKU_CD
                                Case "510", "520"
                                    If typ_sBase.HIN_SYU_BNR >= 101 Then
                                        blnKihon = True
                                    End If
                            End Select
                            ' When a base line applies, its tax code, name and rate are copied
                            ' from the detail line. Its price, amount and cost come from the
                            ' grid's base columns.
                            If blnKihon = True Then
                                typ_sBase.KihonLine.KAZEI_CD = typ_sBase.KAZEI_CD
                                typ_sBase.KihonLine.KAZEI_RM = typ_sBase.KAZEI_RM       'R181211
                                typ_sBase.KihonLine.ZEIRIT = typ_sBase.ZEIRIT
                                typ_sBase.KihonLine.TANKA = Me.spd1_Main.GetValue( _
                                                        intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.KihonTanka).Dan, _
                                                        .Fld(CLS_D11_Uri.enmSpdFld.KihonTanka).Retu)
                                typ_sBase.KihonLine.KIN = Me.spd1_Main.GetValue( _
                                                        intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.KihonKin).Dan, _
                                                        .Fld(CLS_D11_Uri.enmSpdFld.KihonKin).Retu)
                                ' The base line's tax-exclusive value and tax come from the hidden
                                ' fields. Its lump-sum tax is zeroed like the detail line's.
                                typ_sBase.KihonLine.ZEIOFF = m_SpdHideOtherFld.KIHON_ZEIOFF
                                typ_sBase.KihonLine.ZEI = m_SpdHideOtherFld.KIHON_ZEI
                                typ_sBase.KihonLine.IKKATUZEI = 0
                                typ_sBase.KihonLine.GENTANKA = Me.spd1_Main.GetValue( _
                                                        intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.KihonGentanka).Dan, _
                                                        .Fld(CLS_D11_Uri.enmSpdFld.KihonGentanka).Retu)
                                typ_sBase.KihonLine.GENKA = Me.spd1_Main.GetValue( _
                                                        intDataCnt + .Fld(CLS_D11_Uri.enmSpdFld.KihonGenka).Dan, _
                                                        .Fld(CLS_D11_Uri.enmSpdFld.KihonGenka).Retu)
                                ' The base line also gets counter -1, matching the detail line.
                                typ_sBase.KihonLine.CNTER = -1
                                With typ_sBase.KihonLine
                                    'R100215
                                    If Trim(m_UriNew.KESSAN_SETL_YMD) = "" Then
                                        ' The base line's Upd or Add is set only when
                                        ' KESSAN_SETL_YMD is blank. Otherwise its KousinSiji keeps
                                        ' whatever the loaded or initialized line carried.
                                        If .ExistLine = True Then
                                            .KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                                        Else
                                            .KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                                        End If
                                    End If
                                End With    'R100215
                            Else
                                ' A line that no longer qualifies for a base line deletes one that
                                ' was stored before, and skips when none exists.
                                With typ_sBase.KihonLine
                                    If .ExistLine = True Then
                                        .KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                                    Else
                                        .KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                                    End If
                                End With
                            End If
                        ' Deleting a detail line also deletes its stored base line. If no base
                        ' line exists, nothing is written for it.
                        Case CLS_D11_Uri.enmKouSiji.Del
                            With typ_sBase.KihonLine
                                If .ExistLine = True Then
                                    .KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                                Else
                                    .KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                                End If
                            End With
                        ' Only Skip reaches here, which means a new row ticked for deletion, so
                        ' its base line is skipped too.
                        Case Else
                            typ_sBase.KihonLine.KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                    End Select
                    ' Lines are appended in grid order, so m_UriNew.Bd follows the screen's row
                    ' order.
                    m_UriNew.Bd.Add(typ_sBase)
                Next
            End With

            ' Reached only after every grid record has been matched and appended.
            intRet = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & _
                        vbNewLine & vbNewLine & _
                        objFrame.GetMethod.ReflectedType.ToString & _
                        vbNewLine & objFrame.GetMethod.Name
        End Try
' Both the unmatched-MEI_SEQ exit and the normal end arrive here, so the caller gets -255 for the
' first and 0 only for the second.
EXIT_FUNC:
        Return intRet
    End Function
#End Region

End Class
