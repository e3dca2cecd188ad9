' Checks stock for the order's detail rows before saving, then runs the save itself on a
' background worker. Souko_ZaikoCheck walks the details, requires a warehouse where the item needs
' stock control, and passes eligible rows to ZaikoCheck. ZaikoCheck keeps the
' warehouse/item/management-number combinations already checked in m_ZaikoChecked and tests
' current stock against minimum, maximum or running totals. Depending on gunyCHECK_ZAIKO, a
' finding either stops with the spreadsheet cell to focus or asks the user whether to continue.
' Calc_SimeYmd_Rental_Hanbai derives closing dates. bgwKousin_DoWork inserts, updates or deletes
' the order, optionally uploads or clears the attached ledger document, performs or cancels
' shipment, and leaves its results in m_BgKousin for the completion handler.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Input
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    'スプレッド共通

    '明細データ

    '------------------------------------------------------------------------------------------------------------------------------------
    '   在庫チェック
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Function Souko_ZaikoCheck(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the loop finishes. A stop through GoTo END_PROC returns -255 with
        ' PO_ErrRow/PO_ErrCol pointing at the cell to focus. PO_ErrMsg then holds the reason, or
        ' is empty when the user declined to continue after a warning.
        Dim zRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim ret As Integer
            Dim zPtr1 As Integer
            Dim ii As Integer
            ' Rows marked DelChk are skipped. zPtr1 is the first spreadsheet row of detail ii,
            ' since each detail spans DanSuu rows. For example, with DanSuu 2, detail 3 starts at
            ' row 6, and a field on its second row (Dan 1) is reported at row 7.
            For ii = 0 To m_JyuNew.Bd.Count - 1 'ZAIKO_CHECK
                ' Reset for each detail, so a row whose stock check is not run counts as passing.
                ret = 0
                zPtr1 = ii * m_SpdInfo.DanSuu
                If m_JyuNew.Bd(ii).DelChk = False Then

                    FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, m_JyuNew.Bd(ii).DENKU_CD)

                    '在庫有要の時に倉庫が空欄だったらエラーにする
                    If m_JyuNew.Bd(ii).Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                        ' A blank warehouse is an error only for the four detail codes listed
                        ' below. For other codes the row falls through to ZaikoCheckSkip, where
                        ' the blank warehouse sends it straight to the next detail.
                        If m_JyuNew.Bd(ii).SOUKO_CD.Trim = "" Then
                            Select Case Trim(m_JyuNew.Bd(ii).DENKU_CD)
                                Case "410", "420", "412", "422"
                                Case Else
                                    GoTo ZaikoCheckSkip
                            End Select

                            With m_SpdInfo.Fld(fldId.SOUKO_CD)
                                PO_ErrRow = zPtr1 + .Dan
                                PO_ErrCol = .Retu
                            End With
                            PO_ErrMsg = "この明細の商品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                            GoTo END_PROC
                        End If
                    End If

