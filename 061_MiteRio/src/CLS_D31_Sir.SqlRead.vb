Option Explicit On

Imports MiteRio.Const_Appl

Partial Public Class CLS_D31_Sir


    '-----------------------------------------------------------------------------------------------
    '【SQL文作成】
    '  <PARAM> PI_GetHdOnly    : ヘッダ情報のみ取得
    '  <RETURN></RETURN>
    '-----------------------------------------------------------------------------------------------
    Private Function MakeSqlRead(Optional PI_GetHdOnly As Boolean = False) As String

        ' Builds the text of one SELECT statement over D31_SIR_HD (alias SH) from the filter
        ' fields in m_Joken and returns it without running it. The filter is built first into
        ' SqlJyouken, a chain of "condition AND" terms closed by a fixed KAISYA_CD test. The
        ' builder is then cleared and reused for the SELECT list, the FROM joins, the WHERE clause
        ' and the ORDER BY. When PI_GetHdOnly is False, detail columns and joins on D32_SIR_BD
        ' (alias SB) are added, along with a grouped derived table that applies the same
        ' SqlJyouken again.
        Dim SQL As New System.Text.StringBuilder
        Dim SqlJyouken As String
        Dim SqlOrd As String

        ' The same builder holds the filter first and is cleared again below before the full
        ' statement is assembled in it.
        SQL.Length = 0
        '----------------------------------------------------------------------------------
        '検索条件作成
        '----------------------------------------------------------------------------------
        With m_Joken
            ' Each optional filter ends in " AND ", so the KAISYA_CD term appended after this
            ' block closes the chain. A value of 0 or "" means no filter. Example: DataNo_Fr = 100
            ' and DataNo_To = 0 give " SH.DATA_NO >= 100 AND " followed by the KAISYA_CD term.
            If .DataNo_Fr <> 0 Then
                SQL.AppendLine(" SH.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                SQL.AppendLine(" SH.DATA_NO <= " & .DataNo_To & " AND ")
            End If
            ' DataNo_CSV goes into the IN list exactly as given, so it must already be a
            ' comma-separated list such as "1,5,9". An empty string adds nothing.
            If .DataNo_CSV <> "" Then
                SQL.AppendLine(" SH.DATA_NO IN (" & .DataNo_CSV & ") AND ")
            End If
            If .DenNo_Fr <> "" Then
                ' A numeric DEN_NO bound is compared as an unquoted integer, so "00123" becomes
                ' 123. Other text goes through Com06.Com06_ForSql and is compared as a quoted
                ' string. CInt raises OverflowException for numeric text outside the Integer
                ' range.
                If IsNumeric(.DenNo_Fr) Then
                    SQL.AppendLine(" SH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    SQL.AppendLine(" SH.DEN_NO >= '" & Com06.Com06_ForSql(.DenNo_Fr, False) & "' AND ")
                End If
            End If
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) Then
                    SQL.AppendLine(" SH.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    SQL.AppendLine(" SH.DEN_NO <= '" & Com06.Com06_ForSql(.DenNo_To, False) & "' AND ")
                End If
            End If
            ' GenkakeFl is converted with CInt both for the test and for the literal. Zero adds no
            ' filter.
            If CInt(.GenkakeFl) <> 0 Then
                SQL.AppendLine(" SH.GENKAKE_FL = " & CInt(.GenkakeFl) & " AND ")
            End If
            If .HDataNo_Fr <> 0 Then
                SQL.AppendLine(" SH.HDATA_NO >= " & .HDataNo_Fr & " AND ")
            End If
            ' A non-zero upper bound also excludes HDATA_NO = 0. Without this, rows holding 0
            ' would pass any positive upper bound.
            If .HDataNo_To <> 0 Then
                SQL.AppendLine(" SH.HDATA_NO <> 0 AND ")
                SQL.AppendLine(" SH.HDATA_NO <= " & .HDataNo_To & " AND ")
            End If
            If .HtuNo_Fr <> "" Then
                ' Trim then PadLeft(9) right-aligns the input to nine characters. For example,
                ' "123" becomes six spaces followed by "123", so the string comparison orders it
                ' like values padded the same way. Input longer than nine characters is left
                ' unchanged.
                SQL.AppendLine(" SH.HTU_NO >= '" & Com06.Com06_ForSql(.HtuNo_Fr.Trim().PadLeft(9), False) & "' AND ")
            End If
            If .HtuNo_To <> "" Then
                ' Blank HTU_NO values are excluded first, because text made only of spaces would
                ' otherwise compare lower than any upper bound and pass it.
                SQL.AppendLine(" RTRIM(SH.HTU_NO) <> '' AND ")
                SQL.AppendLine(" SH.HTU_NO <= '" & Com06.Com06_ForSql(.HtuNo_To.Trim().PadLeft(9), False) & "' AND ")
            End If
            If .SihskCd <> "" Then
                ' If the text contains a comma, it is treated as a ready-made IN list and inserted
                ' verbatim, so each code must already be quoted, as in "'A01','A02'". Otherwise a
                ' single quoted equality test is built.
                If .SihskCd.IndexOf(",") >= 0 Then
                    SQL.AppendLine(" SH.SIHSK_CD IN (" & .SihskCd & ") AND ")
                Else
                    SQL.AppendLine(" SH.SIHSK_CD = '" & Com06.Com06_ForSql(.SihskCd, False) & "' AND ")
                End If
            End If
            If .SirskCd <> "" Then
                If .SirskCd.IndexOf(",") >= 0 Then
                    SQL.AppendLine(" SH.SIRSK_CD IN (" & .SirskCd & ") AND ")
                Else
                    SQL.AppendLine(" SH.SIRSK_CD = '" & Com06.Com06_ForSql(.SirskCd, False) & "' AND ")
                End If
            End If
            If .TanCd <> "" Then
                SQL.AppendLine(" SH.TAN_CD = '" & Com06.Com06_ForSql(.TanCd, False) & "' AND ")
            End If
            If .DenYmd_Fr <> "" Then
                SQL.AppendLine(" SH.DEN_YMD >= '" & Com06.Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                SQL.AppendLine(" SH.DEN_YMD <= '" & Com06.Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If
            If .SimeYmd_Fr <> "" Then
                ' Both SIME_YMD bounds pass through Com06.Com06_DDto99 before Com06_ForSql and
                ' quoting. The other date filters use the raw text.
                SQL.AppendLine(" SH.SIME_YMD >= '" & Com06.Com06_ForSql(Com06.Com06_DDto99(.SimeYmd_Fr), False) & "' AND ")
            End If
            If .SimeYmd_To <> "" Then
                SQL.AppendLine(" SH.SIME_YMD <= '" & Com06.Com06_ForSql(Com06.Com06_DDto99(.SimeYmd_To), False) & "' AND ")
            End If
            If .Inpman <> "" Then
                SQL.AppendLine(" SH.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If
        End With
        ' This term is always present and comes last, so the condition is never empty and every
        ' preceding " AND " has a right-hand side.
        SQL.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        ' The condition string is kept because it is used twice: in the outer WHERE and inside the
        ' D23_G derived table. Both rely on the SH alias.
        SqlJyouken = SQL.ToString()

        ' The builder is cleared before the statement proper is written into it.
        SQL.Length = 0
        '----------------------------------------------------------------------------------
        'SELECT句作成
        '----------------------------------------------------------------------------------
        SQL.AppendLine("SELECT ")
        ' Header columns are selected in both modes. Every line in the list ends with a comma,
        ' because the final column appended after the detail block carries none.
        SQL.AppendLine(" SH.KAISYA_CD, ")
        SQL.AppendLine(" SH.DATA_NO, ")
        SQL.AppendLine(" SH.SETL_YMD, ")
        SQL.AppendLine(" SH.MON_SIMYMD, ")
        SQL.AppendLine(" SH.DEN_YMD, ")
        SQL.AppendLine(" SH.HAIT_YMD, ")
        SQL.AppendLine(" SH.DEN_NO, ")
        SQL.AppendLine(" SH.SIHSK_CD, ")
        SQL.AppendLine(" SH.SIRSK_CD, ")
        SQL.AppendLine(" SH.SIRSK_NM1, ")
        SQL.AppendLine(" SH.SIRSK_NM2, ")
        SQL.AppendLine(" SH.GOTANTOU, ")
        SQL.AppendLine(" SH.GENKAKE_FL, ")
        SQL.AppendLine(" SH.TAX_PROC_FL, ")
        SQL.AppendLine(" SH.HDATA_NO, ")
        SQL.AppendLine(" SH.HTU_NO, ")
        SQL.AppendLine(" SH.TAN_CD, ")
        SQL.AppendLine(" SH.BUKA_CD, ")
        SQL.AppendLine(" SH.JIGYOU_CD, ")
        SQL.AppendLine(" SH.TOKSK_CD, ")
        SQL.AppendLine(" SH.GENBA_CD, ")
        SQL.AppendLine(" SH.POST_NO, ")
        SQL.AppendLine(" SH.ADR1, ")
        SQL.AppendLine(" SH.ADR2, ")
        SQL.AppendLine(" SH.TELNO, ")
        SQL.AppendLine(" SH.SIME_YMD, ")
        SQL.AppendLine(" SH.KEIJO_FL, ")
        SQL.AppendLine(" SH.TEKI_CD, ")
        SQL.AppendLine(" SH.TEKI_NM, ")
        SQL.AppendLine(" SH.MEMO, ")
        SQL.AppendLine(" SH.FILE_PATH, ")
        SQL.AppendLine(" SH.SIME_SAKUSEI_FL, ")
        SQL.AppendLine(" SH.CHECK_FL, ")
        SQL.AppendLine(" SH.DEN_FL, ")
        SQL.AppendLine(" SH.TENSO_FL, ")
        SQL.AppendLine(" SH.TOTAL_KIN, ")
        SQL.AppendLine(" SH.LINE_CNT, ")
        SQL.AppendLine(" SH.TRK_YMD, ")
        SQL.AppendLine(" SH.MNT_YMD, ")
        SQL.AppendLine(" SH.CHG_YMD, ")
        SQL.AppendLine(" SH.INPMAN, ")
        SQL.AppendLine(" SH.CNTER, ")

        ' Detail columns are added only when details are requested. SB columns whose names also
        ' appear on SH get a "Bd_" alias, so names in the result set stay distinct, for example
        ' SB.CNTER AS Bd_CNTER next to SH.CNTER.
        If Not PI_GetHdOnly Then
            SQL.AppendLine(" SB.MEI_SEQ, ")
            SQL.AppendLine(" SB.LINE_NO, ")
            SQL.AppendLine(" SB.GYO_SYU_FL, ")
            SQL.AppendLine(" SB.DENKU_CD, ")
            SQL.AppendLine(" SB.JDATA_NO AS Bd_JDATA_NO, ")
            SQL.AppendLine(" SB.JYU_NO AS Bd_JYU_NO, ")
            SQL.AppendLine(" SB.JMEI_SEQ, ")
            SQL.AppendLine(" SB.HDATA_NO AS Bd_HDATA_NO, ")
            SQL.AppendLine(" SB.HTU_NO AS Bd_HTU_NO, ")
            SQL.AppendLine(" SB.HMEI_SEQ, ")
            SQL.AppendLine(" SB.SOUKO_CD, ")
            SQL.AppendLine(" SB.HIN_CD, ")
            SQL.AppendLine(" SB.HIN_NM1, ")
            SQL.AppendLine(" SB.KIKAKU, ")
            SQL.AppendLine(" SB.HIN_SYU_CD, ")
            SQL.AppendLine(" SB.KAZEI_CD, ")
            SQL.AppendLine(" SB.ZEIRIT, ")
            SQL.AppendLine(" SB.SUR, ")
            SQL.AppendLine(" SB.TANI_NM, ")
            SQL.AppendLine(" SB.TANKA, ")
            SQL.AppendLine(" SB.TANKA_ZEIOFF, ")
            SQL.AppendLine(" SB.KIN, ")
            SQL.AppendLine(" SB.ZEIOFF, ")
            SQL.AppendLine(" SB.ZEI, ")
            SQL.AppendLine(" SB.IKKATUZEI, ")
            SQL.AppendLine(" SB.KAIK_IKKATUZEI, ")
            SQL.AppendLine(" SB.MIHA_IKKATUZEI, ")
            SQL.AppendLine(" SB.SYUKKA_DATA_NO, ")
            SQL.AppendLine(" SB.URI_DATA_NO, ")
            SQL.AppendLine(" SB.URI_MEI_SEQ, ")
            SQL.AppendLine(" SB.KENSYU_DATA_NO, ")
            SQL.AppendLine(" SB.KENSYU_MEI_SEQ, ")
            SQL.AppendLine(" SB.SIME_YMD_AUTO, ")
            SQL.AppendLine(" SB.TUKISU, ")
            SQL.AppendLine(" SB.NISSU, ")
            SQL.AppendLine(" SB.KIKAN_FROM, ")
            SQL.AppendLine(" SB.KIKAN_TO, ")
            SQL.AppendLine(" SB.BIKOU, ")
            SQL.AppendLine(" SB.CHECK_MK, ")
            SQL.AppendLine(" SB.TRK_YMD AS Bd_TRK_YMD, ")
            SQL.AppendLine(" SB.MNT_YMD AS Bd_MNT_YMD, ")
            SQL.AppendLine(" SB.CHG_YMD AS Bd_CHG_YMD, ")
            SQL.AppendLine(" SB.INPMAN AS Bd_INPMAN, ")
            SQL.AppendLine(" SB.CNTER AS Bd_CNTER, ")
            ' Every LEFT JOIN column is wrapped in ISNULL, so a missing lookup row reads as '' or
            ' 0 instead of NULL. CNTER defaults are -1 so "no row" can be told apart from a real
            ' counter value.
            SQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            SQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            SQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            SQL.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            SQL.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")
            SQL.AppendLine(" ISNULL(HH2.CNTER, -1) AS Bd_CNTER_Htu, ")
            SQL.AppendLine(" ISNULL(HB.LINE_NO, 0) AS HLINE_NO, ")
            SQL.AppendLine(" ISNULL(HB.NOUKI_YMD, '') AS HMeiNoukiYmd, ")
            SQL.AppendLine(" ISNULL(HB.SUR, 0) AS HtuSur, ")
            SQL.AppendLine(" ISNULL(HB.KIN, 0) AS HtuKin, ")
            ' When no D22_HTU_BD row matches, the flag defaults to FK_FLAG_OFF.
            SQL.AppendLine(" ISNULL(HB.NYUUKA_FL, " & FK_FLAG_OFF & ") AS NYUUKA_FL, ")
            SQL.AppendLine(" ISNULL(D23_G.NyuukaCnt, 0) AS NyuukaCnt, ")
            SQL.AppendLine(" ISNULL(D23_G.NyuukaSur, 0) AS NyuukaSur, ")
            SQL.AppendLine(" ISNULL(D23_G.NyuukaKin, 0) AS NyuukaKin, ")
            SQL.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            SQL.AppendLine(" ISNULL(HN.SYOKEIHI_FL, 0) AS Hin_SYOKEIHI_FL, ")
            SQL.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            SQL.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & CInt(FK_FLAG_OFF) & ") AS Hin_ZAIKO_YOUHI, ")
            SQL.AppendLine(" ISNULL(HN.JISYA_TASYA_FL, " & CInt(FK_FLAG_OFF) & ") AS Hin_JISYA_TASYA_FL, ")
            SQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            SQL.AppendLine(" ISNULL(D11.DEN_NO, 0) AS URI_DEN_NO, ")
            SQL.AppendLine(" ISNULL(D53.KENSYU_NO, 0) AS KENSYU_NO, ")
            SQL.AppendLine(" ISNULL(D54.HIN_CD, '') AS KensyuHinCd, ")
            SQL.AppendLine(" ISNULL(KEN_M52.HIN_NM, '') AS KensyuHinNm, ")
        End If
        ' These joined columns are selected in both modes because their joins hang off SH or off
        ' joins that hang off SH.
        SQL.AppendLine(" ISNULL(HH.CNTER, -1) AS CNTER_Htu, ")
        SQL.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        SQL.AppendLine(" ISNULL(SR.KNG_HSU_FL, " & CInt(FK_FLAG_OFF) & ") AS KNG_HSU_FL, ")
        SQL.AppendLine(" ISNULL(SR.TAX_HSU_FL, " & CInt(FK_FLAG_OFF) & ") AS TAX_HSU_FL, ")
        SQL.AppendLine(" ISNULL(SR.CNTER, -1) AS CNTER_Sir, ")
        SQL.AppendLine(" ISNULL(SHSK.SHA_SIM_YMD, '') AS Sih_SHA_SIM_YMD, ")
        SQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        SQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        ' The last column has no trailing comma, so any new column must be inserted above it.
        SQL.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        '----------------------------------------------------------------------------------
        'FROM句作成
        '----------------------------------------------------------------------------------
        SQL.AppendLine("FROM ")
        ' The alias SH is required, because SqlJyouken refers only to SH columns.
        SQL.AppendLine(" D31_SIR_HD AS SH ")
        If Not PI_GetHdOnly Then
            ' The INNER JOIN drops headers that have no detail rows and repeats each header's
            ' columns once per detail row. The detail columns are all prefixed SB.
            SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            SQL.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            SQL.AppendLine("   SB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            SQL.AppendLine("   DK.DENKU_CD = SB.DENKU_CD AND ")
            SQL.AppendLine("   DK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            SQL.AppendLine("   SK.SOUKO_CD = SB.SOUKO_CD AND ")
            SQL.AppendLine("   SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            SQL.AppendLine("   HS.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
            SQL.AppendLine("   HS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' This join matches on the KAZEI code alone, with no KAISYA_CD condition.
            SQL.AppendLine("  (SB.KAZEI_CD = KH.KAZEI) ")
            ' HH2 is looked up from the detail's HDATA_NO. HH, further below, uses the header's
            ' HDATA_NO, so the two CNTER columns can differ.
            SQL.AppendLine(" LEFT JOIN D21_HTU_HD AS HH2 ON ")
            SQL.AppendLine("   HH2.HDATA_NO = SB.HDATA_NO AND ")
            SQL.AppendLine("   HH2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            SQL.AppendLine("   HB.HDATA_NO = SB.HDATA_NO AND ")
            SQL.AppendLine("   HB.HMEI_SEQ = SB.HMEI_SEQ AND ")
            SQL.AppendLine("   HB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' The derived table D23_G totals D23_HTU_NYUUKA rows per detail line (KAISYA_CD,
            ' DATA_NO, MEI_SEQ). It restricts the headers with the same SqlJyouken as the outer
            ' query.
            SQL.AppendLine(" LEFT JOIN ")
            SQL.AppendLine("  (")
            'DDU、VB.net コメント対応
            SQL.AppendLine()
            ' The "---" text is an SQL line comment, ended by the line break that AppendLine adds.
            ' Appending it without a break would comment out the SELECT that follows.
            SQL.AppendLine("--- 発注入荷履歴_集計 ")
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ, ")
            SQL.AppendLine(" COUNT(D23.NYUUKA_NO) AS NyuukaCnt, ")
            SQL.AppendLine(" SUM(D23.SIR_SUR) AS NyuukaSur, ")
            SQL.AppendLine(" SUM(D23.SIR_KIN) AS NyuukaKin ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D31_SIR_HD AS SH ")
            SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            ' Only detail lines whose GYO_SYU_FL equals FK_FLAG_OFF are totalled. Other lines find
            ' no D23_G row and read 0 through ISNULL.
            SQL.AppendLine("   SB.GYO_SYU_FL = " & FK_FLAG_OFF & " AND ")
            SQL.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            SQL.AppendLine("   SB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' Lines with no D23_HTU_NYUUKA records are absent from the grouping because of this
            ' INNER JOIN, so NyuukaCnt, NyuukaSur and NyuukaKin come out as 0 for them.
            SQL.AppendLine(" INNER JOIN D23_HTU_NYUUKA AS D23 ON ")
            SQL.AppendLine("   D23.HDATA_NO = SB.HDATA_NO AND ")
            SQL.AppendLine("   D23.HMEI_SEQ = SB.HMEI_SEQ AND ")
            SQL.AppendLine("   D23.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(SqlJyouken)
            SQL.AppendLine("GROUP BY ")
            SQL.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ ")
            SQL.AppendLine()
            'ENDDDU
            SQL.AppendLine("  ) AS D23_G ON ")
            ' The totals attach back to the outer detail row by the same three grouping keys, so
            ' each detail row gets at most one D23_G row.
            SQL.AppendLine("   D23_G.DATA_NO = SB.DATA_NO AND ")
            SQL.AppendLine("   D23_G.MEI_SEQ = SB.MEI_SEQ AND ")
            SQL.AppendLine("   D23_G.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            SQL.AppendLine("   HN.HIN_CD = SB.HIN_CD AND ")
            SQL.AppendLine("   HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' A D07_JYU_BD row matches only when its own GYO_SYU_FL is FK_FLAG_OFF. Otherwise
            ' JLINE_NO reads 0.
            SQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            SQL.AppendLine("   JB.JDATA_NO = SB.JDATA_NO AND ")
            SQL.AppendLine("   JB.JMEI_SEQ = SB.JMEI_SEQ AND ")
            SQL.AppendLine("   JB.GYO_SYU_FL = " & FK_FLAG_OFF & " AND ")
            SQL.AppendLine("   JB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN D11_URI_HD AS D11 ON ")
            SQL.AppendLine("   D11.DATA_NO = SB.URI_DATA_NO AND ")
            SQL.AppendLine("   D11.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            SQL.AppendLine("   D53.KENSYU_DATA_NO = SB.KENSYU_DATA_NO AND ")
            SQL.AppendLine("   D53.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
            SQL.AppendLine("  (SB.KENSYU_DATA_NO = D54.KENSYU_DATA_NO AND ")
            SQL.AppendLine("   SB.KENSYU_MEI_SEQ = D54.KENSYU_MEI_SEQ AND ")
            SQL.AppendLine("   D54.KAISYA_CD = '" & FK01.gstrKaiCd & "') ")
            ' KEN_M52 chains off D54. When no D54 row matches, D54.HIN_CD is NULL, so KensyuHinNm
            ' also falls back to ''.
            SQL.AppendLine(" LEFT JOIN M52_HIN AS KEN_M52 ON ")
            SQL.AppendLine("  (D54.HIN_CD = KEN_M52.HIN_CD AND ")
            SQL.AppendLine("   KEN_M52.KAISYA_CD = '" & FK01.gstrKaiCd & "') ")
        End If
        ' The joins from here on are used in both modes and depend only on SH or on each other.
        SQL.AppendLine(" LEFT JOIN D21_HTU_HD AS HH ON ")
        SQL.AppendLine("   HH.HDATA_NO = SH.HDATA_NO AND ")
        SQL.AppendLine("   HH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        SQL.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        SQL.AppendLine("   SR.SIRSK_CD = SH.SIRSK_CD AND ")
        SQL.AppendLine("   SR.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' M42_SIRSK is joined a second time, keyed by HH.SIHSK_CD rather than SH.SIHSK_CD.
        ' Sih_SHA_SIM_YMD is therefore '' whenever no HH row matches.
        SQL.AppendLine(" LEFT JOIN M42_SIRSK AS SHSK ON ")
        SQL.AppendLine("   SHSK.SIRSK_CD = HH.SIHSK_CD AND ")
        SQL.AppendLine("   SHSK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        SQL.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ")
        SQL.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        SQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        SQL.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
        SQL.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' M29_TANTO appears twice under different aliases: TN resolves SH.TAN_CD and M29_INP
        ' resolves SH.INPMAN.
        SQL.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        SQL.AppendLine("   M29_INP.TAN_CD = SH.INPMAN AND ")
        SQL.AppendLine("   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '----------------------------------------------------------------------------------
        'WHERE句作成
        '----------------------------------------------------------------------------------
        SQL.AppendLine("WHERE ")
        ' The WHERE clause uses SH columns only, so it works whether or not SB is joined.
        SQL.AppendLine(SqlJyouken)

        SQL.AppendLine("ORDER BY ")
        With m_Joken
            ' A non-empty OrderBy replaces the default entirely and is inserted verbatim. It must
            ' name only aliases present in the current mode, so SB columns cannot be used when
            ' PI_GetHdOnly is True.
            If .OrderBy = "" Then
                SQL.AppendLine(" SH.DATA_NO ASC ")
                If Not PI_GetHdOnly Then
                    ' Detail rows within each header are ordered by line number, then MEI_SEQ,
                    ' then GYO_SYU_FL.
                    SQL.AppendLine(" , SB.LINE_NO ASC, SB.MEI_SEQ ASC, SB.GYO_SYU_FL ASC  ")
                End If
            Else
                SQL.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        ' Only the statement text is returned. Executing it and reading its columns by the aliases
        ' above are left to the caller.
        Return SQL.ToString()

    End Function

End Class
