''' <summary>
''' Builds and runs the SQL for a per-customer receivables summary, with every filter taken from the
''' module-level m_Joken conditions. GetData_S runs one query that UNIONs sales detail lines from
''' SubMakeSql_GetUri_S with payment lines from SubMakeSql_GetNyk_S. GetZandaka_S returns one
''' balance row per customer, adding sales and payment totals from SubMakeSql_RuiUri_S and
''' SubMakeSql_RuiNyk_S to each opening balance. Every builder reads m_Joken and gstrKaiCd at call
''' time, so the caller must fill m_Joken, normally through Joken.Initialize and then its own edits,
''' before calling either Get function. Both Get functions return 0 on success and -255 with a
''' message in PO_ErrMsg on failure.
''' </summary>
Module MDL_LU31_001

    ''' <summary>
    ''' Filter conditions for the summary, read through m_Joken by every SQL builder below. An empty
    ''' string in a code or range field means that filter is not applied. KikanFr and KikanTo are
    ''' compared as quoted strings against DEN_YMD or SIME_YMD, so they must use the same text
    ''' format as those columns.
    ''' </summary>
    Public Structure Joken
        Dim KikanFr As String
        Dim KikanTo As String
        Dim SeqskCdFr As String
        Dim SeqskCdTo As String
        Dim chkToksk_Out As Boolean
        Dim chkGenbaJun As Boolean


        ''' <summary>
        ''' Chooses how the sales query and the sales balance subqueries pick their date column.
        ''' DenYmd selects by document date, and any other value selects by SIME_YMD. SyukeiHou_Nyu
        ''' does the same for payments.
        ''' </summary>
        Dim SyukeiHou_Uri As FKDef.genmSyukeiHou
        Dim SyukeiHou_Nyu As FKDef.genmSyukeiHou
        ''' <summary>
        ''' The three payment-status flags are ORed together in SubMakeSql_GetUri_S, and the filter
        ''' is skipped when all three are True.
        ''' </summary>
        Dim NykMi As Boolean                          '入金区分「未完」
        Dim NykItibu As Boolean                       '入金区分「一部」
        Dim NykAll As Boolean                         '入金区分「全済」


        Dim TokTanCd As String
        Dim TokJigyouCd As String

        Dim TokskKbn1 As String
        Dim TokskKbn2 As String
        Dim TokskKbn3 As String
        Dim TokskKbn4 As String
        Dim TokskKbn5 As String

        ''' <summary>
        ''' When this is genmZeiSansyutu.Gyou, SubMakeSql_RuiUri_S adds ZEI to ZEIOFF. Any other
        ''' value adds IKKATUZEI instead.
        ''' </summary>
        Dim ZeiSyutuHou As FKDef.genmZeiSansyutu

        Dim Jogai_Hassei0 As Boolean
        Dim Jogai_StartZan0 As Boolean
        Dim Jogai_EndZan0 As Boolean
        Dim Jogai_All0 As Boolean

        Dim DenKei As DenpyoKei
        ''' <summary>
        ''' Ari adds no own-company filter, Nasi excludes customers whose TOKSK_SYUBETU is Jisya,
        ''' and Nomi keeps only those customers.
        ''' </summary>
        Dim Jisya As JisyaSyuturyoku

        Dim chkKesikomi As Boolean

        ''' <summary>
        ''' Resets every condition to its default. Call it before the caller sets its own values,
        ''' because a Structure's fields otherwise start as Nothing or zero, and a Nothing string
        ''' would still pass the "" checks below.
        ''' </summary>
        Public Sub Initialize()

            KikanFr = ""
            KikanTo = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            chkToksk_Out = False
            chkGenbaJun = False

            ' With both set to SeqSime, the default is the closing-date (SIME_YMD) branch in every
            ' builder rather than the document-date branch.
            SyukeiHou_Uri = FKDef.genmSyukeiHou.SeqSime
            SyukeiHou_Nyu = FKDef.genmSyukeiHou.SeqSime
            ' All three True means no payment-status filter, so by default every sales line is
            ' listed whatever its reconciliation state.
            NykMi = True
            NykItibu = True
            NykAll = True

            TokTanCd = ""
            ' The business-unit filter is pre-filled with the login unit only when the global
            ' setting asks for it. Otherwise it starts empty, and no SQ.JIGYOU_CD condition is
            ' added.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                TokJigyouCd = gstrInpJigyou
            Else
                TokJigyouCd = ""
            End If

            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""

            ' Copies the global tax calculation setting, so the balance subqueries follow it
            ' unless the caller overrides this field.
            ZeiSyutuHou = FK01.gunyZEI_SANSYUTU

            Jogai_Hassei0 = True  ' 28'5/17
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = True    ' 2018/6/27

            ' Jisya defaults to Nomi, so unless the caller changes it, every query is limited to
            ' customers whose TOKSK_SYUBETU equals genmTokskSyubetu.Jisya.
            DenKei = DenpyoKei.Both
            Jisya = JisyaSyuturyoku.Nomi
            chkKesikomi = True ' 2018/10/01

        End Sub
    End Structure

    Public Enum DenpyoKei
        Both = 0
        Meisai = 1
        Denpyo = 2
    End Enum

    ''' <summary>
    ''' Read by all three query builders. The values map to the three own-company branches described
    ''' on the Jisya field.
    ''' </summary>
    Public Enum JisyaSyuturyoku
        Ari = 0
        Nasi = 1
        Nomi = 2
    End Enum

    '---------------------------------------------------------------------------------
    '   機能：売掛集計表用データを取得（得意先）
    '   引数：PO_ds     : 取得データセット
    '       ：PO_ErrMsg : エラーメッセージ
    ' 戻り値：0    : 正常
    '       ：-255 : 異常・エラー
    '---------------------------------------------------------------------------------
    Public Function GetData_S(ByRef PO_ds As DataSet, _
                              ByRef PO_ErrMsg As String) As Integer

        ' The two SELECTs are each wrapped in parentheses, joined with UNION, and wrapped again as
        ' derived table A. The caller therefore gets a single table whose column names come from
        ' the sales SELECT.
        Dim strSQL As New System.Text.StringBuilder

        ' The function's own name holds the result. It starts at -255 and becomes 0 only after the
        ' adapter call succeeds, so both the early Exit Function and the Catch path return -255.
        GetData_S = -255
        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT A.* FROM (")

            strSQL.AppendLine("(")
            strSQL.AppendLine(SubMakeSql_GetUri_S())
            strSQL.AppendLine(")")

            ' UNION, unlike UNION ALL, merges rows that are identical in every column. Both
            ' SELECTs must list the same number of columns in the same order with compatible
            ' types, because SQL matches UNION columns by position.
            strSQL.AppendLine(" UNION ")

            strSQL.AppendLine("(")
            strSQL.AppendLine(SubMakeSql_GetNyk_S())
            strSQL.AppendLine(")")


            strSQL.AppendLine(") AS A ")

            '(DBより該当データを取得())
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                ' A negative return from ExecuteAdapter is the only failure signal checked here.
                ' The fixed message replaces the empty PO_ErrMsg, and Exit Function leaves the
                ' result at -255.
                PO_ErrMsg = "売上データ、入金データの読み込みに失敗しました"
                '処理を抜ける
                Exit Function
            End If

            GetData_S = 0
        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message names this
            ' module's type and GetData_S after the exception text.
            Dim stackTrace As New StackTrace()
            ' 現在のメソッドの情報を取得します。
            Dim callingMethod As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                                    + callingMethod.GetMethod().ReflectedType.ToString _
                                    + vbCrLf + callingMethod.GetMethod().Name
        End Try
        Return GetData_S
    End Function


    '---------------------------------------------------------------------------------
    '   機能：売掛集計表用SQL(得意先【売上・返品】取得)
    ' 戻り値：作成したSQL文
    '---------------------------------------------------------------------------------
    Public Function SubMakeSql_GetUri_S() As String

        ' Returns one row per posted sales line. Each row carries its reconciliation totals and
        ' master-table names, and the WHERE clause is built from m_Joken.
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine("SELECT")
        ' SORT_KEY 1 and DATA_TYPE '5' tag these rows as sales. The payment SELECT uses 2 and '6',
        ' so the caller can tell the two kinds apart and order them in the merged result.
        strSQL.AppendLine(" 1 AS SORT_KEY,")
        strSQL.AppendLine(" '5' AS DATA_TYPE,")        '得意先売上

        strSQL.AppendLine(" UH.TAX_PROC_FL, ")
        strSQL.AppendLine(" UH.SEQSK_CD, ")                         '得意先CD
        strSQL.AppendLine(" UH.TOKSK_CD, ")                         '請求先CD
        strSQL.AppendLine(" UH.GENBA_CD, ")                         '現場CD
        strSQL.AppendLine(" UH.DATA_NO, UH.DEN_NO, ")
        strSQL.AppendLine(" UH.DEN_YMD, ")
        strSQL.AppendLine(" UH.GENBA_NM1,")                 '2015/5/21 add
        strSQL.AppendLine(" UH.GENBA_NM2,")                 '2015/5/21 add
        strSQL.AppendLine(" UB.LINE_NO, ")
        strSQL.AppendLine(" UB.GYO_SYU_FL, ")                       '行種別
        strSQL.AppendLine(" UB.DENKU_CD, ")                         '伝区CD
        strSQL.AppendLine(" UB.HIN_CD, ")                           '品名CD　
        strSQL.AppendLine(" UB.HIN_NM1, ")                   '品名　以前：品名(現場明細fromﾏｽﾀ)
        strSQL.AppendLine(" UB.KIKAKU, ")                           '規格　
        strSQL.AppendLine(" UB.SUR, UB.TANI_NM, ")                  '数量/単位名称　
        strSQL.AppendLine(" UB.TUKISU, ")                           '月数　
        strSQL.AppendLine(" UB.NISSU, ")                            '日数　
        strSQL.AppendLine(" UB.KIKAN_FROM, ")                       '期間From　
        strSQL.AppendLine(" UB.KIKAN_TO, ")                         '期間To　
        strSQL.AppendLine(" UB.TANKA,")                             '単価
        '金額
        strSQL.AppendLine(" UB.KIN AS URI_KIN, ")                   '金額(売上金額)　
        strSQL.AppendLine(" UB.ZEIOFF AS URI_ZEIOFF, ")             '金額(売上金額外税)　
        strSQL.AppendLine(" UB.ZEI AS URI_ZEI, ")                   '金額(売上金額内消費税)　
        strSQL.AppendLine(" UB.IKKATUZEI AS URI_IKKATUZEI, ")       '金額(売上金額一括消費税)　　2016/02/09 追加
        strSQL.AppendLine(" UB.ZEIRIT AS URI_ZEIRIT, ")             '対象税率　

        strSQL.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS URI_KAZEI_RM, ")     '課税備考

        strSQL.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")    '消込日時(Min)
        strSQL.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")    '消込日時(Max)
        strSQL.AppendLine(" IsNull(KESI.KESI_KIN, 0 ) AS KESI_KIN, ")    ' 消込金額
        ' 消込対象金額
        strSQL.AppendLine(" CASE UH.TAX_PROC_FL  WHEN " & FKDef.genmTaxProcFl.DenUti & " THEN UB.KIN " & _
                          " ELSE (UB.KIN + UB.IKKATUZEI) END AS KESI_TAISYO, ")
        strSQL.AppendLine(" 0 AS NYK_KIN,")              '入金額

        strSQL.AppendLine(" UB.BIKOU, UB.CHECK_MK,")            '備考,検収チェック
        strSQL.AppendLine(" SQ.TOKSK_RM AS SEQSK_RM,")   '2015/7/2追加
        strSQL.AppendLine(" TK.TOKSK_RM,")                      '取引先
        strSQL.AppendLine(" TK.TOKSK_NM1, TK.TOKSK_NM2,")
        strSQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.URIK_FUGO, DN.MUKE_FUGO, ")  '伝区 2016/02/02
        strSQL.AppendLine(" '' AS NYUDEN_SYU_FL,")
        strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D11_URI_HD AS UH ")
        strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        strSQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON ")
        strSQL.AppendLine(" UB.JDATA_NO = JH.JDATA_NO AND UB.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
        strSQL.AppendLine(" UB.JDATA_NO = JB.JDATA_NO ")
        strSQL.AppendLine(" AND UB.JMEI_SEQ = JB.JMEI_SEQ ")
        strSQL.AppendLine(" AND UB.KAISYA_CD = JB.KAISYA_CD ")

        ' Collapses the reconciliation records to one row per sales line (DATA_NO, MEI_SEQ,
        ' GYO_SYU_FL), with the earliest and latest payment document dates and the summed
        ' KESI_KIN. Because this is a LEFT JOIN, unreconciled lines get NULL here. The select list
        ' turns that NULL into '' or 0, but the WHERE conditions below still see the raw NULL.
        strSQL.AppendLine(" LEFT JOIN (")
        strSQL.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, KESI.GYO_SYU_FL, ")
        strSQL.AppendLine(" MIN(NH.DEN_YMD) AS MIN_KESI_YMD, MAX(NH.DEN_YMD) AS MAX_KESI_YMD, ")
        strSQL.AppendLine(" SUM(KESI.KESI_KIN) AS KESI_KIN ")
        strSQL.AppendLine(" FROM D16_URI_KESI AS KESI ")
        strSQL.AppendLine(" INNER JOIN D71_NYUKN_HD AS NH ON ")
        strSQL.AppendLine(" NH.DATA_NO = KESI.NYUKN_DATA_NO AND NH.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ, KESI.GYO_SYU_FL ")
        strSQL.AppendLine(" ) AS KESI ON ")
        strSQL.AppendLine(" KESI.DATA_NO = UB.DATA_NO AND KESI.MEI_SEQ = UB.MEI_SEQ AND KESI.GYO_SYU_FL = UB.GYO_SYU_FL ")

        ' M32_TOKSK is joined twice: TK by the header's TOKSK_CD and SQ by its SEQSK_CD. Both are
        ' INNER joins, so a line whose code has no master row for this company is dropped. All
        ' customer-attribute filters below test SQ.
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        strSQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ") '取引先

        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON ")
        strSQL.AppendLine(" SQ.TOKSK_CD = UH.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ") 'シーケンス得意先

        ' This INNER join also drops lines whose DENKU_CD has no C06_DENKU row for the company.
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ") '伝票区分

        strSQL.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
        strSQL.AppendLine(" HNS.HIN_SYU_CD = UB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ") '品種名取得

        strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
        strSQL.AppendLine(" KZ.KAZEI = UB.KAZEI_CD ")

        ' ZAN is referenced only in the closing-date branch. There, UH.DEN_YMD > ZAN.ST_URZN_YMD
        ' is not true when no ZAN row exists, so those customers' lines drop out in that mode
        ' only.
        strSQL.AppendLine(" LEFT OUTER JOIN M63_SEQSK_ZAN AS ZAN ON ")
        strSQL.AppendLine(" ZAN.SEQSK_CD = UH.SEQSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")

        '------------------------------------------------------------------------------------------------------------------------
        strSQL.AppendLine("WHERE")
        ' Keeps only posted headers. Lines whose GYO_SYU_FL differs from NormalLine are also
        ' dropped when KIN is 0, while normal lines stay even at 0.
        strSQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" NOT (UB.GYO_SYU_FL <> " & FKDef.genmGyoSyuFl.NormalLine & _
        " AND UB.KIN = 0) AND ")

        ' 集計方法が伝票日付の時
        With m_Joken
            ' In document-date mode the sales are chosen by DEN_YMD within the period. Otherwise
            ' they are chosen by SIME_YMD within the period, and also only when DEN_YMD falls
            ' after the customer's opening-balance date. BETWEEN includes both ends.
            If m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd Then

                strSQL.AppendLine(" (UH.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
            Else
                strSQL.AppendLine("  UH.DEN_YMD > ZAN.ST_URZN_YMD AND")
                strSQL.AppendLine(" (UH.SIME_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
            End If

            ' Each optional condition ends in AND. The chain is closed by the KAISYA_CD condition
            ' appended after the With block, so any condition added here must keep that trailing
            ' AND.
            If .SeqskCdFr <> "" Then
                strSQL.AppendLine(" UH.SEQSK_CD >= '" & Com06_ForSql(m_Joken.SeqskCdFr, False) & "' AND")
            End If

            If .SeqskCdTo <> "" Then
                strSQL.AppendLine(" UH.SEQSK_CD <= '" & Com06_ForSql(m_Joken.SeqskCdTo, False) & "' AND")
            End If

            If .TokTanCd <> "" Then
                strSQL.AppendLine(" SQ.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND")
            End If

            If .TokJigyouCd <> "" Then
                strSQL.AppendLine(" SQ.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If

            If .TokskKbn1 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If

            ' 入金条件
            ' すべてにチェックがある場合以外


            If (.NykMi And .NykItibu And .NykAll) = False Then
                Dim StrNyukinSql As New System.Text.StringBuilder

                ' 「未入金」チェックあり
                If .NykMi Then
                    StrNyukinSql.Append(" (")
                    StrNyukinSql.Append(" (")
                    StrNyukinSql.Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI <> 0) OR ")
                    StrNyukinSql.Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI <> 0) OR ")
                    StrNyukinSql.Append("(UB.DENKU_CD <> '991' AND  UB.DENKU_CD <> '961' AND  UB.KIN <> 0) ")
                    StrNyukinSql.Append(" ) AND ")
                    StrNyukinSql.Append(" KESI.KESI_KIN Is Null ")
                    StrNyukinSql.Append(" )")
                End If
                ' 「一部入金」チェックあり

                If .NykItibu Then
                    ' The OR is inserted only when an earlier status clause was written, so the
                    ' clauses join correctly whichever flags are set.
                    If StrNyukinSql.Length <> 0 Then
                        StrNyukinSql.Append(" OR ")
                    End If
                    StrNyukinSql.Append(" (")
                    ' Partly paid lines have reconciliation totals that differ from the amount. An
                    ' unreconciled line has NULL KESI_KIN, which makes each <> comparison unknown,
                    ' so such lines never match here. For example, KIN 10000 with KESI_KIN 4000
                    ' matches, and with KESI_KIN 10000 it does not.
                    StrNyukinSql.Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI <> KESI.KESI_KIN) OR ")
                    StrNyukinSql.Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI <> KESI.KESI_KIN) OR ")
                    StrNyukinSql.Append("(UB.DENKU_CD <> '991' AND  UB.DENKU_CD <> '961' AND  UB.KIN <> KESI.KESI_KIN) ")
                    StrNyukinSql.Append(" )")

                End If
                ' 「入金済」チェックあり
                If .NykAll Then
                    If StrNyukinSql.Length <> 0 Then
                        StrNyukinSql.Append(" OR ")
                    End If
                    StrNyukinSql.Append(" (")
                    StrNyukinSql.Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI = KESI.KESI_KIN) OR ")
                    StrNyukinSql.Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI = KESI.KESI_KIN) OR ")
                    ' Fully paid lines have reconciliation totals equal to the amount. Lines
                    ' outside '991' and '961' with KIN = 0 also count as paid, even with NULL
                    ' KESI_KIN, so zero-amount lines appear only under this flag.
                    StrNyukinSql.Append("((UB.DENKU_CD <> '991' AND   UB.DENKU_CD <> '961') AND  (UB.KIN = 0 or UB.KIN = KESI.KESI_KIN) ) ")
                    StrNyukinSql.Append(" )")
                End If

                If StrNyukinSql.Length <> 0 Then
                    ' The ORed status clauses are wrapped in one pair of parentheses, so the OR
                    ' binds only among themselves and not across the surrounding AND chain.
                    strSQL.AppendLine("(" & StrNyukinSql.ToString & ") AND ")
                End If
            End If

            ' 自社出力が「なし」の場合
            If .Jisya = JisyaSyuturyoku.Nasi Then    '2015/07/09
                ' The value is quoted, so TOKSK_SYUBETU is compared as text against the enum's
                ' numeric value. Ari falls through both branches and adds no condition.
                strSQL.AppendLine(" SQ.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND")
                ' 自社出力が「のみ」の場合
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                strSQL.AppendLine(" SQ.TOKSK_SYUBETU = '" & FKDef.genmTokskSyubetu.Jisya & "' AND")

            End If

        End With

        ' Closes the AND chain. Because of this line, the WHERE clause is always valid, even when
        ' no optional filter was added.
        strSQL.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
        Return strSQL.ToString

    End Function


    '---------------------------------------------------------------------------------
    '   機能：売掛集計表用SQL(得意先【入金】取得)
    ' 戻り値：作成したSQL文
    '---------------------------------------------------------------------------------
    Public Function SubMakeSql_GetNyk_S() As String

        ' Returns one row per payment detail line. Sales-only columns are filled with constant
        ' values so that each column lines up by position with SubMakeSql_GetUri_S for the UNION.
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine(" 2 AS SORT_KEY,")
        strSQL.AppendLine(" '6' AS DATA_TYPE,")        '得意先入金

        strSQL.AppendLine(" 9 AS TAX_PROC_FL, ")

        strSQL.AppendLine(" NH.SEQSK_CD, ")     '得意先CD
        ' The payment header has only SEQSK_CD, so the same code fills both the customer and
        ' billing-customer columns.
        strSQL.AppendLine(" NH.SEQSK_CD AS TOKSK_CD, ")        '請求先CD

        strSQL.AppendLine(" '' AS GENBA_CD, ")   '現場CD
        strSQL.AppendLine(" NH.DATA_NO, NH.DEN_NO, ")

        strSQL.AppendLine(" NH.DEN_YMD, ")

        strSQL.AppendLine(" '' AS GENBA_NM1,")                 '2015/5/21 add
        strSQL.AppendLine(" '' AS GENBA_NM2,")                 '2015/5/21 add

        strSQL.AppendLine(" NB.LINE_NO, ")

        strSQL.AppendLine(" 0 AS GYO_SYU_FL, ")  '行種別

        strSQL.AppendLine(" NB.DENKU_CD, ")                         '伝区CD
        ' The payment reuses the sales column slots: TEG_NO goes into HIN_CD and TEG_YMD goes into
        ' KIKAKU.
        strSQL.AppendLine(" NB.TEG_NO AS HIN_CD, ")         '2015/07/14 '手形NO 品名CD
        ' For DENKU_CD '618' the description is the SIRSK_RM of the party, or '' when none is
        ' found. Otherwise it is KOZA_NM, a space, then '普通' for KOZA_SYU 1, '当座' for 2, and
        ' nothing else. A missing account row becomes 255 and adds no type name. For example,
        ' KOZA_NM 'X' with KOZA_SYU 2 gives 'X 当座'.
        strSQL.AppendLine(" (CASE NB.DENKU_CD WHEN '618' THEN IsNull(SK.SIRSK_RM, '') ")
        strSQL.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN " _
                          & 1 & _
                          " THEN '普通' WHEN " _
                          & 2 & _
                          " THEN '当座' ELSE '' END)) ")
        strSQL.AppendLine("END) AS HIN_NM1, ")             '2015/06/29

        strSQL.AppendLine(" NB.TEG_YMD AS KIKAKU, ")   ' 期日NAME '2015/07/14  '規格
        strSQL.AppendLine(" 0 AS SUR, '' AS TANI_NM, ")
        strSQL.AppendLine(" 0 AS TUKISU, ")                 '月数
        strSQL.AppendLine(" 0 AS NISSU, ")                  '日数
        strSQL.AppendLine(" '' AS KIKAN_FROM, ")            '期間From
        strSQL.AppendLine(" '' AS KIKAN_TO, ")               '期間To
        strSQL.AppendLine(" 0 AS TANKA,")                       '単価 '2015/7/10add
        strSQL.AppendLine(" 0 AS URI_KIN, ")                    '金額(売上金額)　
        strSQL.AppendLine(" 0 AS URI_ZEIOFF, ")                 '金額(売上金額外税)　
        strSQL.AppendLine(" 0 AS URI_ZEI, ")                    '金額(売上金額内消費税)　
        strSQL.AppendLine(" 0 AS URI_IKKATUZEI, ")              '金額(売上金額一括消費税)　　2016/02/09 追加
        strSQL.AppendLine(" 0 AS URI_ZEIRIT, ")                 '対象税率　　
        strSQL.AppendLine(" '' AS URI_KAZEI_RM, ")              '課税備考

        strSQL.AppendLine(" '' AS MIN_KESI_YMD, ")    '消込日時(Min)
        strSQL.AppendLine(" '' AS MAX_KESI_YMD, ")    '消込日時(Max)
        strSQL.AppendLine(" 0 AS KESI_KIN, ")        '消込金額 '2015/06/30
        strSQL.AppendLine(" 0 AS KESI_TAISYO, ")      '消込対象金額 '2015/06/30
        ' The payment amount is carried only in NYK_KIN. Every URI_ and KESI_ amount is 0, so a
        ' caller can sum either column across the merged result without double counting.
        strSQL.AppendLine(" NB.KIN AS NYK_KIN, ")    '2014/12/05

        strSQL.AppendLine(" NB.BIKOU, NB.CHECK_MK,")            '備考,検収チェック
        strSQL.AppendLine(" SQ.TOKSK_RM AS SEQSK_RM,")  '2015/7/2追加
        strSQL.AppendLine(" SQ.TOKSK_RM AS TOKSK_RM,")    '取引先
        strSQL.AppendLine(" SQ.TOKSK_NM1, SQ.TOKSK_NM2,")

        strSQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.URIK_FUGO, DN.MUKE_FUGO, ") '伝区 2016/02/02
        strSQL.AppendLine(" NH.NYUDEN_SYU_FL,")

        strSQL.AppendLine(" '' AS HIN_SYU_RM ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D71_NYUKN_HD AS NH ")
        strSQL.AppendLine(" INNER JOIN D72_NYUKN_BD AS NB ON ")
        strSQL.AppendLine(" NB.DATA_NO = NH.DATA_NO AND NB.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON ")   ' 請求No取得用 2018/01/19
        strSQL.AppendLine(" SQ.TOKSK_CD = NH.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ") 'シーケンス得意先
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.DENKU_CD = NB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ") '伝票区分

        ' KZ and SK are LEFT joins, so a payment line keeps its row when it has no account or
        ' party. SQ and DN are INNER joins and drop lines without those master rows.
        strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
        strSQL.AppendLine(" KZ.KOZA_CD = NB.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ") '口座

        strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
        strSQL.AppendLine(" SK.SIRSK_CD = NB.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ") '支払先　28'3/22
        strSQL.AppendLine(" LEFT OUTER JOIN M63_SEQSK_ZAN AS ZAN ON ")
        strSQL.AppendLine(" ZAN.SEQSK_CD = NH.SEQSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")

        '------------------------------------------------------------------------------------------------------------------------
        strSQL.AppendLine("WHERE")

        ' The conditions mirror the sales query, driven by SyukeiHou_Nyu instead of SyukeiHou_Uri.
        ' There is no KEIJO_FL test and no payment-status filter on these rows.
        With m_Joken

            ' 集計方法が伝票日付の時
            If m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd Then

                strSQL.AppendLine(" (NH.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
            Else
                ' As in the sales query, closing-date mode needs a ZAN row for the customer,
                ' because the DEN_YMD comparison with a NULL opening date is not true.
                strSQL.AppendLine("  NH.DEN_YMD > ZAN.ST_URZN_YMD AND")
                strSQL.AppendLine(" (NH.SIME_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
            End If

            If .SeqskCdFr <> "" Then
                strSQL.AppendLine(" NH.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND")
            End If

            If .SeqskCdTo <> "" Then
                strSQL.AppendLine(" NH.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND")
            End If

            If .TokTanCd <> "" Then
                strSQL.AppendLine(" SQ.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND")
            End If

            If .TokskKbn1 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                strSQL.AppendLine(" SQ.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If

            If .TokJigyouCd <> "" Then
                strSQL.AppendLine(" SQ.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If

            '得意先の自社出力
            If .Jisya = JisyaSyuturyoku.Nasi Then
                strSQL.AppendLine(" SQ.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                strSQL.AppendLine(" SQ.TOKSK_SYUBETU = '" & FKDef.genmTokskSyubetu.Jisya & "' AND")
            End If

        End With

        ' Closes the AND chain that every optional condition above leaves open.
        strSQL.AppendLine(" NH.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return strSQL.ToString

    End Function

    '---------------------------------------------------------------------------------
    '   機能：売掛集計表用残高を取得（得意先）
    '   引数：PO_ds     : 取得データセット
    '       ：PO_ErrMsg : エラーメッセージ
    ' 戻り値：0    : 正常
    '       ：-255 : 異常・エラー
    '---------------------------------------------------------------------------------
    Public Function GetZandaka_S(ByRef PO_ds As DataSet, _
                              ByRef PO_ErrMsg As String) As Integer

        ' Returns one row per customer balance record that passes the m_Joken customer filters,
        ' ordered by SEQSK_CD, with the opening balance and the balances at the start and end of
        ' the period.
        Dim strSQL As New System.Text.StringBuilder

        GetZandaka_S = -255
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SQ.TOKSK_CD, ")                 '取引先CD
            strSQL.AppendLine(" ZN.SEQSK_CD, ")                 '得意先CD
            strSQL.AppendLine(" SQ.TOKSK_NM1, SQ.TOKSK_NM2, SQ.TOKSK_RM AS SEQSK_RM, SQ.TAX_PROC_FL, ")     '2015/7/2追加 2016/09/18

            strSQL.AppendLine(" ZN.ST_URZN_KIN, ")          '開始売掛残高
            ' START_ZAN adds the balance-date figure to the totals before KikanFr, and END_ZAN
            ' adds it to the totals through KikanTo, with a missing total taken as 0. For example,
            ' 100000 with sales of 30000 and payment totals of 5000 gives 135000. Payment totals
            ' are added exactly as stored in R11_URINYUKN.
            strSQL.AppendLine(" (ZN.ST_URZN_KIN + IsNull(B_Uri.KIN, 0) + IsNull(B_Nyk.KIN, 0)) AS START_ZAN, ")    '開始日時点残高
            strSQL.AppendLine(" (ZN.ST_URZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0)) AS END_ZAN ")   '終了日時点残高

            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" M63_SEQSK_ZAN AS ZN ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON ")

            With m_Joken
                ' The customer filters sit in the ON clause of this INNER JOIN, so they remove
                ' balance rows just as WHERE conditions would. Each filter ends with AND, and the
                ' chain is closed by the KAISYA_CD condition appended after the block.
                strSQL.AppendLine(" SQ.TOKSK_CD = ZN.SEQSK_CD AND ")

                If .SeqskCdFr <> "" Then
                    strSQL.AppendLine(" ZN.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND ")
                End If
                If .SeqskCdTo <> "" Then
                    strSQL.AppendLine(" ZN.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND ")
                End If

                If .TokTanCd <> "" Then
                    strSQL.AppendLine(" SQ.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND ")
                End If

                If .TokskKbn1 <> "" Then
                    strSQL.AppendLine(" SQ.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND ")
                End If
                If .TokskKbn2 <> "" Then
                    strSQL.AppendLine(" SQ.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND ")
                End If
                If .TokskKbn3 <> "" Then
                    strSQL.AppendLine(" SQ.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND ")
                End If
                If .TokskKbn4 <> "" Then
                    strSQL.AppendLine(" SQ.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND ")
                End If
                If .TokskKbn5 <> "" Then
                    strSQL.AppendLine(" SQ.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND ")
                End If
                If .TokJigyouCd <> "" Then
                    strSQL.AppendLine(" SQ.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND ")
                End If

                '得意先の自社出力
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    strSQL.AppendLine(" SQ.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    strSQL.AppendLine(" SQ.TOKSK_SYUBETU = '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")
                End If

            End With

            strSQL.AppendLine(" SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The four derived tables are built from the same m_Joken. "From" sums activity before
            ' KikanFr, and "To" sums activity through KikanTo. They are LEFT joins, so a customer
            ' with no activity still gets a row whose START_ZAN and END_ZAN equal ST_URZN_KIN.
            strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri_S("From") & ") AS B_Uri ON B_Uri.SEQSK_CD = ZN.SEQSK_CD ")
            strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk_S("From") & ") AS B_Nyk ON B_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
            strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri_S("To") & ") AS C_Uri ON C_Uri.SEQSK_CD = ZN.SEQSK_CD ")
            strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk_S("To") & ") AS C_Nyk ON C_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY ZN.SEQSK_CD ")

            '(DBより該当データを取得())
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "残高金額の取得に失敗しました"
                '処理を抜ける
                Exit Function
            End If

            ' Success is set only after the adapter call. As in GetData_S, both the early exit and
            ' the Catch path leave -255.
            GetZandaka_S = 0
        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            ' 現在のメソッドの情報を取得します。
            Dim callingMethod As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                                    + callingMethod.GetMethod().ReflectedType.ToString _
                                    + vbCrLf + callingMethod.GetMethod().Name
        End Try
        Return GetZandaka_S
    End Function

    '---------------------------------------------------------------------------------
    '   機能：売掛集計表用SQL(得意先【開始売上】取得)
    '   引数：PI_Kikan ：From/To 	
    ' 戻り値：作成したSQL文
    '---------------------------------------------------------------------------------
    Public Function SubMakeSql_RuiUri_S(ByVal PI_Kikan As String) As String

        ' Returns a grouped SELECT with SEQSK_CD and KIN, the total of posted credit sales after
        ' each customer's opening-balance date and up to the requested point. GetZandaka_S embeds
        ' it as a derived table.
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Length = 0
        ' PI_Kikan is also written into the SQL comment text. Only the exact string "From" chooses
        ' the start-point branch, and any other value produces the end-point query.
        strSQL.AppendLine(" /*得意先売上入金累計から売上金額を取得  ここから" & PI_Kikan & "*/")

        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TUR.SEQSK_CD, ")
        ' Under Gyou, each row contributes ZEIOFF + ZEI. Otherwise it contributes ZEIOFF +
        ' IKKATUZEI. For example, ZEIOFF 10000 with ZEI 800 and IKKATUZEI 1000 adds 10800 under
        ' Gyou and 11000 otherwise.
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            strSQL.AppendLine("SUM(TUR.ZEIOFF + TUR.ZEI) AS KIN ")            '売上額
        Else
            strSQL.AppendLine("SUM(TUR.ZEIOFF + TUR.IKKATUZEI) AS KIN ")            '売上額
        End If
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        strSQL.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
        ' Rows qualify when tagged '5' or when their trimmed DENKU_CD is '961' or '991'. RTRIM
        ' lets codes stored with trailing spaces still match.
        strSQL.AppendLine(" (TUR.DEN_BNR_CD = '5' OR " & _
                        "  RTRIM(TUR.DENKU_CD) = '961' OR " & _
                        "  RTRIM(TUR.DENKU_CD) = '991' ) AND ") '売上
        strSQL.AppendLine(" TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        strSQL.AppendLine(" TUR.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN D11_URI_HD AS UNH ON ")
        strSQL.AppendLine(" UNH.DATA_NO = TUR.DATA_NO AND UNH.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        ' Only document categories with a nonzero URIK_FUGO and GENKAKE_FL equal to Kake are
        ' counted. Because this is an INNER join, every other row is excluded from the total.
        strSQL.AppendLine(" DN.URIK_FUGO <> " & 0 & " AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL =" & FKDef.genmGenKakeFl.Kake & " AND ") '元掛区分あり
        strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ") '伝票区分

        strSQL.AppendLine(" WHERE ")
        ' The lower bound is strictly after ST_URZN_YMD, because anything on or before that date
        ' is already in ST_URZN_KIN. "From" uses < KikanFr so the first day of the period is left
        ' out of START_ZAN, and "To" uses <= KikanTo so the last day is included in END_ZAN.
        If PI_Kikan = "From" Then '開始日時点を算出
            '========================================
            If m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd Then
                strSQL.AppendLine(" UNH.DEN_YMD > ZAN.ST_URZN_YMD AND ")
                strSQL.AppendLine(" UNH.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' ")
            Else
                strSQL.AppendLine(" UNH.SIME_YMD > ZAN.ST_URZN_YMD AND ")
                strSQL.AppendLine(" UNH.SIME_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' ")
            End If
            '=====================================
        Else '終了日時点を算出
            '=====================================
            If m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd Then
                strSQL.AppendLine(" UNH.DEN_YMD > ZAN.ST_URZN_YMD AND ")
                strSQL.AppendLine(" UNH.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' ")
            Else
                strSQL.AppendLine(" UNH.SIME_YMD > ZAN.ST_URZN_YMD AND ")
                strSQL.AppendLine(" UNH.SIME_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' ")
            End If
            '========================================
        End If

        ' This condition continues the date conditions above, so it begins with AND and does not
        ' end with one.
        strSQL.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
        strSQL.AppendLine("GROUP BY")
        strSQL.AppendLine(" TUR.SEQSK_CD ")
        strSQL.AppendLine(" /*得意先売上入金累計から売上金額を取得  ここまで" & PI_Kikan & "*/")

        Return strSQL.ToString

    End Function


    '---------------------------------------------------------------------------------
    '   機能：売掛集計表用SQL(得意先【開始入金】取得)
    '   引数：PI_Kikan ：From/To 	
    ' 戻り値：作成したSQL文
    '---------------------------------------------------------------------------------
    Public Function SubMakeSql_RuiNyk_S(ByVal PI_Kikan As String) As String

        ' Returns a grouped SELECT with SEQSK_CD and KIN, the total of posted payments after each
        ' customer's opening-balance date and up to the requested point. It is built like
        ' SubMakeSql_RuiUri_S, and PI_Kikan is handled the same way.
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine(" /*得意先売上入金累計から入金額を取得  ここから" & PI_Kikan & "*/")

        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TUR.SEQSK_CD, ")
        ' Unlike the sales subquery, this total is always ZEIOFF + ZEI, whatever ZeiSyutuHou is
        ' set to.
        strSQL.AppendLine(" SUM(TUR.ZEIOFF + TUR.ZEI) AS KIN ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        strSQL.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
        ' Rows are tied to the balance record through TUR.TOKSK_CD, but the result is grouped by
        ' TUR.SEQSK_CD, which is the key GetZandaka_S joins on.
        strSQL.AppendLine(" (TUR.DEN_BNR_CD = '6') AND ")       '入金
        strSQL.AppendLine(" TUR.TOKSK_CD = ZAN.SEQSK_CD AND ")
        strSQL.AppendLine(" TUR.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN D71_NYUKN_HD AS UNH ON ")
        strSQL.AppendLine(" UNH.DATA_NO = TUR.DATA_NO AND UNH.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")

        ' Codes '630' and '631' are excluded before the same URIK_FUGO and GENKAKE_FL tests that
        ' the sales subquery applies.
        strSQL.AppendLine(" (DN.DENKU_CD <> '630' AND ")
        strSQL.AppendLine("  DN.DENKU_CD <> '631') AND ")                   '2015/04/29現金のみ除く

        strSQL.AppendLine(" DN.URIK_FUGO <> " & 0 & " AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL =" & FKDef.genmGenKakeFl.Kake & " AND ") '元掛区分あり
        strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ") '伝票区分

        strSQL.AppendLine(" WHERE ")
        If PI_Kikan = "From" Then '開始日時点を算出
            '========================================
            If m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd Then
                strSQL.AppendLine(" UNH.DEN_YMD > ZAN.ST_URZN_YMD AND ")
                strSQL.AppendLine(" UNH.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' ")
            Else
                strSQL.AppendLine(" UNH.SIME_YMD > ZAN.ST_URZN_YMD AND ")
                strSQL.AppendLine(" UNH.SIME_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' ")
            End If
            '=====================================
        Else  '終了日時点を算出
            '=====================================
            If m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd Then
                strSQL.AppendLine(" UNH.DEN_YMD > ZAN.ST_URZN_YMD AND ")
                strSQL.AppendLine(" UNH.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' ")
            Else
                strSQL.AppendLine(" UNH.SIME_YMD > ZAN.ST_URZN_YMD AND ")
                strSQL.AppendLine(" UNH.SIME_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' ")
            End If
            '==============================================
        End If

        ' Scopes the balance records to the company and closes the condition chain before
        ' grouping, which yields one KIN row per SEQSK_CD.
        strSQL.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
        strSQL.AppendLine("GROUP BY")
        strSQL.AppendLine(" TUR.SEQSK_CD ")
        strSQL.AppendLine(" /*得意先売上入金累計から入金額を取得  ここまで" & PI_Kikan & "*/")

        Return strSQL.ToString

    End Function

End Module