ZaikoCheckSkip:
                    '在庫チェックOFFの時
                    If Trim(m_JyuNew.Bd(ii).SOUKO_CD) = "" Then GoTo ZaikoCheckNext
                    ' Stock comparison needs a warehouse and is skipped when gunyCHECK_ZAIKO is 0.
                    ' Only codes 410 and 420 are compared, a narrower set than the blank-warehouse
                    ' rule above.
                    If gunyCHECK_ZAIKO = 0 Then GoTo ZaikoCheckNext

                    Select Case Trim(m_JyuNew.Bd(ii).DENKU_CD)
                        Case "410", "420"
                        Case Else
                            GoTo ZaikoCheckNext
                    End Select

                    With m_JyuNew.Bd(ii)
                        ' Details with SyukkaCnt above zero are not compared, leaving ret at 0.
                        If m_JyuNew.Bd(ii).SyukkaCnt <= 0 Then
                            ret = Me.ZaikoCheck(m_JyuNew.Bd(ii), PO_ErrMsg)
                        End If
                        Select Case ret
                            Case 0
                            ' -5 means the same warehouse, item and management number already
                            ' appeared earlier in this pass, so the KIKAKU cell is flagged.
                            Case -5
                                PO_ErrMsg = "同じ管理番号が指定されています。"
                                ' In warning mode the form is re-enabled and the editor opened on
                                ' the offending cell, so the user sees it while answering; the
                                ' form is disabled again afterwards. Yes clears the position and
                                ' moves on; No stops with an empty message. Any other mode stops
                                ' at once.
                                If gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                    With m_SpdInfo.Fld(fldId.KIKAKU)
                                        PO_ErrRow = zPtr1 + .Dan
                                        PO_ErrCol = .Retu
                                    End With

                                    'メッセージの間はマウスカーソルを戻す
                                    Me.Enabled = True
                                    Call HideEditor(False)
                                    spd1.Focus()
                                    Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                    ' ret is reused for the dialog result. It is reset at the top
                                    ' of the next iteration, so this does not leak into the next
                                    ' detail.
                                    ret = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    Me.Enabled = False
                                    PO_ErrMsg = ""
                                    If ret = Windows.Forms.DialogResult.Yes Then
                                        PO_ErrRow = -1
                                        PO_ErrCol = -1
                                    Else
                                        GoTo END_PROC
                                    End If
                                Else
                                    With m_SpdInfo.Fld(fldId.KIKAKU)
                                        PO_ErrRow = zPtr1 + .Dan
                                        PO_ErrCol = .Retu
                                    End With
                                    GoTo END_PROC
                                End If
                            ' 100, 200 and 300 are ZaikoCheck's stock findings. They follow the
                            ' same warning-or-stop rule as -5 but point at the HIN_CD cell.
                            Case 100, 200, 300
                                If gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then
                                    With m_SpdInfo.Fld(fldId.HIN_CD)
                                        PO_ErrRow = zPtr1 + .Dan
                                        PO_ErrCol = .Retu
                                    End With

                                    'メッセージの間はマウスカーソルを戻す
                                    Me.Enabled = True
                                    Call HideEditor(False)
                                    spd1.Focus()
                                    Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)

                                    ret = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf & "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    Me.Enabled = False
                                    PO_ErrMsg = ""
                                    If ret = Windows.Forms.DialogResult.Yes Then
                                        PO_ErrRow = -1
                                        PO_ErrCol = -1
                                    Else
                                        GoTo END_PROC
                                    End If
                                Else
                                    With m_SpdInfo.Fld(fldId.HIN_CD)
                                        PO_ErrRow = zPtr1 + .Dan
                                        PO_ErrCol = .Retu
                                    End With
                                    GoTo END_PROC
                                End If
                            ' Any other code, including -255 from ZaikoCheck, stops with the
                            ' message ZaikoCheck left and the item cell as the focus.
                            Case Else
                                With m_SpdInfo.Fld(fldId.HIN_CD)
                                    PO_ErrRow = zPtr1 + .Dan
                                    PO_ErrCol = .Retu
                                End With
                                GoTo END_PROC
                        End Select
                    End With
ZaikoCheckNext:
                End If
            Next

            ' Reached only when the loop finishes without jumping to END_PROC; rows skipped by the
            ' rules above count as passed.
            zRtn = 0
        Catch ex As Exception
            ' On an exception zRtn stays -255, and the message joins the exception text with the
            ' type and method where it was caught.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
