' Builds a per-warehouse, per-item movement report from the shared search conditions in m_Joken
' and the company code gstrKaiCd. GetData_Meisai runs four queries into the scratch DataSet:
' items, warehouses, balances carried in from before the period, and the period's inspection ('E')
' and maintenance-completion ('F') rows joined by UNION ALL. It then pairs every warehouse row
' with every item row. For each pair that passes the exclusion flags, it builds one DataTable
' holding a carry-over row, the detail rows with a running balance, and a total row. The SQL
' builders read m_Joken when called, so the conditions must be set before GetData_Meisai runs.
Option Strict Off
Option Explicit On

Module InventoryReportData

    ''' <summary>
    ''' GetData_Meisai recreates this on each call and fills it with the tables "Hin", "Souko",
    ''' "Zan" and "Seibi"; the report loop reads all four.
    ''' </summary>
    Private m_dsTmp As New DataSet
    Public m_JokenSql As New Text.StringBuilder

    ''' <summary>
    ''' Search conditions. The SQL builders treat an empty string field as "no filter" because each
    ''' one checks &lt;&gt; "" before adding a condition.
    ''' </summary>
    Structure Joken
        Dim KikanFr As String           '集計期間(開始)
        Dim KikanTo As String           '集計期間(終了)

        Dim SoukoCd As String           '倉庫コード
        Dim KensyuNoFr As String        '検収№(開始)
        Dim KensyuNoTo As String        '検収№(終了)

        Dim ItemCodeFrom As String         '品名(開始)
        Dim ItemCodeTo As String         '品名(終了)

        Dim ItemClassCode1 As String       '品番１
        Dim ItemClassCode2 As String       '品番２

        Dim ItemKindCode1 As String         '品区コード1
        Dim ItemKindCode2 As String         '品区コード2
        Dim ItemKindCode3 As String         '品区コード3
        Dim ItemKindCode4 As String         '品区コード4
        Dim ItemKindCode5 As String         '品区コード5

        Dim Jogai_Hassei0 As Boolean    '除外条件(発生0除く)
        Dim Jogai_All0 As Boolean       '除外条件(全区分0除く)

        Dim SoukoKbn_Jisya As Boolean   '倉庫区分(自社)
        Dim SoukoKbn_ZaikoNotNeed As Boolean  '倉庫区分(在庫管理不要)
        Dim SoukoKbn_Azuke As Boolean   '倉庫区分(預け)
        Dim SoukoKbn_Azukari As Boolean '倉庫区分(預かり)

        Dim ZaikoYou_All As Boolean     '在庫要否(全て)

        ''' <summary>
        ''' Resets every condition to its default. The warehouse code comes from the business-unit
        ''' lookup, which must run before its result is read on the next lines.
        ''' </summary>
        Public Sub Initialize()
            KikanFr = ""
            KikanTo = ""

            SoukoCd = ""
            ' The lookup fills FK02.gusrFK02_Jigyou, and SOUKO_CD is read from it straight
            ' afterwards, so these two steps must stay in this order.
            FK02.FK02_Search_Jigyou(gstrInpJigyou, False)
            SoukoCd = FK02.gusrFK02_Jigyou.SOUKO_CD

            KensyuNoFr = ""
            KensyuNoTo = ""

            ItemCodeFrom = ""
            ItemCodeTo = ""

            ItemClassCode1 = ""
            ItemClassCode2 = ""

            ItemKindCode1 = ""
            ItemKindCode2 = ""
            ItemKindCode3 = ""
            ItemKindCode4 = ""
            ItemKindCode5 = ""

            ' By default, pairs with no movement in the period and pairs whose quantities are all
            ' zero are both dropped from the report.
            Jogai_Hassei0 = True
            Jogai_All0 = True

            ' With only Jisya true, the class filter in the builders narrows the warehouses to
            ' that single class.
            SoukoKbn_Jisya = True
            SoukoKbn_ZaikoNotNeed = False
            SoukoKbn_Azuke = False
            SoukoKbn_Azukari = False

            ' False makes the builders add the ZAIKO_YOUHI = Need condition, so only items of that
            ' kind are read.
            ZaikoYou_All = False
        End Sub
    End Structure

#Region "読み込みデータ格納変数"

    ''' <summary>
    ''' Indexes into m_SeibiFldNm. Seibi1 is 0 and the members run 1 to 3, so ListEnd is 4 and
    ''' serves as the column count in loop bounds.
    ''' </summary>
    Enum enmSeibi
        Seibi1 = 0
        SyanaiSeibi1
        SyanaiSeibi2
        SyanaiSeibi3
        ListEnd
    End Enum

    ''' <summary>
    ''' Column names listed in enmSeibi order. The four entries match the four slots of wkSeibi(3)
    ''' in GetData_Meisai.
    ''' </summary>
    Public m_SeibiFldNm() As String = {
        "SEIBI_SUR",
        "SYANAI_SEIBI_1_SUR",
        "SYANAI_SEIBI_2_SUR",
        "SYANAI_SEIBI_3_SUR"
        }

