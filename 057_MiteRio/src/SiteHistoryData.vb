''' <summary>
''' Builds a per-site movement history of products for one customer over a date range. GetData reads
''' the conditions in m_Joken and runs MakeSqlGanba to list the sites. For each site it runs
''' MakeSqlHinYmdSurData and pivots the rows into a product table in ResultDataSet, with one row per
''' product and a column pair per date, plus a matching date list in m_ds_Kikan. Both tables are
''' named by site code, and column pair i lines up with date row i. Progress and cancellation go
''' through m_frmSyori, which GetData uses directly, so it must be assigned first.
''' </summary>
Module SiteHistoryData


    ''' <summary>
    ''' Search conditions read by both SQL builders; KikanFr and KikanTo are compared as strings
    ''' against stored dates, inclusive at both ends, and an empty GenbaCd means every site of the
    ''' customer.
    ''' </summary>
    Structure Joken
        ''' <summary>
        ''' 期間開始
        ''' </summary>
        Dim KikanFr As String

        ''' <summary>
        ''' 期間終了
        ''' </summary>
        Dim KikanTo As String

        ''' <summary>
        ''' 得意先コード
        ''' </summary>
        Dim TokskCd As String

        ''' <summary>
        ''' 得意先名称
        ''' </summary>
        Dim TokskRm As String

        ''' <summary>
        ''' 現場コード
        ''' </summary>
        Dim GenbaCd As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Initialize()
            ' Resets every condition to an empty string; an empty GenbaCd selects the all-sites
            ' branch in MakeSqlGanba.
            Me.KikanFr = ""
            Me.KikanTo = ""
            Me.TokskCd = ""
            Me.TokskRm = ""
            Me.GenbaCd = ""
        End Sub

    End Structure

    ''' <summary>
    ''' Shared results, replaced on each GetData call: m_dsTmp holds the raw query tables and is
    ''' disposed at the end, ResultDataSet gets one product table per site, and m_ds_Kikan gets one
    ''' date list per site.
    ''' </summary>
    Public m_dsTmp As New DataSet
    Public ResultDataSet As New DataSet
    Public m_ds_Kikan As New DataSet

    Public Const C_GENBA As String = "Genba"
    Public Const HinTableName As String = "Hin"
    Public Const C_KURIKOSI As String = "Kurikosi"
    Public Const SyukkaTableName As String = "Syukka"
    Public Const C_HENK As String = "Henk"


    ''' <summary>
    ''' Returns 0 once every site is processed, and -255 on a read failure, a cancel or an
    ''' exception, with PO_ErrMsg holding the message in each of those cases.
    ''' </summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        Dim cErr As Com01Def.Com01Err
        Dim returnVal As Integer = -255
        Dim dtAdd As New DataTable
        Dim dtKikanDetail As New DataTable
        Dim dtGenba As New DataTable
        Dim dtHin As New DataTable


        Try
            PO_ErrMsg = ""

            ' New data sets on each call, so tables named by site code from an earlier run cannot
            ' clash with the new ones when added.
            m_dsTmp = New DataSet
            ResultDataSet = New DataSet
            m_ds_Kikan = New DataSet

            '現場数取得
            cErr = gcnnMain.ExecuteAdapter(MakeSqlGanba(), m_dsTmp, C_GENBA)
            If cErr <> Com01Def.Com01Err.Nml Then
                PO_ErrMsg = "読み込みに失敗しました（現場）"
                GoTo PR_EXIT
            End If

            dtGenba = m_dsTmp.Tables(C_GENBA)
            ' The site count goes to the processing form before the loop; CountUp runs once per
            ' site below, including sites skipped on an Inv result.
            m_frmSyori.SetBarValue(dtGenba.Rows.Count, 0, 0)

            '商品別に対象データをセット
            For intGenba As Integer = 0 To dtGenba.Rows.Count - 1
                dtHin.Clear()

                '商品別入出庫数セット
                cErr = gcnnMain.ExecuteAdapter(MakeSqlHinYmdSurData(CStr(dtGenba.Rows(intGenba)("GENBA_CD"))), m_dsTmp, "Hin_" & CStr(dtGenba.Rows(intGenba)("GENBA_CD")))
                ' A result below Nml stops the whole run. A result equal to Inv skips the pivot,
                ' so no tables are added for this site; any other result goes on to build them.
                If cErr < Com01Def.Com01Err.Nml Then
                    PO_ErrMsg = "読み込みに失敗しました（商品別日付別入出庫数量）"
                    GoTo PR_EXIT
                ElseIf cErr <> Com01Def.Com01Err.Inv Then
                    dtHin = m_dsTmp.Tables("Hin_" & CStr(dtGenba.Rows(intGenba)("GENBA_CD")))
                    ' Makes the Select filters below compare text case-sensitively, so products
                    ' whose codes or names differ only in letter case stay separate.
                    dtHin.CaseSensitive = True

                    '商品別使用数量計算
                    '商品リストVIEW
                    Dim DV_SHIN As New DataView(dtHin)
                    Dim strColumns() As String = {"HIN_CD", "KIKAKU", "HIN_NM1"}
                    ' Distinct product keys (code, KIKAKU, name), one per row of the product
                    ' table.
                    Dim dtHin2 As DataTable = DV_SHIN.ToTable(True, strColumns)

                    '日付リストVIEW
                    Dim strColumns2() As String = {"YMD"}
                    Dim DV_Ymd2 As DataTable = DV_SHIN.ToTable(True, strColumns2)
                    Dim RowYmd() As DataRow
                    ' Every distinct date except the carryover marker that MakeSqlHinYmdSurData
                    ' emits as YMD '繰越'; the literal must match the SQL exactly, and these dates
                    ' become the column pairs and the period rows.
                    RowYmd = DV_Ymd2.Select("YMD <> '繰越'", "")

                    ' Row i of this period table holds the date shown by column pair i of the
                    ' product table; the table is added even when the period has no dates.
                    dtKikanDetail = New DataTable
                    dtKikanDetail.TableName = CStr(dtGenba.Rows(intGenba)("GENBA_CD"))
                    dtKikanDetail.Columns.Add("GenbaCd", GetType(String))
                    dtKikanDetail.Columns.Add("GenbaNm", GetType(String))
                    dtKikanDetail.Columns.Add("Ymd", GetType(String))

                    '期間明細データをセット
                    If RowYmd.Length > 0 Then
                        For intYmd As Integer = 0 To RowYmd.Length - 1
                            Dim drKikanDetailAdd As DataRow = dtKikanDetail.NewRow
                            drKikanDetailAdd("GenbaCd") = CStr(dtGenba.Rows(intGenba)("GENBA_CD"))
                            drKikanDetailAdd("GenbaNm") = CStr(dtGenba.Rows(intGenba)("RM"))
                            drKikanDetailAdd("Ymd") = CStr(RowYmd(intYmd)("YMD"))
                            dtKikanDetail.Rows.Add(drKikanDetailAdd)

                        Next intYmd
                    End If

                    m_ds_Kikan.Tables.Add(dtKikanDetail)

                    '商品別列追加
                    For intHin As Integer = 0 To dtHin2.Rows.Count - 1
                        Dim dr As DataRow
                        Dim Row() As DataRow
                        Dim decRemain As Decimal = 0

                        '商品データテーブル作成
                        If intHin = 0 Then
                            dtAdd = New DataTable
                            dtAdd.TableName = CStr(dtGenba.Rows(intGenba)("GENBA_CD"))
                            dtAdd.Columns.Add("GenbaCd", GetType(String))
                            dtAdd.Columns.Add("GenbaNm", GetType(String))
                            dtAdd.Columns.Add("HinCd", GetType(String))
                            dtAdd.Columns.Add("HinNm", GetType(String))
                            dtAdd.Columns.Add("KanriNo", GetType(String))
                            dtAdd.Columns.Add("Kurikoshi", GetType(Decimal))

                            '期間内データセット
                            If RowYmd.Length > 0 Then
                                For intKikan As Integer = 0 To RowYmd.Length - 1
                                    '上段
                                    dtAdd.Columns.Add("ymd_Upper_" & intKikan, GetType(String))
                                    '下段
                                    dtAdd.Columns.Add("ymd_Lower_" & intKikan, GetType(String))
                                Next intKikan
                            End If

                            dtAdd.Columns.Add("ZanSur", GetType(Decimal))
                        End If

                        dr = dtAdd.NewRow
                        dr("GenbaCd") = CStr(dtGenba.Rows(intGenba)("GENBA_CD"))
                        dr("GenbaNm") = CStr(dtGenba.Rows(intGenba)("RM"))
                        dr("HinCd") = CStr(dtHin2.Rows(intHin)("HIN_CD"))
                        dr("HinNm") = CStr(dtHin2.Rows(intHin)("HIN_NM1"))
                        dr("KanriNo") = CStr(dtHin2.Rows(intHin)("KIKAKU"))

                        ' Carryover is the SUR of this product's '繰越' row, or 0 when none matches;
                        ' EscapeSql keeps a quote in a code or name from breaking the filter.
                        Row = dtHin.Select("HIN_CD = '" & EscapeSql(CStr(dtHin2.Rows(intHin)("HIN_CD"))) & "' AND HIN_NM1 = '" & EscapeSql(CStr(dtHin2.Rows(intHin)("HIN_NM1"))) & "' AND KIKAKU = '" & EscapeSql(CStr(dtHin2.Rows(intHin)("KIKAKU"))) & "' AND YMD = '繰越'", "")
                        If Row.Length > 0 Then
                            dr("Kurikoshi") = Row(0)("SUR")
                        Else
                            dr("Kurikoshi") = 0D
                        End If

                        ' decRemain is the running balance, started from the carryover and moved
                        ' by each date's net quantity.
                        decRemain = CDec(dr("Kurikoshi"))

                        '期間内データセット
                        If RowYmd.Length > 0 Then
                            For intKikan As Integer = 0 To RowYmd.Length - 1
                                Dim Row2() As DataRow = Nothing

                                Row2 = dtHin.Select("HIN_CD = '" & EscapeSql(CStr(dtHin2.Rows(intHin)("HIN_CD"))) & "' AND HIN_NM1 = '" & EscapeSql(CStr(dtHin2.Rows(intHin)("HIN_NM1"))) & "' AND KIKAKU = '" & EscapeSql(CStr(dtHin2.Rows(intHin)("KIKAKU"))) & "' AND YMD = '" & EscapeSql(CStr(RowYmd(intKikan)("YMD"))) & "'", "")

                                '上段
                                If Row2.Length > 0 Then
                                    ' Upper cell: that date's net quantity, stored as text; a date
                                    ' with no movement for the product is left blank and does not
                                    ' change the balance.
                                    dr("ymd_Upper_" & intKikan) = Row2(0)("SUR")
                                    decRemain += CDec(dr("ymd_Upper_" & intKikan))
                                Else
                                    dr("ymd_Upper_" & intKikan) = ""
                                End If

                                '下段
                                If decRemain = 0 Then
                                    dr("ymd_Lower_" & intKikan) = ""
                                Else
                                    dr("ymd_Lower_" & intKikan) = decRemain
                                End If

                            Next intKikan
                        End If

                        ' Final balance, or just the carryover when the period has no dates.
                        dr("ZanSur") = decRemain

                        dtAdd.Rows.Add(dr)

                    Next intHin

                    '空行のデータ削除

                    For intAdd As Integer = dtAdd.Rows.Count - 1 To 0 Step -1
                        ' Removes rows with zero carryover, zero final balance and no movement on
                        ' any date. Walking backwards keeps the remaining indexes valid, because
                        ' Delete on a newly added row takes it out of Rows at once.
                        If CDec(dtAdd.Rows(intAdd)("Kurikoshi")) = 0 _
                            AndAlso CDec(dtAdd.Rows(intAdd)("ZanSur")) = 0 Then


                            If RowYmd.Length > 0 Then

                                For intKikan As Integer = 0 To RowYmd.Length - 1
                                    If CStr(dtAdd.Rows(intAdd)("ymd_Upper_" & intKikan)) <> "" Then
                                        ' Any non-blank upper cell keeps the row: the jump lands
                                        ' on the label before Next and skips the Delete. A product
                                        ' shipped and fully returned in the period still shows.
                                        GoTo next_kikan
                                    End If
                                Next

                            End If

                            dtAdd.Rows(intAdd).Delete()
                        End If
next_kikan:
                    Next


                    ' Named by site code, like the period table of the same name in m_ds_Kikan.
                    ResultDataSet.Tables.Add(dtAdd)

                End If

                m_frmSyori.CountUp(0)


                'キャンセル押下時処理
                Application.DoEvents()
                ' DoEvents lets the processing form handle its cancel button; a cancel leaves
                ' returnVal at -255 and jumps out, which still runs Finally.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PR_EXIT
                End If


            Next

            returnVal = 0

        Catch ex As Exception
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetMethod().ReflectedType.ToString() & vbCrLf & stack.GetMethod().Name
        Finally
            ' The raw tables are no longer needed once pivoted; the result data sets hold their
            ' own tables and are kept.
            If m_dsTmp IsNot Nothing Then
                Try
                    m_dsTmp.Dispose()
                    m_dsTmp = Nothing
                Catch ex As Exception

                End Try
            End If
        End Try

PR_EXIT:
        GetData = returnVal

    End Function

    ''' <summary>
    ''' 文字列中の引用符をエスケープ
    ''' </summary>
    Private Function EscapeSql(ByVal PI_Value As String) As String
        ' Doubles single quotes, the escape used by both SQL string literals and DataTable.Select
        ' filters, so a'b becomes a''b.
        Return Replace(PI_Value, "'", "''")
    End Function

    ''' <summary>
    ''' 現場SQL
    ''' </summary>
    Private Function MakeSqlGanba() As String
        ' Lists the sites for the customer in m_Joken and the company in gstrKaiCd, ordered by
        ' customer and site code; GetData reads GENBA_CD and RM from each row.
        Dim sbSql As New Text.StringBuilder


        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" * ")
        sbSql.AppendLine("FROM ( ")

        '現場指定なしの場合
        If m_Joken.GenbaCd = "" Then
            ' With no site chosen, a pseudo-site with an empty GENBA_CD and the name 現場指定なし is
            ' taken from the customer master. GetData then also queries movements stored under an
            ' empty site code. The row appears only if the customer row exists.
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" M32.TOKSK_CD, ")
            sbSql.AppendLine(" '' AS GENBA_CD, ")
            sbSql.AppendLine(" '現場指定なし' AS RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("M32_TOKSK AS M32 ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine("  M32.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd) & "' AND ")
            sbSql.AppendLine(" M32.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
            sbSql.AppendLine("UNION ALL ")

        End If

        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" M33.TOKSK_CD, ")
        sbSql.AppendLine(" M33.GENBA_CD, ")
        sbSql.AppendLine(" M33.GENBA_RM AS RM ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine("M33_GENBA AS M33 ")
        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine("  M33.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd) & "' AND ")
        '現場指定あり場合
        If m_Joken.GenbaCd <> "" Then
            sbSql.AppendLine("  M33.GENBA_CD = '" & EscapeSql(m_Joken.GenbaCd) & "' AND ")
        End If
        sbSql.AppendLine(" M33.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")

        sbSql.AppendLine(") AS A ")
        sbSql.AppendLine("ORDER BY A.TOKSK_CD,A.GENBA_CD ")


        Return sbSql.ToString

    End Function

    ''' <summary>
    ''' 日付別入出庫数取得
    ''' </summary>
    Private Function MakeSqlHinYmdSurData(ByVal PI_GenbaCd As String) As String
        ' Builds the per-product, per-date query for one site. Three UNION ALL branches each start
        ' from HN: in-period shipments by HAIT_YMD as positive quantities, in-period returns by
        ' HENK_YMD negated, and the carryover before KikanFr under YMD '繰越'. The outer query sums
        ' them by product and date.
        Dim sbSql As New Text.StringBuilder


        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" B.* ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" ( ")
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" AA.HIN_CD, ")
        sbSql.AppendLine(" AA.HIN_NM1, ")
        sbSql.AppendLine(" AA.KIKAKU, ")
        sbSql.AppendLine(" AA.YMD, ")
        sbSql.AppendLine(" SUM(AA.SUR) AS SUR ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" ( ")

        ''出庫伝票
        sbSql.AppendLine(" SELECT ")
        '商品
        sbSql.AppendLine("  HN.HIN_CD, HN.HIN_NM1, HN.KIKAKU, ISNULL(SYK.HAIT_YMD,'') AS YMD, ISNULL(SYK.SYUKKA_SUR,0) AS SUR")

        sbSql.AppendLine(" FROM ")

        sbSql.AppendLine(" --現場貸出商品 ")
        sbSql.AppendLine(" (")
        ' HN holds the distinct products ever shipped to this customer and site whose kind class
        ' is at least the Rental value. Products whose movements all fall outside the period still
        ' appear and get a carryover row.
        sbSql.AppendLine("  SELECT DISTINCT")
        sbSql.AppendLine("   HIN_CD, HIN_NM1, KIKAKU ")
        sbSql.AppendLine("  FROM")
        sbSql.AppendLine("   D08_SYUKKA AS D08 ")
        sbSql.AppendLine("  INNER JOIN M62_HIN_SYU AS HNS ON ")
        sbSql.AppendLine("   HNS.HIN_SYU_CD = D08.HIN_SYU_CD AND HNS.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("  WHERE")
        sbSql.AppendLine("   D08.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd) & "' AND ")
        sbSql.AppendLine("   HNS.HIN_SYU_BNR >= '" & CInt(FKDef.genmHinSyuBnr.Rental) & "' AND ")
        sbSql.AppendLine("   D08.GENBA_CD= '" & EscapeSql(PI_GenbaCd) & "' AND ")
        sbSql.AppendLine("   D08.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ) AS HN ")

        sbSql.AppendLine(" --今回発生出荷データ ")
        sbSql.AppendLine(" LEFT JOIN ( ")
        sbSql.AppendLine("  SELECT ")
        ' Shipments inside KikanFr..KikanTo, summed per product and date; a product with none gets
        ' YMD '' and SUR 0 through the LEFT JOIN.
        sbSql.AppendLine("   D08.HIN_CD, D08.HIN_NM1, D08.KIKAKU, D08.HAIT_YMD, SUM(D08.SYUKKA_SUR) AS SYUKKA_SUR")
        sbSql.AppendLine("  FROM ")
        sbSql.AppendLine("   D08_SYUKKA AS D08 ")
        sbSql.AppendLine("  INNER JOIN M62_HIN_SYU AS HNS ON ")
        sbSql.AppendLine("   HNS.HIN_SYU_CD = D08.HIN_SYU_CD AND HNS.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("  WHERE ")
        sbSql.AppendLine("   D08.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd) & "' AND ")
        sbSql.AppendLine("   D08.GENBA_CD= '" & EscapeSql(PI_GenbaCd) & "' AND ")
        sbSql.AppendLine("   HNS.HIN_SYU_BNR >= '" & CInt(FKDef.genmHinSyuBnr.Rental) & "' AND ")
        sbSql.AppendLine("  (D08.HAIT_YMD >= '" & EscapeSql(m_Joken.KikanFr) & "' AND D08.HAIT_YMD <= '" & EscapeSql(m_Joken.KikanTo) & "' )AND")
        sbSql.AppendLine("   D08.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("   GROUP BY D08.HAIT_YMD, D08.HIN_CD, D08.HIN_NM1, D08.KIKAKU) AS SYK ON  ")
        sbSql.AppendLine("  SYK.HIN_CD = HN.HIN_CD AND SYK.KIKAKU = HN.KIKAKU AND SYK.HIN_NM1 = HN.HIN_NM1 ")

        sbSql.AppendLine(" ")
        sbSql.AppendLine(" UNION ALL")
        sbSql.AppendLine(" ")

        ''返却伝票
        sbSql.AppendLine(" SELECT ")
        '商品
        sbSql.AppendLine("  HN.HIN_CD, HN.HIN_NM1, HN.KIKAKU, ISNULL(HNK.HENK_YMD,'') AS YMD, ISNULL(HNK.HENK_SUR,0) * -1 AS SUR")

        sbSql.AppendLine(" FROM ")

        sbSql.AppendLine(" --現場貸出商品 ")
        sbSql.AppendLine(" (")
        sbSql.AppendLine("  SELECT DISTINCT")
        sbSql.AppendLine("   HIN_CD, HIN_NM1, KIKAKU ")
        sbSql.AppendLine("  FROM")
        sbSql.AppendLine("   D08_SYUKKA AS D08 ")
        sbSql.AppendLine("  INNER JOIN M62_HIN_SYU AS HNS ON ")
        sbSql.AppendLine("   HNS.HIN_SYU_CD = D08.HIN_SYU_CD AND HNS.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("  WHERE")
        sbSql.AppendLine("   D08.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd) & "' AND ")
        sbSql.AppendLine("   HNS.HIN_SYU_BNR >= '" & CInt(FKDef.genmHinSyuBnr.Rental) & "' AND ")
        sbSql.AppendLine("   D08.GENBA_CD= '" & EscapeSql(PI_GenbaCd) & "' AND ")
        sbSql.AppendLine("   D08.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ) AS HN ")

        sbSql.AppendLine(" --今回発生返却データ ")
        sbSql.AppendLine(" LEFT JOIN ( ")
        sbSql.AppendLine("  SELECT ")
        ' Each return is tied to its shipment through SYUKKA_DATA_NO to get the customer, site and
        ' product; the branch's outer select negates the summed quantity.
        sbSql.AppendLine("   D08.HIN_CD, D08.HIN_NM1, D08.KIKAKU, D13.HENK_YMD, SUM(D13.HENK_SUR) AS HENK_SUR")
        sbSql.AppendLine("  FROM ")
        sbSql.AppendLine("   D13_HENKYAK AS D13 ")
        sbSql.AppendLine("  INNER JOIN D08_SYUKKA AS D08 ON")
        sbSql.AppendLine("   D13.SYUKKA_DATA_NO = D08.SYUKKA_DATA_NO AND D08.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("  INNER JOIN M62_HIN_SYU AS HNS ON ")
        sbSql.AppendLine("   HNS.HIN_SYU_CD = D08.HIN_SYU_CD AND HNS.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("  WHERE ")
        sbSql.AppendLine("   D08.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd) & "' AND ")
        sbSql.AppendLine("   D08.GENBA_CD= '" & EscapeSql(PI_GenbaCd) & "' AND ")
        sbSql.AppendLine("   HNS.HIN_SYU_BNR >= '" & CInt(FKDef.genmHinSyuBnr.Rental) & "' AND ")
        sbSql.AppendLine("  (D13.HENK_YMD >= '" & EscapeSql(m_Joken.KikanFr) & "' AND D13.HENK_YMD <= '" & EscapeSql(m_Joken.KikanTo) & "' )AND")
        sbSql.AppendLine("   D13.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("  GROUP BY D13.HENK_YMD, D08.HIN_CD, D08.HIN_NM1, D08.KIKAKU) AS HNK ON  ")
        sbSql.AppendLine("  HNK.HIN_CD = HN.HIN_CD AND HNK.KIKAKU = HN.KIKAKU AND HNK.HIN_NM1 = HN.HIN_NM1 ")

        sbSql.AppendLine(" ")
        sbSql.AppendLine(" UNION ALL")
        sbSql.AppendLine(" ")

        ''繰越
        sbSql.AppendLine(" SELECT ")
        '商品
        sbSql.AppendLine("  HN.HIN_CD, HN.HIN_NM1, HN.KIKAKU, '繰越' AS YMD, ISNULL(KUR.KURI_SUR,0) AS SUR")
        sbSql.AppendLine(" FROM ")

        sbSql.AppendLine(" --現場貸出商品 ")
        sbSql.AppendLine(" (")
        sbSql.AppendLine("  SELECT DISTINCT")
        sbSql.AppendLine("   HIN_CD, HIN_NM1, KIKAKU ")
        sbSql.AppendLine("  FROM")
        sbSql.AppendLine("   D08_SYUKKA AS D08 ")
        sbSql.AppendLine("  INNER JOIN M62_HIN_SYU AS HNS ON ")
        sbSql.AppendLine("   HNS.HIN_SYU_CD = D08.HIN_SYU_CD AND HNS.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("  WHERE")
        sbSql.AppendLine("   D08.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd) & "' AND ")
        sbSql.AppendLine("   HNS.HIN_SYU_BNR >= '" & CInt(FKDef.genmHinSyuBnr.Rental) & "' AND ")
        sbSql.AppendLine("   D08.GENBA_CD= '" & EscapeSql(PI_GenbaCd) & "' AND ")
        sbSql.AppendLine("   D08.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ) AS HN ")

        sbSql.AppendLine(" --繰越データ ")
        sbSql.AppendLine(" LEFT JOIN ( ")
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" D08.HIN_CD, ")
        sbSql.AppendLine(" D08.HIN_NM1, ")
        sbSql.AppendLine(" D08.KIKAKU, ")
        ' Carryover is what was shipped before KikanFr minus what was returned before KikanFr
        ' against those shipments: 10 shipped and 4 returned earlier give 6.
        sbSql.AppendLine(" (SUM(ISNULL(D08.SYUKKA_SUR,0)) - SUM(ISNULL(D13.HENK_SUR,0))) AS KURI_SUR ")
        sbSql.AppendLine(" FROM ")
        sbSql.AppendLine(" D08_SYUKKA AS D08")
        sbSql.AppendLine(" INNER JOIN M62_HIN_SYU AS HNS ON")
        sbSql.AppendLine(" HNS.HIN_SYU_CD = D08.HIN_SYU_CD AND")
        sbSql.AppendLine(" HNS.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine(" LEFT JOIN ( ")
        ' Returns are summed per shipment before the join, so a shipment with several returns adds
        ' its SYUKKA_SUR only once.
        sbSql.AppendLine("  SELECT ")
        sbSql.AppendLine("   SYUKKA_DATA_NO,")
        sbSql.AppendLine("   SUM(HENK_SUR) AS HENK_SUR")
        sbSql.AppendLine("  FROM")
        sbSql.AppendLine("   D13_HENKYAK")
        sbSql.AppendLine("  WHERE")
        sbSql.AppendLine("   HENK_YMD < '" & EscapeSql(m_Joken.KikanFr) & "' AND")
        sbSql.AppendLine("   KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "'")
        sbSql.AppendLine("  GROUP BY ")
        sbSql.AppendLine("   SYUKKA_DATA_NO ")
        sbSql.AppendLine(" ) AS D13 ON ")
        sbSql.AppendLine(" D08.SYUKKA_DATA_NO = D13.SYUKKA_DATA_NO ")

        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine(" D08.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd) & "' AND ")
        sbSql.AppendLine(" D08.GENBA_CD= '" & EscapeSql(PI_GenbaCd) & "' AND ")
        sbSql.AppendLine(" HNS.HIN_SYU_BNR >= '" & CInt(FKDef.genmHinSyuBnr.Rental) & "' AND ")
        sbSql.AppendLine(" D08.HAIT_YMD < '" & EscapeSql(m_Joken.KikanFr) & "' AND")
        sbSql.AppendLine(" D08.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
        sbSql.AppendLine("GROUP BY ")
        sbSql.AppendLine(" D08.TOKSK_CD, D08.GENBA_CD, D08.HIN_CD, D08.HIN_NM1, D08.KIKAKU) AS KUR ON")
        sbSql.AppendLine("  KUR.HIN_CD = HN.HIN_CD AND KUR.KIKAKU = HN.KIKAKU AND KUR.HIN_NM1 = HN.HIN_NM1 ")

        sbSql.AppendLine(" ) AS AA ")
        sbSql.AppendLine("WHERE ")
        ' Drops the empty-date rows that the LEFT JOINs give products with no shipments or returns
        ' in the period; carryover rows always pass.
        sbSql.AppendLine(" AA.YMD <> '' ")
        sbSql.AppendLine("GROUP BY ")
        ' Shipments and returns on the same date merge into one net row, so 10 shipped and 4
        ' returned on one date give SUR 6. GetData therefore reads only the first match per date.
        sbSql.AppendLine(" AA.HIN_CD, AA.HIN_NM1, AA.KIKAKU, AA.YMD ")
        sbSql.AppendLine(" ) AS B ")
        sbSql.AppendLine("ORDER BY ")
        sbSql.AppendLine(" B.HIN_CD ASC, B.KIKAKU ASC, B.HIN_NM1 ASC ")

        Return sbSql.ToString
    End Function
End Module