END_PROC:
        Return zRtn
    End Function

    '------------------------------------------------------------------------------------------------------------------------------------
    '   在庫チェック
    '   戻り:-255 ｴﾗｰ発生
    '         0   OK
    '         その他 エラー
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Function ZaikoCheck(ByRef PI_Bd As CLS_D06_Jyu.gtypJyuBd, ByRef PO_ErrMsg As String) As Integer
        ' The -255 default covers exceptions and failed stock lookups; those lookups leave their
        ' own message in PO_ErrMsg.
        Dim zRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim ii As Integer
            Dim ret As Integer
            ' m_ZaikoChecked is read from index 1 upward, and index 0 is never compared.
            ' Combinations accumulate here, so each one is looked up against stock only once.
            For ii = 1 To m_ZaikoChecked.Length - 1
                ' With no management number, any earlier entry for the same warehouse and item
                ' counts as already checked and returns 0 without a lookup, whatever its KANRI_NO.
                If PI_Bd.KIKAKU = "" Then '管理番号が空か調べる
                    If m_ZaikoChecked(ii).SOUKO_CD <> PI_Bd.SOUKO_CD Then Continue For
                    If m_ZaikoChecked(ii).HIN_CD <> PI_Bd.HIN_CD Then Continue For
                    zRtn = 0
                    GoTo END_PROC
                Else
                    ' With a management number, all three values must match, and a match is
                    ' reported as -5.
                    If m_ZaikoChecked(ii).SOUKO_CD <> PI_Bd.SOUKO_CD Then Continue For
                    If m_ZaikoChecked(ii).HIN_CD <> PI_Bd.HIN_CD Then Continue For
                    If m_ZaikoChecked(ii).KANRI_NO <> PI_Bd.KIKAKU Then Continue For
                    '同じ管理番号、商品コード、倉庫が指定された
                    zRtn = -5
                    GoTo END_PROC
                End If
            Next
            ' The array grows by one slot, and the combination is stored before the stock lookup,
            ' so it stays recorded even when the lookup fails or finds a shortage. For example,
            ' with Length 1 the loop runs no times and the entry goes to index 1.
            ii = m_ZaikoChecked.Length
            ReDim Preserve m_ZaikoChecked(ii)
            With m_ZaikoChecked(ii)
                .SOUKO_CD = PI_Bd.SOUKO_CD
                .KANRI_NO = PI_Bd.KIKAKU
                .HIN_CD = PI_Bd.HIN_CD
            End With

            If PI_Bd.KIKAKU = "" Then '管理番号が空か調べる
                Dim zGenZaiko As typGenZaiko
                ' A -255 from CalcGenZaiko is passed on with its message. Any other non-zero
                ' result skips the min/max tests, and the detail passes.
                ret = Me.CalcGenZaiko(PI_Bd.SOUKO_CD, PI_Bd.HIN_CD, m_KjnDate.ZaikoKjnYmd, zGenZaiko, PO_ErrMsg)
                If ret = -255 Then
                    GoTo END_PROC
                ElseIf ret <> 0 Then
                    'nop
                Else
                    Dim ZaikoSur As String
                    ZaikoSur = Format(zGenZaiko.JituSur, gstrFmtSurSyosuDisp)
                    '現在庫が最低在庫を割り込んでいる
                    If zGenZaiko.SaiteiZai > zGenZaiko.JituSur Then
                        zRtn = 100
                        PO_ErrMsg = "倉庫＝ " & PI_Bd.SOUKO_RM & " 、商品コード＝ " & PI_Bd.HIN_CD & " の商品の最新貸出可能数量が、" & vbCrLf & _
                                    "最低在庫を割り込んでいます。" & vbCrLf & _
                                    "（最新貸出可能数量＝ " & ZaikoSur & " ）"
                        GoTo END_PROC
                    End If

                    '現在庫が最大在庫を超えている
                    If zGenZaiko.SaidaiZai = 0 Then
                        '最大在庫が0の時は超過チェックを行わない
                        'nop
                    ElseIf zGenZaiko.JituSur > zGenZaiko.SaidaiZai Then
                        ' For example, maximum 10 and quantity 12 give 200.
                        zRtn = 200
                        PO_ErrMsg = "倉庫＝ " & PI_Bd.SOUKO_RM & " 、商品コード＝ " & PI_Bd.HIN_CD & " の商品の最新貸出可能数量が、" & vbCrLf & _
                                    "最大在庫を超過しています。" & vbCrLf & _
                                    "（最新貸出可能数量＝ " & ZaikoSur & " ）"
                        GoTo END_PROC
                    End If
                End If
            Else
                Dim typ As FK11.gtypFK11RuikeiSum = Nothing
                typ.Initialize()
                ' With a management number, the running total for that warehouse, item and number
                ' up to m_KjnDate.ZaikoKjnYmd is fetched. A negative return ends with -255 and the
                ' lookup's message.
                ret = FK11.GetRuikeiSum(PI_Bd.SOUKO_CD, PI_Bd.HIN_CD, PI_Bd.KIKAKU, m_KjnDate.ZaikoKjnYmd, typ, PO_ErrMsg, "", 0, True, False)
                If ret < 0 Then
                    'エラーメッセージセット済み
                    GoTo END_PROC
                Else
                    ' This detail's quantity is taken off the total. For example, 5 in stock and 7
                    ' requested leaves -2, giving 300.
                    typ.SUR -= PI_Bd.SUR
                    If typ.SUR < 0 Then
                        zRtn = 300
                        PO_ErrMsg = "倉庫＝ " & PI_Bd.SOUKO_RM & " 、商品コード＝ " & PI_Bd.HIN_CD & " 、" & gstrKIKAKU_TITLE & "＝ " & PI_Bd.KIKAKU & " の在庫がマイナスになります"
                        GoTo END_PROC
                    End If
                End If
            End If

            zRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