#End Region

    ''' <summary>
    ''' SQL文字列リテラル用のエスケープ
    ''' </summary>
    Private Function SqlEsc(ByVal value As String) As String
        ' Nothing is returned unchanged. Each single quote is doubled so the value stays inside a
        ' quoted literal; the same doubling is used for the DataTable.Select filters below.
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

#Region "読込用SQL作成"

    ''' <summary>
    ''' 読込用SQL文作成(商品マスタ)
    ''' </summary>
    Private Function MakeSql_Read_HinM() As String
        ' The LEFT JOINs to the inspection body and header exist so the inspection-number range
        ' can filter items. DISTINCT collapses the duplicate item rows the joins produce when an
        ' item has several inspection lines.
        Dim sql As New Text.StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT DISTINCT ")
        sql.AppendLine(" M52.HIN_CD, ")
        sql.AppendLine(" M52.HIN_RM ")

        sql.AppendLine("FROM ")
        sql.AppendLine(" M52_HIN AS M52 ")
        sql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
        sql.AppendLine(" D54.HIN_CD = M52.HIN_CD AND ")
        sql.AppendLine(" D54.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
        sql.AppendLine(" D54.KENSYU_DATA_NO = D53.KENSYU_DATA_NO AND ")
        sql.AppendLine(" D53.KAISYA_CD = '" & gstrKaiCd & "' ")

        sql.AppendLine("WHERE ")

        ' Each optional condition ends in AND, and the unconditional KAISYA_CD test closes the
        ' chain, so WHERE is valid even with no options set. For example, with only ItemCodeFrom
        ' "A100": WHERE M52.HIN_CD >= 'A100' AND M52.KAISYA_CD = '…'.
        If m_Joken.KensyuNoFr <> "" Then
            ' ISNULL maps items with no inspection to 0. So KensyuNoFr "5" drops them, while
            ' KensyuNoTo "10" on its own keeps them, because 0 <= 10.
            sql.AppendLine(" ISNULL(D53.KENSYU_NO, 0) >= " & Val(m_Joken.KensyuNoFr) & " AND")
        End If
        If m_Joken.KensyuNoTo <> "" Then
            sql.AppendLine(" ISNULL(D53.KENSYU_NO, 0) <= " & Val(m_Joken.KensyuNoTo) & " AND")
        End If

        If m_Joken.ItemCodeFrom <> "" Then
            sql.AppendLine(" M52.HIN_CD >= '" & SqlEsc(m_Joken.ItemCodeFrom) & "' AND")
        End If
        If m_Joken.ItemCodeTo <> "" Then
            sql.AppendLine(" M52.HIN_CD <= '" & SqlEsc(m_Joken.ItemCodeTo) & "' AND")
        End If

        If m_Joken.ItemClassCode1 <> "" Then
            sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.ItemClassCode1) & "' AND")
        End If
        If m_Joken.ItemClassCode2 <> "" Then
            sql.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlEsc(m_Joken.ItemClassCode2) & "' AND")
        End If

        If m_Joken.ItemKindCode1 <> "" Then
            sql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.ItemKindCode1) & "' AND")
        End If
        If m_Joken.ItemKindCode2 <> "" Then
            sql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.ItemKindCode2) & "' AND")
        End If
        If m_Joken.ItemKindCode3 <> "" Then
            sql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.ItemKindCode3) & "' AND")
        End If
        If m_Joken.ItemKindCode4 <> "" Then
            sql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.ItemKindCode4) & "' AND")
        End If
        If m_Joken.ItemKindCode5 <> "" Then
            sql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.ItemKindCode5) & "' AND")
        End If

        If m_Joken.ZaikoYou_All = False Then
            sql.AppendLine(" M52.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
        End If

        sql.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "'")
        ' GetData_Meisai's inner loop walks these rows in order, so the per-pair tables for one
        ' warehouse come out in item-code order.
        sql.AppendLine("ORDER BY ")
        sql.AppendLine(" M52.HIN_CD ASC ")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' 読込用SQL文作成(倉庫マスタ)
    ''' </summary>
    Public Function MakeSql_Read_SoukoM() As String
        ' Same pattern as the item query: the join to the inspection header lets the
        ' inspection-number range filter warehouses, and DISTINCT removes the repeats.
        Dim sql As New Text.StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT DISTINCT ")
        sql.AppendLine(" M50.SOUKO_CD, ")
        sql.AppendLine(" M50.SOUKO_RM ")

        sql.AppendLine("FROM ")
        sql.AppendLine(" M50_SOUKO AS M50 ")
        sql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
        sql.AppendLine(" M50.SOUKO_CD = D53.SOUKO_CD AND ")
        sql.AppendLine(" D53.KAISYA_CD = '" & gstrKaiCd & "' ")

        sql.AppendLine("WHERE ")

        If m_Joken.KensyuNoFr <> "" Then
            sql.AppendLine(" ISNULL(D53.KENSYU_NO, 0) >= " & Val(m_Joken.KensyuNoFr) & " AND")
        End If
        If m_Joken.KensyuNoTo <> "" Then
            sql.AppendLine(" ISNULL(D53.KENSYU_NO, 0) <= " & Val(m_Joken.KensyuNoTo) & " AND")
        End If

        If m_Joken.SoukoCd <> "" Then
            sql.AppendLine(" M50.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
        End If

        ' The class filter is added unless all four flags are true. With Jisya and Azuke true it
        ' becomes "( M50.SOUKO_KBN = <Jisya> OR M50.SOUKO_KBN = <Azuke> ) AND". With all four
        ' false, sqlwk stays empty and no class condition is added.
        If m_Joken.SoukoKbn_Jisya = False OrElse m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
           m_Joken.SoukoKbn_Azuke = False OrElse m_Joken.SoukoKbn_Azukari = False Then

            Dim sqlwk As New System.Text.StringBuilder
            sqlwk.Length = 0

            If m_Joken.SoukoKbn_Jisya Then
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
            End If
            If m_Joken.SoukoKbn_ZaikoNotNeed Then
                ' An OR is inserted only when an earlier term exists, so the first selected class
                ' has no leading OR.
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
            End If
            If m_Joken.SoukoKbn_Azuke Then
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
            End If
            If m_Joken.SoukoKbn_Azukari Then
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
            End If

            If sqlwk.Length <> 0 Then
                ' The last term already ends with a line break, and the next condition starts with
                ' a space, so the AND joins correctly.
                sql.Append("(" & sqlwk.ToString & ") AND")
            End If
        End If

        sql.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "'")

        sql.AppendLine("ORDER BY ")
        sql.AppendLine(" M50.SOUKO_CD ")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' 読込用SQL文作成(商品在庫管理(R31))
    ''' </summary>
    Public Function MakeSql_Read_R31() As String
        ' Sums each warehouse/item's movements from the stock start date gunyZAIKO_KAISI_YMD up to
        ' the period start. GROUP BY yields at most one row per pair, which is why GetData_Meisai
        ' reads only drsZan(0). The 'E' and 'F' codes match the DEN_BNR_CD values the detail
        ' queries produce.
        Dim sql As New Text.StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine(" R31.SOUKO_CD, ")
        sql.AppendLine(" R31.HIN_CD, ")
        sql.AppendLine(" SUM(R31.MI_SEIBI_SUR) AS MI_SEIBI_SUR, ")
        sql.AppendLine(" SUM(R31.SEIBI_SUR) AS SEIBI_SUR, ")
        sql.AppendLine(" SUM(R31.SYANAI_SEIBI_1_SUR) AS SYANAI_SEIBI_1_SUR, ")
        sql.AppendLine(" SUM(R31.SYANAI_SEIBI_2_SUR) AS SYANAI_SEIBI_2_SUR, ")
        sql.AppendLine(" SUM(R31.SYANAI_SEIBI_3_SUR) AS SYANAI_SEIBI_3_SUR ")

        sql.AppendLine("FROM ")
        sql.AppendLine(" R31_SOUKO_HIN AS R31 ")

        sql.AppendLine("WHERE ")
        sql.AppendLine(" (R31.DEN_BNR_CD = '' OR ")
        sql.AppendLine("  R31.DEN_BNR_CD = 'E' OR ")
        sql.AppendLine("  R31.DEN_BNR_CD = 'F')  AND ")

        sql.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND")
        ' The strict < leaves a movement dated exactly KikanFr out of the carry-over. The detail
        ' queries use >= KikanFr, so that movement is counted there, once. Dates are compared as
        ' strings, so KikanFr must share the column's format.
        sql.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND")

        ' SoukoCd must not be Nothing here because Trim is called on it. A blank or
        ' whitespace-only code means all warehouses.
        If m_Joken.SoukoCd.Trim <> "" Then sql.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
        If m_Joken.ItemCodeFrom <> "" Then sql.AppendLine(" R31.HIN_CD >= '" & SqlEsc(m_Joken.ItemCodeFrom) & "' AND")
        If m_Joken.ItemCodeTo <> "" Then sql.AppendLine(" R31.HIN_CD <= '" & SqlEsc(m_Joken.ItemCodeTo) & "' AND")

        ' Item class, kind and ZAIKO_YOUHI are not filtered here. Rows for items outside "Hin" are
        ' simply never looked up.
        sql.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "'")

        sql.AppendLine("GROUP BY ")
        sql.AppendLine(" R31.SOUKO_CD, R31.HIN_CD ")

        Return sql.ToString
    End Function

