' Builds two SQL text fragments for a sales-slip query from the shared filter state m_Joken.
' MakeJoinTblSQL produces the table list: it starts from header H, adds the detail text chosen by
' SyukeiGokei, then joins inspection, order, customer, slip-type, offset and master tables.
' MakeJokenSQL produces a chain of predicates, each ending in a trailing "AND ", so the caller
' must finish the string with another predicate or trim it. Both functions read m_Joken, and the
' predicates use aliases (B, H, TK, HN, HNS, DN, KESI, D53, D57, TokTN) that the join text must
' define. Numeric filters go through ToSqlNumber.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module CellDefinitions

    ''' <summary>
    ''' 条件句作成(条件句 AND)
    ''' </summary>
    ''' <param name="PI_JyuJogai">ON:除外 OFF:除外しない</param>
    ''' <param name="PI_Nasi_KesiJoken">ON:"0を出す"の有無の判定をする OFF:"0を出す"の有無の判定をしない</param>
    ''' <returns>条件句</returns>
    Public Function MakeJokenSQL(PI_JyuJogai As Boolean, PI_Nasi_KesiJoken As Boolean) As String
        ' Each filter adds its predicate only when its field is set; a blank string or an unset
        ' flag adds nothing. The first line is always present, so the result is never empty even
        ' when no filter is set.
        Dim pStr As New StringBuilder
        ' jk takes m_Joken's filter values, and the method reads both names for the same state.
        ' Neither is modified here.
        Dim jk As New CellDefinitions.Joken
        jk = m_Joken

        '結合伝票
        pStr.AppendLine("B.DENKU_CD <> '590' AND ")


        '条件 消し込み残
        If PI_Nasi_KesiJoken = False Then
            ' Offset filtering needs exactly one of the two flags. If both KesiAll and KesiZan are
            ' set, or neither is, nothing is added. KesiAll alone keeps fully offset rows
            ' (MIKESI_KIN = 0), and KesiZan alone keeps rows with an outstanding amount. The KESI
            ' alias exists only when NeedKesiSyukei made MakeJoinTblSQL add that join.
            If Not (jk.KesiAll And jk.KesiZan) Then
                If jk.KesiAll = True Then
                    pStr.AppendLine(" KESI.MIKESI_KIN = 0 AND ")
                ElseIf jk.KesiZan = True Then
                    pStr.AppendLine(" KESI.MIKESI_KIN <> 0 AND ")
                End If
            End If

        End If

        '販売・レンタル
        If m_Joken.Rental = False OrElse m_Joken.Hanbai = False Then
            ' Rental alone keeps product types at or above the Rental value, and both flags set
            ' adds no filter. Hanbai alone, and also neither flag set, falls to the Else branch
            ' and keeps types below Rental. So an empty selection behaves as sale only.
            If m_Joken.Rental = True Then
                pStr.AppendLine(" (HNS.HIN_SYU_BNR >= " & CInt(genmHinSyuBnr.Rental) & ") AND ")
            Else
                pStr.AppendLine(" (HNS.HIN_SYU_BNR < " & CInt(genmHinSyuBnr.Rental) & ") AND ")
            End If
        End If

        '伝票日付(FR)
        If jk.DenYmdFr <> "" Then
            ' Each From/To bound is independent and compared as quoted text, so setting only one
            ' side gives an open range. Every text value passes through Com06_ForSql with False
            ' before it is placed between quotes.
            pStr.AppendLine("H.DEN_YMD >= '" & Com06_ForSql(jk.DenYmdFr, False) & "' AND ")
        End If
        '伝票日付(TO)
        If jk.DenYmdTo <> "" Then
            pStr.AppendLine("H.DEN_YMD <= '" & Com06_ForSql(jk.DenYmdTo, False) & "' AND ")
        End If
        '期間（明細）(FR)
        If jk.KikanFromFr <> "" Then
            pStr.AppendLine("B.KIKAN_FROM >= '" & Com06_ForSql(jk.KikanFromFr, False) & "' AND ")
        End If
        '期間（明細）(TO)
        If jk.KikanFromTo <> "" Then
            pStr.AppendLine("B.KIKAN_FROM <= '" & Com06_ForSql(jk.KikanFromTo, False) & "' AND ")
        End If
        '返却予定日（明細）(FR)
        If jk.KikanToFr <> "" Then
            pStr.AppendLine("B.KIKAN_TO >= '" & Com06_ForSql(jk.KikanToFr, False) & "' AND ")
        End If
        '返却予定日（明細）(TO)
        If jk.KikanToTo <> "" Then
            pStr.AppendLine("B.KIKAN_TO <= '" & Com06_ForSql(jk.KikanToTo, False) & "' AND ")
        End If

        '継続伝票
        Select Case jk.KeizokuDen
            ' Only keeps rows with KEIZOKU_FL = 1, and Other keeps rows with any other value.
            ' Every remaining state of KeizokuDen adds no predicate.
            Case CellDefinitions.enmKeizokuDenState.Only
                pStr.AppendLine("H.KEIZOKU_FL = 1 AND ")
            Case CellDefinitions.enmKeizokuDenState.Other
                pStr.AppendLine("H.KEIZOKU_FL <> 1 AND ")
            Case Else
                '無指定
        End Select

        ' KessanJogai drops detail rows whose BIKOU contains the fixed text 決算調整 anywhere.
        If m_Joken.KessanJogai Then
            pStr.AppendLine(" (B.BIKOU NOT LIKE '%決算調整%' ) AND ")
        End If

        '伝票番号(FR)
        If jk.DenNoFr <> "" Then
            pStr.AppendLine("H.DEN_NO >= '" & Com06_ForSql(jk.DenNoFr, False) & "' AND ")
        End If
        '伝票番号(TO)
        If jk.DenNoTo <> "" Then
            pStr.AppendLine("H.DEN_NO <= '" & Com06_ForSql(jk.DenNoTo, False) & "' AND ")
        End If

        '計上・未計上
        If Not (jk.KeijoOn And jk.KeijoOff) Then
            If jk.KeijoOn Then
                pStr.AppendLine("H.KEIJO_FL = 1 AND ")
            ElseIf jk.KeijoOff Then
                pStr.AppendLine("H.KEIJO_FL = 0 AND ")
            End If
        End If


        '事業所コード
        If jk.JigyouCd <> "" Then
            pStr.AppendLine("H.JIGYOU_CD = '" & Com06_ForSql(jk.JigyouCd, False) & "' AND ")
        End If
        '部課コード
        If jk.BukaCd <> "" Then
            pStr.AppendLine("H.BUKA_CD = '" & Com06_ForSql(jk.BukaCd, False) & "' AND ")
        End If
        '担当者コード
        If jk.TanCd <> "" Then
            pStr.AppendLine("H.TAN_CD = '" & Com06_ForSql(jk.TanCd, False) & "' AND ")
        End If
        '取引先(FR)
        If jk.TokskCdFr <> "" Then
            pStr.AppendLine("H.TOKSK_CD >= '" & Com06_ForSql(jk.TokskCdFr, False) & "' AND ")

        End If
        '取引先(TO)
        If jk.TokskCdTo <> "" Then
            pStr.AppendLine("H.TOKSK_CD <= '" & Com06_ForSql(jk.TokskCdTo, False) & "' AND ")

        End If

        '現場名
        If jk.GenbaNm_Like <> "" Then
            ' The same search text is matched against both site-name columns, so a hit in either
            ' one keeps the row. The N prefix makes the literal a Unicode string.
            pStr.AppendLine(" (H.GENBA_NM1 LIKE N'%" & Com06_ForSql(jk.GenbaNm_Like, False) & "%' OR H.GENBA_NM2 LIKE N'%" & Com06_ForSql(jk.GenbaNm_Like, False) & "%') AND ")

        End If

        '① 締め日(FR)
        If jk.SimeYmdFr <> "" Then
            ' Closing dates go through Com06_DDto99 before quoting, so the compared text is that
            ' function's output, not the raw input.
            pStr.AppendLine("H.SIME_YMD >= '" & Com06_ForSql(Com06_DDto99(jk.SimeYmdFr), False) & "' AND ")
        End If
        '② 締め日(TO)
        If jk.SimeYmdTo <> "" Then
            pStr.AppendLine("H.SIME_YMD <= '" & Com06_ForSql(Com06_DDto99(jk.SimeYmdTo), False) & "' AND ")
        End If

        '③ 配分区分
        If jk.HaitKbn <> "" Then
            pStr.AppendLine("B.HAIT_KBN = '" & Com06_ForSql(jk.HaitKbn, False) & "' AND ")
        End If

        '④ 伝票摘要 N'%xxxx%'
        If jk.Gotantou_Like <> "" Then
            pStr.AppendLine("(H.GOTANTOU LIKE N'%" & Com06_ForSql(jk.Gotantou_Like, False) & "%') AND ")
        End If
        '⑤ 取引先TEL N'%xxxx%'
        If jk.TokskTno_Like <> "" Then
            pStr.AppendLine("(H.TOKSK_TNO LIKE N'%" & Com06_ForSql(jk.TokskTno_Like, False) & "%') AND ")
        End If

        '⑥ 件名
        If jk.Kenmei_Like <> "" Then
            pStr.AppendLine("H.KENMEI LIKE N'%" & Com06_ForSql(jk.Kenmei_Like, False) & "%' AND ")
        End If
        '⑦ 摘要
        If jk.Tekiyou_Like <> "" Then
            pStr.AppendLine("H.TEKI_NM LIKE N'%" & Com06_ForSql(jk.Tekiyou_Like, False) & "%' AND ")
        End If

        '伝票備考 N'%xxxx%'
        If jk.Memo_Like <> "" Then
            pStr.AppendLine("(H.MEMO LIKE N'%" & Com06_ForSql(jk.Memo_Like, False) & "%') AND ")

        End If

        '取引区分
        If jk.Torihiki <> enmJokenTorihiki.All Then
            ' Torihiki is numeric and appended unquoted. All means no filter.
            pStr.AppendLine("H.GENKAKE_FL = " & jk.Torihiki & " And ")
        End If

        '受入№(FR)
        If Trim(jk.JyuNoFr) <> "" Then
            ' Order, inspection and billing numbers are checked with Trim, so whitespace-only
            ' input counts as blank here. Most other fields compare directly against "" instead.
            pStr.AppendLine("H.JYU_NO >= '" & Com06_ForSql(jk.JyuNoFr, False) & "' AND ")
        End If
        '受入№(TO)
        If Trim(jk.JyuNoTo) <> "" Then
            pStr.AppendLine("H.JYU_NO <= '" & Com06_ForSql(jk.JyuNoTo, False) & "' AND ")
        End If
        '検収№(FR)
        If Trim(jk.KensyuNoFr) <> "" Then
            ' Inspection and billing numbers are compared as unquoted numbers through ToSqlNumber.
            ' Non-numeric input makes Decimal.Parse throw, which aborts the whole method instead
            ' of skipping this filter.
            pStr.AppendLine("D53.KENSYU_NO >= " & ToSqlNumber(jk.KensyuNoFr) & " AND ")
        End If
        '検収№(TO)
        If Trim(jk.KensyuNoTo) <> "" Then
            pStr.AppendLine("D53.KENSYU_NO <= " & ToSqlNumber(jk.KensyuNoTo) & " AND ")
        End If
        '請求№(FR)
        If Trim(jk.SeibiUriNoFr) <> "" Then
            ' D57 is left-joined on H.SEIBIURI_DATA_NO, so slips without a billing record have
            ' NULL here. Any bound on this column therefore excludes them.
            pStr.AppendLine("D57.SEIBIURI_NO >= " & ToSqlNumber(jk.SeibiUriNoFr) & " AND ")
        End If
        '請求№(TO)
        If Trim(jk.SeibiUriNoTo) <> "" Then
            pStr.AppendLine("D57.SEIBIURI_NO <= " & ToSqlNumber(jk.SeibiUriNoTo) & " AND ")
        End If

        '締め区分
        If Not (jk.SimeType_Tuki And jk.SimeType_Tudo) Then
            ' This uses the one-of-two rule with the integer values of genmSimeType. Tuki alone or
            ' Tudo alone filters, and both or neither adds nothing.
            If jk.SimeType_Tuki Then
                pStr.AppendLine("H.SIME_TYPE = " & CInt(genmSimeType.Tuki) & " AND ")
            ElseIf jk.SimeType_Tudo Then
                pStr.AppendLine("H.SIME_TYPE = " & CInt(genmSimeType.Tudo) & " AND ")
            End If
        End If

        '担当者
        If jk.InpmanCd <> "" Then
            pStr.AppendLine("H.INPMAN = '" & Com06_ForSql(jk.InpmanCd, False) & "' AND ")
        End If
        '変更日付（FR)
        If jk.ChgYmdFr <> "" Then
            ' The change-date bounds cover whole days: the From bound gets 00:00:00 and the To
            ' bound gets 23:59:59. Setting the same day on both sides therefore matches every
            ' change made during that day.
            pStr.AppendLine("H.CHG_YMD >= '" & Com06_ForSql(Com06_DayFmt(jk.ChgYmdFr), False) & " 00:00:00' AND ")
        End If
        '変更日付（TO)
        If jk.ChgYmdTo <> "" Then
            pStr.AppendLine("H.CHG_YMD <= '" & Com06_ForSql(Com06_DayFmt(jk.ChgYmdTo), False) & " 23:59:59' AND ")
        End If

        '伝票区分（明細）－－－－－－－－－－－－－－－－－－－－－－－▼
        If jk.DenkuCd <> "" Then
            pStr.AppendLine("B.DENKU_CD = '" & Com06_ForSql(jk.DenkuCd, False) & "' AND ")
        End If
        '伝票区分（明細）－－－－－－－－－－－－－－－－－－－－－－－▲

        '倉庫コード（明細）
        If jk.SoukoCd <> "" Then
            pStr.AppendLine("B.SOUKO_CD = '" & Com06_ForSql(jk.SoukoCd, False) & "' AND ")
        End If
        '商品コード（FR)
        If jk.HinCdFr <> "" Then
            pStr.AppendLine("B.HIN_CD >= '" & Com06_ForSql(jk.HinCdFr, False) & "' AND ")
        End If
        '商品コード（TO)
        If jk.HinCdTo <> "" Then
            pStr.AppendLine("B.HIN_CD <= '" & Com06_ForSql(jk.HinCdTo, False) & "' AND ")
        End If
        '商品名１
        If jk.Hinmei_Like <> "" Then
            pStr.AppendLine("(B.HIN_NM1 LIKE N'%" & Com06_ForSql(jk.Hinmei_Like, False) & "%') AND ")
        End If
        '商品名２
        If jk.HinNm2_Like <> "" Then
            pStr.AppendLine("(B.KIKAKU LIKE N'%" & Com06_ForSql(jk.HinNm2_Like, False) & "%') AND ")
        End If
        '品種コード１
        '品種コード２
        '品種コード３


        Dim w_hin As String = ""


        ' Up to three product-type codes are gathered into one IN list, skipping blanks and
        ' joining the rest with " , ". For example, Cd1 and Cd3 set with Cd2 blank gives two
        ' quoted items. With none set, w_hin stays empty and no IN clause is written, which avoids
        ' an empty IN ().
        If jk.HinSyuCd1 <> "" Then
            w_hin = "'" & Com06_ForSql(jk.HinSyuCd1, False) & "'"
        End If
        If jk.HinSyuCd2 <> "" Then
            If w_hin = "" Then
                w_hin = "'" & Com06_ForSql(jk.HinSyuCd2, False) & "'"
            Else
                w_hin = w_hin & " , '" & Com06_ForSql(jk.HinSyuCd2, False) & "'"
            End If
        End If
        If jk.HinSyuCd3 <> "" Then
            If w_hin = "" Then
                w_hin = "'" & Com06_ForSql(jk.HinSyuCd3, False) & "'"
            Else
                w_hin = w_hin & " , '" & Com06_ForSql(jk.HinSyuCd3, False) & "'"
            End If

        End If

        If w_hin <> "" Then
            pStr.AppendLine(" B.HIN_SYU_CD IN (" & w_hin & ") AND ")
        End If


        'SUR(FR)
        If jk.SurFr <> "" Then
            ' Quantity, unit price, amount, cost and the three day counts all follow the same
            ' pattern: an unquoted numeric bound from ToSqlNumber on each set side.
            pStr.AppendLine("B.SUR >= " & ToSqlNumber(jk.SurFr) & " AND ")
        End If
        'SUR(TO)
        If jk.SurTo <> "" Then
            pStr.AppendLine("B.SUR <= " & ToSqlNumber(jk.SurTo) & " AND ")
        End If
        '単価(FR)
        If jk.TankaFr <> "" Then
            pStr.AppendLine("B.TANKA >= " & ToSqlNumber(jk.TankaFr) & " AND ")
        End If
        '単価(TO)
        If jk.TankaTo <> "" Then
            pStr.AppendLine("B.TANKA <= " & ToSqlNumber(jk.TankaTo) & " AND ")
        End If
        '金額(FR)
        If jk.KinFr <> "" Then
            pStr.AppendLine("B.KIN >= " & ToSqlNumber(jk.KinFr) & " AND ")
        End If
        '金額(TO)
        If jk.KinTo <> "" Then
            pStr.AppendLine("B.KIN <= " & ToSqlNumber(jk.KinTo) & " AND ")
        End If
        '原価(FR)
        If jk.GenkaFr <> "" Then
            pStr.AppendLine("B.GENKA >= " & ToSqlNumber(jk.GenkaFr) & " AND ")
        End If
        '原価(TO)
        If jk.GenkaTo <> "" Then
            pStr.AppendLine("B.GENKA <= " & ToSqlNumber(jk.GenkaTo) & " AND ")
        End If
        '稼働日数(FR)
        If jk.KadouNissuFr <> "" Then
            pStr.AppendLine(" B.KADOU_NISSU >= " & ToSqlNumber(jk.KadouNissuFr) & " AND ")
        End If
        '稼働日数(TO)
        If jk.KadouNissuTo <> "" Then
            pStr.AppendLine(" B.KADOU_NISSU <= " & ToSqlNumber(jk.KadouNissuTo) & " AND ")
        End If
        '保証日数(FR)
        If jk.HosyoNissuFr <> "" Then
            pStr.AppendLine(" B.HOSYO_NISSU >= " & ToSqlNumber(jk.HosyoNissuFr) & " AND ")
        End If
        '保証日数(TO)
        If jk.HosyoNissuTo <> "" Then
            pStr.AppendLine(" B.HOSYO_NISSU <= " & ToSqlNumber(jk.HosyoNissuTo) & " AND ")
        End If
        '空転日数(FR)
        If jk.IdleNissuFr <> "" Then
            pStr.AppendLine(" B.IDLE_NISSU >= " & ToSqlNumber(jk.IdleNissuFr) & " AND ")
        End If
        '空転日数(TO)
        If jk.IdleNissuTo <> "" Then
            pStr.AppendLine(" B.IDLE_NISSU <= " & ToSqlNumber(jk.IdleNissuTo) & " AND ")
        End If

        '仕入先
        If jk.SirskCd <> "" Then
            pStr.AppendLine("B.SIRSK_CD = '" & Com06_ForSql(jk.SirskCd, False) & "' AND ")
        End If
        '明細備考
        If jk.Bikou_Like <> "" Then
            pStr.AppendLine("B.BIKOU LIKE N'%" & Com06_ForSql(jk.Bikou_Like, False) & "%' AND ")
        End If
        'チェックマーク
        If jk.Mark <> "" Then
            ' The check mark is compared as a number, so its input must parse through ToSqlNumber.
            pStr.AppendLine("B.CHECK_MK = " & ToSqlNumber(jk.Mark) & " AND ")
        End If

        '取引先区分１
        If jk.TokskKbn1 <> "" Then
            pStr.AppendLine("TK.TOKSK_KBN1 = '" & Com06_ForSql(jk.TokskKbn1, False) & "' AND ")
        End If
        '取引先区分２
        If jk.TokskKbn2 <> "" Then
            pStr.AppendLine("TK.TOKSK_KBN2 = '" & Com06_ForSql(jk.TokskKbn2, False) & "' AND ")
        End If
        '取引先区分３
        If jk.TokskKbn3 <> "" Then
            pStr.AppendLine("TK.TOKSK_KBN3 = '" & Com06_ForSql(jk.TokskKbn3, False) & "' AND ")
        End If
        '取引先区分４
        If jk.TokskKbn4 <> "" Then
            pStr.AppendLine("TK.TOKSK_KBN4 = '" & Com06_ForSql(jk.TokskKbn4, False) & "' AND ")
        End If
        '取引先区分５
        If jk.TokskKbn5 <> "" Then
            pStr.AppendLine("TK.TOKSK_KBN5 = '" & Com06_ForSql(jk.TokskKbn5, False) & "' AND ")
        End If
        '取引先分類
        If jk.TokskBnrCd <> "" Then
            pStr.AppendLine("TK.TOKSK_BNR_CD = '" & Com06_ForSql(jk.TokskBnrCd, False) & "' AND ")
        End If
        '取引先締日
        If jk.TokskSime <> "" Then     '取引先締日＝<指定>
            ' Both "0" and "00" mean no closing day and are matched against the stored '0'. For
            ' example, input "00" yields TK.SIME_YMD1 = '0'. Any other value is compared as
            ' entered.
            If jk.TokskSime = "0" Or jk.TokskSime = "00" Then       '取引先締日＝なしを指定
                pStr.AppendLine("TK.SIME_YMD1 = '0' AND ")
            Else                        '取引先締日＝指定
                pStr.AppendLine("TK.SIME_YMD1 = '" & Com06_ForSql(jk.TokskSime, False) & "' AND ")
            End If

        End If
        '入金グループ区分
        If jk.NyukinGrpKbn <> "" Then
            pStr.AppendLine("TK.NYUKIN_GRP_KBN = '" & Com06_ForSql(jk.NyukinGrpKbn, False) & "' AND ")
        End If
        '事業所
        If jk.TokJigyouCd <> "" Then
            pStr.AppendLine("TK.JIGYOU_CD = '" & Com06_ForSql(jk.TokJigyouCd, False) & "' AND ")
        End If
        '部課
        If jk.TokBukaCd <> "" Then
            ' This filters on TokTN, the staff record of the customer's sales representative, not
            ' on the slip's own H.BUKA_CD.
            pStr.AppendLine("TokTN.BUKA_CD = '" & Com06_ForSql(jk.TokBukaCd, False) & "' AND ")
        End If
        '取引伝票
        If jk.TokTanCd <> "" Then
            pStr.AppendLine("TK.EIG_TNT_CD = '" & Com06_ForSql(jk.TokTanCd, False) & "' AND ")
        End If
        '保証請求区分
        If Not (jk.NyukojiChk And jk.SyukkojiChk And jk.MukouCk) Then
            ' All three warranty flags set means no filter. Otherwise each set flag adds one
            ' value: NyukojiChk 1, SyukkojiChk 0, MukouCk 2. One value becomes a plain predicate.
            ' Two or three become a parenthesised OR group; for example, NyukojiChk and MukouCk
            ' give (TK.HOSYO_SEIQ_FL = 1 OR TK.HOSYO_SEIQ_FL = 2) AND. With none set, the list is
            ' empty and the loop below appends nothing.
            Dim pHoushouSeiq As New List(Of String)
            If jk.NyukojiChk = True Then
                pHoushouSeiq.Add("TK.HOSYO_SEIQ_FL = " & 1)
            End If
            If jk.SyukkojiChk = True Then
                pHoushouSeiq.Add("TK.HOSYO_SEIQ_FL  = " & 0)
            End If
            If jk.MukouCk = True Then
                pHoushouSeiq.Add("TK.HOSYO_SEIQ_FL  = " & 2)
            End If
            If pHoushouSeiq.Count = 1 Then
                pStr.AppendLine(pHoushouSeiq(0) & " AND ")
            Else
                ' The first item opens the parenthesis, middle items are prefixed with OR, and the
                ' last item closes it and adds AND. Two or more items are needed for the
                ' parenthesis to close.
                For ii = 0 To pHoushouSeiq.Count - 1
                    If ii = 0 Then
                        pStr.Append("(" & pHoushouSeiq(ii) & " ")
                    ElseIf ii = pHoushouSeiq.Count - 1 Then
                        pStr.AppendLine(" OR " & pHoushouSeiq(ii) & ") AND  ")
                    Else
                        pStr.Append(" OR " & pHoushouSeiq(ii) & "  ")
                    End If
                Next
            End If

        End If
        '品区分１
        If jk.HinKbn1 <> "" Then
            pStr.AppendLine("HN.HIN_KBN1 = '" & Com06_ForSql(jk.HinKbn1, False) & "' AND ")
        End If
        '品区分２
        If jk.HinKbn2 <> "" Then
            pStr.AppendLine("HN.HIN_KBN2 = '" & Com06_ForSql(jk.HinKbn2, False) & "' AND ")
        End If
        '品区分３
        If jk.HinKbn3 <> "" Then
            pStr.AppendLine("HN.HIN_KBN3 = '" & Com06_ForSql(jk.HinKbn3, False) & "' AND ")
        End If
        '品区分４
        If jk.HinKbn4 <> "" Then
            pStr.AppendLine("HN.HIN_KBN4 = '" & Com06_ForSql(jk.HinKbn4, False) & "' AND ")
        End If
        '品区分５
        If jk.HinKbn5 <> "" Then
            pStr.AppendLine("HN.HIN_KBN5 = '" & Com06_ForSql(jk.HinKbn5, False) & "' AND ")
        End If
        '品分類ｺｰﾄﾞ１
        If jk.HinBnrCd1 <> "" Then
            pStr.AppendLine("HN.HIN_BNR_CD1 = '" & Com06_ForSql(jk.HinBnrCd1, False) & "' AND ")
        End If
        If jk.HinBnrCd2 <> "" Then
            pStr.AppendLine("HN.HIN_BNR_CD2 = '" & Com06_ForSql(jk.HinBnrCd2, False) & "' AND ")
        End If
        If jk.HinBnrCd3 <> "" Then
            pStr.AppendLine("HN.HIN_BNR_CD3 = '" & Com06_ForSql(jk.HinBnrCd3, False) & "' AND ")
        End If

        '税込金額使用
        If jk.ZeiKomi = False Then
            ' When tax-included amounts are not used, slip types flagged ZeideenAri are excluded;
            ' this matches the DN join, which then keeps only NrmLine types. When they are used
            ' and tax is computed per line (Gyou), only ZeideenAri rows whose B.ZEIOFF and B.ZEI
            ' are both 0 are excluded.
            pStr.AppendLine(" NOT DN.ZEIDEN_FL = " & genmZeidenFl.ZeideenAri & " AND ")
        Else '税込使用
            '税抜使用(B.での控除込も線を引く必要がある）
            If jk.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                pStr.AppendLine(" NOT (DN.ZEIDEN_FL = " & genmZeidenFl.ZeideenAri & " AND B.ZEIOFF = 0 AND B.ZEI = 0 ) AND ")
            End If
        End If

        ' The returned text ends with "AND " and a line break.
        Return pStr.ToString

    End Function

    ''' <summary>
    ''' 結合テーブルのSQL文作成
    ''' </summary>
    Public Function MakeJoinTblSQL() As String
        ' H is the root table. The detail alias B comes from the text appended by
        ' MakeJoinTblSQL_Bd, or by MakeJoinTblSQL_Bd_Zei when SyukeiGokei is TotalWithTax. The
        ' joins that follow depend on B. Nearly every join also matches KAISYA_CD to gstrKaiCd, so
        ' rows pair only within the current company; the tax table KZ is the one join without that
        ' condition.
        Dim pStr As New StringBuilder

        pStr.AppendLine("D11_URI_HD AS H ")
        If m_Joken.SyukeiGokei = SummaryType.TotalWithTax Then
            pStr.Append(MakeJoinTblSQL_Bd_Zei())
        Else
            pStr.Append(MakeJoinTblSQL_Bd())
        End If

        '売上
        pStr.AppendLine("LEFT JOIN D53_KENSYU_HD AS D53 ON  D53.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND D53.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN D54_KENSYU_BD AS D54 ON  D54.KENSYU_DATA_NO = B.KENSYU_DATA_NO AND  D54.KENSYU_MEI_SEQ = B.KENSYU_MEI_SEQ AND D54.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The product master is joined a second time as KEN_M52 for the inspection detail's
        ' product, separate from HN, which serves the sales detail.
        pStr.AppendLine(" LEFT JOIN M52_HIN AS KEN_M52 ON ")
        pStr.AppendLine("  (D54.HIN_CD = KEN_M52.HIN_CD AND ")
        pStr.AppendLine("   KEN_M52.KAISYA_CD = '" & gstrKaiCd & "') ")
        pStr.AppendLine("LEFT JOIN D57_SEIBIURI_HD AS D57 ON  D57.SEIBIURI_DATA_NO = H.SEIBIURI_DATA_NO AND D57.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The order header and detail are left-joined from the sales detail's order keys. JB also
        ' requires GYO_SYU_FL to equal Meisai.
        pStr.AppendLine("LEFT JOIN D06_JYU_HD AS JH ON ")
        pStr.AppendLine(" JH.JDATA_NO = B.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON ")
        pStr.AppendLine(" JB.GYO_SYU_FL = " & genmGyoSyuFl.Meisai & "AND ")
        pStr.AppendLine(" JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The customer and slip-type joins are INNER, so a sales row with no matching customer or
        ' DENKU entry drops out of the result entirely, unlike with the left joins.
        pStr.AppendLine("INNER JOIN M32_TOKSK AS TK ON  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN M33_GENBA AS GE ON  GE.TOKSK_CD = H.TOKSK_CD AND GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")

        pStr.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
        pStr.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        '20060104-メニュー消費税内税対応
        If m_Joken.ZeiKomi = False Then
            ' This is appended to the DN ON clause. When ZeiKomi is False, the inner join also
            ' removes rows whose slip type is not NrmLine.
            pStr.AppendLine(" AND DN.ZEIDEN_FL = " & genmZeidenFl.NrmLine & " ")
        End If

        ' The offset work table is joined only when NeedKesiSyukei is set, and only for rows with
        ' the current terminal id gstrTanmatu. MakeJokenSQL's KESI predicate needs this join to be
        ' present.
        If m_Joken.NeedKesiSyukei = True Then
            '消し込み額合計を求める金額がある場合
            pStr.AppendLine("LEFT JOIN WLU01_URI_MIKESI AS KESI ON ")
            pStr.AppendLine(" KESI.DATA_NO = B.DATA_NO AND KESI.MEI_SEQ = B.MEI_SEQ AND ")
            pStr.AppendLine(" KESI.TANID = '" & gstrTanmatu & "' AND KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If
        ' TN is the slip's own staff member. TokTN, joined at the end, is the customer's sales
        ' representative, found through TK.EIG_TNT_CD.
        pStr.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Only M37 entries whose HAIHEN_FL equals Haisya are matched to the detail's HAIT_KBN.
        pStr.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON  HaitKB.HAIHEN_FL =  " & genmKB_HAIHEN.Haisya & " AND  HaitKB.HAIHEN_CD = B.HAIT_KBN AND HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON  KZ.KAZEI = B.KAZEI_CD ")

        pStr.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN M42_SIRSK AS SK ON  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The three classification levels are keyed by their parents: level 2 matches level-1 and
        ' level-2 codes, and level 3 matches all three. The same code under different parents
        ' therefore resolves to the right name.
        pStr.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON  HNB1.HIN_BNR_KBN = '1' AND  HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON  HNB2.HIN_BNR_KBN = '2' AND  HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND  HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
        pStr.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON  HNB3.HIN_BNR_KBN = '3' AND  HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND  HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND  HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")

        '取引部課
        pStr.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The result is returned through assignment to the function name.
        MakeJoinTblSQL = pStr.ToString
    End Function

    ''' <summary>
    ''' 数値条件をSQL用の数値リテラルに変換
    ''' </summary>
    Private Function ToSqlNumber(value As String) As String
        ' The text is parsed with the current culture and written back in invariant form, so the
        ' decimal separator in the SQL is always a period. For example, under a culture with comma
        ' decimals and period grouping, "1.234,5" becomes "1234.5". Surrounding spaces are
        ' accepted, but non-numeric text throws.
        Return Decimal.Parse(value, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function


End Module