END_PROC:
        Return zRtn
    End Function

    '------------------------------------------------------------------------------------------------------------------------------------
    '   賃貸、販売用 支払い確定ＳＩＭＥ日計算 Calc_SimeYmd_Rental_Hanbai
    '------------------------------------------------------------------------------------------------------------------------------------
    '   引数：
    '       EDIT  PO_RentSimeYmd：賃貸用締YMD
    '       EDIT  PO_HanSimeYmd ：販売用締YMD

    '   戻値：なし
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Calc_SimeYmd_Rental_Hanbai(ByRef PO_RentSimeYmd As String, ByRef PO_HanSimeYmd As String)
        ' Both outputs start empty. When m_Target.SIME_YMD_FL is Uri, both dates come from
        ' FK01_CalcSimeYmd with the type in cboSimeType. The rental date uses the start date. The
        ' sales date uses the start date, or txtHaitYmd when gunySYUKKA_URI_YMD is non-zero.
        ' Otherwise both simply take txtSimeYmd.
        PO_RentSimeYmd = ""
        PO_HanSimeYmd = ""
        If m_Target.SIME_YMD_FL = genmSimeYmdFl.Uri Then
            Dim strKEY_YMD As String
            strKEY_YMD = txtStartYmd.Text
            FK01.FK01_CalcSimeYmd(strKEY_YMD, CType(cboSimeType.SelectedItem.Tag, FKDef.genmSimeType), g_SimeYmdChkArgs.SIME_YMD, g_SimeYmdChkArgs.KET_MD, PO_RentSimeYmd)

            strKEY_YMD = ""
            If gunySYUKKA_URI_YMD = 0 Then  '出荷日 vs 売上日
                strKEY_YMD = txtStartYmd.Text
            Else
                strKEY_YMD = txtHaitYmd.Text
            End If
            FK01.FK01_CalcSimeYmd(strKEY_YMD, CType(cboSimeType.SelectedItem.Tag, FKDef.genmSimeType), g_SimeYmdChkArgs.SIME_YMD, g_SimeYmdChkArgs.KET_MD, PO_HanSimeYmd)
        Else
            PO_RentSimeYmd = txtSimeYmd.Text
            PO_HanSimeYmd = txtSimeYmd.Text
        End If
    End Sub

    ''' <summary>
    ''' Runs on the background worker. A failed insert, update or delete exits at once, so neither
    ''' the ledger step nor the shipment step runs for it.
    ''' </summary>
    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataInsert, bgKousinType.DataInsert_with_Syukka
                Dim ret1 As Integer
                ' On success, the new order number is announced only when g_Settei item 1 is on;
                ' otherwise DenNoMsg is cleared.
                ret1 = g_clsJyu.InsertOneDenpyo(m_JyuNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)
                If ret1 = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                    If g_Settei.Kinou_ItemValue(1) = True Then
                        m_BgKousin.DenNoMsg = "受注No[" & m_JyuNew.JYU_NO & "]で登録しました。"
                    Else
                        m_BgKousin.DenNoMsg = ""
                    End If
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                    Exit Sub
                End If
            Case bgKousinType.DataUpdate, bgKousinType.DataUpdate_with_Syukka
                ' Update and delete map their return code three ways: -150 or -100 to Warikomi, 0
                ' to Ok, anything else to Err.
                Dim ret1 = g_clsJyu.UpdateOneDenpyo(m_JyuNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                If ret1 = -150 OrElse ret1 = -100 Then    '-150:ロックエラー   -100:排他制御エラー
                    m_BgKousin.Result = bgKousinResult.Warikomi
                    Exit Sub
                ElseIf ret1 = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                    Exit Sub
                End If
            Case bgKousinType.DataDelete
                ' Deletion works from m_JyuOld, the order as loaded, together with
                ' m_DeleteUriDenLst.
                Dim ret1 = g_clsJyu.DeleteOneDenpyo(g_clsUri, m_JyuOld, m_DeleteUriDenLst, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                If ret1 = -150 OrElse ret1 = -100 Then    '-150:ロックエラー   -100:排他制御エラー
                    m_BgKousin.Result = bgKousinResult.Warikomi
                    Exit Sub
                ElseIf ret1 = 0 Then
                    m_BgKousin.Result = bgKousinResult.Ok
                Else
                    m_BgKousin.Result = bgKousinResult.Err
                    Exit Sub
                End If
        End Select

        '電子帳簿対応
        m_PgTableInfo.PG_ID = "D06"
        m_PgTableInfo.PG_NM = C_GAMEN_NAME
        ' The ledger step runs only with the web report option on and after a successful main
        ' step. WRUpdateData carries the order's numbers, date, customer code and names, and the
        ' attached file path from lblFilePath.
        If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
            If m_BgKousin.Result = bgKousinResult.Ok Then '更新処理が成功している時だけ
                Dim HikitukeType As Integer = 0
                Dim WRUpdateData As New gtypWRUploadData : WRUpdateData.initialize()
                WRUpdateData.TKbn = "in"
                WRUpdateData.DataNo = m_JyuNew.JDATA_NO
                WRUpdateData.DenNo = m_JyuNew.JYU_NO
                WRUpdateData.DenYmd = m_JyuNew.DEN_YMD
                WRUpdateData.TorihikiskCd = m_JyuNew.TOKSK_CD
                WRUpdateData.TorihikiskNm1 = g_Toksk.NM1
                WRUpdateData.TorihikiskNm2 = g_Toksk.NM2
                WRUpdateData.FilePath = lblFilePath.Text.Trim
                WRUpdateData.PgId = m_PgTableInfo.PG_ID
                WRUpdateData.PgNm = m_PgTableInfo.PG_NM
                WRUpdateData.Inpman = FK01.gstrInpMan
                Select Case m_BgKousin.TaskType
                    Case bgKousinType.DataInsert, bgKousinType.DataInsert_with_Syukka
                        If chkDenchoUpload.Checked Then
                            With m_JyuNew
                                ' GokeiKin sums ZEIOFF plus IKKATUZEI over details not marked for
                                ' deletion. For example, rows of 1000+100 and 500+50 give 1650.
                                For i1 As Integer = 0 To .Bd.Count - 1
                                    If .Bd(i1).KousinSiji <> CLS_D06_Jyu.enmKouSiji.Del AndAlso .Bd(i1).DelChk = False Then
                                        WRUpdateData.GokeiKin += .Bd(i1).ZEIOFF + .Bd(i1).IKKATUZEI
                                    End If
                                Next
                            End With
                            SubWRUpdateDencho(WRUpdateData, True, HikitukeType)
                        End If
                    Case bgKousinType.DataUpdate, bgKousinType.DataUpdate_with_Syukka
                        ' On update, the attachment is cleared when the file changed but upload is
                        ' unchecked, or when it was cleared on screen. Only otherwise does a
                        ' checked upload resend it with a freshly summed total.
                        If (m_WRFileChangeFl = True AndAlso Not chkDenchoUpload.Checked) OrElse m_WRFileClearFl = True Then '帳票の変更があり、アップロードしない時か、クリア時
                            SubWRUpdateDencho(WRUpdateData, False, HikitukeType) 'クリア時
                        ElseIf chkDenchoUpload.Checked Then
                            With m_JyuNew
                                For i1 As Integer = 0 To .Bd.Count - 1
                                    If .Bd(i1).KousinSiji <> CLS_D06_Jyu.enmKouSiji.Del AndAlso .Bd(i1).DelChk = False Then
                                        WRUpdateData.GokeiKin += .Bd(i1).ZEIOFF + .Bd(i1).IKKATUZEI
                                    End If
                                Next
                            End With
                            SubWRUpdateDencho(WRUpdateData, True, HikitukeType)
                        End If
                    Case bgKousinType.DataDelete
                        ' Deletion always removes the ledger entry, whatever the upload checkbox
                        ' says.
                        SubWRUpdateDencho(WRUpdateData, False, HikitukeType) 'すべて削除 
                End Select
                ' HikitukeType stays 0, and no message appears, when no SubWRUpdateDencho call was
                ' made.
                Select Case HikitukeType
                    Case 1 '新規、修正アップロード時
                        MessageBox.Show("添付された電子帳簿をアップロードしました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 2 '修正または削除時、公開済のものがある時
                        MessageBox.Show("添付された公開済みの電子帳簿を無効にしました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 3 '削除時
                        MessageBox.Show("添付された電子帳簿をサイトから削除しました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select
            End If
        End If
        '/電子帳簿
        '------------------------------------------
        '出荷処理
        '------------------------------------------
        Select Case m_BgKousin.TaskType
            ' The shipment step follows the order step. A new order with shipment calls
            ' SyukkaProc_2 without a transaction being opened here.
            Case bgKousinType.DataInsert_with_Syukka
                FK01_WriteOpeLog("出荷処理", "新規　受注No: " & txtJyuNo.Text.Trim _
                                 & ", 得意先コード: " & txtTokskCd.Text _
                                 & ", 開始日: " & txtStartYmd.Text.Trim)
                Dim ret1 As Integer
                ret1 = SyukkaProc_2(m_JyuNew.JDATA_NO, True, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsgUri)
                If ret1 = -150 OrElse ret1 = -100 Then    '-150:ロックエラー   -100:排他制御エラー
                    m_BgKousin.ResultSyukka = bgKousinResult.Warikomi
                    Exit Sub
                ElseIf ret1 = 0 Then
                    m_BgKousin.ResultSyukka = bgKousinResult.Ok
                Else
                    m_BgKousin.ResultSyukka = bgKousinResult.Err
                    Exit Sub
                End If
            Case bgKousinType.DataUpdate_with_Syukka
                ' For updates, shipment runs inside a transaction opened here, and bBeginTrans
                ' marks it as open. On Warikomi or Err the sub exits before Commit with the flag
                ' still True. A failed BeginTrans sets only ErrMsg and leaves ResultSyukka
                ' unchanged.
                If gcnnMain.BeginTrans() <> 0 Then
                    m_BgKousin.ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Sub
                End If
                m_BgKousin.bBeginTrans = True
                FK01_WriteOpeLog("出荷処理", "修正　受注No: " & txtJyuNo.Text.Trim _
                                 & ", 得意先コード: " & txtTokskCd.Text _
                                 & ", 開始日: " & txtStartYmd.Text.Trim)
                Dim ret1 As Integer
                ret1 = SyukkaProc_2(m_JyuNew.JDATA_NO, False, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsgUri)
                If ret1 = -150 OrElse ret1 = -100 Then    '-150:ロックエラー   -100:排他制御エラー
                    m_BgKousin.ResultSyukka = bgKousinResult.Warikomi
                    Exit Sub
                ElseIf ret1 = 0 Then
                    m_BgKousin.ResultSyukka = bgKousinResult.Ok
                Else
                    m_BgKousin.ResultSyukka = bgKousinResult.Err
                    Exit Sub
                End If
                gcnnMain.Commit()
                m_BgKousin.bBeginTrans = False
            Case bgKousinType.DataUpdate
                FK01_WriteOpeLog("出荷処理", "修正　受注No: " & txtJyuNo.Text.Trim _
                                 & ", 得意先コード: " & txtTokskCd.Text _
                                 & ", 開始日: " & txtStartYmd.Text.Trim)
                ' A plain update reruns shipment only when IsSyukkaAllExist is true, using the
                ' same transaction pattern.
                If m_JyuNew.IsSyukkaAllExist = True Then
                    If gcnnMain.BeginTrans() <> 0 Then
                        m_BgKousin.ErrMsg = "トランザクションの開始に失敗しました。"
                        Exit Sub
                    End If
                    m_BgKousin.bBeginTrans = True
                    Dim ret1 As Integer
                    ret1 = SyukkaProc_2(m_JyuNew.JDATA_NO, False, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsgUri)
                    If ret1 = -150 OrElse ret1 = -100 Then    '-150:ロックエラー   -100:排他制御エラー
                        m_BgKousin.ResultSyukka = bgKousinResult.Warikomi
                        Exit Sub
                    ElseIf ret1 = 0 Then
                        m_BgKousin.ResultSyukka = bgKousinResult.Ok
                    Else
                        m_BgKousin.ResultSyukka = bgKousinResult.Err
                        Exit Sub
                    End If
                    gcnnMain.Commit()
                    m_BgKousin.bBeginTrans = False
                End If
            Case bgKousinType.SyukkaTorikesi
                FK01_WriteOpeLog("出荷取消", "受注No: " & txtJyuNo.Text.Trim _
                                 & ", 得意先コード: " & txtTokskCd.Text _
                                 & ", 開始日: " & txtStartYmd.Text.Trim)
                Dim ret1 As Integer
                ' Cancellation works from m_JyuOld and its CNTER value. Unlike the other branches
                ' it has no early exit, since nothing follows it.
                ret1 = g_clsSyukka.SyukkaTorikesiProc(m_JyuOld, m_JyuOld.CNTER, m_DeleteUriDenLst, True, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg)
                If ret1 = -150 OrElse ret1 = -100 Then    '-150:ロックエラー   -100:排他制御エラー
                    m_BgKousin.ResultSyukka = bgKousinResult.Warikomi
                Else
                    If ret1 = 0 Then
                        m_BgKousin.ResultSyukka = bgKousinResult.Ok
                    Else
                        m_BgKousin.ResultSyukka = bgKousinResult.Err
                    End If
                End If
            ' Deletion has no shipment step.
            Case bgKousinType.DataDelete
        End Select
    End Sub

    ''' <summary>
    ''' Left empty; progress is not reported.
    ''' </summary>
    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        ' Runs after DoWork returns, including after any early Exit Sub, and hands the results
        ' stored in m_BgKousin on through RaiseEvent_AfterBgwKousin.
        RaiseEvent_AfterBgwKousin()
    End Sub

End Class