#End Region

    ''' <summary>
    ''' 読込処理（使用量集計表）
    ''' </summary>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 until every step succeeds and becomes 0 at the end. On failure
        ' PO_ErrMsg holds the reason, and any tables already added to PO_ds remain there. PO_ds
        ' must already exist. Its table names must not clash with the warehouse_item names added
        ' here, because DataSet.Tables.Add rejects duplicate names.
        GetData_Meisai = -255

        Dim sql As New Text.StringBuilder

        Dim dt As DataTable

        Dim wkSoukoCd As String = ""
        Dim wkSoukoRm As String = ""
        Dim wkHinCd As String = ""
        Dim wkHinRm As String = ""
        Dim wkMisei As Decimal
        Dim wkZan As Decimal
        ' Four slots, one per m_SeibiFldNm column, holding the running maintenance totals for the
        ' current pair.
        Dim wkSeibi(3) As Decimal

        Try
            PO_ErrMsg = ""

            ' A new DataSet means the queries below do not fill tables left over from an earlier
            ' call.
            m_dsTmp = New DataSet

            ' The checks here treat a negative ExecuteAdapter result as failure. Exit Try then
            ' skips to the end with -255 still set.
            If gcnnMain.ExecuteAdapter(MakeSql_Read_HinM(), m_dsTmp, "Hin") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（商品マスタ）"
                Exit Try
            End If

            If gcnnMain.ExecuteAdapter(MakeSql_Read_SoukoM(), m_dsTmp, "Souko") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（倉庫マスタ）"
                Exit Try
            End If

            If gcnnMain.ExecuteAdapter(MakeSql_Read_R31(), m_dsTmp, "Zan") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（繰越未整備数）"
                Exit Try
            End If

            ' UNION ALL needs both SELECTs to list matching columns in the same order. The ORDER
            ' BY places each pair's rows by date; on the same date 'E' sorts before 'F', then data
            ' number follows. The running balance below is accumulated in the order Select returns
            ' these rows.
            sql.Length = 0
            sql.AppendLine(MakeSql_Read_KENSYU())
            sql.AppendLine("UNION ALL ")
            sql.Append(MakeSql_Read_SEIBI())
            sql.AppendLine("ORDER BY ")
            sql.AppendLine(" SOUKO_CD ASC, HIN_CD ASC, DEN_YMD ASC, DEN_BNR_CD ASC, DATA_NO ASC ")

            If gcnnMain.ExecuteAdapter(sql.ToString, m_dsTmp, "Seibi") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（検収データ、整備完了データ）"
                Exit Try
            End If

            'データ摘要
            For Souko As Integer = 0 To m_dsTmp.Tables("Souko").Rows.Count - 1

                wkSoukoCd = m_dsTmp.Tables("Souko").Rows(Souko)("SOUKO_CD")
                wkSoukoRm = m_dsTmp.Tables("Souko").Rows(Souko)("SOUKO_RM")

                'データ摘要の行数分 コピー
                For Hin As Integer = 0 To m_dsTmp.Tables("Hin").Rows.Count - 1

                    wkHinCd = m_dsTmp.Tables("Hin").Rows(Hin)("HIN_CD")
                    wkHinRm = m_dsTmp.Tables("Hin").Rows(Hin)("HIN_RM")

                    wkMisei = 0
                    For i As Integer = 0 To wkSeibi.Length - 1
                        wkSeibi(i) = 0
                    Next

                    ' GROUP BY means there is at most one carry-over row. When none exists, the
                    ' carried-in balance is 0.
                    Dim drsZan() = m_dsTmp.Tables("Zan").Select("SOUKO_CD = '" & SqlEsc(wkSoukoCd) & "' AND HIN_CD = '" & SqlEsc(wkHinCd) & "'")
                    wkZan = 0
                    If drsZan.Length <> 0 Then
                        wkZan = drsZan(0)("MI_SEIBI_SUR")
                    End If

                    ' Empty when the pair had no inspection or maintenance in the period.
                    Dim drs() = m_dsTmp.Tables("Seibi").Select("SOUKO_CD = '" & SqlEsc(wkSoukoCd) & "' AND HIN_CD = '" & SqlEsc(wkHinCd) & "'")
                    ' Skips pairs with no movement in the period, even when their carry-over is
                    ' non-zero.
                    If m_Joken.Jogai_Hassei0 = True AndAlso drs.Length = 0 Then
                        Continue For
                    End If

                    ' The pair is skipped when the carried-in MI_SEIBI_SUR is zero and every
                    ' detail row has zero SUR and zero in all four maintenance columns. Once ok
                    ' turns false it never turns back.
                    If m_Joken.Jogai_All0 Then
                        Dim ok As Boolean = True
                        If wkZan <> 0 Then
                            ok = False
                        End If
                        For d As Integer = 0 To drs.Length - 1
                            If CDec(drs(d)("SUR")) <> 0 Then
                                ok = False
                                Exit For
                            End If
                            For nameIdx As Integer = 0 To enmSeibi.ListEnd - 1
                                If CDec(drs(d)(m_SeibiFldNm(nameIdx))) <> 0 Then
                                    ok = False
                                    Exit For
                                End If
                            Next
                        Next

                        If ok = True Then Continue For
                    End If

                    ' Clone copies only the schema of "Seibi", so each pair starts with an empty
                    ' table that has the same columns.
                    dt = m_dsTmp.Tables("Seibi").Clone

                    Dim drNew As DataRow = Nothing
                    drNew = dt.NewRow()
                    ' Gives string columns "" and numeric columns 0, so the fields not set below
                    ' are not DBNull.
                    SetRowInit(dt, drNew)          '初期化

                    drNew("SOUKO_CD") = wkSoukoCd
                    drNew("SOUKO_RM") = wkSoukoRm
                    drNew("HIN_CD") = wkHinCd
                    drNew("HIN_RM") = wkHinRm
                    drNew("KIKAKU") = "【繰越】"

                    ' The running balance starts from the carry-over. The maintenance totals start
                    ' from the carry-over's summed columns when a carry-over row exists, and stay
                    ' 0 otherwise.
                    wkMisei = wkZan
                    drNew("MISEIBI_ZAN_SUR") = wkMisei
                    If drsZan.Length > 0 Then
                        For i As Integer = 0 To wkSeibi.Length - 1
                            wkSeibi(i) = drsZan(0)(m_SeibiFldNm(i))
                            drNew(m_SeibiFldNm(i)) = wkSeibi(i)
                        Next
                    End If
                    dt.Rows.Add(drNew)

                    ' Index 0 (SEIBI_SUR) is added for every row. SUR and the three SYANAI columns
                    ' are added only when SYOSAI_LINE_NO <= 1, because several joined
                    ' maintenance-detail rows repeat one inspection line's values. Example:
                    ' carry-over 5, one inspection line with SUR 10 and detail rows 1 and 2 with
                    ' SEIBI 4 and 3. The balance is 15 after both rows, and SEIBI totals 7.
                    For d As Integer = 0 To drs.Length - 1
                        If CDec(drs(d)("SYOSAI_LINE_NO")) <= 1 Then
                            wkMisei += CDec(drs(d)("SUR"))
                        End If
                        For nameIdx As Integer = 0 To enmSeibi.ListEnd - 1
                            If nameIdx = 0 Then
                                wkSeibi(nameIdx) += CDec(drs(d)(m_SeibiFldNm(nameIdx)))
                            Else
                                If CDec(drs(d)("SYOSAI_LINE_NO")) <= 1 Then
                                    wkSeibi(nameIdx) += CDec(drs(d)(m_SeibiFldNm(nameIdx)))
                                End If
                            End If
                        Next
                        ' The balance is written into the source row before ImportRow copies it.
                        ' Each imported row therefore shows the balance after its own movement;
                        ' the rows in m_dsTmp are changed too.
                        drs(d)("MISEIBI_ZAN_SUR") = wkMisei
                        dt.ImportRow(drs(d))
                    Next

                    Dim drNewT As DataRow = Nothing
                    drNewT = dt.NewRow()
                    SetRowInit(dt, drNewT)          '初期化

                    ' The carry-over row keeps the 0 set by SetRowInit, so -1 sets the total row
                    ' apart from it.
                    drNewT("DEN_NO") = -1
                    drNewT("SOUKO_CD") = wkSoukoCd
                    drNewT("SOUKO_RM") = wkSoukoRm
                    drNewT("HIN_CD") = wkHinCd
                    drNewT("HIN_RM") = wkHinRm
                    drNewT("KIKAKU") = "＊ " & wkHinRm & " 計＊"

                    ' The total row shows the final balance and the maintenance sums, carry-over
                    ' included.
                    drNewT("MISEIBI_ZAN_SUR") = wkMisei
                    For i As Integer = 0 To enmSeibi.ListEnd - 1
                        drNewT(m_SeibiFldNm(i)) = wkSeibi(i)
                    Next

                    dt.Rows.Add(drNewT)

                    ' For example "W01_A100". The name is unique per pair within one call.
                    dt.TableName = wkSoukoCd & "_" & wkHinCd

                    PO_ds.Tables.Add(dt)
                Next
            Next

            GetData_Meisai = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message adds its declaring type and name to the
            ' exception text. The return value stays -255.
            Dim oSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        oSt.GetMethod.ReflectedType.ToString & vbCrLf & _
                        oSt.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' データテーブル初期値設定（全て ""をセット）
    ''' </summary>
    Private Sub SetRowInit(ByRef PI_dt As DataTable, ByRef PO_dr As DataRow)
        ' Chooses the value from the column's DataType.Name. Columns of any type other than
        ' String, Decimal or Int32 keep their default.
        Dim iRowCnt As Integer

        For iRowCnt = 0 To PI_dt.Columns.Count - 1
            Select Case PI_dt.Columns(iRowCnt).DataType.Name
                Case "String"
                    PO_dr(iRowCnt) = ""
                Case "Decimal", "Int32"
                    PO_dr(iRowCnt) = 0
            End Select

        Next

    End Sub

