''' <summary>
''' Builds and runs the SQL for an accounts-payable ledger. It covers purchase lines with their
''' clearing status and the payment lines, listed per supplier by the _T functions or per payee by
''' the _S functions. It also returns a filtered supplier master list and per-payee balances before
''' and at the end of the period. Every builder reads its filters from the shared m_Joken field at
''' call time, so callers must fill that field first. Each Get function joins builder output into
''' one statement, passes it to FK01.gcnnMain.ExecuteAdapter to fill the caller's DataSet, and
''' returns 0, or -255 with PO_ErrMsg set.
''' </summary>
Module MDL_LS31_001
    ''' <summary>
    ''' Shared filter state read by every SQL builder below. Joken is a structure, so changing
    ''' fields on a copy has no effect here unless the copy is assigned back to this field.
    ''' </summary>
    Public m_Joken As Joken
    ''' <summary>
    ''' Returns 0 when the union of purchase rows and payment rows filled PO_ds. Otherwise it
    ''' returns -255 with the reason in PO_ErrMsg. PO_ErrMsg is cleared first, so a success always
    ''' leaves it empty.
    ''' </summary>
    Public Function GetData_T(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim SbSql As New System.Text.StringBuilder()
        ' -255 is the failure result; only the assignment after a successful ExecuteAdapter
        ' replaces it.
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文
            SbSql.Length = 0
            SbSql.AppendLine("SELECT A.* FROM (")
            SbSql.AppendLine("(")
            SbSql.AppendLine(MDL_LS31_001.SubMakeSql_GetSir_T())
            SbSql.AppendLine(")")
            ' UNION, not UNION ALL, so two rows equal in every column collapse into one. UNION
            ' pairs columns by position, so both halves must keep the same column count and order;
            ' a new column goes into both builders at the same place.
            SbSql.AppendLine(" UNION ")
            SbSql.AppendLine("(")
            SbSql.AppendLine(MDL_LS31_001.SubMakeSql_GetSha_T())
            SbSql.AppendLine(")")
            SbSql.AppendLine(") AS A ")
            SbSql.AppendLine("ORDER BY")
            ' Rows are grouped per supplier, then by slip date. Within one date, SORT_KEY puts
            ' purchase rows (1) ahead of payment rows (2), and slip, line and line-kind numbers
            ' fix the rest of the order.
            SbSql.AppendLine(" A.SIRSK_CD, A.DEN_YMD, A.SORT_KEY, A.DEN_NO, A.DATA_NO, A.LINE_NO, A.GYO_SYU_FL")

            ' A negative return from ExecuteAdapter counts as failure; the jump skips ret = 0, so
            ' -255 is returned.
            If FK01.gcnnMain.ExecuteAdapter(SbSql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データ、支払データの読み込みに失敗しました"
                GoTo FuncEnd
            End If

            ret = 0


        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this function itself, so the message names this
            ' module and method after the exception text, not the method that threw.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try

FuncEnd:
        Return ret

    End Function


    ''' <summary>
    ''' Returns the purchase-line half of GetData_T as one SELECT: posted purchase headers with
    ''' their detail lines, per-line clearing totals, and names from the supplier, slip-type,
    ''' item-category, tax, customer and site tables, filtered by m_Joken. Its column list must stay
    ''' aligned by position with SubMakeSql_GetSha_T.
    ''' </summary>
    Public Function SubMakeSql_GetSir_T() As String

        Dim SbSql As New System.Text.StringBuilder()

        SbSql.Length = 0
        SbSql.AppendLine("SELECT")

        SbSql.AppendLine(" 1 AS SORT_KEY,")            ' 1:仕入行、 2:支払
        ' DATA_TYPE tells the row kinds apart in the combined result: '1' here, '3' from the
        ' payment builder.
        SbSql.AppendLine(" '1' AS DATA_TYPE,")
        SbSql.AppendLine(" SH.SIRSK_CD, SH.TAX_PROC_FL, ")
        SbSql.AppendLine(" SH.SIHSK_CD, ")
        SbSql.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")
        SbSql.AppendLine(" SH.DEN_YMD, ")
        SbSql.AppendLine(" SB.LINE_NO, ")
        SbSql.AppendLine(" SB.GYO_SYU_FL, ")
        SbSql.AppendLine(" SB.DENKU_CD, ")
        SbSql.AppendLine(" SB.HIN_CD, ")
        SbSql.AppendLine(" SB.KIKAKU, ")
        SbSql.AppendLine(" SB.HIN_NM1, ")
        SbSql.AppendLine(" SB.SUR, SB.TANI_NM, ")
        SbSql.AppendLine(" SB.TUKISU, ")
        SbSql.AppendLine(" SB.NISSU, ")
        SbSql.AppendLine(" SB.KIKAN_FROM, ")
        SbSql.AppendLine(" SB.KIKAN_TO, ")
        SbSql.AppendLine(" SB.TANKA,")
        SbSql.AppendLine(" SB.KIN AS SIR_KIN, ")
        SbSql.AppendLine(" SB.ZEIOFF AS SIR_ZEIOFF, ")
        SbSql.AppendLine(" SB.ZEI AS SIR_ZEI, ")
        SbSql.AppendLine(" SB.KAIK_IKKATUZEI AS SIR_IKKATUZEI, ")
        SbSql.AppendLine(" SB.ZEIRIT AS SIR_ZEIRIT, ")
        SbSql.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS SIR_KAZEI_RM, ")
        ' These come from the LEFT JOINed KESI aggregate. A line with no clearing records gets ''
        ' for both dates and 0 for KESI_KIN instead of NULL.
        SbSql.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")
        SbSql.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")
        SbSql.AppendLine(" IsNull(KESI.KAIK_KESI_KIN, 0 ) AS KESI_KIN, ")
        ' Amount to clear. When TAX_PROC_FL is 2 it is the line amount alone; otherwise the
        ' lump-sum tax is added. Example: KIN 10000 and KAIK_IKKATUZEI 1000 give 10000 with flag 2
        ' and 11000 with any other flag.
        SbSql.AppendLine(" CASE SH.TAX_PROC_FL  WHEN 2 THEN SB.KIN " & " ELSE (SB.KIN + SB.KAIK_IKKATUZEI) END AS KESI_TAISYO, ")
        ' Purchase rows carry 0 here; only the payment builder fills SHA_KIN.
        SbSql.AppendLine(" 0 AS SHA_KIN,")
        SbSql.AppendLine(" SB.BIKOU, ")
        SbSql.AppendLine(" SK.SIRSK_RM,")
        ' Customer and site are LEFT JOINed, so a slip without them yields NULL, which is replaced
        ' by a single space.
        SbSql.AppendLine(" ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,")
        SbSql.AppendLine(" ISNULL(GE.GENBA_NM1, ' ') AS GENBA_NM1,")
        SbSql.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
        SbSql.AppendLine(" '' AS SHADEN_SYU_FL,")
        SbSql.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")
        SbSql.AppendLine("FROM ")
        SbSql.AppendLine(" D31_SIR_HD AS SH ")
        SbSql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
        ' Slip types 114 and 997 are never listed, and type 965 lines only when their lump-sum tax
        ' is nonzero. In an INNER JOIN's ON clause these tests filter exactly as WHERE terms
        ' would.
        SbSql.AppendLine(" SB.DENKU_CD <> '114' AND ")
        SbSql.AppendLine(" SB.DENKU_CD <> '997' AND ")
        SbSql.AppendLine(" NOT (SB.DENKU_CD = '965' AND SB.KAIK_IKKATUZEI = 0)  AND ")
        SbSql.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = SH.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN (")
        ' Aggregates clearing records per purchase line (DATA_NO, MEI_SEQ, GYO_SYU_FL): earliest
        ' and latest slip date of the clearing payments and the total cleared. Example: clearings
        ' of 3000 and 2000 on two dates give 5000, with those dates as MIN and MAX.
        SbSql.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, KESI.GYO_SYU_FL, ")
        SbSql.AppendLine(" MIN(SIH.DEN_YMD) AS MIN_KESI_YMD, MAX(SIH.DEN_YMD) AS MAX_KESI_YMD, ")
        SbSql.AppendLine(" SUM(KESI.KAIK_KESI_KIN) AS KAIK_KESI_KIN ")
        SbSql.AppendLine(" FROM D36_SIR_KESI AS KESI ")
        SbSql.AppendLine(" INNER JOIN D81_SHA_HD AS SIH ON ")
        ' The INNER JOIN to the payment header drops clearing rows whose payment header is not
        ' found for this company, so they add nothing to the sum.
        SbSql.AppendLine(" SIH.DATA_NO = KESI.SHA_DATA_NO AND SIH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" WHERE KESI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ, KESI.GYO_SYU_FL ")
        SbSql.AppendLine(" ) AS KESI ON ")
        ' The join key equals the GROUP BY key above, so each purchase line matches at most one
        ' aggregate row and is never duplicated.
        SbSql.AppendLine(" KESI.DATA_NO = SB.DATA_NO AND KESI.MEI_SEQ = SB.MEI_SEQ AND KESI.GYO_SYU_FL = SB.GYO_SYU_FL ")
        ' INNER JOINs to the supplier master and slip-type master drop any line whose supplier or
        ' slip type has no row for the same company.
        SbSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        SbSql.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = SH.KAISYA_CD ")
        SbSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        SbSql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
        SbSql.AppendLine(" HNS.HIN_SYU_CD = SB.HIN_SYU_CD AND HNS.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
        ' The tax master is matched on the tax code alone; with no match SIR_KAZEI_RM becomes ''.
        SbSql.AppendLine(" KZ.KAZEI = SB.KAZEI_CD ")
        SbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        SbSql.AppendLine(" TK.TOKSK_CD = SH.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ")
        SbSql.AppendLine(" GE.TOKSK_CD = SH.TOKSK_CD AND GE.GENBA_CD = SH.GENBA_CD AND GE.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine("WHERE")
        ' Only posted slips (KEIJO_FL = 1) are listed.
        SbSql.AppendLine(" SH.KEIJO_FL = 1 AND ")

        With m_Joken
            ' The date range is appended with no emptiness check, so KikanFr and KikanTo must both
            ' be set; BETWEEN includes both end dates. Every fragment in this block ends in AND
            ' because the company condition appended last closes the chain, and any new filter
            ' must follow that pattern.
            SbSql.AppendLine(" (SH.DEN_YMD BETWEEN '" & Com06.Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06.Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
            ' Each optional filter is added only for a non-empty value. The value passes through
            ' Com06.Com06_ForSql before being placed between quotes.
            If .SihskCdFr <> "" Then
                SbSql.AppendLine(" SH.SIHSK_CD >= '" & Com06.Com06_ForSql(.SihskCdFr, False) & "' AND")
            End If
            If .SihskCdTo <> "" Then
                SbSql.AppendLine(" SH.SIHSK_CD <= '" & Com06.Com06_ForSql(.SihskCdTo, False) & "' AND")
            End If
            If .SirskCdFr <> "" Then
                SbSql.AppendLine(" SH.SIRSK_CD >= '" & Com06.Com06_ForSql(.SirskCdFr, False) & "' AND")
            End If
            If .SirskCdTo <> "" Then
                SbSql.AppendLine(" SH.SIRSK_CD <= '" & Com06.Com06_ForSql(.SirskCdTo, False) & "' AND")
            End If
            ' Supplier attribute filters test the supplier master row SK, not the slip header.
            If .SirTanCd <> "" Then
                SbSql.AppendLine(" SK.EIG_TNT_CD = '" & Com06.Com06_ForSql(.SirTanCd, False) & "' AND")
            End If
            If .SirskKbn1 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06.Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If
            If .SirskKbn2 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06.Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If
            If .SirskKbn3 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06.Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If
            If .SirskKbn4 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06.Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If
            If .SirskKbn5 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06.Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If
            If .SirJigyouCd <> "" Then
                SbSql.AppendLine(" SK.JIGYOU_CD = '" & Com06.Com06_ForSql(.SirJigyouCd, False) & "' AND")
            End If

            ' Clearing-status filter. With all three switches on, nothing is added. Otherwise the
            ' chosen classes are joined with OR into one bracketed term. Example: with only ShaMi
            ' and ShaAll on, a line cleared for 3000 of 5000 is dropped.
            If (.ShaMi = True And .ShaItibu = True And .ShaAll = True) Then
                ' 全て出力
            Else
                Dim SbSql_Tmp As New System.Text.StringBuilder()
                ' Uncleared: the line has an amount to clear (lump-sum tax for 995 and 965 lines,
                ' KIN for others) and its clearing total is 0. IsNull treats lines with no
                ' clearing rows as 0.
                If .ShaMi = True Then
                    SbSql_Tmp.Append(" (")
                    SbSql_Tmp.Append(" (")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI <> 0) OR /* 買掛一括税行　買掛一括税<>0 */ ")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI <> 0) OR /* 伝票毎外税行　買掛一括税<>0 */")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD <> '995' AND  SB.DENKU_CD <> '965' AND  SB.KIN <> 0) /* 通常仕入行　仕入金額あり */")
                    SbSql_Tmp.AppendLine(" ) AND ")
                    SbSql_Tmp.AppendLine(" IsNull(KESI.KAIK_KESI_KIN ,0) =0 ")
                    SbSql_Tmp.Append(" )")
                End If

                '一部
                If .ShaItibu = True Then
                    ' The OR is written only after an earlier branch wrote text, so any mix of
                    ' switches gives a valid expression.
                    If SbSql_Tmp.Length <> 0 Then SbSql_Tmp.Append(" OR ")
                    SbSql_Tmp.Append(" (")
                    SbSql_Tmp.AppendLine(" (")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI <> KESI.KAIK_KESI_KIN) OR /* 買掛一括税行　買掛一括税<>買掛消込金額 */")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI <> KESI.KAIK_KESI_KIN) OR /* 伝票毎外税行　買掛一括税<>買掛消込金額 */")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD <> '995' AND  SB.DENKU_CD <> '965' AND  SB.KIN <> KESI.KAIK_KESI_KIN) /* 通常仕入行　仕入金額<>買掛消込金額 */")
                    SbSql_Tmp.AppendLine(" ) AND ")
                    SbSql_Tmp.AppendLine(" IsNull(KESI.KAIK_KESI_KIN,0) <>0 ")
                    SbSql_Tmp.Append(" )")
                End If

                ' 消込済
                If .ShaAll = True Then
                    If SbSql_Tmp.Length <> 0 Then SbSql_Tmp.Append(" OR ")
                    SbSql_Tmp.Append(" (")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI = KESI.KAIK_KESI_KIN) OR /* 買掛一括税行　買掛一括税＝買掛消込金額 */")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI = KESI.KAIK_KESI_KIN) OR /* 伝票毎外税行　買掛一括税＝買掛消込金額 */")
                    SbSql_Tmp.AppendLine("((SB.DENKU_CD <> '995' AND   SB.DENKU_CD <> '965') AND  (SB.KIN = 0 or SB.KIN = KESI.KAIK_KESI_KIN) ) /* 通常仕入行　仕入金額あり、仕入金額=買掛消込金額 */ ")
                    SbSql_Tmp.Append(" )")
                End If


                ' With all three switches off, the builder stays empty and no term is added, so
                ' the result matches the all-on case.
                If SbSql_Tmp.Length <> 0 Then
                    SbSql.AppendLine("(" & SbSql_Tmp.ToString & ") AND ")
                End If
            End If

            ' Own-company suppliers: Nasi drops suppliers whose SIRSK_SYUBETU is '1', Nomi keeps
            ' only them, and Ari adds nothing.
            If .Jisya = JisyaSyuturyoku.Nasi Then
                SbSql.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                SbSql.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
            End If

            ' Slip type 190 lines are listed only when Gyo_Tekiyo is True; type 311 lines are
            ' never listed.
            If .Gyo_Tekiyo = False Then
                SbSql.AppendLine(" SB.DENKU_CD <> '190' AND")
            End If
            SbSql.AppendLine(" SB.DENKU_CD <>'311' AND")
            ' Keeps only slips whose header payee equals the payee on the supplier master; the _S
            ' purchase builder has no such term.
            SbSql.AppendLine(" SH.SIHSK_CD = SK.SIHSK_CD AND")
            ' The company condition has no trailing AND and must stay the last WHERE term.
            SbSql.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End With

        Return SbSql.ToString
    End Function

    ''' <summary>
    ''' Returns the payment half of GetData_T: payment headers with their lines, the supplier and
    ''' slip-type masters, and optional bank-account and customer rows. Columns that only purchase
    ''' rows have are filled with constants at the same positions so UNION can pair them, and the
    ''' payment amount goes to SHA_KIN.
    ''' </summary>
    Public Function SubMakeSql_GetSha_T() As String
        Dim SbSql As New System.Text.StringBuilder()

        SbSql.Length = 0
        SbSql.AppendLine("SELECT")
        SbSql.AppendLine(" 2 AS SORT_KEY,")
        SbSql.AppendLine(" '3' AS DATA_TYPE,")
        SbSql.AppendLine(" SH.SIRSK_CD, 9 AS TAX_PROC_FL, ")
        SbSql.AppendLine(" SH.SIHSK_CD, ")
        SbSql.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")
        SbSql.AppendLine(" SH.DEN_YMD, ")
        SbSql.AppendLine(" SB.LINE_NO, ")
        SbSql.AppendLine(" 0 AS GYO_SYU_FL, ")
        SbSql.AppendLine(" SB.DENKU_CD, ")
        ' On payment rows HIN_CD and KIKAKU carry the note number and note date, so these result
        ' columns mean different things depending on DATA_TYPE.
        SbSql.AppendLine(" SB.TEG_NO AS HIN_CD, ")
        SbSql.AppendLine(" SB.TEG_YMD AS KIKAKU, ")
        ' For slip type 318 the description is the customer's short name. Otherwise it is the
        ' account name, a space and the account type label. Types 1 and 2 have labels; any other
        ' type, or a missing account (IsNull maps NULL to 255), gives an empty label.
        SbSql.AppendLine(" (CASE SB.DENKU_CD WHEN '318' THEN IsNull(TK.TOKSK_RM, '') ")
        SbSql.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN 1 THEN '普通' WHEN 2 THEN '当座' ELSE '' END)) ")
        SbSql.AppendLine("END) AS HIN_NM1, ")
        SbSql.AppendLine(" 0 AS SUR, '' AS TANI_NM, ")
        SbSql.AppendLine(" 0 AS TUKISU, ")
        SbSql.AppendLine(" 0 AS NISSU, ")
        SbSql.AppendLine(" '' AS KIKAN_FROM, ")
        SbSql.AppendLine(" '' AS KIKAN_TO, ")
        SbSql.AppendLine(" 0 AS TANKA,")
        SbSql.AppendLine(" 0 AS SIR_KIN, ")
        SbSql.AppendLine(" 0 AS SIR_ZEIOFF, ")
        SbSql.AppendLine(" 0 AS SIR_ZEI, ")
        SbSql.AppendLine(" 0 AS SIR_IKKATUZEI, ")
        SbSql.AppendLine(" 0 AS SIR_ZEIRIT, ")
        SbSql.AppendLine(" '' AS SIR_KAZEI_RM, ")
        SbSql.AppendLine(" '' AS MIN_KESI_YMD, ")
        SbSql.AppendLine(" '' AS MAX_KESI_YMD, ")
        SbSql.AppendLine(" 0  AS KESI_KIN, ")
        SbSql.AppendLine(" 0 AS KESI_TAISYO, ")
        ' Payment rows put their amount here and 0 in every purchase and clearing amount column.
        SbSql.AppendLine(" SB.KAIK_KIN AS SHA_KIN, ")
        SbSql.AppendLine(" SB.BIKOU, ")
        SbSql.AppendLine(" SK.SIRSK_RM,")
        SbSql.AppendLine(" '' AS TOKSK_RM,")
        SbSql.AppendLine(" '' AS GENBA_NM1,")
        SbSql.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
        SbSql.AppendLine(" SH.SHADEN_SYU_FL,")
        SbSql.AppendLine(" '' AS HIN_SYU_RM ")
        SbSql.AppendLine("FROM ")
        ' Unlike the purchase half there is no KEIJO_FL test, clearing-status filter or Gyo_Tekiyo
        ' filter, so payments in range are listed regardless of those settings.
        SbSql.AppendLine(" D81_SHA_HD AS SH ")
        SbSql.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
        SbSql.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = SH.KAISYA_CD ")
        SbSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        SbSql.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = SH.KAISYA_CD ")
        SbSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        SbSql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
        SbSql.AppendLine(" KZ.KOZA_CD = SB.KOZA_CD AND KZ.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        SbSql.AppendLine(" TK.TOKSK_CD = SB.TOKSK_CD AND TK.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine("WHERE")

        With m_Joken
            ' Same chain rule as the purchase half: each fragment ends in AND and the company
            ' condition closes it.
            SbSql.AppendLine(" (SH.DEN_YMD BETWEEN '" & Com06.Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06.Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
            If .SihskCdFr <> "" Then
                SbSql.AppendLine(" SH.SIHSK_CD >= '" & Com06.Com06_ForSql(.SihskCdFr, False) & "' AND")
            End If
            If .SihskCdTo <> "" Then
                SbSql.AppendLine(" SH.SIHSK_CD <= '" & Com06.Com06_ForSql(.SihskCdTo, False) & "' AND")
            End If
            If .SirskCdFr <> "" Then
                SbSql.AppendLine(" SH.SIRSK_CD >= '" & Com06.Com06_ForSql(.SirskCdFr, False) & "' AND")
            End If
            If .SirskCdTo <> "" Then
                SbSql.AppendLine(" SH.SIRSK_CD <= '" & Com06.Com06_ForSql(.SirskCdTo, False) & "' AND")
            End If
            If .SirTanCd <> "" Then
                SbSql.AppendLine(" SK.EIG_TNT_CD = '" & Com06.Com06_ForSql(.SirTanCd, False) & "' AND")
            End If
            If .SirskKbn1 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06.Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If
            If .SirskKbn2 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06.Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If
            If .SirskKbn3 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06.Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If
            If .SirskKbn4 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06.Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If
            If .SirskKbn5 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06.Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If
            If .SirJigyouCd <> "" Then
                SbSql.AppendLine(" SK.JIGYOU_CD = '" & Com06.Com06_ForSql(.SirJigyouCd, False) & "' AND")
            End If
            If .Jisya = JisyaSyuturyoku.Nasi Then
                SbSql.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                SbSql.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
            End If
            SbSql.AppendLine(" SB.DENKU_CD <>'311' AND")
            ' Same header-payee match as the purchase half, so a payment is listed only when its
            ' payee agrees with the supplier master.
            SbSql.AppendLine(" SH.SIHSK_CD = SK.SIHSK_CD AND")
            SbSql.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End With

        Return SbSql.ToString

    End Function

    ''' <summary>
    ''' Fills PO_ds with supplier master rows for the current company, filtered by the m_Joken code
    ''' ranges, person in charge, categories, office and own-company setting. No date range applies.
    ''' Returns 0 on success, or -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function GetSirsk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim SbSql As New System.Text.StringBuilder()
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文
            SbSql.Length = 0

            SbSql.Length = 0
            SbSql.AppendLine("SELECT ")
            SbSql.AppendLine(" SIRSK_CD, ")
            SbSql.AppendLine(" SIHSK_CD, ")
            SbSql.AppendLine(" SIRSK_NM1, SIRSK_NM2, SIRSK_RM, TAX_PROC_FL ")
            SbSql.AppendLine("FROM")
            SbSql.AppendLine(" M42_SIRSK  ")
            ' WHERE is written before any condition and completed by the company condition
            ' appended last, so each optional fragment here ends in AND.
            SbSql.AppendLine(" WHERE ")

            With m_Joken
                If .SihskCdFr <> "" Then
                    SbSql.AppendLine(" SIHSK_CD >= '" & Com06.Com06_ForSql(.SihskCdFr, False) & "' AND")
                End If
                If .SihskCdTo <> "" Then
                    SbSql.AppendLine(" SIHSK_CD <= '" & Com06.Com06_ForSql(.SihskCdTo, False) & "' AND")
                End If
                If .SirskCdFr <> "" Then
                    SbSql.AppendLine(" SIRSK_CD >= '" & Com06.Com06_ForSql(.SirskCdFr, False) & "' AND")
                End If
                If .SirskCdTo <> "" Then
                    SbSql.AppendLine(" SIRSK_CD <= '" & Com06.Com06_ForSql(.SirskCdTo, False) & "' AND")
                End If
                If .SirTanCd <> "" Then
                    SbSql.AppendLine(" EIG_TNT_CD = '" & Com06.Com06_ForSql(.SirTanCd, False) & "' AND")
                End If
                If .SirskKbn1 <> "" Then
                    SbSql.AppendLine(" SIRSK_KBN1 = '" & Com06.Com06_ForSql(.SirskKbn1, False) & "' AND")
                End If
                If .SirskKbn2 <> "" Then
                    SbSql.AppendLine(" SIRSK_KBN2 = '" & Com06.Com06_ForSql(.SirskKbn2, False) & "' AND")
                End If
                If .SirskKbn3 <> "" Then
                    SbSql.AppendLine(" SIRSK_KBN3 = '" & Com06.Com06_ForSql(.SirskKbn3, False) & "' AND")
                End If
                If .SirskKbn4 <> "" Then
                    SbSql.AppendLine(" SIRSK_KBN4 = '" & Com06.Com06_ForSql(.SirskKbn4, False) & "' AND")
                End If
                If .SirskKbn5 <> "" Then
                    SbSql.AppendLine(" SIRSK_KBN5 = '" & Com06.Com06_ForSql(.SirskKbn5, False) & "' AND")
                End If
                If .SirJigyouCd <> "" Then
                    SbSql.AppendLine(" JIGYOU_CD = '" & Com06.Com06_ForSql(.SirJigyouCd, False) & "' AND")
                End If
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    SbSql.AppendLine(" SIRSK_SYUBETU <> '1' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    SbSql.AppendLine(" SIRSK_SYUBETU = '1' AND")
                End If
                SbSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With

            ' Failure handling matches GetData_T: a negative result leaves ret at -255.
            If FK01.gcnnMain.ExecuteAdapter(SbSql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入先の取得に失敗しました"
                GoTo FuncEnd
            End If

            ret = 0


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try

FuncEnd:
        Return ret

    End Function

    ''' <summary>
    ''' Same flow as GetData_T, but built from the _S halves and sorted by payee first, so one
    ''' payee's slips from several suppliers are mixed by date.
    ''' </summary>
    Public Function GetData_S(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim SbSql As New System.Text.StringBuilder()
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文
            SbSql.Length = 0
            SbSql.AppendLine("SELECT A.* FROM (")
            SbSql.AppendLine("(")
            SbSql.AppendLine(MDL_LS31_001.SubMakeSql_GetSir_S())
            SbSql.AppendLine(")")
            SbSql.AppendLine(" UNION ")
            SbSql.AppendLine("(")
            SbSql.AppendLine(MDL_LS31_001.SubMakeSql_GetSha_S())
            SbSql.AppendLine(")")
            SbSql.AppendLine(") AS A ")
            SbSql.AppendLine("ORDER BY")
            ' Within a payee and date, purchase rows (SORT_KEY 1) still come before payments.
            SbSql.AppendLine(" A.SIHSK_CD, A.DEN_YMD, A.SORT_KEY, A.DEN_NO, A.DATA_NO, A.LINE_NO, A.GYO_SYU_FL")

            If FK01.gcnnMain.ExecuteAdapter(SbSql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データ、支払データの読み込みに失敗しました"
                GoTo FuncEnd
            End If

            ret = 0


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name
        End Try

FuncEnd:
        Return ret

    End Function

    ''' <summary>
    ''' Same purchase-line SELECT as SubMakeSql_GetSir_T, with these WHERE differences: lines with
    ''' nonzero GYO_SYU_FL and zero KIN are dropped, no supplier code range applies, and the header
    ''' payee is not matched against the supplier master.
    ''' </summary>
    Public Function SubMakeSql_GetSir_S() As String

        Dim SbSql As New System.Text.StringBuilder()

        SbSql.Length = 0
        SbSql.AppendLine("SELECT")

        SbSql.AppendLine(" 1 AS SORT_KEY,")            ' 1:仕入行、 2:支払
        SbSql.AppendLine(" '1' AS DATA_TYPE,")
        SbSql.AppendLine(" SH.SIRSK_CD, SH.TAX_PROC_FL, ")
        SbSql.AppendLine(" SH.SIHSK_CD, ")
        SbSql.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")
        SbSql.AppendLine(" SH.DEN_YMD, ")
        SbSql.AppendLine(" SB.LINE_NO, ")
        SbSql.AppendLine(" SB.GYO_SYU_FL, ")
        SbSql.AppendLine(" SB.DENKU_CD, ")
        SbSql.AppendLine(" SB.HIN_CD, ")
        SbSql.AppendLine(" SB.KIKAKU, ")
        SbSql.AppendLine(" SB.HIN_NM1, ")
        SbSql.AppendLine(" SB.SUR, SB.TANI_NM, ")
        SbSql.AppendLine(" SB.TUKISU, ")
        SbSql.AppendLine(" SB.NISSU, ")
        SbSql.AppendLine(" SB.KIKAN_FROM, ")
        SbSql.AppendLine(" SB.KIKAN_TO, ")
        SbSql.AppendLine(" SB.TANKA,")
        SbSql.AppendLine(" SB.KIN AS SIR_KIN, ")
        SbSql.AppendLine(" SB.ZEIOFF AS SIR_ZEIOFF, ")
        SbSql.AppendLine(" SB.ZEI AS SIR_ZEI, ")
        SbSql.AppendLine(" SB.KAIK_IKKATUZEI AS SIR_IKKATUZEI, ")
        SbSql.AppendLine(" SB.ZEIRIT AS SIR_ZEIRIT, ")
        SbSql.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS SIR_KAZEI_RM, ")
        SbSql.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")
        SbSql.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")
        SbSql.AppendLine(" IsNull(KESI.KAIK_KESI_KIN, 0 ) AS KESI_KIN, ")
        SbSql.AppendLine(" CASE SH.TAX_PROC_FL  WHEN 2 THEN SB.KIN " & " ELSE (SB.KIN + SB.KAIK_IKKATUZEI) END AS KESI_TAISYO, ")
        SbSql.AppendLine(" 0 AS SHA_KIN,")
        SbSql.AppendLine(" SB.BIKOU, ")
        SbSql.AppendLine(" SK.SIRSK_RM,")
        SbSql.AppendLine(" ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,")
        SbSql.AppendLine(" ISNULL(GE.GENBA_NM1, ' ') AS GENBA_NM1,")
        SbSql.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
        SbSql.AppendLine(" '' AS SHADEN_SYU_FL,")
        SbSql.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")
        SbSql.AppendLine("FROM ")
        SbSql.AppendLine(" D31_SIR_HD AS SH ")
        SbSql.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
        SbSql.AppendLine(" SB.DENKU_CD <> '114' AND ")
        SbSql.AppendLine(" SB.DENKU_CD <> '997' AND ")
        SbSql.AppendLine(" NOT (SB.DENKU_CD = '965' AND SB.KAIK_IKKATUZEI = 0)  AND ")
        SbSql.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = SH.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN (")
        SbSql.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, KESI.GYO_SYU_FL, ")
        SbSql.AppendLine(" MIN(SIH.DEN_YMD) AS MIN_KESI_YMD, MAX(SIH.DEN_YMD) AS MAX_KESI_YMD, ")
        SbSql.AppendLine(" SUM(KESI.KAIK_KESI_KIN) AS KAIK_KESI_KIN ")
        SbSql.AppendLine(" FROM D36_SIR_KESI AS KESI ")
        SbSql.AppendLine(" INNER JOIN D81_SHA_HD AS SIH ON ")
        SbSql.AppendLine(" SIH.DATA_NO = KESI.SHA_DATA_NO AND SIH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" WHERE KESI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ,KESI.GYO_SYU_FL ")
        SbSql.AppendLine(" ) AS KESI ON ")
        SbSql.AppendLine(" KESI.DATA_NO = SB.DATA_NO AND KESI.MEI_SEQ = SB.MEI_SEQ AND KESI.GYO_SYU_FL = SB.GYO_SYU_FL ")
        SbSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        SbSql.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = SH.KAISYA_CD ")
        SbSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        SbSql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
        SbSql.AppendLine(" HNS.HIN_SYU_CD = SB.HIN_SYU_CD AND HNS.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
        SbSql.AppendLine(" KZ.KAZEI = SB.KAZEI_CD ")
        SbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        SbSql.AppendLine(" TK.TOKSK_CD = SH.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ")
        SbSql.AppendLine(" GE.TOKSK_CD = SH.TOKSK_CD AND GE.GENBA_CD = SH.GENBA_CD AND GE.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine("WHERE")
        SbSql.AppendLine(" SH.KEIJO_FL = 1 AND ")

        ' Only lines with a nonzero GYO_SYU_FL are dropped for a zero amount; lines with
        ' GYO_SYU_FL 0 stay even at KIN 0.
        SbSql.AppendLine(" NOT (SB.GYO_SYU_FL <> 0 AND SB.KIN = 0) AND ")

        With m_Joken
            SbSql.AppendLine(" (SH.DEN_YMD BETWEEN '" & Com06.Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06.Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
            If .SihskCdFr <> "" Then
                SbSql.AppendLine(" SH.SIHSK_CD >= '" & Com06.Com06_ForSql(.SihskCdFr, False) & "' AND")
            End If
            If .SihskCdTo <> "" Then
                SbSql.AppendLine(" SH.SIHSK_CD <= '" & Com06.Com06_ForSql(.SihskCdTo, False) & "' AND")
            End If
            ' No SirskCdFr or SirskCdTo term here; this listing selects by payee range only.
            If .SirTanCd <> "" Then
                SbSql.AppendLine(" SK.EIG_TNT_CD = '" & Com06.Com06_ForSql(.SirTanCd, False) & "' AND")
            End If
            If .SirskKbn1 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06.Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If
            If .SirskKbn2 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06.Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If
            If .SirskKbn3 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06.Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If
            If .SirskKbn4 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06.Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If
            If .SirskKbn5 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06.Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If
            If .SirJigyouCd <> "" Then
                SbSql.AppendLine(" SK.JIGYOU_CD = '" & Com06.Com06_ForSql(.SirJigyouCd, False) & "' AND")
            End If

            ' Clearing-status filter identical to SubMakeSql_GetSir_T. Keep both copies in step so
            ' the two listings classify lines the same way.
            If (.ShaMi = True And .ShaItibu = True And .ShaAll = True) Then
                ' 全て出力
            Else
                Dim SbSql_Tmp As New System.Text.StringBuilder()
                If .ShaMi = True Then
                    SbSql_Tmp.Append(" (")
                    SbSql_Tmp.Append(" (")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI <> 0) OR /* 買掛一括税行　買掛一括税<>0 */ ")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI <> 0) OR /* 伝票毎外税行　買掛一括税<>0 */")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD <> '995' AND  SB.DENKU_CD <> '965' AND  SB.KIN <> 0) /* 通常仕入行　仕入金額あり */")
                    SbSql_Tmp.AppendLine(" ) AND ")
                    SbSql_Tmp.AppendLine("IsNull(KESI.KAIK_KESI_KIN ,0) =0 ")
                    SbSql_Tmp.Append(" )")
                End If

                '一部
                If .ShaItibu = True Then
                    If SbSql_Tmp.Length <> 0 Then SbSql_Tmp.Append(" OR ")
                    SbSql_Tmp.Append(" (")
                    SbSql_Tmp.AppendLine(" (")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI <> KESI.KAIK_KESI_KIN) OR /* 買掛一括税行　買掛一括税<>買掛消込金額 */")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI <> KESI.KAIK_KESI_KIN) OR /* 伝票毎外税行　買掛一括税<>買掛消込金額 */")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD <> '995' AND  SB.DENKU_CD <> '965' AND  SB.KIN <> KESI.KAIK_KESI_KIN) /* 通常仕入行　仕入金額<>買掛消込金額 */")
                    SbSql_Tmp.AppendLine(" ) AND ")
                    SbSql_Tmp.AppendLine(" IsNull(KESI.KAIK_KESI_KIN,0) <>0 ")
                    SbSql_Tmp.Append(" )")
                End If

                ' 消込済
                If .ShaAll = True Then
                    If SbSql_Tmp.Length <> 0 Then SbSql_Tmp.Append(" OR ")
                    SbSql_Tmp.Append(" (")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI = KESI.KAIK_KESI_KIN) OR /* 買掛一括税行　買掛一括税＝買掛消込金額 */")
                    SbSql_Tmp.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI = KESI.KAIK_KESI_KIN) OR /* 伝票毎外税行　買掛一括税＝買掛消込金額 */")
                    SbSql_Tmp.AppendLine("((SB.DENKU_CD <> '995' AND   SB.DENKU_CD <> '965') AND  (SB.KIN = 0 or SB.KIN = KESI.KAIK_KESI_KIN) ) /* 通常仕入行　仕入金額あり、仕入金額=買掛消込金額 */ ")
                    SbSql_Tmp.Append(" )")
                End If


                If SbSql_Tmp.Length <> 0 Then
                    SbSql.AppendLine("(" & SbSql_Tmp.ToString & ") AND ")
                End If
            End If

            If .Jisya = JisyaSyuturyoku.Nasi Then
                SbSql.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                SbSql.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
            End If

            If .Gyo_Tekiyo = False Then
                SbSql.AppendLine(" SB.DENKU_CD <> '190' AND")
            End If

            ' The company condition closes the chain. Unlike the _T version, no SH.SIHSK_CD =
            ' SK.SIHSK_CD term precedes it.
            SbSql.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        End With

        Return SbSql.ToString

    End Function

    ''' <summary>
    ''' Payment half of GetData_S, column-for-column the same as SubMakeSql_GetSha_T. Its WHERE
    ''' omits the supplier code range and the header-payee match.
    ''' </summary>
    Public Function SubMakeSql_GetSha_S() As String
        Dim SbSql As New System.Text.StringBuilder()

        SbSql.Length = 0
        SbSql.AppendLine("SELECT")
        SbSql.AppendLine(" 2 AS SORT_KEY,")
        SbSql.AppendLine(" '3' AS DATA_TYPE,")
        SbSql.AppendLine(" SH.SIRSK_CD, 9 AS TAX_PROC_FL, ")
        SbSql.AppendLine(" SH.SIHSK_CD, ")
        SbSql.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")
        SbSql.AppendLine(" SH.DEN_YMD, ")
        SbSql.AppendLine(" SB.LINE_NO, ")
        SbSql.AppendLine(" 0 AS GYO_SYU_FL, ")
        SbSql.AppendLine(" SB.DENKU_CD, ")
        SbSql.AppendLine(" SB.TEG_NO AS HIN_CD, ")
        SbSql.AppendLine(" SB.TEG_YMD AS KIKAKU, ")
        SbSql.AppendLine(" (CASE SB.DENKU_CD WHEN '318' THEN IsNull(TK.TOKSK_RM, '') ")
        SbSql.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN 1 THEN '普通' WHEN 2 THEN '当座' ELSE '' END)) ")
        SbSql.AppendLine("END) AS HIN_NM1, ")
        SbSql.AppendLine(" 0 AS SUR, '' AS TANI_NM, ")
        SbSql.AppendLine(" 0 AS TUKISU, ")
        SbSql.AppendLine(" 0 AS NISSU, ")
        SbSql.AppendLine(" '' AS KIKAN_FROM, ")
        SbSql.AppendLine(" '' AS KIKAN_TO, ")
        SbSql.AppendLine(" 0 AS TANKA,")
        SbSql.AppendLine(" 0 AS SIR_KIN, ")
        SbSql.AppendLine(" 0 AS SIR_ZEIOFF, ")
        SbSql.AppendLine(" 0 AS SIR_ZEI, ")
        SbSql.AppendLine(" 0 AS SIR_IKKATUZEI, ")
        SbSql.AppendLine(" 0 AS SIR_ZEIRIT, ")
        SbSql.AppendLine(" '' AS SIR_KAZEI_RM, ")
        SbSql.AppendLine(" '' AS MIN_KESI_YMD, ")
        SbSql.AppendLine(" '' AS MAX_KESI_YMD, ")
        SbSql.AppendLine(" 0  AS KESI_KIN, ")
        SbSql.AppendLine(" 0 AS KESI_TAISYO, ")
        SbSql.AppendLine(" SB.KAIK_KIN AS SHA_KIN, ")
        SbSql.AppendLine(" SB.BIKOU, ")
        SbSql.AppendLine(" SK.SIRSK_RM,")
        SbSql.AppendLine(" '' AS TOKSK_RM,")
        SbSql.AppendLine(" '' AS GENBA_NM1,")
        SbSql.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
        SbSql.AppendLine(" SH.SHADEN_SYU_FL,")
        SbSql.AppendLine(" '' AS HIN_SYU_RM ")
        SbSql.AppendLine("FROM ")
        SbSql.AppendLine(" D81_SHA_HD AS SH ")
        SbSql.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
        SbSql.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = SH.KAISYA_CD ")
        SbSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        SbSql.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = SH.KAISYA_CD ")
        SbSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        SbSql.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
        SbSql.AppendLine(" KZ.KOZA_CD = SB.KOZA_CD AND KZ.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        SbSql.AppendLine(" TK.TOKSK_CD = SB.TOKSK_CD AND TK.KAISYA_CD = SB.KAISYA_CD ")
        SbSql.AppendLine("WHERE")

        With m_Joken
            SbSql.AppendLine(" (SH.DEN_YMD BETWEEN '" & Com06.Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06.Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
            If .SihskCdFr <> "" Then
                SbSql.AppendLine(" SH.SIHSK_CD >= '" & Com06.Com06_ForSql(.SihskCdFr, False) & "' AND")
            End If
            If .SihskCdTo <> "" Then
                SbSql.AppendLine(" SH.SIHSK_CD <= '" & Com06.Com06_ForSql(.SihskCdTo, False) & "' AND")
            End If
            If .SirTanCd <> "" Then
                SbSql.AppendLine(" SK.EIG_TNT_CD = '" & Com06.Com06_ForSql(.SirTanCd, False) & "' AND")
            End If
            If .SirskKbn1 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06.Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If
            If .SirskKbn2 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06.Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If
            If .SirskKbn3 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06.Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If
            If .SirskKbn4 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06.Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If
            If .SirskKbn5 <> "" Then
                SbSql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06.Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If
            If .SirJigyouCd <> "" Then
                SbSql.AppendLine(" SK.JIGYOU_CD = '" & Com06.Com06_ForSql(.SirJigyouCd, False) & "' AND")
            End If
            If .Jisya = JisyaSyuturyoku.Nasi Then
                SbSql.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                SbSql.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
            End If
            ' Only 311 is excluded; payment rows have no Gyo_Tekiyo filter.
            SbSql.AppendLine(" SB.DENKU_CD <>'311' AND")
            SbSql.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End With

        Return SbSql.ToString

    End Function

    ''' <summary>
    ''' Fills PO_ds with one row per payee balance record of the current company. START_ZAN is the
    ''' balance just before KikanFr and END_ZAN the balance at KikanTo. Both equal the stored
    ''' opening amount plus purchase and payment totals dated after the opening date. Returns 0 or
    ''' -255 like the other Get functions.
    ''' </summary>
    Public Function GetZandaka_S(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim SbSql As New System.Text.StringBuilder()
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文
            SbSql.Length = 0

            '-- 残高データ読込み
            SbSql.Length = 0
            SbSql.AppendLine("SELECT ")
            SbSql.AppendLine(" SK.SIRSK_CD, ")
            SbSql.AppendLine(" ZN.SIHSK_CD, ")
            ' The master's own payee code comes back as T_SIHSK_CD beside the balance row's payee
            ' code.
            SbSql.AppendLine(" SK.SIHSK_CD AS T_SIHSK_CD, ")
            SbSql.AppendLine(" SK.SIRSK_NM1, SK.SIRSK_NM2, SK.SIRSK_RM, SK.TAX_PROC_FL, ")
            SbSql.AppendLine(" ZN.ST_KAZN_KIN, ")
            ' IsNull lets a payee with no activity in a window add 0. Example: ST_KAZN_KIN 50000,
            ' purchases before KikanFr of 20000 and no payments give START_ZAN 70000. A further
            ' 8000 of purchases within the period makes the through-KikanTo total 28000 and
            ' END_ZAN 78000.
            SbSql.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(B_Sir.KIN, 0) + IsNull(B_Sha.KIN, 0)) AS START_ZAN, ")
            SbSql.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(C_Sir.KIN, 0) + IsNull(C_Sha.KIN, 0)) AS END_ZAN ")
            SbSql.AppendLine("FROM")
            SbSql.AppendLine(" M64_SIHSK_ZAN AS ZN ")
            SbSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
            ' The balance row joins the supplier master row whose supplier code equals the payee
            ' code. The m_Joken filters and company condition sit in this INNER JOIN's ON clause,
            ' so they remove balance rows exactly as WHERE terms would.
            SbSql.AppendLine(" SK.SIRSK_CD = ZN.SIHSK_CD AND ")

            With m_Joken
                If .SihskCdFr <> "" Then
                    SbSql.AppendLine(" ZN.SIHSK_CD >= '" & Com06.Com06_ForSql(.SihskCdFr, False) & "' AND")
                End If
                If .SihskCdTo <> "" Then
                    SbSql.AppendLine(" ZN.SIHSK_CD <= '" & Com06.Com06_ForSql(.SihskCdTo, False) & "' AND")
                End If
                If .SirTanCd <> "" Then
                    SbSql.AppendLine(" SK.EIG_TNT_CD = '" & Com06.Com06_ForSql(.SirTanCd, False) & "' AND")
                End If
                If .SirskKbn1 <> "" Then
                    SbSql.AppendLine(" SK.SIRSK_KBN1 = '" & Com06.Com06_ForSql(.SirskKbn1, False) & "' AND")
                End If
                If .SirskKbn2 <> "" Then
                    SbSql.AppendLine(" SK.SIRSK_KBN2 = '" & Com06.Com06_ForSql(.SirskKbn2, False) & "' AND")
                End If
                If .SirskKbn3 <> "" Then
                    SbSql.AppendLine(" SK.SIRSK_KBN3 = '" & Com06.Com06_ForSql(.SirskKbn3, False) & "' AND")
                End If
                If .SirskKbn4 <> "" Then
                    SbSql.AppendLine(" SK.SIRSK_KBN4 = '" & Com06.Com06_ForSql(.SirskKbn4, False) & "' AND")
                End If
                If .SirskKbn5 <> "" Then
                    SbSql.AppendLine(" SK.SIRSK_KBN5 = '" & Com06.Com06_ForSql(.SirskKbn5, False) & "' AND")
                End If
                If .SirJigyouCd <> "" Then
                    SbSql.AppendLine(" SK.JIGYOU_CD = '" & Com06.Com06_ForSql(.SirJigyouCd, False) & "' AND")
                End If
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    SbSql.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    SbSql.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
                End If
                SbSql.AppendLine(" SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With

            '' 起算日より期間前の実績データを集計
            SbSql.AppendLine(" LEFT JOIN (" & MDL_LS31_001.SubMakeSql_RuiSir_S("From") & ") AS B_Sir ON B_Sir.SIHSK_CD = ZN.SIHSK_CD ")
            ' The "From" totals (B_Sir, B_Sha) are LEFT JOINed on payee code, so payees without
            ' such rows keep their balance row with NULL totals.
            SbSql.AppendLine(" LEFT JOIN (" & MDL_LS31_001.SubMakeSql_RuiSha_S("From") & ") AS B_Sha ON B_Sha.SIHSK_CD = ZN.SIHSK_CD ")

            '' 起算日より期間終了日までの実績データを集計
            SbSql.AppendLine(" LEFT JOIN (" & MDL_LS31_001.SubMakeSql_RuiSir_S("To") & ") AS C_Sir ON C_Sir.SIHSK_CD = ZN.SIHSK_CD ")
            ' The "To" totals also start from the opening date, so END_ZAN is computed from the
            ' opening amount directly rather than from START_ZAN.
            SbSql.AppendLine(" LEFT JOIN (" & MDL_LS31_001.SubMakeSql_RuiSha_S("To") & ") AS C_Sha ON C_Sha.SIHSK_CD = ZN.SIHSK_CD ")

            SbSql.AppendLine("WHERE ")

            ' Limits balance rows to the current company; each subquery applies the same company
            ' code itself.
            SbSql.AppendLine(" ZN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SbSql.AppendLine("ORDER BY ZN.SIHSK_CD ")

            If FK01.gcnnMain.ExecuteAdapter(SbSql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "残高金額の取得に失敗しました"
                GoTo FuncEnd
            End If

            ret = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod().ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod().Name

        End Try

FuncEnd:
        Return ret

    End Function

    ''' <summary>
    ''' Returns a grouped SELECT giving one total KIN per payee for purchase-side rows in R21_SIRSHA
    ''' dated after that payee's opening-balance date. PI_Kikan "From" ends the window before
    ''' KikanFr; any other value ends it on KikanTo, inclusive.
    ''' </summary>
    Public Function SubMakeSql_RuiSir_S(ByVal PI_Kikan As String) As String

        Dim SbSql As New System.Text.StringBuilder()

        SbSql.Length = 0
        SbSql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        SbSql.AppendLine(" SELECT ")

        SbSql.AppendLine(" TUR.SIHSK_CD, ")
        ' The tax method picks the tax column: Gyou adds KAIK_ZEI, any other method adds
        ' KAIK_IKKATUZEI. Example: KAIK_ZEIOFF 10000 plus 1000 in the chosen column gives KIN
        ' 11000.
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            SbSql.AppendLine("TUR.KAIK_ZEIOFF + TUR.KAIK_ZEI AS KIN ")
        Else
            SbSql.AppendLine("TUR.KAIK_ZEIOFF + TUR.KAIK_IKKATUZEI AS KIN ")
        End If
        SbSql.AppendLine("FROM")
        SbSql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
        SbSql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        ' A row counts when DEN_BNR_CD is '1' or its slip type is 965 or 995. RTRIM lets codes
        ' stored with trailing spaces still match.
        SbSql.AppendLine(" (TUR.DEN_BNR_CD = '1' OR RTRIM(TUR.DENKU_CD) = '965' OR RTRIM(TUR.DENKU_CD) = '995' ) AND ")
        If PI_Kikan = "From" Then
            ' Strict > leaves out transactions dated on the opening date itself; only later ones
            ' are added to ST_KAZN_KIN.
            SbSql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            ' Strictly before KikanFr, so the period's first day is not in the pre-period total.
            SbSql.AppendLine("TUR.DEN_YMD < '" & Com06.Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            SbSql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            SbSql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            ' Up to and including KikanTo.
            SbSql.AppendLine("TUR.DEN_YMD <= '" & Com06.Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            SbSql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        SbSql.AppendLine(" TUR.KEIJO_FL = 1 AND ")
        SbSql.AppendLine(" TUR.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        ' Only slip types with nonzero KAIK_FUGO and GENKAKE_FL = 1 are summed. KAIK_FUGO filters
        ' rows but is not multiplied into KIN.
        SbSql.AppendLine(" DN.KAIK_FUGO <> 0 AND ")
        SbSql.AppendLine(" DN.GENKAKE_FL =1 AND ")
        SbSql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" WHERE ")

        SbSql.AppendLine("  ZAN.KAISYA_CD = '" & FK01.gstrKaiCd & "'  ")
        SbSql.AppendLine(") AS RUI ")
        ' Grouping by payee gives at most one row per payee, so the LEFT JOINs in GetZandaka_S
        ' never multiply balance rows.
        SbSql.AppendLine("GROUP BY SIHSK_CD ")
        Return SbSql.ToString
    End Function

    ''' <summary>
    ''' Payment-side counterpart of SubMakeSql_RuiSir_S. It sums DEN_BNR_CD '3' rows under the same
    ''' window, posting, slip-type and company conditions.
    ''' </summary>
    Public Function SubMakeSql_RuiSha_S(ByVal PI_Kikan As String) As String
        Dim SbSql As New System.Text.StringBuilder()

        SbSql.Length = 0
        SbSql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        SbSql.AppendLine(" SELECT ")
        SbSql.AppendLine(" TUR.SIHSK_CD, ")
        ' Always KAIK_ZEIOFF + KAIK_ZEI; the tax method in m_Joken does not change payment totals.
        SbSql.AppendLine("TUR.KAIK_ZEIOFF + TUR.KAIK_ZEI AS KIN ")
        SbSql.AppendLine("FROM")
        SbSql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
        SbSql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        SbSql.AppendLine(" (TUR.DEN_BNR_CD = '3') AND ")
        If PI_Kikan = "From" Then
            SbSql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            SbSql.AppendLine("TUR.DEN_YMD < '" & Com06.Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            SbSql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            SbSql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            SbSql.AppendLine("TUR.DEN_YMD <= '" & Com06.Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            SbSql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        SbSql.AppendLine(" TUR.KEIJO_FL = 1 AND ")
        SbSql.AppendLine(" TUR.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        SbSql.AppendLine(" DN.KAIK_FUGO <> 0 AND ")
        SbSql.AppendLine(" DN.GENKAKE_FL =1 AND ")
        SbSql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        SbSql.AppendLine(" WHERE ")

        SbSql.AppendLine("  ZAN.KAISYA_CD = '" & FK01.gstrKaiCd & "'  ")
        SbSql.AppendLine(") AS RUI ")
        SbSql.AppendLine("GROUP BY SIHSK_CD ")
        Return SbSql.ToString
    End Function

    ''' <summary>
    ''' Filter and option set the SQL builders read through m_Joken. For every code field an empty
    ''' string means no filter. KikanFr and KikanTo are always applied.
    ''' </summary>
    Public Structure Joken
        Public KikanFr As String                ' 期間From
        Public KikanTo As String                ' 期間To
        Public SirskCdFr As String              ' 仕入先コードFrom
        Public SirskCdTo As String              ' 仕入先コードTo
        Public SihskCdFr As String              ' 支払先コードFrom
        Public SihskCdTo As String              ' 支払先コードTo
        Public chkSirsk_Out As Boolean

        ''' <summary>
        ''' Clearing-status switches for purchase lines. All on or all off adds no condition; any
        ''' other mix adds an OR of the chosen classes.
        ''' </summary>
        Public ShaMi As Boolean                 ' 対象 未消込
        Public ShaItibu As Boolean              ' 対象 一部消込
        Public ShaAll As Boolean                ' 対象 消込済

        Public SirTanCd As String               ' 仕入先担当者
        Public SirJigyouCd As String            ' 仕入先　事業所
        Public SirskKbn1 As String              ' 仕入先区分１
        Public SirskKbn2 As String              ' 仕入先区分２
        Public SirskKbn3 As String              ' 仕入先区分３
        Public SirskKbn4 As String              ' 仕入先区分４
        Public SirskKbn5 As String              ' 仕入先区分５
        ''' <summary>
        ''' Chooses the tax column summed by SubMakeSql_RuiSir_S.
        ''' </summary>
        Public ZeiSyutuHou As FKDef.genmZeiSansyutu     ' 税計算方法

        Public Jogai_Hassei0 As Boolean         ' 対象外（当期発生額０円）
        Public Jogai_StartZan0 As Boolean       ' 対象外（期首残０円）
        Public Jogai_EndZan0 As Boolean         ' 対象外（期末残０円）
        Public Jogai_All0 As Boolean            ' 対象外（全てが０円）

        Public DenKei As DenpyoKei              ' ０：両方　１：明細　２：伝票
        ''' <summary>
        ''' Every builder except the two Rui ones turns this into a test on SIRSK_SYUBETU '1'; the
        ''' values are listed in JisyaSyuturyoku.
        ''' </summary>
        Public Jisya As JisyaSyuturyoku         ' 自社出力区分
        ''' <summary>
        ''' When False, slip type 190 lines are dropped from both purchase builders.
        ''' </summary>
        Public Gyo_Tekiyo As Boolean            ' 行摘要出力

        ''' <summary>
        ''' Resets every field to its starting value: no code filters, all clearing statuses, line
        ''' remarks shown, and the tax method taken from FK01.gunyZEI_SANSYUTU. KikanFr and KikanTo
        ''' are left empty, so they must be set before any data call.
        ''' </summary>
        Public Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            SirskCdFr = ""
            SirskCdTo = ""
            SihskCdFr = ""
            SihskCdTo = ""
            chkSirsk_Out = False

            ShaMi = True
            ShaItibu = True
            ShaAll = True

            SirTanCd = ""
            ' The office filter starts as the login office when FK01.gunyKNSK_INIT_JIGYOU holds
            ' LoginJigyou, and as no filter otherwise.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                SirJigyouCd = FK01.gstrInpJigyou
            Else
                SirJigyouCd = ""
            End If
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            ZeiSyutuHou = FK01.gunyZEI_SANSYUTU

            Jogai_Hassei0 = True
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = True

            DenKei = DenpyoKei.Both
            ' With this default, only suppliers whose SIRSK_SYUBETU is '1' are listed until the
            ' caller changes it.
            Jisya = JisyaSyuturyoku.Nomi  '自社出力区分
            Gyo_Tekiyo = True
        End Sub

    End Structure

    ''' <summary>
    ''' Numeric values match the 0/1/2 meanings noted on Joken.DenKei.
    ''' </summary>
    Public Enum DenpyoKei As Integer
        Both = 0
        Meisai = 1
        Denpyo = 2
    End Enum

    '============================================================================
    '   自社出力区分
    '============================================================================
    Public Enum JisyaSyuturyoku As Integer
        ''' <summary>
        ''' Ari (0) adds no condition; Nasi (1) excludes and Nomi (2) keeps only suppliers with
        ''' SIRSK_SYUBETU '1'.
        ''' </summary>
        Ari = 0
        Nasi = 1
        Nomi = 2
    End Enum

End Module
