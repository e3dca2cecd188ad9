' Checks everything entered on the order-entry screen before it is registered. ErrCheck_2 checks
' the header fields first: customer, order number, dates, first billing closing date, person in
' charge, closing type and tax type. It then checks each detail row that is not marked deleted,
' and stops at the first failure. The failure is reported through ByRef outputs: a control to
' focus or a sheet row and column, plus a message. The function returns 0 only when every check
' passes and -255 otherwise. The method reads form state and the FK01 settings it refreshes at the
' start, sets several m_ flags, and can register a new site master record as a side effect.
Imports System.Globalization
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FKCOM

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '*********************************************************************************
    '処  理  名 : 入力チェック
    '　関数説明 : 登録前に画面の入力内容をチェックする
    '*********************************************************************************
    Private Function ErrCheck_2(ByVal PI_AutoSyukka As Boolean,
                                ByRef PO_FocusCtl As System.Windows.Forms.Control,
                                ByRef PO_ErrRow As Integer,
                                ByRef PO_ErrCol As Integer,
                                ByRef PO_ErrMsg As String,
                                Optional ByVal PI_F5 As Boolean = True) As Integer

        ' PI_AutoSyukka = True skips the date checks that apply when related shipment data exists.
        ' PI_F5 = False turns the "billing confirmed / out of range, cannot ship" hard errors into
        ' no error at all. Both are read only further down.
        Dim wkMsg As String = ""
        Dim wkSyukkaMsg As String
        Dim wkDateTime As Date
        Dim wkDateY3 As String
        Dim Sts As Integer, i As Integer
        Dim cntSpd As Integer
        Dim ii As Integer

        ' Each flag records whether the matching sheet cell is editable for the current row. The
        ' sign checks below only test values the user could actually type into.
        Dim SurEdit As Boolean
        Dim GenTankaEdit As Boolean
        Dim GenkaEdit As Boolean
        Dim TankaEdit As Boolean
        Dim KingakuEdit As Boolean

        ' Used only as the output list for the duplicate order-number lookup. Its contents are
        ' never read.
        Dim wkJyu As New List(Of CLS_D06_Jyu.gtypJyuHd)

        ' This is the failure result by default. Every GoTo ErrCheck_2_END and the Catch block
        ' leave it at -255; only the assignment just before the Catch changes it to 0.
        ErrCheck_2 = -255

        Try
            ' ｴﾗｰ行 / ｴﾗｰ列 / ｴﾗｰﾒｯｾｰｼﾞ ｸﾘｱ
            PO_FocusCtl = Nothing
            ' -1 in both row and column means "no sheet cell". Later code resets them to -1 after
            ' a warning the user accepted, so a -1 pair plus an empty message is the normal state.
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            ' Resets m_ZaikoChecked to a one-element array at the start of every check run.
            ReDim m_ZaikoChecked(0)

            '-----  参照共通情報取得処理 -----
            Call FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)
            ' FK01_GetUnyoInfoComm reports problems only through PO_ErrMsg. A non-empty message
            ' ends the check before any field is looked at, so later range checks use freshly
            ' loaded FK01 settings.
            If PO_ErrMsg <> "" Then
                GoTo ErrCheck_2_END
            End If

            '---------------------------------------------------
            '　必須、存在、手入力禁止チェック
            '---------------------------------------------------
            '得意先名
            If Trim(txtTokskNm1.Text) = "" Then
                ' The name is trimmed first, so a value made only of spaces counts as empty.
                PO_FocusCtl = txtTokskNm1
                PO_ErrMsg = "得意先名を入力して下さい。"
                GoTo ErrCheck_2_END
            End If


            ' ***** 採番チェック処理 *****
            If m_Mode = MyMode.Add_2 AndAlso m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' Only in add mode with manual numbering does the user supply the order number. In
                ' every other case it is not checked here.
                If txtJyuNo.Text = "" Then
                    PO_FocusCtl = txtJyuNo
                    PO_ErrMsg = "受注Noを入力して下さい。"
                    GoTo ErrCheck_2_END
                End If

                ' The search condition is reset and then given the same number as both lower and
                ' upper bound, so the lookup matches only that one order number.
                With g_clsJyu.m_Joken
                    .Initialize()
                    .JyuNo_Fr = txtJyuNo.Text
                    .JyuNo_To = txtJyuNo.Text
                    Sts = g_clsJyu.GetDenpyoLst(wkJyu, PO_ErrMsg, True)
                    ' Any status other than 15 ends the check. For status ARI the user is asked
                    ' whether to reuse the existing number: Yes jumps to NewSaiban_YES and carries
                    ' on, while No only sets focus. Every other status leaves with whatever
                    ' message GetDenpyoLst wrote into PO_ErrMsg.
                    If Sts <> 15 Then
                        If Sts = CLS_D06_Jyu.MyResults.ARI Then
                            If MessageBox.Show("入力された受注Noは既に存在していますが、" & vbCrLf &
                                                "この受注Noで新規伝票の登録を続行しますか？",
                                                C_GAMEN_NAME,
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                ' Jumping over the GoTo below is the only way a duplicate number
                                ' continues into the rest of the checks.
                                GoTo NewSaiban_YES
                            Else
                                PO_FocusCtl = txtJyuNo
                            End If
                        End If
                        GoTo ErrCheck_2_END
                    End If
                End With
            End If
' The manual-number branch rejoins here both when the number was found free and when the user
' accepted a duplicate.
NewSaiban_YES:

            '受注日
            '----------------------------------------------------
            '業務処理データセットSETされている場合受発注可能年月日範囲チェックする（変更、削除時）

            If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.Delete_2 Then


                ' In edit and delete modes the date stored on the existing slip (m_JyuOld.DEN_YMD)
                ' is tested, not the one on screen. A slip whose old date already lies outside the
                ' order-entry window can therefore be neither changed nor deleted. An empty limit
                ' string disables that side of the window.
                If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > m_JyuOld.DEN_YMD Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "変更前データの受注日が受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、変更・削除できません"
                    GoTo ErrCheck_2_END
                End If
                '業務処理データセットSETされている場合受発注可能年月日範囲チェックする（変更、削除時）
                If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso m_JyuOld.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "変更前データの受注日が受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、変更・削除できません"
                    GoTo ErrCheck_2_END
                End If
                '----------------------------------------------------

            End If



            ' The check for a present value comes before any comparison that uses txtDenYmd.Text,
            ' so the window checks below never see an empty date.
            If Not txtDenYmd.Value.HasValue Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "受注日を入力して下さい。"
                GoTo ErrCheck_2_END
            End If

            '業務処理データセットSETされている場合受発注可能年月日範囲チェックする（業務マスタで(運用)(一括登録)受発注）

            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > txtDenYmd.Text Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "受注日には、受発注入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                GoTo ErrCheck_2_END
            End If


            '入力可能年月日範囲チェックする（業務マスタで(運用)(一括登録)受発注）
            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso txtDenYmd.Text > gunyINP_MAX_YMD_JYUHTU Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "受注日には、受発注入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                GoTo ErrCheck_2_END
            End If

            wkMsg = ""
            '--- 受注日が本日より３年以上違っていたら警告を表示する---

            wkDateTime = Now
            ' The limit is built in yyyyMMdd with the invariant culture so that it sorts like the
            ' screen text. It is computed in both directions: if the date is before "today minus 3
            ' years" the past warning is shown, otherwise it is tested against "today plus 3
            ' years" for the future warning.
            wkDateY3 = wkDateTime.AddYears(-3).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
            If wkDateY3 > txtDenYmd.Text Then
                wkMsg = "受注日が本日より３年以上前です"
            Else
                wkDateTime = Now
                wkDateY3 = wkDateTime.AddYears(3).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                If wkDateY3 < txtDenYmd.Text Then
                    wkMsg = "受注日が本日より３年以上先です"
                End If
            End If
            ' This is only a warning. Answering Yes continues with no message. Any other answer
            ' ends the check with focus on the order date and an empty PO_ErrMsg, and the result
            ' is still -255.
            If wkMsg <> "" _
                AndAlso MessageBox.Show(
                    wkMsg & vbCrLf & "登録を続行しますか？",
                    C_GAMEN_NAME,
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2
                ) <> System.Windows.Forms.DialogResult.Yes Then
                PO_FocusCtl = txtDenYmd
                GoTo ErrCheck_2_END
            End If

            '開始日
            If Not txtStartYmd.Value.HasValue Then
                PO_FocusCtl = txtStartYmd
                PO_ErrMsg = "開始日を入力して下さい。"
                GoTo ErrCheck_2_END
            End If

            '配達日
            If Not txtHaitYmd.Value.HasValue Then
                PO_FocusCtl = txtHaitYmd
                PO_ErrMsg = "配達日を入力して下さい。"
                GoTo ErrCheck_2_END
            End If


            ' A delivery date later than the start date is only a warning. Declining it returns
            ' focus to the delivery date with no message.
            If txtHaitYmd.Value.HasValue Then
                If txtStartYmd.Value.HasValue AndAlso txtHaitYmd.Text > txtStartYmd.Text Then
                    If MessageBox.Show(
                            "配達日が開始日より後となっていますが、このまま登録しますか？",
                            C_GAMEN_NAME,
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2
                        ) <> System.Windows.Forms.DialogResult.Yes Then
                        PO_FocusCtl = txtHaitYmd
                        GoTo ErrCheck_2_END
                    End If

                End If
            End If

            '初回請求締日区分が「指定」の場合は開始日より１年以内とする。
            If Me.radSimeYmdFirst_SimeSitei.Checked Then
                ' The one-year limit is start date plus one year minus one day. For example, a
                ' start on 1 April gives a last allowed closing date of 31 March the following
                ' year, and 1 April of that year is rejected.
                If Me.txtSimeYmd.Value.HasValue Then
                    If Me.txtStartYmd.Value.HasValue Then
                        wkDateTime = CDate(Me.txtStartYmd.Value.Value).AddYears(1).AddDays(-1)
                        wkDateY3 = wkDateTime.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                        If Me.txtSimeYmd.Text > wkDateY3 Then
                            PO_FocusCtl = Me.txtSimeYmd
                            PO_ErrMsg = "初回請求締日は開始日から１年以内の締日を入力して下さい。"
                            GoTo ErrCheck_2_END
                        End If
                    End If
                End If
            End If

            '伝票添付ファイルのファイルサイズチェック(20MB)
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso Me.chkDenchoUpload.Checked AndAlso Me.lblFilePath.Text <> "" Then
                ' The file at lblFilePath is opened only when the web report option is on, upload
                ' is ticked and a path is set. The size is converted from bytes to MB by dividing
                ' twice by 1024. For example, 20,971,520 bytes gives exactly 20 and passes because
                ' the test is strictly greater, while 25,165,824 bytes gives 24 and is rejected.
                ' No focus control is set for this error.
                Dim fileInfo = New System.IO.FileInfo(Me.lblFilePath.Text)
                If (New Decimal(fileInfo.Length / 1024 / 1024)) > New Decimal(20) Then
                    PO_ErrMsg = "アップロードできるファイルサイズは２０ＭＢまでです。処理を終了します"
                    GoTo ErrCheck_2_END
                End If
            End If

            ' The customer is loaded with all usage statuses. Only Com01Err.Inv gets a message.
            ' Any other non-Ok status ends the check with focus on the customer code and an empty
            ' message.
            Sts = GetTokskStruct(Me.txtTokskCd.Text, MstDef.defFindSiyoKbn.All)       ' 対象得意先情報取得
            If Sts <> Com01Err.Ok Then
                PO_FocusCtl = Me.txtTokskCd
                If Sts = Com01Err.Inv Then
                    '「得意先情報が存在しません。」
                    PO_ErrMsg = "入力された得意先コードは存在しません。"
                End If
                GoTo ErrCheck_2_END
            End If

            '請求確定日が登録されている場合のみ、請求確定済かどうかを判定する
            If Trim(g_Toksk.SEIQ_KAKUTEI_YMD) <> "" AndAlso CInt(Me.cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Month Then
                ' The stored confirmed date is passed through Com06_99toDD before it is compared
                ' as a yyyyMMdd string. The same conversion is applied at every other use in this
                ' method.
                Dim wkKakuteiYmd As String = Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD)
                ' When sales are dated by delivery date, both flags are worked out from the screen
                ' dates; a flag is True when the confirmed date is on or after that date.
                ' Otherwise only the start flag is set, and it uses m_JyuNew.START_YMD rather than
                ' the text box.
                If FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd Then
                    If wkKakuteiYmd >= Trim(Me.txtHaitYmd.Text) Then
                        m_SeqKakuteiFl_HaitYmd = True
                    Else
                        m_SeqKakuteiFl_HaitYmd = False
                    End If
                    If wkKakuteiYmd >= Trim(Me.txtStartYmd.Text) Then
                        m_SeqKakuteiFl_StartYmd = True
                    Else
                        m_SeqKakuteiFl_StartYmd = False
                    End If
                ElseIf wkKakuteiYmd >= m_JyuNew.START_YMD Then
                    m_SeqKakuteiFl_StartYmd = True
                Else
                    m_SeqKakuteiFl_StartYmd = False
                End If
            End If

            '入力可能年月日範囲外チェック（開始日）
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > Trim(Me.txtStartYmd.Text) Then
                ' Marks the start date as outside the general input window. These lock flags are
                ' only ever set to True in this method, and the max test is skipped once the min
                ' test has set the flag.
                m_ReadingInpLock_StartYmd = True
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso Not m_ReadingInpLock_StartYmd AndAlso Trim(Me.txtStartYmd.Text) > FK01.gunyINP_MAX_YMD Then
                m_ReadingInpLock_StartYmd = True
            End If
            '入力可能年月日範囲外チェック（配達日）
            If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD > Trim(Me.txtHaitYmd.Text) Then
                m_ReadingInpLock_HaitYmd = True
            End If
            If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso Not m_ReadingInpLock_HaitYmd AndAlso Trim(Me.txtHaitYmd.Text) > FK01.gunyINP_MAX_YMD Then
                m_ReadingInpLock_HaitYmd = True
            End If

            ' wkSyukkaMsg collects a single warning for slips whose shipments all exist. The order
            ' of the ElseIf branches decides which reason wins: billing confirmation first, then
            ' the start date, then the delivery date, matching whichever date drives the sales
            ' date.
            wkSyukkaMsg = ""
            If m_JyuNew.IsSyukkaAllExist Then
                If m_SeqKakuteiFl_HaitYmd Or m_SeqKakuteiFl_StartYmd Then
                    wkSyukkaMsg = Com06.ToYMDFormat(Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "の請求確定済みのため、売上伝票は更新されません。"
                ElseIf FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.StartYmd And m_ReadingInpLock_StartYmd Then
                    wkSyukkaMsg = "開始日が入力可能年月日の範囲外(" & Com06.ToYMDFormat(Trim(FK01.gunyINP_MIN_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "～" & Com06.ToYMDFormat(Trim(FK01.gunyINP_MAX_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")のため、売上伝票は更新されません。"
                ElseIf FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd And m_ReadingInpLock_HaitYmd Then
                    wkSyukkaMsg = "配達日が入力可能年月日の範囲外(" & Com06.ToYMDFormat(Trim(FK01.gunyINP_MIN_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "～" & Com06.ToYMDFormat(Trim(FK01.gunyINP_MAX_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")のため、売上伝票は更新されません。"
                End If
            Else
                ' When shipments do not all exist yet, the same conditions become hard errors
                ' instead. For a specified first closing date, the error fires when that date is
                ' on or before the confirmed date under monthly closing. For "follow sales date",
                ' the checks mirror the warning branches above. All of these are enforced only
                ' when PI_F5 is True.
                If Me.radSimeYmdFirst_SimeSitei.Checked AndAlso Me.txtSimeYmd.Text <> "" AndAlso Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD) >= Me.txtSimeYmd.Text AndAlso CInt(Me.cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Month Then
                    If PI_F5 Then
                        PO_ErrMsg = Com06.ToYMDFormat(Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "の請求確定済みのため、出荷できません。"
                        GoTo ErrCheck_2_END
                    End If
                ElseIf Me.radSimeYmdFirst_UriKijun.Checked Then
                    If PI_F5 Then
                        If m_SeqKakuteiFl_HaitYmd Or m_SeqKakuteiFl_StartYmd Then
                            PO_ErrMsg = Com06.ToYMDFormat(Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "の請求確定済みのため、出荷できません。"
                            GoTo ErrCheck_2_END
                        End If
                        If FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.StartYmd And m_ReadingInpLock_StartYmd Then
                            PO_ErrMsg = "開始日が入力可能年月日の範囲外(" & Com06.ToYMDFormat(Trim(FK01.gunyINP_MIN_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "～" & Com06.ToYMDFormat(Trim(FK01.gunyINP_MAX_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")のため、出荷できません。"
                            GoTo ErrCheck_2_END
                        End If
                        If FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd And m_ReadingInpLock_HaitYmd Then
                            PO_ErrMsg = "配達日が入力可能年月日の範囲外(" & Com06.ToYMDFormat(Trim(FK01.gunyINP_MIN_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "～" & Com06.ToYMDFormat(Trim(FK01.gunyINP_MAX_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")のため、出荷できません。"
                            GoTo ErrCheck_2_END
                        End If
                    End If
                End If
            End If

            ' The dialog offers only Yes and No, so testing for No is the same as "not Yes".
            ' Declining ends the check with focus on the start date and no message.
            If wkSyukkaMsg <> "" _
                AndAlso MessageBox.Show(
                    wkSyukkaMsg & vbCrLf & " このまま続行してもよろしいですか？",
                    C_GAMEN_NAME,
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2
                ) = System.Windows.Forms.DialogResult.No Then
                PO_FocusCtl = Me.txtStartYmd
                GoTo ErrCheck_2_END
            End If

            '関連する出荷データが存在する場合
            If m_KanrenExist.Syukka AndAlso Not PI_AutoSyukka Then
                ' The start-date window check applies when sales are dated by start date, or when
                ' any detail row is a bulk rental.
                If FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.StartYmd Or m_MeisaiExist.IkkatuRental Then
                    If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD <= m_JyuOld.START_YMD AndAlso FK01.gunyINP_MIN_YMD > Me.txtStartYmd.Text Then
                        PO_FocusCtl = Me.txtStartYmd
                        PO_ErrMsg = "開始日を入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前の日付に指定することはできません。"
                        GoTo ErrCheck_2_END
                    End If
                    If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso m_JyuOld.START_YMD <= FK01.gunyINP_MAX_YMD AndAlso FK01.gunyINP_MAX_YMD < Me.txtStartYmd.Text Then
                        PO_FocusCtl = Me.txtStartYmd
                        PO_ErrMsg = "開始日を入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より後の日付に指定することはできません。"
                        GoTo ErrCheck_2_END
                    End If
                End If
                If Trim(g_Toksk.SEIQ_KAKUTEI_YMD) <> "" AndAlso CInt(Me.cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Month Then
                    Dim wkKakuteiYmd As String = Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD)
                    ' A start date may not be moved to on or before the confirmed date when the
                    ' old start date was after it. If both old and new dates were already on or
                    ' before the confirmed date, this check passes.
                    If wkKakuteiYmd < Trim(m_JyuOld.START_YMD) AndAlso wkKakuteiYmd >= Trim(Me.txtStartYmd.Text) Then
                        PO_FocusCtl = Me.txtStartYmd
                        PO_ErrMsg = "開始日を請求確定日(" & Com06.ToYMDFormat(wkKakuteiYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前の日付に指定することはできません。"
                        GoTo ErrCheck_2_END
                    End If
                End If
                If Trim(FK01.gunyINP_MIN_YMD) <> "" AndAlso FK01.gunyINP_MIN_YMD <= m_JyuOld.HAIT_YMD AndAlso FK01.gunyINP_MIN_YMD > Me.txtHaitYmd.Text Then
                    PO_FocusCtl = Me.txtHaitYmd
                    PO_ErrMsg = "配達日を入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前の日付に指定することはできません。"
                    GoTo ErrCheck_2_END
                End If
                If Trim(FK01.gunyINP_MAX_YMD) <> "" AndAlso m_JyuOld.HAIT_YMD <= FK01.gunyINP_MAX_YMD AndAlso FK01.gunyINP_MAX_YMD < Me.txtHaitYmd.Text Then
                    PO_FocusCtl = Me.txtHaitYmd
                    PO_ErrMsg = "配達日を入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より後の日付に指定することはできません。"
                    GoTo ErrCheck_2_END
                End If
                ' The delivery-date version of the confirmed-date check applies only under monthly
                ' closing with delivery-date-based sales. The window checks above it apply to
                ' delivery date in all cases.
                If CInt(Me.cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Month AndAlso FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd AndAlso Trim(g_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                    Dim wkKakuteiYmd As String = Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD)
                    If wkKakuteiYmd < Trim(m_JyuOld.HAIT_YMD) AndAlso wkKakuteiYmd >= Trim(Me.txtHaitYmd.Text) Then
                        PO_FocusCtl = Me.txtHaitYmd
                        PO_ErrMsg = "配達日を請求確定日(" & Com06.ToYMDFormat(wkKakuteiYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前の日付に指定することはできません。"
                        GoTo ErrCheck_2_END
                    End If
                End If
            End If

            '関連する検収データが存在する場合
            If m_KanrenExist.Henk Then
                ' When related inspection slips exist, the new start date must not be later than
                ' m_Target.END_YMD_Min, and the delivery date must not be later than
                ' m_Target.HENK_YMD_Min. Equal dates pass.
                If Me.txtStartYmd.Text > m_Target.END_YMD_Min Then
                    PO_FocusCtl = Me.txtStartYmd
                    PO_ErrMsg = "開始日が検収伝票のリース止日より後となっているため、登録できません"
                    GoTo ErrCheck_2_END
                End If
                If Me.txtHaitYmd.Text > m_Target.HENK_YMD_Min Then
                    PO_FocusCtl = Me.txtHaitYmd
                    PO_ErrMsg = "配達日が検収伝票の返却日より後となっているため、登録できません"
                    GoTo ErrCheck_2_END
                End If
            End If

            ' This is tested before the closing-date details, so the Tudo type combined with a
            ' specified date is reported as a choice error rather than as a date error.
            If CInt(Me.cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Tudo AndAlso Me.radSimeYmdFirst_SimeSitei.Checked Then
                PO_FocusCtl = Me.radSimeYmdFirst_SimeSitei
                PO_ErrMsg = "締切形式が「都度」の場合は初回請求締日を指定できません。「売上日に従う」を選択してください"
                GoTo ErrCheck_2_END
            End If

            '初回請求締日
            If Me.radSimeYmdFirst_SimeSitei.Checked Then
                If Me.txtSimeYmd.Text = "" Then
                    PO_FocusCtl = Me.txtSimeYmd
                    PO_ErrMsg = "初回請求締日を入力して下さい。"
                    GoTo ErrCheck_2_END
                End If
                ' The closing date must be on or after the start date. It must also be on or after
                ' the delivery date, but only when sales are dated by delivery date.
                If Me.txtSimeYmd.Text < Me.txtStartYmd.Text Then
                    PO_FocusCtl = Me.txtSimeYmd
                    PO_ErrMsg = "請求締日には開始日以降の日付を入力して下さい。"
                    GoTo ErrCheck_2_END
                End If
                If FK01.gunySYUKKA_URI_YMD = FKDef.genmSyukkaUriYmd.HaitYmd AndAlso Me.txtSimeYmd.Text < Me.txtHaitYmd.Text Then
                    PO_FocusCtl = Me.txtSimeYmd
                    PO_ErrMsg = "請求締日には配達日以降の日付を入力して下さい。"
                    GoTo ErrCheck_2_END
                End If
                ' The comparison uses >=, so a closing date equal to the forbidden-until date is
                ' also rejected.
                If FK01.gunyINP_SIME_YMD_URI.Trim <> "" AndAlso FK01.gunyINP_SIME_YMD_URI >= Me.txtSimeYmd.Text Then
                    PO_FocusCtl = Me.txtSimeYmd
                    PO_ErrMsg = "入力禁止締日（売上）(" & Com06.Com06_DayFmt(FK01.gunyINP_SIME_YMD_URI) & ")以前の請求締日は登録できません。"
                    GoTo ErrCheck_2_END
                End If
                ' FK01_CheckSimeYmd validates the closing date against the selected closing type
                ' and g_SimeYmdChkArgs. On any non-zero status its own message is left in
                ' PO_ErrMsg.
                Sts = FK01.FK01_CheckSimeYmd(Me.txtSimeYmd.Text, CType(Me.cboSimeType.SelectedItem.Tag, FKDef.genmSimeType), g_SimeYmdChkArgs, "", "", PO_ErrMsg)
                If Sts <> 0 Then
                    PO_FocusCtl = Me.txtSimeYmd
                    GoTo ErrCheck_2_END
                End If
            End If

            '担当者
            If Trim(Me.txtTanCd.Text) = "" Then
                PO_FocusCtl = Me.txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                GoTo ErrCheck_2_END
            End If
            ' The office check is skipped for users with the OtherJigyoOK role, and also when
            ' either office code is blank. Codes are compared after trimming.
            If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK AndAlso FK01.gstrInpJigyou.Trim <> "" AndAlso m_Tanto.JIGYOU_CD.Trim <> "" AndAlso FK01.gstrInpJigyou.Trim <> m_Tanto.JIGYOU_CD.Trim Then
                PO_FocusCtl = Me.txtTanCd
                PO_ErrMsg = "指定された担当者の事業所は、ログイン担当者の事業所と異なるため、" & vbCrLf & "この伝票を登録／修正できません。"
                GoTo ErrCheck_2_END
            End If

            '締切形式チェック
            If g_Seqsk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso CInt(Me.cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Month Then
                PO_FocusCtl = Me.cboSimeType
                PO_ErrMsg = "得意先の締切形式が「都度」の場合、受注伝票で締切形式「月締」は指定できません"
                GoTo ErrCheck_2_END
            End If

            ' The tax-type rule depends on the closing type: a monthly slip may not use tag 1, and
            ' any non-monthly slip may not use tag 0. The messages name those tags in words.
            If CInt(Me.cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Month Then
                If CInt(Me.cboTaxProcFl.SelectedItem.Tag) = 1 Then
                    PO_FocusCtl = Me.cboTaxProcFl
                    PO_ErrMsg = "締切形式が「月締」の場合、税処理区分に「伝票毎外税」は指定できません"
                    GoTo ErrCheck_2_END
                End If
            ElseIf CInt(Me.cboTaxProcFl.SelectedItem.Tag) = 0 Then
                PO_FocusCtl = Me.cboTaxProcFl
                PO_ErrMsg = "締切形式が「都度」の場合、税処理区分に「請求時外税」は指定できません"
                GoTo ErrCheck_2_END
            End If

            '得意先の現掛区分が「現金」の場合、締切形式で「月締」を選択できないようにする
            If Me.m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash AndAlso CInt(Me.cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Month Then
                PO_FocusCtl = Me.cboSimeType
                PO_ErrMsg = "得意先の現掛区分が「現金」のため、締切形式「月締」は指定できません。「都度」に変更してください"
                GoTo ErrCheck_2_END
            End If

            '現場をマスタに新規登録するかどうかを訊く
            If Me.txtGenbaCd.Text.Trim = "" AndAlso Me.txtGenbaNm1.Text.Trim <> "" _
                AndAlso MessageBox.Show("現場をマスタに新規登録しますか？" & vbCrLf & "（現場コードは自動付番されます）",
                        C_GAMEN_NAME,
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question
                    ) = System.Windows.Forms.DialogResult.Yes Then

                ' The insert happens during validation and before the detail-row checks. A later
                ' failure therefore still leaves the new site in the master and its code in
                ' txtGenbaCd, so the next run will not ask again.
                Dim g_clsGenba1 As New CLS_M33_Genba(FK01.gcnnMain)
                Dim lGenba As CLS_M33_Genba.gtypGenba
                lGenba.Initialize()
                lGenba.TOKSK_CD = Me.txtTokskCd.Text
                lGenba.CD = g_clsGenba1.GetNewGenbaNo(lGenba.TOKSK_CD)
                ' A blank generated code stops the check before anything is inserted.
                If lGenba.CD.Trim = "" Then
                    PO_ErrMsg = "現場コードを自動採番できません。"
                    PO_ErrMsg = PO_ErrMsg & "現場現場登録から現場コードを指定して登録し、その登録した現場コードを指定してください"
                    GoTo ErrCheck_2_END
                End If
                lGenba.NM1 = Me.txtGenbaNm1.Text.Trim
                lGenba.NM2 = Me.txtGenbaNm2.Text.Trim
                lGenba.RM = Com06.Com06_StrCut(Me.txtGenbaNm1.Text.Trim, 20, "L", False)
                lGenba.POST_NO = Me.txtPostNo.Text.Trim
                lGenba.ADR1 = Me.txtAdr1.Text.Trim
                lGenba.ADR2 = Me.txtAdr2.Text.Trim
                lGenba.TEL1 = Me.txtTelNo.Text.Trim
                '御担当が得意先と同じ場合は設定しない
                If g_Toksk.GOTANTOU.Trim <> Me.txtGotantou.Text.Trim Then
                    lGenba.GOTANTOU = Me.txtGotantou.Text.Trim
                End If

                Sts = g_clsGenba1.FncInsert(lGenba, True, PO_ErrMsg)
                ' A negative status is a failure, and the insert's own message is appended after
                ' the prefix. Any non-negative status counts as success and writes the new code
                ' back to the screen.
                If Sts < 0 Then
                    PO_ErrMsg = "現場の登録に失敗しました" & vbCrLf & PO_ErrMsg
                    GoTo ErrCheck_2_END
                Else
                    Me.txtGenbaCd.Text = lGenba.CD
                End If
            End If


            '---------------------------------------------------
            '　相関入力　チェック
            '---------------------------------------------------
            For cntSpd = 0 To m_JyuNew.Bd.Count - 1
                ' Each detail record spans DanSuu sheet rows, and a field's sheet row is that base
                ' plus its Dan offset. For example, with DanSuu = 2, record 3 starts at sheet row
                ' 6, and a field with Dan 1 is on row 7.
                ii = cntSpd * m_SpdInfo.DanSuu
                ' Rows flagged for deletion skip every detail check, including sign and cost
                ' checks.
                If m_JyuNew.Bd(cntSpd).DelChk = False Then
                    ' i indexes m_DenkuJyuAll for this row's slip type. It is used only by the
                    ' sign checks, which are skipped when i is negative.
                    i = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, m_JyuNew.Bd(cntSpd).DENKU_CD)
                    '数量
                    SurEdit = SpdComm.GetCellState_Editable(spd1_Main, ii + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)

                    '原単価
                    GenTankaEdit = SpdComm.GetCellState_Editable(spd1_Main, ii + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu)

                    '原価
                    GenkaEdit = SpdComm.GetCellState_Editable(spd1_Main, ii + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu)

                    '単価
                    TankaEdit = SpdComm.GetCellState_Editable(spd1_Main, ii + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu)

                    '金額
                    KingakuEdit = SpdComm.GetCellState_Editable(spd1_Main, ii + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu)

                    ' For these six slip-type codes a product code is required. For other codes an
                    ' empty product code is allowed and the master lookup below is skipped.
                    Select Case Trim(m_JyuNew.Bd(cntSpd).DENKU_CD)
                        Case "410", "420", "412", "422", "413", "423"
                            If Trim(m_JyuNew.Bd(cntSpd).HIN_CD) = "" Then
                                PO_ErrRow = ii + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                PO_ErrMsg = "商品コードを入力して下さい。"
                                GoTo ErrCheck_2_END
                            End If
                    End Select

                    '商品コードマスタに実在するかどうか
                    Dim condHin As New FK02.gtypSearchCondHin
                    If m_JyuNew.Bd(cntSpd).HIN_CD.Trim <> "" Then
                        ' A non-zero status stops on the product cell. Only status 15 gets a
                        ' message, and any other failure leaves PO_ErrMsg empty.
                        Sts = FK02.FK02_Search_Hin(m_JyuNew.Bd(cntSpd).HIN_CD, False, condHin, FK02.FK02Siyokbn.SiyoAll)
                        If Sts <> 0 Then
                            PO_ErrRow = ii + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                            If Sts = 15 Then
                                PO_ErrMsg = "この商品コードは他の端末により割り込み削除されました。"
                            End If
                            GoTo ErrCheck_2_END
                        End If
                        ' The expense-product flag is read from FK02.gusrFK02_Hin after the search
                        ' succeeds.
                        If FK02.gusrFK02_Hin.SYOKEIHI_FL = 1 Then
                            PO_ErrRow = ii + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                            PO_ErrMsg = "この商品コードは仕入経費用商品のため、発注・仕入伝票以外では指定できません。"
                            GoTo ErrCheck_2_END
                        End If
                    End If
                    ' Products with a category of 101 or more, flagged as own-company, must have
                    ' no supplier. Only a message is returned, with the line number, and neither
                    ' focus nor sheet cell is set.
                    If m_JyuNew.Bd(cntSpd).HIN_SYU_BNR >= 101 AndAlso _
                       m_JyuNew.Bd(cntSpd).Hin_JISYA_TASYA_FL = genmJisyaTasyaFl.Jisya AndAlso _
                       m_JyuNew.Bd(cntSpd).SIRSK_CD.Trim <> "" Then
                        PO_ErrMsg = "Wレンタルではない商品でレンタル種別を選択している場合、" & vbCrLf & _
                                    "仕入先は空白でないと登録できません。（行No＝" & m_JyuNew.Bd(cntSpd).LINE_NO & "）"
                        GoTo ErrCheck_2_END
                    End If

                    '返却予定日チェック
                    Select Case Trim(m_JyuNew.Bd(cntSpd).DENKU_CD)
                        Case "410", "420"
                            ' The planned return date is checked only for codes 410/420 with
                            ' category 101 or more and a non-blank return date. Equal to the start
                            ' date passes.
                            If m_JyuNew.Bd(cntSpd).HIN_SYU_BNR >= 101 AndAlso _
                               m_JyuNew.Bd(cntSpd).HENK_YMD.Trim <> "" Then
                                If Me.txtStartYmd.Value.HasValue AndAlso
                                    m_JyuNew.Bd(cntSpd).HENK_YMD < Me.txtStartYmd.Text Then
                                    PO_ErrRow = ii + m_SpdInfo.Fld(fldId.HENK_YMD).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.HENK_YMD).Retu
                                    PO_ErrMsg = "返却予定日には開始日以降の日付を入力して下さい。"
                                    GoTo ErrCheck_2_END
                                End If
                            End If
                    End Select

                    '単品管理商品の規格チェック
                    Select Case Trim(m_JyuNew.Bd(cntSpd).DENKU_CD)
                        Case "410", "420"
                            ' The spec field is compared with "" without trimming, so a spec made
                            ' only of spaces passes.
                            If m_JyuNew.Bd(cntSpd).Hin_TANPIN_FL = True AndAlso m_JyuNew.Bd(cntSpd).KIKAKU = "" Then
                                PO_ErrRow = ii + m_SpdInfo.Fld(fldId.KIKAKU).Dan
                                PO_ErrCol = m_SpdInfo.Fld(fldId.KIKAKU).Retu
                                PO_ErrMsg = gstrKIKAKU_TITLE & "を指定してください"
                                GoTo ErrCheck_2_END
                            End If

                    End Select

                    '課税区分チェック
                    If m_JyuNew.Bd(cntSpd).KAZEI_CD <> "" Then

                        Dim existKazei As Boolean = False
                        Dim kensyuYmd As String = ""

                        ' The first tax entry with a matching code decides the result: the loop
                        ' exits on it whether it is in use or not. kensyuYmd takes that entry's
                        ' MinSEKOU and stays "" when no code matches.
                        For lngIdx As Integer = 0 To m_KazeiUri.Length - 1
                            If m_JyuNew.Bd(cntSpd).KAZEI_CD = m_KazeiUri(lngIdx).KAZEI Then
                                kensyuYmd = m_KazeiUri(lngIdx).MinSEKOU
                                If m_KazeiUri(lngIdx).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                                    existKazei = True
                                    Exit For
                                Else
                                    Exit For
                                End If
                            End If
                        Next

                        ' An unused or unknown tax code is only a warning. The form is re-enabled
                        ' so the editor can open on the row's product cell for the dialog, then
                        ' disabled again afterwards. Yes clears the error cell and continues; No
                        ' ends the check with an empty message but keeps the cell position.
                        If Not existKazei Then
                            PO_ErrRow = ii + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            Sts = MessageBox.Show("課税区分が「使用しない」に設定されています。" & vbCrLf & vbCrLf &
                                                  "このまま続行してもよろしいですか？",
                                                  C_GAMEN_NAME,
                                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            PO_ErrMsg = ""
                            ' MessageBox.Show returns a DialogResult, and DialogResult.Yes has the
                            ' same value as vbYes, so the integer comparison works.
                            If Sts = vbYes Then
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                            Else
                                GoTo ErrCheck_2_END
                            End If
                        End If

                        '施工日のチェック
                        If Me.txtStartYmd.Text < kensyuYmd Then
                            PO_ErrRow = ii + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                            PO_ErrMsg = "指定した税区分の施工日(" & Com06.Com06_DayFmt(kensyuYmd) & ")より開始日が古い日付になっているため、登録できません。"
                            GoTo ErrCheck_2_END
                        End If

                        ' With a customer tax handling of Nasi, any row whose tax rate is non-zero
                        ' is rejected, whatever its tax code.
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi AndAlso Not m_JyuNew.Bd(cntSpd).ZEIRIT = 0 Then
                            PO_ErrRow = ii + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                            PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                            GoTo ErrCheck_2_END
                        End If

                    End If

                    Dim MSG_FUGO As String
                    Dim MISTM_ERR_FL As Boolean
                    Dim MSG_TAN_FUGO As String
                    Dim MSG_KNG_FUGO As String
                    ' MISTM_ERR_FL starts False for each row and can be set by any of the
                    ' quantity, unit-price or amount checks. A single dialog then covers them all.
                    ' The MSG_ strings record the expected sign for that message.
                    If i >= 0 Then
                        MISTM_ERR_FL = False
                        ' A sign setting of 1 requires the value to be zero or above, -1 requires
                        ' zero or below, and any other value requires exactly zero. Each test runs
                        ' only when the cell is editable.
                        Select Case m_DenkuJyuAll(i).SUR_FUGO
                            Case 1
                                MSG_FUGO = "+"
                                If SurEdit Then
                                    If m_JyuNew.Bd(cntSpd).SUR < 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If
                            Case -1
                                MSG_FUGO = "-"
                                If SurEdit Then
                                    If m_JyuNew.Bd(cntSpd).SUR > 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If
                            Case Else
                                MSG_FUGO = "0"
                                If SurEdit Then
                                    If m_JyuNew.Bd(cntSpd).SUR <> 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If
                        End Select

                        ' Both the cost unit price and the unit price are held to the same
                        ' expected sign from TANKA_FUGO.
                        Select Case m_DenkuJyuAll(i).TANKA_FUGO
                            Case 1
                                MSG_TAN_FUGO = "+"
                                If GenTankaEdit Then
                                    If m_JyuNew.Bd(cntSpd).GENTANKA < 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If
                                If TankaEdit Then
                                    If m_JyuNew.Bd(cntSpd).TANKA < 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If

                            Case -1
                                MSG_TAN_FUGO = "-"
                                If GenTankaEdit Then
                                    If m_JyuNew.Bd(cntSpd).GENTANKA > 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If

                                If TankaEdit Then
                                    If m_JyuNew.Bd(cntSpd).TANKA > 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If

                            Case Else
                                MSG_TAN_FUGO = "0"
                                If GenTankaEdit Then
                                    If m_JyuNew.Bd(cntSpd).GENTANKA <> 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If

                                If TankaEdit Then
                                    If m_JyuNew.Bd(cntSpd).TANKA <> 0 Then
                                        MISTM_ERR_FL = True
                                    End If
                                End If
                        End Select

                        ' When the quantity or price sign is 0, the amount and cost are checked
                        ' directly against KNG_FUGO. Otherwise a non-zero KNG_FUGO is replaced by
                        ' the sign the product of quantity and price implies.
                        If m_DenkuJyuAll(i).SUR_FUGO = 0 OrElse m_DenkuJyuAll(i).TANKA_FUGO = 0 Then
                            Select Case m_DenkuJyuAll(i).KNG_FUGO
                                Case 1
                                    MSG_KNG_FUGO = "+"
                                    If GenkaEdit Then
                                        If m_JyuNew.Bd(cntSpd).GENKA < 0 Then
                                            MISTM_ERR_FL = True
                                        End If
                                    End If

                                    If KingakuEdit Then
                                        If m_JyuNew.Bd(cntSpd).KIN < 0 Then
                                            MISTM_ERR_FL = True
                                        End If
                                    End If
                                Case -1
                                    MSG_KNG_FUGO = "-"
                                    If GenkaEdit Then
                                        If m_JyuNew.Bd(cntSpd).GENKA > 0 Then
                                            MISTM_ERR_FL = True
                                        End If
                                    End If
                                    If KingakuEdit Then
                                        If m_JyuNew.Bd(cntSpd).KIN > 0 Then
                                            MISTM_ERR_FL = True
                                        End If
                                    End If
                                Case Else
                                    MSG_KNG_FUGO = "0"
                                    If GenkaEdit Then
                                        If m_JyuNew.Bd(cntSpd).GENKA <> 0 Then
                                            MISTM_ERR_FL = True
                                        End If
                                    End If
                                    If KingakuEdit Then
                                        If m_JyuNew.Bd(cntSpd).KIN <> 0 Then
                                            MISTM_ERR_FL = True
                                        End If
                                    End If
                            End Select
                        Else
                            Select Case m_DenkuJyuAll(i).KNG_FUGO
                                Case -1, 1
                                    ' A product of 1 means quantity and price have the same sign,
                                    ' so the amount is expected to be positive. For example, -1 ×
                                    ' -1 = 1 gives "+", and 1 × -1 = -1 gives "-". KNG_FUGO itself
                                    ' only decides between this rule and the zero rule.
                                    If m_DenkuJyuAll(i).SUR_FUGO * m_DenkuJyuAll(i).TANKA_FUGO = 1 Then
                                        MSG_KNG_FUGO = "+"
                                        If GenkaEdit Then
                                            If m_JyuNew.Bd(cntSpd).GENKA < 0 Then
                                                MISTM_ERR_FL = True
                                            End If
                                        End If
                                        If KingakuEdit Then
                                            If m_JyuNew.Bd(cntSpd).KIN < 0 Then
                                                MISTM_ERR_FL = True
                                            End If
                                        End If
                                    Else
                                        MSG_KNG_FUGO = "-"
                                        If GenkaEdit Then
                                            If m_JyuNew.Bd(cntSpd).GENKA > 0 Then
                                                MISTM_ERR_FL = True
                                            End If
                                        End If
                                        If KingakuEdit Then
                                            If m_JyuNew.Bd(cntSpd).KIN > 0 Then
                                                MISTM_ERR_FL = True
                                            End If
                                        End If
                                    End If
                                Case Else
                                    MSG_KNG_FUGO = "0"
                                    If GenkaEdit Then
                                        If m_JyuNew.Bd(cntSpd).GENKA <> 0 Then
                                            MISTM_ERR_FL = True
                                        End If
                                    End If
                                    If KingakuEdit Then
                                        If m_JyuNew.Bd(cntSpd).KIN <> 0 Then
                                            MISTM_ERR_FL = True
                                        End If
                                    End If
                            End Select
                        End If
                        ' The sign mismatch is a warning pointing at the slip-type cell, using the
                        ' same enable, editor and disable sequence as the tax warning. Yes clears
                        ' the cell and message and carries on to the next check.
                        If MISTM_ERR_FL Then
                            PO_ErrRow = ii + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                            PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                            Me.Enabled = True
                            HideEditor(False)
                            spd1.Focus()
                            Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                            Sts = MessageBox.Show("伝区が " & m_DenkuJyuAll(i).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf & _
                            "   数量＝ " & MSG_FUGO & " 、単価･原単価＝ " & MSG_TAN_FUGO & " 、金額･原価＝ " & MSG_KNG_FUGO & vbCrLf & vbCrLf & _
                            "で入力しておく必要があります。（行No＝" & m_JyuNew.Bd(cntSpd).LINE_NO & "）" & vbCrLf & _
                            "このまま続行してもよろしいですか？",
                                                  C_GAMEN_NAME,
                                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Me.Enabled = False
                            If Sts = vbYes Then
                                PO_ErrRow = -1
                                PO_ErrCol = -1
                                PO_ErrMsg = ""
                            Else
                                PO_ErrMsg = ""
                                GoTo ErrCheck_2_END
                            End If
                        End If
                    End If

                    '原価＞金額チェック
                    Select Case Trim(m_JyuNew.Bd(cntSpd).DENKU_CD)
                        Case "410", "420"
                            ' The cost check compares absolute values, so it also works for
                            ' negative rows. For example, cost -1200 and amount -1000 gives 1200 >
                            ' 1000, which triggers it. A setting of Warning asks the user; any
                            ' other non-None setting is a hard error on the cost cell.
                            If FK01.gunyCHECK_GENKAWARE <> FKDef.genmCheck3Type.None AndAlso Math.Abs(m_JyuNew.Bd(cntSpd).GENKA) > Math.Abs(m_JyuNew.Bd(cntSpd).KIN) Then
                                If FK01.gunyCHECK_GENKAWARE = FKDef.genmCheck3Type.Warning Then
                                    PO_ErrRow = ii + m_SpdInfo.Fld(fldId.GENKA).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.GENKA).Retu
                                    Me.Enabled = True
                                    HideEditor(False)
                                    spd1.Focus()
                                    Call ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                    Sts = MessageBox.Show("受注原価が受注金額を超えています。（行No＝" & m_JyuNew.Bd(cntSpd).LINE_NO & "）" & vbCrLf & "このまま続行してもよろしいですか？",
                                                          C_GAMEN_NAME,
                                                          MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    Me.Enabled = False
                                    PO_ErrMsg = ""

                                    If Sts = vbYes Then
                                        PO_ErrRow = -1
                                        PO_ErrCol = -1
                                    Else
                                        GoTo ErrCheck_2_END
                                    End If
                                Else
                                    PO_ErrRow = ii + m_SpdInfo.Fld(fldId.GENKA).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.GENKA).Retu
                                    PO_ErrMsg = "受注原価が受注金額を超えています。（行No＝" & m_JyuNew.Bd(cntSpd).LINE_NO & "）"
                                    GoTo ErrCheck_2_END
                                End If
                            End If
                    End Select

                End If
            Next

            '-----------------------------------------------------------
            ' 明細行数チェック
            '-----------------------------------------------------------
            If m_BdTotal.LineCnt = 0 Then
                PO_ErrRow = 0 + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"
                If m_Mode <> MyMode.Add_2 Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf & "伝票を削除したい場合は「取消」ボタンクリック→「削除」ボタンクリックして削除モードで伝票を表示後、「更新」ボタンをクリックしてください"
                End If
                GoTo ErrCheck_2_END
            End If

            '明細が255行を超える場合、エラー
            If m_BdTotal.LineCnt > 255 Then
                PO_ErrRow = ((m_JyuNew.Bd.Count) - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                PO_ErrMsg = "明細が" & 255 & "行を超えています。"
                GoTo ErrCheck_2_END
            End If

            ' This is reached only when no check jumped to the end label, and it is the only place
            ' the result becomes 0.
            ErrCheck_2 = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds its declaring type
            ' and the name ErrCheck_2 to the exception text. The result stays -255 and no focus or
            ' cell is set.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        End Try
' Every exit converges here. Callers tell a failure with a message from a declined warning (empty
' message) only by looking at PO_ErrMsg and the focus outputs.
ErrCheck_2_END:

    End Function

End Class