#Region "Sql Common"

    ''' <summary>
    ''' 検収データ
    ''' </summary>
    Public Function MakeSql_Read_KENSYU() As String
        ' Inspection rows for the period. SUR is the body quantity minus MESSON_SUR, ZENSON_SUR
        ' and SEIBI_SUMI_SUR, with NULL counted as 0. This column list must stay aligned with
        ' MakeSql_Read_SEIBI for the UNION ALL.
        Dim sql As New Text.StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT ")

        sql.AppendLine("'E' AS DEN_BNR_CD, ")

        sql.AppendLine(" D53.KENSYU_DATA_NO AS DATA_NO, ")         'ソート用　　枝番
        sql.AppendLine(" D53.KENSYU_NO AS KENSYU_NO, ")
        sql.AppendLine(" D53.KENSYU_NO AS DEN_NO, ")
        sql.AppendLine(" D53.SOUKO_CD, ")
        sql.AppendLine(" D53.KENSYU_YMD AS DEN_YMD, ")
        sql.AppendLine(" D53.TAN_CD, ")

        sql.AppendLine(" IsNull(D54.HIN_CD, '') AS HIN_CD, ")
        sql.AppendLine(" IsNull(D54.KIKAKU, '') AS KIKAKU, ")
        sql.AppendLine(" (IsNull(D54.SUR, 0) - IsNull(D54.MESSON_SUR, 0) - IsNull(D54.ZENSON_SUR, 0) - IsNull(D54.SEIBI_SUMI_SUR, 0)) AS SUR, ")
        sql.AppendLine(" 0 AS MISEIBI_ZAN_SUR, ")
        sql.AppendLine(" IsNull(D54.BIKOU, '') AS BIKOU, ")

        sql.AppendLine(" IsNull(D54_Seibi.SUR, 0) AS SEIBI_SUR, ")
        sql.AppendLine(" IsNull(D54_Seibi.HIN_NM, '') AS SEIBI_NM, ")
        ' Rows without a maintenance detail get 0 here. GetData_Meisai counts SUR and the SYANAI
        ' columns for rows whose value is <= 1.
        sql.AppendLine(" IsNull(D54_Seibi.KENSYU_LINE_NO, 0) AS SYOSAI_LINE_NO, ")
        sql.AppendLine(" IsNull(D54.SYANAI_SEIBI_1_SUR, 0) AS SYANAI_SEIBI_1_SUR, ")
        sql.AppendLine(" IsNull(D54.SYANAI_SEIBI_2_SUR, 0) AS SYANAI_SEIBI_2_SUR, ")
        sql.AppendLine(" IsNull(D54.SYANAI_SEIBI_3_SUR, 0) AS SYANAI_SEIBI_3_SUR, ")

        sql.AppendLine(" IsNull(M52.HIN_RM, '') AS HIN_RM, ")

        sql.AppendLine(" IsNull(M29.TAN_RM, '') AS TAN_RM, ")

        sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM ")

        sql.AppendLine("FROM ")
        sql.AppendLine(" D53_KENSYU_HD AS D53 ")
        ' The LEFT JOIN keeps headers that have no body lines. Their HIN_CD becomes '', so they
        ' match no real item code in GetData_Meisai's Select.
        sql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")  '表示明細０あり
        sql.AppendLine("  D54.KENSYU_DATA_NO = D53.KENSYU_DATA_NO AND ")
        sql.AppendLine("  D54.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN D54_KENSYU_BD_SEIBI AS D54_Seibi ON ")  '整備あり
        sql.AppendLine("  D54_Seibi.KENSYU_DATA_NO = D54.KENSYU_DATA_NO AND ")
        sql.AppendLine("  D54_Seibi.KENSYU_MEI_SEQ = D54.KENSYU_MEI_SEQ AND ")
        sql.AppendLine("  D54_Seibi.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        sql.AppendLine("  M52.HIN_CD = D54.HIN_CD AND ")
        sql.AppendLine("  M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        sql.AppendLine("  M29.TAN_CD = D53.TAN_CD AND ")
        sql.AppendLine("  M29.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
        sql.AppendLine("  M50.SOUKO_CD = D53.SOUKO_CD AND ")
        sql.AppendLine("  M50.KAISYA_CD = '" & gstrKaiCd & "' ")

        sql.AppendLine("WHERE ")
        ' The period includes both ends, and headers with a blank inspection date are excluded.
        sql.AppendLine(" D53.KENSYU_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
        sql.AppendLine(" D53.KENSYU_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
        sql.AppendLine(" D53.KENSYU_YMD <> '' AND ")

        If m_Joken.SoukoCd.Trim <> "" Then sql.AppendLine(" D53.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")

        If m_Joken.KensyuNoFr <> "" Then sql.AppendLine(" D53.KENSYU_NO >= '" & SqlEsc(m_Joken.KensyuNoFr) & "' AND")
        If m_Joken.KensyuNoTo <> "" Then sql.AppendLine(" D53.KENSYU_NO <= '" & SqlEsc(m_Joken.KensyuNoTo) & "' AND")


        If m_Joken.ItemCodeFrom <> "" Then sql.AppendLine(" D54.HIN_CD >= '" & SqlEsc(m_Joken.ItemCodeFrom) & "' AND")
        If m_Joken.ItemCodeTo <> "" Then sql.AppendLine(" D54.HIN_CD <= '" & SqlEsc(m_Joken.ItemCodeTo) & "' AND")


        ' The same class filter as the warehouse query, applied through the warehouse joined on
        ' the header's SOUKO_CD.
        If m_Joken.SoukoKbn_Jisya = False OrElse m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
           m_Joken.SoukoKbn_Azuke = False OrElse m_Joken.SoukoKbn_Azukari = False Then

            Dim sqlwk As New System.Text.StringBuilder
            sqlwk.Length = 0

            If m_Joken.SoukoKbn_Jisya Then
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
            End If
            If m_Joken.SoukoKbn_ZaikoNotNeed Then
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
            End If
            If m_Joken.SoukoKbn_Azuke Then
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
            End If
            If m_Joken.SoukoKbn_Azukari Then
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
            End If

            If sqlwk.Length <> 0 Then
                sql.Append("(" & sqlwk.ToString & ") AND")
            End If
        End If


        ' These tests fail for rows whose item is not in M52, because the comparison with NULL is
        ' not true.
        If m_Joken.ItemClassCode1 <> "" Then sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.ItemClassCode1) & "' AND")
        If m_Joken.ItemClassCode2 <> "" Then sql.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlEsc(m_Joken.ItemClassCode2) & "' AND")

        If m_Joken.ItemKindCode1 <> "" Then sql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.ItemKindCode1) & "' AND")
        If m_Joken.ItemKindCode2 <> "" Then sql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.ItemKindCode2) & "' AND")
        If m_Joken.ItemKindCode3 <> "" Then sql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.ItemKindCode3) & "' AND")
        If m_Joken.ItemKindCode4 <> "" Then sql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.ItemKindCode4) & "' AND")
        If m_Joken.ItemKindCode5 <> "" Then sql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.ItemKindCode5) & "' AND")

        If m_Joken.ZaikoYou_All = False Then
            sql.AppendLine(" M52.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
        End If

        sql.AppendLine(" D53.KAISYA_CD = '" & gstrKaiCd & "'")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' 整備完了
    ''' </summary>
    Public Function MakeSql_Read_SEIBI() As String
        ' Maintenance-completion rows for the period. Every quantity is negated, so it lowers the
        ' running balance: SUR 4 becomes -4, taking 15 to 11. SYOSAI_LINE_NO is 0, so
        ' GetData_Meisai counts every one of these rows.
        Dim sql As New Text.StringBuilder

        sql.Length = 0
        sql.AppendLine("SELECT ")

        sql.AppendLine("'F' AS DEN_BNR_CD, ")

        sql.AppendLine(" D55.SEIBI_DATA_NO AS DATA_NO, ")         'ソート用　　枝番
        sql.AppendLine(" ISNULL(D53.KENSYU_NO, '') AS KENSYU_NO, ")
        sql.AppendLine(" D55.SEIBI_NO AS DEN_NO, ")
        ' The warehouse comes from the linked inspection header. With no such link it is '', which
        ' matches no warehouse code in the per-pair Select.
        sql.AppendLine(" ISNULL(D53.SOUKO_CD, '') AS SOUKO_CD, ")
        sql.AppendLine(" D55.SEIBI_YMD AS DEN_YMD, ")
        sql.AppendLine(" D55.TAN_CD, ")

        sql.AppendLine(" IsNull(D56.HIN_CD, '') AS HIN_CD, ")
        sql.AppendLine(" IsNull(D56.KIKAKU, '') AS KIKAKU, ")
        sql.AppendLine(" (-1 * IsNull(D56.SUR, 0)) AS SUR, ")
        sql.AppendLine(" 0 AS MISEIBI_ZAN_SUR, ")
        sql.AppendLine(" IsNull(D56.BIKOU, '') AS BIKOU, ")

        sql.AppendLine(" (-1 * IsNull(D56.SEIBI_SUR, 0)) AS SEIBI_SUR, ")
        sql.AppendLine(" '' AS SEIBI_NM, ")
        sql.AppendLine(" 0 AS SYOSAI_LINE_NO, ")
        sql.AppendLine(" (-1 * IsNull(D56.SYANAI_SEIBI_1_SUR, 0)) AS SYANAI_SEIBI_1_SUR, ")
        sql.AppendLine(" (-1 * IsNull(D56.SYANAI_SEIBI_2_SUR, 0)) AS SYANAI_SEIBI_2_SUR, ")
        sql.AppendLine(" (-1 * IsNull(D56.SYANAI_SEIBI_3_SUR, 0)) AS SYANAI_SEIBI_3_SUR, ")

        sql.AppendLine(" IsNull(M52.HIN_RM, '') AS HIN_RM, ")

        sql.AppendLine(" IsNull(M29.TAN_RM, '') AS TAN_RM, ")

        sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM ")

        sql.AppendLine("FROM ")
        sql.AppendLine(" D55_SEIBI_HD AS D55 ")
        sql.AppendLine(" LEFT JOIN D56_SEIBI_BD AS D56 ON ")
        sql.AppendLine("  D56.SEIBI_DATA_NO = D55.SEIBI_DATA_NO AND ")
        sql.AppendLine("  D56.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
        sql.AppendLine("  D53.KENSYU_DATA_NO = D55.KENSYU_DATA_NO AND ")
        sql.AppendLine("  D53.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        sql.AppendLine("  M52.HIN_CD = D56.HIN_CD AND ")
        sql.AppendLine("  M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        sql.AppendLine("  M29.TAN_CD = D55.TAN_CD AND ")
        sql.AppendLine("  M29.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
        sql.AppendLine("  M50.SOUKO_CD = D53.SOUKO_CD AND ")
        sql.AppendLine("  M50.KAISYA_CD = '" & gstrKaiCd & "' ")

        sql.AppendLine("WHERE ")
        ' The period includes both ends. Unlike the inspection query, there is no blank-date test
        ' here.
        sql.AppendLine(" D55.SEIBI_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
        sql.AppendLine(" D55.SEIBI_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")

        ' Filters on the inspection header's warehouse, because that header is this query's only
        ' source of a warehouse code.
        If m_Joken.SoukoCd.Trim <> "" Then sql.AppendLine(" D53.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")

        If m_Joken.KensyuNoFr <> "" Then sql.AppendLine(" D53.KENSYU_NO >= '" & SqlEsc(m_Joken.KensyuNoFr) & "' AND")
        If m_Joken.KensyuNoTo <> "" Then sql.AppendLine(" D53.KENSYU_NO <= '" & SqlEsc(m_Joken.KensyuNoTo) & "' AND")

        If m_Joken.ItemCodeFrom <> "" Then sql.AppendLine(" D56.HIN_CD >= '" & SqlEsc(m_Joken.ItemCodeFrom) & "' AND")
        If m_Joken.ItemCodeTo <> "" Then sql.AppendLine(" D56.HIN_CD <= '" & SqlEsc(m_Joken.ItemCodeTo) & "' AND")

        If m_Joken.SoukoKbn_Jisya = False OrElse m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
           m_Joken.SoukoKbn_Azuke = False OrElse m_Joken.SoukoKbn_Azukari = False Then

            Dim sqlwk As New System.Text.StringBuilder
            sqlwk.Length = 0

            If m_Joken.SoukoKbn_Jisya Then
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
            End If
            If m_Joken.SoukoKbn_ZaikoNotNeed Then
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
            End If
            If m_Joken.SoukoKbn_Azuke Then
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
            End If
            If m_Joken.SoukoKbn_Azukari Then
                If sqlwk.Length <> 0 Then sqlwk.Append(" OR ")
                sqlwk.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
            End If

            If sqlwk.Length <> 0 Then
                sql.Append("(" & sqlwk.ToString & ") AND")
            End If
        End If

        If m_Joken.ItemClassCode1 <> "" Then sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.ItemClassCode1) & "' AND")
        If m_Joken.ItemClassCode2 <> "" Then sql.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlEsc(m_Joken.ItemClassCode2) & "' AND")

        If m_Joken.ItemKindCode1 <> "" Then sql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.ItemKindCode1) & "' AND")
        If m_Joken.ItemKindCode2 <> "" Then sql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.ItemKindCode2) & "' AND")
        If m_Joken.ItemKindCode3 <> "" Then sql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.ItemKindCode3) & "' AND")
        If m_Joken.ItemKindCode4 <> "" Then sql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.ItemKindCode4) & "' AND")
        If m_Joken.ItemKindCode5 <> "" Then sql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.ItemKindCode5) & "' AND")

        If m_Joken.ZaikoYou_All = False Then
            sql.AppendLine(" M52.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
        End If

        ' Closes the AND chain, so the WHERE stays valid whichever optional conditions were added.
        sql.AppendLine(" D55.KAISYA_CD = '" & gstrKaiCd & "'")

        Return sql.ToString
    End Function

#End Region

End Module
