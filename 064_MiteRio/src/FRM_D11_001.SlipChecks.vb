Imports System.Globalization
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------------
    '　処理概要：伝票単位チェック処理
    '　戻り値　：0 = 正常
    '                     <> 0 = 警告又はエラーあり
    '　備考　　：ErrMsgがNULL以外の場合はErrCol,ErrRowの箇所にフォーカスセット
    '             警告扱いにする場合はErrMsgをNULLにセットする
    '             複数数量項目,複数金額項目チェックあらかじめセット
    '---------------------------------------------------------------------------------
    Private Function ErrCheck_2(ByRef PO_FocusCtl As Control, ByRef PO_ErrRow As Integer, _
                                ByRef PO_ErrCol As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 and is set to 0 only after the last check, so every jump to ErrCheckEnd
        ' and every caught exception returns -255.
        Dim RtnCode As Integer = -255

        ' Reused for the results of several calls and of the Yes/No questions. Each use reads it
        ' right after it is set.
        Dim wSaveReturn As Integer
        ' Filled by GetDenpyoLst only to learn whether the number exists. Its contents are not
        ' read afterwards.
        Dim AryDenNoLst As New List(Of CLS_D11_Uri.gtypUriHd)

        Try
            ' All four outputs are reset first, so any value seen on return was set during this
            ' run. A row and column of -1 mean no sheet position.
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""

            ' Reset to one empty element before the line loop, so stock results from an earlier
            ' run are not carried into this one.
            m_ZaikoChecked = New typZaikoChecked(0) {}

            ' Called before the date checks, which read the FK01 operating values.
            Call FK01.FK01_GetUnyoInfoComm(PO_ErrMsg)
            ' A failure here stops before any screen field is checked, with the message from
            ' FK01_GetUnyoInfoComm.
            If PO_ErrMsg <> "" Then
                GoTo ErrCheckEnd
            End If

            '2013.06.20 New
            If m_Mode = MyMode.Add_2 AndAlso m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' A slip number must be typed only when adding with numbering mode Nyuryoku. Other
                ' modes skip this block.
                If txtDenNo.Text = "" Then
                    PO_FocusCtl = Me.txtDenNo
                    PO_ErrMsg = "伝票Noを入力して下さい。"
                    GoTo ErrCheckEnd
                ElseIf CInt(txtDenNo.Text) = 999999999 Then
                    ' The number 999999999 is rejected with its own message even though it is
                    ' otherwise an acceptable entry.
                    PO_FocusCtl = Me.txtDenNo
                    PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。" & vbCrLf &
                                "他の番号を入力して下さい。"
                    GoTo ErrCheckEnd
                Else
                    ' The search condition is reset, then bounded to the same number on both ends,
                    ' so the list query covers only this slip number.
                    With m_clsUri.m_Joken
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                    End With
                    ' The result code, not the list, decides the next step.
                    wSaveReturn = m_clsUri.GetDenpyoLst(AryDenNoLst, PO_ErrMsg, True)
                    ' 15 means no slip with this number exists. 0 means one exists, and the user
                    ' must confirm reuse, with No as the default. Any other result stops with the
                    ' message from GetDenpyoLst.
                    Select Case wSaveReturn
                        Case 15
                            'NOP
                        Case 0
                            '同一伝票Noの伝票有り
                            If MessageBox.Show("入力された伝票Noは既に存在していますが、" & vbCrLf &
                                               "この伝票Noで新規伝票の登録を続行しますか？",
                                               C_GAMEN_NAME,
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                               Windows.Forms.DialogResult.Yes Then
                            Else
                                ' No message is set, so answering No only returns focus to the
                                ' number box.
                                PO_FocusCtl = Me.txtDenNo
                                GoTo ErrCheckEnd
                            End If
                        Case Else
                            ' Stops with whatever message GetDenpyoLst put in PO_ErrMsg.
                            GoTo ErrCheckEnd
                    End Select
                End If
            End If

            '売上日
            If txtDenYmd.Value Is Nothing Then
                ' A missing sales date stops before the range checks, which read its text.
                PO_FocusCtl = Me.txtDenYmd
                PO_ErrMsg = "売上日を入力して下さい。"
                GoTo ErrCheckEnd
            Else
                ' Dates are compared as yyyyMMdd text. A blank limit in the operating settings
                ' disables that bound.
                If (Not Trim(FK01.gunyINP_MIN_YMD) = "") AndAlso FK01.gunyINP_MIN_YMD > Me.txtDenYmd.Text Then
                    ' Example: with a lower limit of 20240401, a sales date of 20240331 sorts
                    ' lower and is rejected.
                    PO_FocusCtl = Me.txtDenYmd
                    PO_ErrMsg = "売上日には、入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    GoTo ErrCheckEnd
                ElseIf (Not Trim(FK01.gunyINP_MAX_YMD) = "") AndAlso Me.txtDenYmd.Text > FK01.gunyINP_MAX_YMD Then
                    ' The upper bound is inclusive: a sales date equal to gunyINP_MAX_YMD passes.
                    PO_FocusCtl = Me.txtDenYmd
                    PO_ErrMsg = "売上日には、入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    GoTo ErrCheckEnd
                End If
            End If

            '売上日が本日より3年以上前/先の場合は警告メッセージ表示
            Dim TmpMsg As String = ""
            ' The lower bound is three years before the current time. Only its date part is
            ' compared, through the yyyyMMdd text below.
            Dim TmpDate As DateTime = Now()
            TmpDate = TmpDate.AddYears(-3)
            ' Both sides are fixed-width yyyyMMdd strings, so text order equals date order. For
            ' example, with today 20250615 the lower bound is 20220615, and a sales date of
            ' 20220614 warns. InvariantInfo keeps Gregorian digits even when the current culture
            ' uses another calendar. This is only a warning; answering Yes continues.
            If TmpDate.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo) > txtDenYmd.Text Then
                ' Only one of the two warnings can be set, because the future check runs only when
                ' the past check did not match.
                TmpMsg = "売上日が本日より３年以上前です"
            Else
                ' Taken from Now again rather than from TmpDate, which has already been moved
                ' three years back.
                TmpDate = Now()
                TmpDate = TmpDate.AddYears(3)
                If TmpDate.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo) < txtDenYmd.Text Then
                    TmpMsg = "売上日が本日より３年以上先です"
                End If
            End If
            ' An empty TmpMsg means the date is within three years either way, and no question is
            ' asked.
            If TmpMsg <> "" Then
                If MessageBox.Show(TmpMsg & vbCrLf & "登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    ' No message text is set, so declining only moves focus to the sales date.
                    PO_FocusCtl = Me.txtDenYmd
                    GoTo ErrCheckEnd
                End If
            End If

            '請求締日
            If txtSimeYmd.Value Is Nothing Then
                ' A missing closing date stops before it is compared with the sales date.
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "請求締日を入力して下さい。"
                GoTo ErrCheckEnd
            ElseIf txtSimeYmd.Text < txtDenYmd.Text Then
                ' Compared as text like the sales date. A closing date equal to the sales date
                ' passes.
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "請求締日には売上日以降の日付を入力して下さい。"
                GoTo ErrCheckEnd
            ElseIf (Not FK01.gunyINP_SIME_YMD_URI.Trim() = "") AndAlso FK01.gunyINP_SIME_YMD_URI >= txtSimeYmd.Text Then
                ' Because the comparison is >=, a closing date equal to the prohibited date is
                ' rejected too. Only later dates pass.
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "入力禁止締日（売上）(" & Com06.Com06_DayFmt(FK01.gunyINP_SIME_YMD_URI) & ")以前の請求締日は登録できません。"
                GoTo ErrCheckEnd
            End If

            '月締の場合、請求締日のチェック
            If CInt(cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Getu Then
                ' For monthly closing the date is also checked by FK01_CheckSimeYmd, which fills
                ' PO_ErrMsg. Any non-zero result stops with focus on the closing date.
                wSaveReturn = FK01.FK01_CheckSimeYmd(txtSimeYmd.Text, FKDef.genmSimeType.Getu, m_SimeYmdChkArgs, m_sKaisyuCd, "", PO_ErrMsg)
                If wSaveReturn <> 0 Then
                    PO_FocusCtl = txtSimeYmd
                    GoTo ErrCheckEnd
                End If
            End If

            '2013/03/12追加 Start ------------------------------------------------------
            If (m_UriNew.KEIZOKU_FL <> 1) AndAlso (m_UriNew.KESSAN_SETL_YMD.Trim() = "") Then
                '継続でなければ
                If txtHaitYmd.Value Is Nothing Then
                    ' A delivery date is required only when KEIZOKU_FL is not 1 and
                    ' KESSAN_SETL_YMD is blank.
                    PO_FocusCtl = txtHaitYmd
                    PO_ErrMsg = "配達日を入力して下さい。"
                    GoTo ErrCheckEnd
                End If
            End If
            '再度計上でなければ
            '2013/03/12追加 End  ------------------------------------------------------

            '担当者
            If Trim(Me.txtTanCd.Text) = "" Then
                ' A blank person code stops first. The office comparison runs only when a code is
                ' present.
                PO_FocusCtl = Me.txtTanCd
                PO_ErrMsg = "担当者を入力して下さい。"
                GoTo ErrCheckEnd
            ElseIf Not (FK01.gstrInpYaku = FKDef.genmYaku.OtherJigyoOK) Then
                '他事業所の指定OK 優先権限 on ？、でない場合、ログイン担当事業所＝指定担当事業所　でなければエラー
                If (Not FK01.gstrInpJigyou.Trim() = "") AndAlso (Not m_Tanto.JIGYOU_CD.Trim() = "") AndAlso (Not FK01.gstrInpJigyou.Trim() = m_Tanto.JIGYOU_CD.Trim()) Then
                    ' Rejected only when both office codes are non-blank and differ. A blank on
                    ' either side passes.
                    PO_FocusCtl = Me.txtTanCd
                    PO_ErrMsg = "指定された担当者の事業所は、ログイン担当者の事業所と異なるため、" & vbCrLf &
                                "この伝票を登録／修正できません。"
                    GoTo ErrCheckEnd
                End If
            End If

            '締切形式
            If m_Seqsk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso CInt(cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Getu Then
                ' The combo item's Tag holds the numeric closing type, compared here with the type
                ' stored in m_Seqsk.
                PO_FocusCtl = cboSimeType
                PO_ErrMsg = "得意先の締切形式が「都度」の場合、売上伝票で締切形式「月締」は指定できません"
                GoTo ErrCheckEnd
            End If

            '税処理区分
            If CInt(cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Getu Then
                '月締の取引の場合
                If CInt(cboTaxProcFl.SelectedItem.Tag) = FKDef.genmTaxProcFl.Every_Denpyo Then
                    '伝票毎外税はNG
                    PO_FocusCtl = cboTaxProcFl
                    ' Monthly closing rejects per-slip external tax. The other closing type
                    ' rejects per-bill external tax in the ElseIf below.
                    PO_ErrMsg = "締切形式が「月締」の場合、税処理区分に「伝票毎外税」は指定できません"
                    GoTo ErrCheckEnd
                End If
            ElseIf CInt(cboTaxProcFl.SelectedItem.Tag) = FKDef.genmTaxProcFl.Every_seikyu Then
                PO_FocusCtl = cboTaxProcFl
                PO_ErrMsg = "締切形式が「都度」の場合、税処理区分に「請求時外税」は指定できません"
                GoTo ErrCheckEnd
            End If

            '現掛区分
            If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash AndAlso CInt(cboSimeType.SelectedItem.Tag) = FKDef.genmSimeType.Getu Then
                ' Checked after the tax rules, so when both apply the tax conflict is reported
                ' first.
                PO_FocusCtl = cboSimeType
                PO_ErrMsg = "得意先の現掛区分が「現金」のため、締切形式「月締」は指定できません。「都度」に変更してください"
                GoTo ErrCheckEnd
            End If

            '2017/09/28 ％１％２ 現場新規登録 追加 --------------------------Start
            '現場チェック マスタにない場合は登録する
            If Me.txtGenbaCd.Text.Trim = "" Then
                ' The question is asked only when the site code is blank and the first site name
                ' is not.
                If Not Me.txtGenbaNm1.Text.Trim = "" Then
                    '現場コード未入力、名称入力有り
                    If MessageBox.Show("現場をマスタに新規登録しますか？" & vbCrLf & "（現場コードは自動付番されます）",
                                       C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) =
                                       Windows.Forms.DialogResult.Yes Then

                        ' The site master insert happens during validation. It stays even if a
                        ' later check stops the save. txtGenbaCd is then filled, so running the
                        ' check again does not ask again. Answering No continues with a blank site
                        ' code.
                        Dim M33Genba As New CLS_M33_Genba(FK01.gcnnMain)

                        Dim RegGenba As CLS_M33_Genba.gtypGenba
                        RegGenba = New CLS_M33_Genba.gtypGenba
                        ' Fields are filled from the screen after Initialize, so any left unset
                        ' keep their initialised values.
                        RegGenba.Initialize()

                        RegGenba.TOKSK_CD = Me.txtTokskCd.Text
                        ' The new code is requested with the customer code set on the line above.
                        RegGenba.CD = M33Genba.GetNewGenbaNo(RegGenba.TOKSK_CD)
                        ' An empty code means numbering failed. Nothing has been inserted at this
                        ' point, and the user is told to register the site by hand.
                        If RegGenba.CD.Trim = "" Then
                            ' The message is built in two parts and returned with no focus
                            ' position set.
                            PO_ErrMsg = "現場コードを自動採番できません。"

                            PO_ErrMsg = PO_ErrMsg &
                                "現場現場登録から現場コードを指定して登録し、その登録した現場コードを指定してください"
                            GoTo ErrCheckEnd
                        End If
                        ' Names, address and phone are taken trimmed from the screen boxes.
                        RegGenba.NM1 = Me.txtGenbaNm1.Text.Trim
                        RegGenba.NM2 = Me.txtGenbaNm2.Text.Trim
                        ' RM takes the first 20 of the trimmed name, cut by Com06_StrCut from the
                        ' left.
                        RegGenba.RM = Com06.Com06_StrCut(Me.txtGenbaNm1.Text.Trim, 20, "L", False)
                        RegGenba.ADR1 = Me.txtAdr1.Text.Trim
                        RegGenba.ADR2 = Me.txtAdr2.Text.Trim
                        RegGenba.TEL1 = Me.txtTelNo.Text.Trim
                        ' The contact is stored on the site only when it differs from the
                        ' customer's own contact.
                        If Not m_Toksk.GOTANTOU.Trim = Me.txtGotantou.Text.Trim Then
                            ' Left at its initialised value otherwise.
                            RegGenba.GOTANTOU = Me.txtGotantou.Text.Trim
                        End If

                        ' Any result of 0 or more is treated as success.
                        wSaveReturn = M33Genba.FncInsert(RegGenba, True, PO_ErrMsg)
                        ' A negative result is a failure; PO_ErrMsg from FncInsert is appended
                        ' under the heading.
                        If wSaveReturn < 0 Then
                            PO_ErrMsg = "現場の登録に失敗しました" & vbCrLf & PO_ErrMsg
                            GoTo ErrCheckEnd
                        End If

                        ' Reached only after a successful insert. A failure jumps away first and
                        ' leaves the code box blank.
                        Me.txtGenbaCd.Text = RegGenba.CD

                    End If

                End If
            End If
            '2017/09/28 ％１％２ 現場新規登録 追加 --------------------------End

            Dim row As Integer
            ' Index into m_Denku for the current line. The sign checks run only when it is 0 or
            ' more.
            Dim DenkuIdx As Integer
            ' Flags for whether the quantity, price and amount cells of the current line are
            ' editable.
            Dim HasSur As Boolean
            Dim HasGenTanka As Boolean
            Dim HasTanka As Boolean
            Dim HasGenKin As Boolean
            Dim HasKin As Boolean
            ' Display signs "+", "-" or "0", used only in the question text, one each for
            ' quantity, unit prices and amounts.
            Dim SurFugo As String
            Dim GenTankaFugo As String
            Dim KinFugo As String
            ' Reset at the start of each line's sign checks and set by any mismatch among
            ' quantity, prices and amounts.
            Dim FugoChk As Boolean

            ' Line checks run only for normal slips; re-posted slips skip them all.
            If m_UriNew.KESSAN_SETL_YMD.Trim = "" Then
                '通常（再計上でない）ケース

                For index As Integer = 0 To m_UriNew.Bd.Count - 1

                    ' Each detail line spans DanSuu sheet rows, and Fld(n).Dan is the offset
                    ' within that block. For example, with DanSuu 2, detail index 3 starts at
                    ' sheet row 6, and a field with Dan 1 is on row 7.
                    row = index * m_SpdInfo.DanSuu
                    ' A negative index, meaning the delivery code was not found, skips the sign
                    ' checks further down.
                    DenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, m_UriNew.Bd(index).DENKU_CD)

                    ' Deleted lines are never checked. Imported slips skip lines with HIN_SYU_BNR
                    ' 101 or above.
                    If m_UriNew.Bd(index).DelChk Then
                        'NOP
                    ElseIf (m_UriNew.IMPORT_FL = 1 And m_UriNew.Bd(index).HIN_SYU_BNR >= 101) Then
                        'NOP  取込データは101以上のチェックを行わない
                    Else

                        ' Editability decides which values the sign and zero checks apply to;
                        ' locked cells are left alone.
                        HasSur = SpdComm.GetCellState_Editable(spd1_Main, row + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)         '数量
                        ' Read from the sheet rather than from the line record, so the checks
                        ' below follow what the user could edit.
                        HasGenTanka = SpdComm.GetCellState_Editable(spd1_Main, row + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu)   '原単価
                        HasTanka = SpdComm.GetCellState_Editable(spd1_Main, row + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu)      '単価
                        HasGenKin = SpdComm.GetCellState_Editable(spd1_Main, row + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu)    '原価
                        HasKin = SpdComm.GetCellState_Editable(spd1_Main, row + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu)       '金額

                        '商品コード
                        Select Case Trim(m_UriNew.Bd(index).DENKU_CD)
                            ' A product code is required for the eight listed codes. A line with
                            ' any other code skips this test.
                            Case "510", "520", "511", "521", "512", "522", "513", "523"
                                '売上／返品
                                If Trim(m_UriNew.Bd(index).HIN_CD) = "" Then
                                    'フォーカス業務コード
                                    PO_ErrRow = row + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                    ' The error position is the product code cell of the line's
                                    ' record: its block start plus the field's Dan.
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                    PO_ErrMsg = "商品コードを入力して下さい。"
                                    GoTo ErrCheckEnd
                                End If
                            Case Else
                                'NOP
                        End Select
                        '2011/10/15 追加
                        If m_UriNew.Bd(index).HIN_CD.Trim() <> "" Then
                            With m_UriNew.Bd(index)
                                Dim TmpHinCd As String = .HIN_CD
                                Dim TmpOptAria As Boolean = False  '2012/11/16 オプションにすることで廃止データの取込対応(FK02_Search_Hinにてレイアウト設定をしても、リテールマスタ中の商品に廃止が発生するとエラーとなっていた)
                                Dim TmpStr As New FK02.gtypSearchCondHin
                                ' The search result in FK02.gusrFK02_Hin is read right after.
                                ' Return 15 means the item was removed from another terminal.
                                ' Other non-zero results only move focus, with whatever message is
                                ' already set.
                                wSaveReturn = FK02.FK02_Search_Hin(TmpHinCd, TmpOptAria, TmpStr, FK02.FK02Siyokbn.SiyoAll)
                                ' FK02_Search_Hin is called for each checked line that has a
                                ' product code, whatever its slip code.
                                If wSaveReturn <> 0 Then
                                    'フォーカス業務コード行
                                    PO_ErrRow = row + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                    ' Only 15 gets a message here. Other non-zero results keep the
                                    ' current PO_ErrMsg.
                                    If wSaveReturn = 15 Then
                                        PO_ErrMsg = "この商品コードは他の端末により割り込み削除されました。"
                                    End If
                                    GoTo ErrCheckEnd
                                End If
                                ' A product flagged SYOKEIHI_FL 1 is rejected on this screen
                                ' whatever the line's slip code.
                                If FK02.gusrFK02_Hin.SYOKEIHI_FL = 1 Then
                                    'フォーカス業務コード行
                                    PO_ErrRow = row + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                    PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                    PO_ErrMsg = "この商品コードは仕入経費用商品のため、発注・仕入伝票以外では指定できません。"
                                    GoTo ErrCheckEnd
                                End If
                            End With
                        End If
                        '2011/10/15 追加ここまで

                        '2013/03/12 継続レンタルの場合、請求締日＞請求期間from は不許可----------------->>
                        Select Case Trim(m_UriNew.Bd(index).DENKU_CD)
                            ' This period check applies only to codes 510 and 520 with a
                            ' classification of 101 or more.
                            Case "510", "520"
                                '売上／返品
                                If m_UriNew.Bd(index).HIN_SYU_BNR >= 101 Then
                                    Select Case m_UriNew.Bd(index).HIN_SYU_BNR
                                        ' Only the three listed rental classifications are
                                        ' checked. Others of 101 or more pass.
                                        Case FKDef.genmHinSyuBnr.Rent_Higime,
                                             FKDef.genmHinSyuBnr.Rent_TukigimeOnly, FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                                            'レンタル
                                            If m_UriNew.Bd(index).KIKAN_FROM > m_UriNew.Bd(index).KIKAN_TO Then
                                                ' Focus goes to the closing date box, not to the
                                                ' line, because the message asks for the closing
                                                ' date to change.
                                                PO_FocusCtl = txtSimeYmd
                                                PO_ErrMsg = "継続レンタルの明細を含む伝票のため、請求締日を請求期間の先頭よりも前の日付にすることはできません。"
                                                GoTo ErrCheckEnd
                                            End If
                                        Case Else
                                            'NOP
                                    End Select
                                End If
                            Case Else
                                'NOP
                        End Select

                        '2014/03/18 単品の場合は、規格を入力必須にする ---------------Start
                        If m_UriNew.Bd(index).Hin_TANPIN_FL Then
                            ' Specification is required for single-item products only on the four
                            ' listed codes. Lines with 512, 522, 513 and 523 may leave it blank.
                            If m_UriNew.Bd(index).KIKAKU.Trim() = "" Then
                                Select Case Trim(m_UriNew.Bd(index).DENKU_CD)
                                    Case "510", "520", "511", "521"
                                        '売上／返品
                                        'フォーカス業務規格行
                                        PO_ErrRow = row + m_SpdInfo.Fld(fldId.KIKAKU).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.KIKAKU).Retu
                                        ' The field label in the message comes from
                                        ' FK01.gstrKIKAKU_TITLE.
                                        PO_ErrMsg = FK01.gstrKIKAKU_TITLE & "を指定してください"
                                        GoTo ErrCheckEnd
                                End Select
                            End If
                        End If
                        '2014/03/18 単品の場合は、規格を入力必須にする ---------------End
                        '2014/12/02 在庫照会関連項目　追加----------->>>
                        '対象伝票
                        If m_UriNew.Bd(index).Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                            '要の場合のみ
                            '倉庫が空で、成分有りの場合、入力チェック（産廃のサイズは除く）

                            If m_UriNew.Bd(index).SOUKO_CD.Trim = "" Then
                                ' A blank warehouse is rejected only for stock-managed items with
                                ' SEIBIURI_DATA_NO non-zero and HIN_SYU_BNR below 101. Only these
                                ' delivery codes are checked.
                                If m_UriNew.Bd(index).SEIBIURI_DATA_NO <> 0 Then '産廃のサイズの可能性あり
                                    ' Lines with a classification of 101 or more are not asked for
                                    ' a warehouse here.
                                    If m_UriNew.Bd(index).HIN_SYU_BNR < 101 Then
                                        Select Case Trim(m_UriNew.Bd(index).DENKU_CD)
                                            ' Return codes 513 and 523 are absent, so return lines
                                            ' may have a blank warehouse.
                                            Case "510", "520", "511", "521", "512", "522"
                                                'フォーカス業務コード行
                                                PO_ErrRow = row + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan
                                                PO_ErrCol = m_SpdInfo.Fld(fldId.SOUKO_RM).Retu
                                                PO_ErrMsg = "この明細の商品は在庫管理要否＝要のため、倉庫を入力して下さい。"
                                                GoTo ErrCheckEnd
                                            Case Else
                                                'NOP
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                        'ここまで、在庫チェック追加-----------------------<<<
                        '倉庫があり、在庫チェックをする場合に処理
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso
                            Trim(m_UriNew.Bd(index).SOUKO_CD) <> "" AndAlso
                            FK01.gunyCHECK_ZAIKO <> FKDef.genmCheck3Type.NoCheck Then

                            ' Stock is checked only when warehouse use is Ari, the line has a
                            ' warehouse and the check mode is not NoCheck, and only for these four
                            ' codes.
                            Select Case Trim(m_UriNew.Bd(index).DENKU_CD)
                                Case "510", "520", "511", "521"
                                    '売上／返品
                                    '在庫チェック
                                    wSaveReturn = ZaikoCheck(m_UriNew.Bd(index), PO_ErrMsg)
                                    ' 0 means the stock is sufficient. 100, 200 and 300 are stock
                                    ' findings with text in PO_ErrMsg: they are a question in
                                    ' Warning mode and an error otherwise. Any other result is an
                                    ' error.
                                    Select Case wSaveReturn
                                        ' Sufficient stock continues to the tax checks with no
                                        ' message.
                                        Case 0
                                            'NOP
                                        Case 100, 200, 300
                                            If FK01.gunyCHECK_ZAIKO = FKDef.genmCheck3Type.Warning Then    'OK
                                                'フォーカス業務コード行
                                                PO_ErrRow = row + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                                ' The form is re-enabled so the offending cell can
                                                ' get focus and open in the editor while the
                                                ' question is shown. It is then disabled again, the
                                                ' state this check otherwise runs in.
                                                Me.Enabled = True
                                                ' The editor is hidden, the sheet focused and the
                                                ' editor shown at PO_ErrRow and PO_ErrCol before the
                                                ' question.
                                                HideEditor(False)
                                                Me.spd1.Focus()
                                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                                wSaveReturn = MessageBox.Show(PO_ErrMsg & vbCrLf & vbCrLf &
                                                           "このまま続行してもよろしいですか？",
                                                           C_GAMEN_NAME,
                                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                                Me.Enabled = False
                                                ' Cleared so that answering No only moves focus to
                                                ' the cell without a second error message.
                                                PO_ErrMsg = ""
                                                ' vbYes and DialogResult.Yes have the same value, so
                                                ' the result stored in wSaveReturn can be compared
                                                ' with vbYes.
                                                If wSaveReturn = vbYes Then
                                                    ' Cleared on Yes so a later line, or a successful
                                                    ' finish, does not leave this cell as the error
                                                    ' position.
                                                    PO_ErrRow = -1
                                                    PO_ErrCol = -1
                                                Else
                                                    GoTo ErrCheckEnd
                                                End If
                                            Else
                                                'フォーカス業務コード行
                                                PO_ErrRow = row + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                                ' Outside warning mode the message ZaikoCheck wrote
                                                ' is kept, and focus goes to the product code.
                                                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                                GoTo ErrCheckEnd
                                            End If
                                        Case Else
                                            'エラー
                                            'フォーカス業務コード行
                                            PO_ErrRow = row + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                            ' Any other result also keeps the message from
                                            ' ZaikoCheck.
                                            PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                            GoTo ErrCheckEnd
                                    End Select
                                Case Else
                                    'NOP
                            End Select
                        End If

                        '課税区分
                        If m_UriNew.Bd(index).KAZEI_CD <> "" Then

                            '「使用しない」は警告
                            Dim IsUsable As Boolean = False
                            ' Holds the start date of the first matching entry, which is compared
                            ' with the sales date below.
                            Dim TmpSekouYmd As String = ""
                            ' The first entry matching the tax code supplies both the usability
                            ' flag and the start date. A code with no entry is treated as not
                            ' usable and only warned about.
                            For idx As Integer = 0 To m_KazeiUri.Length - 1
                                ' The loop stops at the first match, so a duplicate tax code later
                                ' in m_KazeiUri is never read.
                                If m_UriNew.Bd(index).KAZEI_CD = m_KazeiUri(idx).KAZEI Then
                                    TmpSekouYmd = m_KazeiUri(idx).MinSEKOU
                                    If m_KazeiUri(idx).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                                        IsUsable = True
                                    End If
                                    Exit For
                                End If
                            Next
                            If Not IsUsable Then
                                'フォーカス業務コード行
                                PO_ErrRow = row + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                                ' Same question pattern as the stock warning: the form is enabled,
                                ' the editor is shown at the product code, and the form is
                                ' disabled again after the answer.
                                Me.Enabled = True
                                HideEditor(False)
                                Me.spd1.Focus()
                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                wSaveReturn = MessageBox.Show("課税区分が「使用しない」に設定されています。" & vbCrLf & vbCrLf &
                                           "このまま続行してもよろしいですか？",
                                           C_GAMEN_NAME,
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                Me.Enabled = False
                                ' Cleared before the answer is tested, so declining only moves
                                ' focus.
                                PO_ErrMsg = ""
                                If wSaveReturn = vbYes Then
                                    PO_ErrRow = -1
                                    PO_ErrCol = -1
                                Else
                                    GoTo ErrCheckEnd
                                End If
                            End If

                            '2016/05/26 10％ 課税区分の適用開始日以降の売上日付であること---------------START
                            If txtDenYmd.Text < TmpSekouYmd Then
                                'フォーカス課税区分行
                                PO_ErrRow = row + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan
                                ' Compared as text like the other dates here. A sales date earlier
                                ' than the tax code's start date stops the save.
                                PO_ErrCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                                PO_ErrMsg = "指定した税区分の施工日(" & Com06.Com06_DayFmt(TmpSekouYmd) &
                                    ")より売上日が古い日付になっているため、登録できません。"
                                GoTo ErrCheckEnd
                            End If
                            '2016/05/26 10％ 課税区分の適用開始日以降の売上日付であること--------------- END

                            '税処理区分が「税計算なし」の場合、外税は不可----------------->>>
                            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi AndAlso
                                m_UriNew.Bd(index).ZEIRIT <> 0 Then
                                '課税区分エラー
                                PO_ErrRow = row + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan
                                ' A non-zero ZEIRIT on the line conflicts with
                                ' m_Target.TAX_PROC_FL set to Nasi.
                                PO_ErrCol = m_SpdInfo.Fld(fldId.KAZEI_RM).Retu
                                PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。"
                                GoTo ErrCheckEnd
                            End If
                        End If
                        '伝区に対し、必須項目がある場合は入力必須とする-------------------------->>>
                        If DenkuIdx >= 0 Then
                            ' Reset per line, so a mismatch accepted on one line does not trigger
                            ' the question on the next.
                            FugoChk = False
                            '数量の符号チェック
                            Select Case m_Denku(DenkuIdx).SUR_FUGO
                                ' Only editable cells are judged, and zero passes both the Plus
                                ' and the Minus rules. Only the "0" rule rejects a non-zero value.
                                ' All mismatches on a line set one flag, so the user gets a single
                                ' question per line.
                                Case FKDef.genmSurFugo.Minus
                                    ' Example: with Minus, an editable quantity of 5 sets the
                                    ' flag, while -5 and 0 pass.
                                    SurFugo = "-"
                                    If HasSur Then
                                        If m_UriNew.Bd(index).SUR > 0 Then
                                            FugoChk = True
                                        End If
                                    End If
                                Case FKDef.genmSurFugo.Plus
                                    SurFugo = "+"
                                    If HasSur Then
                                        If m_UriNew.Bd(index).SUR < 0 Then
                                            FugoChk = True
                                        End If
                                    End If
                                Case Else
                                    SurFugo = "0"
                                    If HasSur AndAlso m_UriNew.Bd(index).SUR <> 0 Then
                                        FugoChk = True
                                    End If
                            End Select
                            '単価の符号チェック
                            Select Case m_Denku(DenkuIdx).TANKA_FUGO
                                ' Cost price and sale price are both checked against the one
                                ' TANKA_FUGO rule.
                                Case FKDef.genmTankaFugo.Minus
                                    GenTankaFugo = "-"
                                    If HasGenTanka Then
                                        If m_UriNew.Bd(index).GENTANKA > 0 Then
                                            FugoChk = True
                                        End If
                                    End If
                                    If HasTanka Then
                                        If m_UriNew.Bd(index).TANKA > 0 Then
                                            FugoChk = True
                                        End If
                                    End If
                                Case FKDef.genmTankaFugo.Plus
                                    GenTankaFugo = "+"
                                    If HasGenTanka Then
                                        If m_UriNew.Bd(index).GENTANKA < 0 Then
                                            FugoChk = True
                                        End If
                                    End If
                                    If HasTanka Then
                                        If m_UriNew.Bd(index).TANKA < 0 Then
                                            FugoChk = True
                                        End If
                                    End If
                                ' A TANKA_FUGO other than Minus or Plus requires both editable
                                ' prices to be zero.
                                Case Else
                                    GenTankaFugo = "0"
                                    If HasGenTanka AndAlso m_UriNew.Bd(index).GENTANKA <> 0 Then
                                        FugoChk = True
                                    End If
                                    If HasTanka AndAlso m_UriNew.Bd(index).TANKA <> 0 Then
                                        FugoChk = True
                                    End If
                            End Select

                            ' If either the quantity or the unit price sign is zero, the amount
                            ' sign cannot be derived from them, so KNG_FUGO is applied directly.
                            If m_Denku(DenkuIdx).SUR_FUGO = 0 OrElse m_Denku(DenkuIdx).TANKA_FUGO = 0 Then
                                ' Example: with SUR_FUGO 0 and KNG_FUGO Minus, an editable amount
                                ' of 300 sets the flag whatever the prices are.
                                Select Case m_Denku(DenkuIdx).KNG_FUGO
                                    Case FKDef.genmKngFugo.Minus
                                        KinFugo = "-"
                                        If HasGenKin Then
                                            If m_UriNew.Bd(index).GENKA > 0 Then
                                                FugoChk = True
                                            End If
                                        End If
                                        If HasKin Then
                                            If m_UriNew.Bd(index).KIN > 0 Then
                                                FugoChk = True
                                            End If
                                        End If
                                    Case FKDef.genmKngFugo.Plus
                                        KinFugo = "+"
                                        If HasGenKin Then
                                            If m_UriNew.Bd(index).GENKA < 0 Then
                                                FugoChk = True
                                            End If
                                        End If
                                        If HasKin Then
                                            If m_UriNew.Bd(index).KIN < 0 Then
                                                FugoChk = True
                                            End If
                                        End If
                                    Case Else
                                        KinFugo = "0"
                                        If HasGenKin AndAlso m_UriNew.Bd(index).GENKA <> 0 Then
                                            FugoChk = True
                                        End If
                                        If HasKin AndAlso m_UriNew.Bd(index).KIN <> 0 Then
                                            FugoChk = True
                                        End If
                                End Select
                            Else
                                Select Case m_Denku(DenkuIdx).KNG_FUGO
                                    ' For -1 or 1 the KNG_FUGO value itself is not used. The
                                    ' product of the other two signs decides.
                                    Case -1, 1
                                        ' When both quantity and unit price signs are set, their
                                        ' product decides the amount sign. For example, -1 × 1 =
                                        ' -1, so GENKA and KIN must not be positive; -1 × -1 = 1,
                                        ' so they must not be negative. A KNG_FUGO other than -1
                                        ' or 1 means the amount must be zero.
                                        If (m_Denku(DenkuIdx).SUR_FUGO * m_Denku(DenkuIdx).TANKA_FUGO) = 1 Then
                                            KinFugo = "+"
                                            If HasGenKin Then
                                                If m_UriNew.Bd(index).GENKA < 0 Then
                                                    FugoChk = True
                                                End If
                                            End If
                                            If HasKin Then
                                                If m_UriNew.Bd(index).KIN < 0 Then
                                                    FugoChk = True
                                                End If
                                            End If
                                        Else
                                            KinFugo = "-"
                                            If HasGenKin Then
                                                If m_UriNew.Bd(index).GENKA > 0 Then
                                                    FugoChk = True
                                                End If
                                            End If
                                            If HasKin Then
                                                If m_UriNew.Bd(index).KIN > 0 Then
                                                    FugoChk = True
                                                End If
                                            End If
                                        End If
                                    Case Else
                                        KinFugo = "0"
                                        If HasGenKin AndAlso m_UriNew.Bd(index).GENKA <> 0 Then
                                            FugoChk = True
                                        End If
                                        If HasKin AndAlso m_UriNew.Bd(index).KIN <> 0 Then
                                            FugoChk = True
                                        End If
                                End Select
                            End If

                            ' The question names the expected signs for this slip code and the
                            ' line number.
                            If FugoChk Then
                                'フォーカス数量行
                                PO_ErrRow = row + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                                PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                                ' Same enable, editor and disable sequence as the other questions,
                                ' with focus on the DENKU_RM cell.
                                Me.Enabled = True
                                HideEditor(False)
                                Me.spd1.Focus()
                                ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                wSaveReturn = MessageBox.Show("伝区が " & m_Denku(DenkuIdx).DENKU_RM & " の場合、通常は" & vbCrLf & vbCrLf &
                                                          "   数量＝ " & SurFugo & " 、単価･原単価＝ " & GenTankaFugo &
                                                          " 、金額･原価＝ " & KinFugo & vbCrLf & vbCrLf &
                                                          "で入力しておく必要があります。（行No＝" & m_UriNew.Bd(index).LINE_NO & "）" & vbCrLf &
                                                          "このまま続行してもよろしいですか？",
                                                           C_GAMEN_NAME,
                                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                Me.Enabled = False
                                ' Yes clears position and message, and the checks go on with the
                                ' next test on the same line.
                                If wSaveReturn = vbYes Then
                                    PO_ErrRow = -1
                                    PO_ErrCol = -1
                                    PO_ErrMsg = ""
                                Else
                                    ' Cleared on No as well, so the caller only moves focus to the
                                    ' DENKU_RM cell.
                                    PO_ErrMsg = ""
                                    GoTo ErrCheckEnd
                                End If
                            End If
                        End If

                        ' The zero checks use the editable states too, so a locked zero quantity
                        ' or amount alone does not raise the question.
                        Select Case Trim(m_UriNew.Bd(index).DENKU_CD)
                            ' Codes 512 and 522 are not in this list, so zero quantity or amount
                            ' on them is not questioned. Focus goes to the quantity when it is
                            ' zero, otherwise to the amount.
                            Case "510", "520", "511", "521", "513", "523"
                                '売上／返品
                                If (HasSur AndAlso m_UriNew.Bd(index).SUR = 0) OrElse _
                                   (HasKin AndAlso m_UriNew.Bd(index).KIN = 0) Then
                                    'フォーカス数量行
                                    If m_UriNew.Bd(index).SUR = 0 Then
                                        ' Chosen by the value, not by HasSur, so a zero quantity
                                        ' gets focus even when a zero amount raised the question.
                                        PO_ErrRow = row + m_SpdInfo.Fld(fldId.SUR).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.SUR).Retu
                                    Else
                                        PO_ErrRow = row + m_SpdInfo.Fld(fldId.KIN).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.KIN).Retu
                                    End If
                                    Me.Enabled = True
                                    HideEditor(False)
                                    Me.spd1.Focus()
                                    ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                    ' The message shows the line's LINE_NO, not its position in
                                    ' the sheet.
                                    wSaveReturn = MessageBox.Show(m_UriNew.Bd(index).LINE_NO & _
                                                              "行目の数量または金額が0です。" & vbCrLf & vbCrLf &
                                               "このまま続行してもよろしいですか？",
                                               C_GAMEN_NAME,
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    Me.Enabled = False
                                    If wSaveReturn = vbYes Then
                                        PO_ErrRow = -1
                                        PO_ErrCol = -1
                                        PO_ErrMsg = ""
                                    Else
                                        PO_ErrMsg = ""
                                        GoTo ErrCheckEnd
                                    End If
                                End If
                            Case Else
                                'NOP
                        End Select

                        Select Case Trim(m_UriNew.Bd(index).DENKU_CD)
                            ' The cost check applies only to 510 and 520 lines and is skipped when
                            ' gunyCHECK_GENKAWARE is NoCheck.
                            Case "510", "520"
                                '売上／返品
                                If FK01.gunyCHECK_GENKAWARE <> FKDef.genmCheck3Type.NoCheck AndAlso
                                   Math.Abs(m_UriNew.Bd(index).GENKA) > Math.Abs(m_UriNew.Bd(index).KIN) Then
                                    '売上原価が売上金額を超えている場合

                                    If FK01.gunyCHECK_GENKAWARE = FKDef.genmCheck3Type.Warning Then
                                        'フォーカス原価行
                                        PO_ErrRow = row + m_SpdInfo.Fld(fldId.GENKA).Dan
                                        ' Example: with GENKA -800 and KIN 500, 800 exceeds 500
                                        ' and the cell is flagged. Absolute values make the test
                                        ' independent of sign.
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.GENKA).Retu
                                        Me.Enabled = True
                                        HideEditor(False)
                                        Me.spd1.Focus()
                                        ShowEditor(PO_ErrRow, PO_ErrCol, True, False)
                                        wSaveReturn = MessageBox.Show("売上原価が売上金額を超えています。（行No＝" & m_UriNew.Bd(index).LINE_NO & "）" & vbCrLf &
                                                 "このまま続行してもよろしいですか？",
                                                C_GAMEN_NAME,
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                        Me.Enabled = False
                                        ' Cleared before the answer is tested, as in the tax code
                                        ' question.
                                        PO_ErrMsg = ""
                                        If wSaveReturn = vbYes Then
                                            PO_ErrRow = -1
                                            PO_ErrCol = -1
                                        Else
                                            GoTo ErrCheckEnd
                                        End If
                                    Else
                                        'フォーカス原価行
                                        PO_ErrRow = row + m_SpdInfo.Fld(fldId.GENKA).Dan
                                        PO_ErrCol = m_SpdInfo.Fld(fldId.GENKA).Retu
                                        ' Outside warning mode the same text becomes an error and
                                        ' the save stops.
                                        PO_ErrMsg = "売上原価が売上金額を超えています。（行No＝" & m_UriNew.Bd(index).LINE_NO & "）"
                                        GoTo ErrCheckEnd
                                    End If
                                End If
                        End Select
                    End If
                Next
            End If

            '計上チェック
            If Me.chkKeijoFl.Checked = False AndAlso
                MessageBox.Show("計上チェックOFFです。そのまま登録しますか？",
                                C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                ' Asked only after the line checks have passed, been accepted or been skipped.
                PO_FocusCtl = chkKeijoFl
                GoTo ErrCheckEnd
            End If

            '明細行
            If m_BdTotal.LineCnt = 0 Then
                'フォーカス商品コード行
                PO_ErrRow = 0 + m_SpdInfo.Fld(fldId.HIN_CD).Dan
                ' Focus goes to the product code cell of the first record, which starts at row 0.
                PO_ErrCol = m_SpdInfo.Fld(fldId.HIN_CD).Retu
                PO_ErrMsg = "明細を1行以上入力して下さい。"

                ' In edit mode the message also tells the user to delete the slip through delete
                ' mode instead of saving it empty.
                If m_Mode = MyMode.Add_2 Then
                    ' NOP
                Else
                    ' The extra text is added only outside Add_2 mode.
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & vbCrLf &
                                "伝票を削除したい場合は「取消」ボタンクリック→「削除」ボタンクリックして削除モードで伝票を表示後、「更新」ボタンをクリックしてください"
                End If
                GoTo ErrCheckEnd
            ElseIf m_BdTotal.LineCnt > 255 Then
                'フォーカス数量行
                PO_ErrRow = (m_UriNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                ' Focus goes to the DENKU_RM cell of the last record, computed from Bd.Count in
                ' the same way as in the line loop.
                PO_ErrCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                ' The limit 255 also appears in the message text.
                PO_ErrMsg = "明細が" & 255 & "行を超えています。"
                GoTo ErrCheckEnd
            Else
                'NOP
            End If


            ' Reached only when no check jumped away.
            RtnCode = 0

' The label sits inside the Try, so a jump skips RtnCode = 0 and leaves through the normal Return
' with -255.
ErrCheckEnd:

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this function. The text therefore names this class
            ' and method, not the place the exception was thrown.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text replaces any message set earlier, while the row, column and focus
            ' control keep their last values.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        ' 0 means every check passed or was accepted. On any other value the outputs hold the
        ' message and focus target, where one was set.
        Return RtnCode
    End Function

End Class
