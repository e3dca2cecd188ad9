' Builds the data for the rental listing screen. Three queries load shipments totalled per
' customer, site and item ("Sum"), single shipments ("Meisai") and their returns ("Henk") into one
' DataSet, using the shared m_Joken conditions and the gstrKaiCd value. MakeSumData then walks the
' sorted "Sum" rows, writes header rows into the module-level m_dtHyoji, and passes each item's
' matching shipments to AddRow_Meisai, which lists the returns under them. All three queries must
' fill the DataSet before MakeSumData runs, because it reads "Sum" and "Meisai" and AddRow_Meisai
' reads "Henk". Each function returns 0 on success and -255 otherwise.
Imports System.Text

Module MDL_LG05_001

    ''' <summary>
    ''' Display table rebuilt from scratch by every MakeSumData call; rows are appended in screen
    ''' order, so the row order itself is the layout: customer header, optional site header, item
    ''' row merged with its first shipment and first return, then extra shipment and return rows.
    ''' </summary>
    Public m_dtHyoji As DataTable

#Region "データセット作成のためのデータ取得処理"
    ''' <summary>
    ''' 合計データ取得
    ''' </summary>
    ''' <param name="PO_ds">データセット</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    Public Function GetSumData_Syukka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim PORA_Sql As New StringBuilder
        ' Starts as the failure code; only reaching the end of the Try sets 0, so Exit Try or an
        ' exception leaves -255 for the caller.
        GetSumData_Syukka = -255

        Try
            PO_ErrMsg = ""
            PORA_Sql.Length = 0
            ' One row per distinct customer, site, item code, item name and spec, with shipped and
            ' returned quantities summed across all matching shipments.
            PORA_Sql.AppendLine("SELECT ")
            PORA_Sql.AppendLine(" SYUKKA.TOKSK_CD, ")
            ' IsNull keeps customers or orders without a master or header row in the result with
            ' an empty name instead of NULL.
            PORA_Sql.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
            PORA_Sql.AppendLine(" SYUKKA.GENBA_CD, ")
            ' Site name is the two name parts joined; if either part is NULL it counts as empty,
            ' so a site with only GENBA_NM1 still gets a name.
            PORA_Sql.AppendLine(" IsNull(JH.GENBA_NM1, '') + IsNull(JH.GENBA_NM2, '') AS GENBA_NM12, ")
            PORA_Sql.AppendLine(" SYUKKA.HIN_CD, ")
            PORA_Sql.AppendLine(" SYUKKA.HIN_NM1, ")
            PORA_Sql.AppendLine(" SYUKKA.KIKAKU, ")
            ' Constant column added to every row; MakeSumData does not read it.
            PORA_Sql.AppendLine(" " & FKDef.genmSyukkaFl.All & " AS SYUKKA_FL, ")
            PORA_Sql.AppendLine(" SUM(SYUKKA.SYUKKA_SUR) AS SUM_SYUKKA_SUR, ")
            PORA_Sql.AppendLine(" SUM(SYUKKA.HEN_SUMI_SUR) AS SUM_HENK_SUR ")
            PORA_Sql.AppendLine("FROM ")
            PORA_Sql.AppendLine("D08_SYUKKA AS SYUKKA ")
            PORA_Sql.AppendLine("LEFT JOIN D06_JYU_HD AS JH ON ")
            ' Every joined table is restricted to the same gstrKaiCd value; single quotes are
            ' doubled so the value stays inside the SQL string literal.
            PORA_Sql.AppendLine(" SYUKKA.JDATA_NO = JH.JDATA_NO AND JH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON ")
            ' Only order lines with the normal line-kind flag join; shipments whose line has
            ' another flag get NULL JB columns.
            PORA_Sql.AppendLine(" JB.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Normal & " AND ")
            PORA_Sql.AppendLine(" SYUKKA.JDATA_NO = JB.JDATA_NO AND SYUKKA.JMEI_SEQ = JB.JMEI_SEQ AND JB.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN M32_TOKSK AS TK ON ")
            PORA_Sql.AppendLine(" TK.TOKSK_CD = SYUKKA.TOKSK_CD AND TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN M52_HIN AS HN ON ")
            PORA_Sql.AppendLine(" HN.HIN_CD = SYUKKA.HIN_CD AND HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON ")
            PORA_Sql.AppendLine(" HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND HNS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            PORA_Sql.AppendLine("WHERE ")

            ' Because this compares a LEFT JOIN column in WHERE, shipments with no matching
            ' M62_HIN_SYU row give NULL here and are dropped, so the join behaves like an inner
            ' join.
            PORA_Sql.AppendLine(" HNS.HIN_SYU_BNR >= " & FKDef.genmHinSyuBnr.Rental & " AND ")

            ' Each optional condition ends with "AND" and the company-code condition after the
            ' block always closes the clause, so any mix of conditions gives valid SQL, including
            ' none at all.
            With m_Joken
                ' When chkMiHenk is set, only shipments whose HEN_SUMI_FL equals the Mi value are
                ' totalled.
                If m_Joken.chkMiHenk Then PORA_Sql.AppendLine(" SYUKKA.HEN_SUMI_FL = " & FKDef.genmHenSumiFl.Mi & " AND")
                ' Blank or whitespace-only values skip the filter; a value that is not blank is
                ' used as entered, without trimming.
                If .JyuNo.Trim <> "" Then PORA_Sql.AppendLine(" SYUKKA.JYU_NO = '" & Replace(.JyuNo, "'", "''") & "' AND")
                If .KikanYmdFr.Trim <> "" Then PORA_Sql.AppendLine(" SYUKKA.START_YMD >= '" & Replace(.KikanYmdFr, "'", "''") & "' AND")
                If .KikanYmdTo.Trim <> "" Then PORA_Sql.AppendLine(" SYUKKA.START_YMD <= '" & Replace(.KikanYmdTo, "'", "''") & "' AND")
                ' These fields are only compared with "", so a value of only spaces still adds a
                ' filter that matches only codes equal to those spaces.
                If .TokskCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND")
                If .GenbaCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.GENBA_CD = '" & Replace(.GenbaCd, "'", "''") & "' AND")
                If .HinCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.HIN_CD = '" & Replace(.HinCd, "'", "''") & "' AND")
                ' Substring match against either name part; the N prefix makes the pattern a
                ' Unicode literal so Japanese text compares correctly.
                If .GenbaNm_Like <> "" Then PORA_Sql.AppendLine(" (JH.GENBA_NM1 LIKE N'%" & Replace(.GenbaNm_Like, "'", "''") & "%' OR JH.GENBA_NM2 LIKE N'%" & Replace(.GenbaNm_Like, "'", "''") & "%' ) AND")
                ' Filtering on JB columns also drops shipments that have no matching normal order
                ' line, since their HENK_YMD is NULL.
                If m_Joken.HenkYoteiYmdFr.Trim <> "" Then PORA_Sql.AppendLine(" JB.HENK_YMD >= '" & Replace(.HenkYoteiYmdFr, "'", "''") & "' AND")
                If m_Joken.HenkYoteiYmdTo.Trim <> "" Then PORA_Sql.AppendLine(" JB.HENK_YMD <= '" & Replace(.HenkYoteiYmdTo, "'", "''") & "' AND")
                If .JigyouCd <> "" Then PORA_Sql.AppendLine(" JH.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND")
                If .SoukoCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.SOUKO_CD = '" & Replace(.SoukoCd, "'", "''") & "' AND")
                If .SirskCd <> "" Then PORA_Sql.AppendLine(" JB.SIRSK_CD = '" & Replace(.SirskCd, "'", "''") & "' AND")
            End With

            ' Closes the WHERE clause after the trailing "AND" of the last optional condition.
            PORA_Sql.AppendLine(" SYUKKA.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' The grouped expressions repeat the select-list expressions exactly, because SQL
            ' Server only allows non-aggregated select columns that appear in GROUP BY.
            PORA_Sql.AppendLine("GROUP BY ")
            PORA_Sql.AppendLine(" SYUKKA.TOKSK_CD, ")
            PORA_Sql.AppendLine(" IsNull(TK.TOKSK_RM, ''), ")
            PORA_Sql.AppendLine(" SYUKKA.GENBA_CD, ")
            PORA_Sql.AppendLine(" IsNull(JH.GENBA_NM1, '') + IsNull(JH.GENBA_NM2, ''),  ")
            PORA_Sql.AppendLine(" SYUKKA.HIN_CD, ")
            PORA_Sql.AppendLine(" SYUKKA.HIN_NM1, ")
            PORA_Sql.AppendLine(" SYUKKA.KIKAKU ")
            ' MakeSumData finds its breaks by comparing each row with the previous one, so this
            ' ordering (customer, then site name, then item) decides which header rows it writes.
            PORA_Sql.AppendLine("ORDER BY ")
            PORA_Sql.AppendLine(" SYUKKA.TOKSK_CD, ")
            PORA_Sql.AppendLine(" IsNull(JH.GENBA_NM1, '') + IsNull(JH.GENBA_NM2, ''), ")
            PORA_Sql.AppendLine(" SYUKKA.HIN_CD, ")
            PORA_Sql.AppendLine(" SYUKKA.HIN_NM1, ")
            PORA_Sql.AppendLine(" SYUKKA.KIKAKU ")


            ' Fills the DataSet table "Sum"; a negative result is treated as failure and the
            ' message is returned.
            If gcnnMain.ExecuteAdapter(PORA_Sql.ToString, PO_ds, "Sum") < 0 Then
                PO_ErrMsg = "出荷データの読み込みに失敗しました（合計）"
                Exit Try
            End If
            GetSumData_Syukka = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this module's type name and the
            ' method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 明細データ取得
    ''' </summary>
    ''' <param name="PO_ds">データセット</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    Public Function GetData_Syukka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim PORA_Sql As New StringBuilder
        GetData_Syukka = -255

        Try
            PO_ErrMsg = ""
            PORA_Sql.Length = 0
            ' Returns one row per shipment, with no grouping, carrying the keys MakeSumData uses
            ' to match each row to its "Sum" row.
            PORA_Sql.AppendLine("SELECT ")
            PORA_Sql.AppendLine(" SYUKKA.TOKSK_CD, ")
            PORA_Sql.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
            PORA_Sql.AppendLine(" SYUKKA.GENBA_CD, ")
            PORA_Sql.AppendLine(" IsNull(JH.GENBA_NM1, '') AS GENBA_NM1, ")
            PORA_Sql.AppendLine(" IsNull(JH.GENBA_NM2, '') AS GENBA_NM2, ")
            ' Built with the same expression as the sum query so the GENBA_NM12 comparison in
            ' MakeSumData's Select matches exactly.
            PORA_Sql.AppendLine(" IsNull(JH.GENBA_NM1, '') + IsNull(JH.GENBA_NM2, '') AS GENBA_NM12, ")
            PORA_Sql.AppendLine(" SYUKKA.HIN_CD, ")
            PORA_Sql.AppendLine(" SYUKKA.HIN_NM1, ")
            PORA_Sql.AppendLine(" SYUKKA.KIKAKU, ")
            PORA_Sql.AppendLine(" " & FKDef.genmSyukkaFl.All & " AS SYUKKA_FL, ")
            PORA_Sql.AppendLine(" SYUKKA.JDATA_NO, ")
            PORA_Sql.AppendLine(" SYUKKA.JYU_NO, ")
            PORA_Sql.AppendLine(" SYUKKA.JMEI_SEQ, ")
            PORA_Sql.AppendLine(" SYUKKA.START_YMD, ")
            ' Shipments without a matching normal order line get a unit price of 0 and an empty
            ' planned return date.
            PORA_Sql.AppendLine(" IsNull(JB.TANKA, 0) AS TANKA, ")
            PORA_Sql.AppendLine(" IsNull(JB.HENK_YMD,'') AS HENK_YOTEI_YMD, ")
            PORA_Sql.AppendLine(" SYUKKA.SYUKKA_DATA_NO, ")
            PORA_Sql.AppendLine(" SYUKKA.SYUKKA_SUR AS SYUKKA_SUR, ")
            PORA_Sql.AppendLine(" SYUKKA.HEN_SUMI_SUR AS HENK_SUR, ")
            ' Quantity still out. For example, 10 shipped and 4 returned gives 6; AddRow_Meisai
            ' shows it as SYUKKA_HENKZAN.
            PORA_Sql.AppendLine(" (SYUKKA.SYUKKA_SUR - SYUKKA.HEN_SUMI_SUR) AS ZAN_SUR, ")
            ' Net sales total per shipment from the subquery below; 0 when the shipment has no
            ' matching sales lines.
            PORA_Sql.AppendLine(" IsNull(UB.ZEIOFF, 0) AS URI_ZEIOFF, ")
            PORA_Sql.AppendLine(" IsNull(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            PORA_Sql.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM ")
            PORA_Sql.AppendLine("FROM ")
            PORA_Sql.AppendLine("D08_SYUKKA AS SYUKKA ")
            PORA_Sql.AppendLine("LEFT JOIN D06_JYU_HD AS JH ON ")
            PORA_Sql.AppendLine(" SYUKKA.JDATA_NO = JH.JDATA_NO AND JH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON ")
            PORA_Sql.AppendLine(" JB.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Normal & " AND ")
            PORA_Sql.AppendLine(" SYUKKA.JDATA_NO = JB.JDATA_NO AND SYUKKA.JMEI_SEQ = JB.JMEI_SEQ AND ")
            PORA_Sql.AppendLine(" JB.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON ")
            PORA_Sql.AppendLine(" HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND HNS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN M50_SOUKO AS SK ON ")
            PORA_Sql.AppendLine(" SK.SOUKO_CD = SYUKKA.SOUKO_CD AND SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN M32_TOKSK AS TK ON ")
            PORA_Sql.AppendLine(" TK.TOKSK_CD = SYUKKA.TOKSK_CD AND TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN M52_HIN AS HN ON ")
            PORA_Sql.AppendLine(" HN.HIN_CD = JB.HIN_CD AND HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN ( ")
            ' This text starts with "--", so SQL Server reads the rest of the line as a comment;
            ' it works only because AppendLine ends the line before the next SQL.
            PORA_Sql.AppendLine(" ---------------------------------------------------> 売上集計サブクエリ")
            ' Summing per SYUKKA_DATA_NO before the join gives at most one UB row per shipment, so
            ' shipments with several sales lines are not repeated.
            PORA_Sql.AppendLine(" SELECT SYUKKA_DATA_NO, SUM(ZEIOFF) AS ZEIOFF FROM D12_URI_BD  ")
            PORA_Sql.AppendLine("  WHERE ")
            PORA_Sql.AppendLine("   GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Normal & " AND ")
            PORA_Sql.AppendLine("   SEIBI_FL = " & FKDef.genmSeibiFl.Normal & " AND ")
            PORA_Sql.AppendLine("   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("  GROUP BY SYUKKA_DATA_NO ")
            PORA_Sql.AppendLine(" ---------------------------------------------------< 売上集計サブクエリ")
            PORA_Sql.AppendLine(" ) AS UB ON ")
            PORA_Sql.AppendLine(" UB.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO ")

            PORA_Sql.AppendLine("WHERE ")

            ' These conditions match the sum query's WHERE clause so every detail row falls inside
            ' a "Sum" group and every group finds its details; change both queries together.
            PORA_Sql.AppendLine(" HNS.HIN_SYU_BNR >= " & FKDef.genmHinSyuBnr.Rental & " AND ")

            With m_Joken
                If m_Joken.chkMiHenk Then PORA_Sql.AppendLine(" SYUKKA.HEN_SUMI_FL = " & FKDef.genmHenSumiFl.Mi & " AND")
                If m_Joken.KikanYmdFr.Trim <> "" Then PORA_Sql.AppendLine(" SYUKKA.START_YMD >= '" & Replace(.KikanYmdFr, "'", "''") & "' AND")
                If m_Joken.KikanYmdTo.Trim <> "" Then PORA_Sql.AppendLine(" SYUKKA.START_YMD <= '" & Replace(.KikanYmdTo, "'", "''") & "' AND")
                If .JyuNo.Trim <> "" Then PORA_Sql.AppendLine(" SYUKKA.JYU_NO = '" & Replace(.JyuNo, "'", "''") & "' AND")
                If .TokskCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND")
                If .GenbaCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.GENBA_CD = '" & Replace(.GenbaCd, "'", "''") & "' AND")
                If .HinCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.HIN_CD = '" & Replace(.HinCd, "'", "''") & "' AND")
                If .GenbaNm_Like <> "" Then PORA_Sql.AppendLine(" (JH.GENBA_NM1 LIKE N'%" & Replace(.GenbaNm_Like, "'", "''") & "%' OR JH.GENBA_NM2 LIKE N'%" & Replace(.GenbaNm_Like, "'", "''") & "%' ) AND")
                If m_Joken.HenkYoteiYmdFr.Trim <> "" Then PORA_Sql.AppendLine(" JB.HENK_YMD >= '" & Replace(.HenkYoteiYmdFr, "'", "''") & "' AND")
                If m_Joken.HenkYoteiYmdTo.Trim <> "" Then PORA_Sql.AppendLine(" JB.HENK_YMD <= '" & Replace(.HenkYoteiYmdTo, "'", "''") & "' AND")
                If .JigyouCd <> "" Then PORA_Sql.AppendLine(" JH.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND")
                If .SoukoCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.SOUKO_CD = '" & Replace(.SoukoCd, "'", "''") & "' AND")
                If .SirskCd <> "" Then PORA_Sql.AppendLine(" JB.SIRSK_CD = '" & Replace(.SirskCd, "'", "''") & "' AND")
            End With

            PORA_Sql.AppendLine(" SYUKKA.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


            ' No ORDER BY is needed: MakeSumData sorts each group's rows by START_YMD, JDATA_NO,
            ' JMEI_SEQ when it selects them.
            If gcnnMain.ExecuteAdapter(PORA_Sql.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "出荷データの読み込みに失敗しました（明細）"
                Exit Try
            End If
            GetData_Syukka = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 返却データ取得
    ''' </summary>
    ''' <param name="PO_ds">データセット</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    Public Function GetData_Henk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim PORA_Sql As New StringBuilder
        GetData_Henk = -255

        Try
            PO_ErrMsg = ""
            PORA_Sql.Length = 0
            ' One row per return record, keyed by SYUKKA_DATA_NO so AddRow_Meisai can attach it to
            ' its shipment.
            PORA_Sql.AppendLine("SELECT ")
            PORA_Sql.AppendLine(" HEN.SYUKKA_DATA_NO, ")
            PORA_Sql.AppendLine(" HEN.KENSYU_DATA_NO, ")
            ' Renamed to KENSYU_YMD to match the display column, and used with KENSYU_DATA_NO as
            ' the sort key in AddRow_Meisai.
            PORA_Sql.AppendLine(" HEN.HENK_YMD AS KENSYU_YMD, ")
            PORA_Sql.AppendLine(" HEN.END_YMD, ")
            PORA_Sql.AppendLine(" HEN.HENK_SUR, ")
            ' Both loss quantities are added, with NULL counted as 0. For example, 1 and NULL give
            ' 1, and no inspection line at all gives 0.
            PORA_Sql.AppendLine(" IsNull(KB.MESSON_SUR, 0) + IsNull(KB.ZENSON_SUR, 0) AS MESSON_SUR, ")
            PORA_Sql.AppendLine(" IsNull(KH.KENSYU_NO, 0) AS KENSYU_NO ")
            PORA_Sql.AppendLine("FROM ")
            PORA_Sql.AppendLine("D13_HENKYAK AS HEN ")
            ' The shipment table is joined only so the filters below can use its customer, site,
            ' item and warehouse codes.
            PORA_Sql.AppendLine("LEFT JOIN D08_SYUKKA AS SYUKKA ON ")
            PORA_Sql.AppendLine(" HEN.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO AND SYUKKA.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN D53_KENSYU_HD AS KH ON ")
            PORA_Sql.AppendLine(" KH.KENSYU_DATA_NO = HEN.KENSYU_DATA_NO AND KH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            PORA_Sql.AppendLine("LEFT JOIN D54_KENSYU_BD AS KB ON ")
            PORA_Sql.AppendLine(" KB.KENSYU_DATA_NO = HEN.KENSYU_DATA_NO AND KB.KENSYU_MEI_SEQ = HEN.KENSYU_MEI_SEQ AND KB.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            PORA_Sql.AppendLine("WHERE ")

            ' Only some conditions apply here, so returns of shipments outside the listing may
            ' load; they are harmless because AddRow_Meisai only picks returns by the
            ' SYUKKA_DATA_NO of shown shipments.
            With m_Joken
                If .JyuNo.Trim <> "" Then PORA_Sql.AppendLine(" HEN.JYU_NO = '" & Replace(.JyuNo, "'", "''") & "' AND")
                If .TokskCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND")
                If .GenbaCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.GENBA_CD = '" & Replace(.GenbaCd, "'", "''") & "' AND")
                If .HinCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.HIN_CD = '" & Replace(.HinCd, "'", "''") & "' AND")
                If .SoukoCd <> "" Then PORA_Sql.AppendLine(" SYUKKA.SOUKO_CD = '" & Replace(.SoukoCd, "'", "''") & "' AND")
            End With

            ' Always closes the WHERE clause, so the SQL is valid even when no optional condition
            ' was added.
            PORA_Sql.AppendLine(" HEN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")


            ' Fills the DataSet table "Henk"; a negative result is treated as failure.
            If gcnnMain.ExecuteAdapter(PORA_Sql.ToString, PO_ds, "Henk") < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました（返却データ）"
                Exit Try
            End If
            GetData_Henk = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try

    End Function
#End Region

#Region "表示データテーブル作成"
    ''' <summary>
    ''' 表示データテーブルに合計データを書き込む
    ''' </summary>
    ''' <param name="PI_ds">データセット</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    Public Function MakeSumData(ByRef PI_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        MakeSumData = -255
        Dim LOOPA_i As Integer
        Dim PORA_Dr As DataRow = Nothing

        Try
            PO_ErrMsg = ""

            ' A new table replaces any earlier result, so calling this again never appends to an
            ' old listing.
            m_dtHyoji = New DataTable

            If AddColumn_HyojiDt(m_dtHyoji, PO_ErrMsg) < 0 Then Exit Try

            Dim OraTbl As DataTable = PI_ds.Tables("Sum")

            ' Sets up the progress display with the number of "Sum" rows; CountUp below advances
            ' it once per row.
            m_frmSyori.SetBarValue(OraTbl.Rows.Count, 0, 0)

            For LOOPA_i = 0 To OraTbl.Rows.Count - 1

                With OraTbl.Rows(LOOPA_i)
                    Dim ReadTOKSK_CD As String = .Item("TOKSK_CD").ToString()
                    Dim ReadTOKSK_RM As String = .Item("TOKSK_RM").ToString() ' 取引先略称
                    Dim ReadGENBA_CD As String = .Item("GENBA_CD").ToString()
                    Dim ReadGENBA_NM12 As String = .Item("GENBA_NM12").ToString()
                    Dim ReadHIN_CD As String = .Item("HIN_CD").ToString()
                    Dim ReadHIN_NM1 As String = .Item("HIN_NM1").ToString()
                    Dim ReadKIKAKU As String = .Item("KIKAKU").ToString()

                    ' The previous row's keys start empty and stay empty for the first row;
                    ' LOOPA_i = 0 is also tested on its own, so the first row always breaks.
                    Dim OldTOKSK_CD As String = ""
                    Dim OldHIN_CD As String = ""
                    Dim OldHIN_NM1 As String = ""
                    Dim OldKikaku As String = ""
                    Dim OldGenbaCd As String = "" ' 現場CD
                    Dim OldGenbaNm12 As String = "" ' 現場名NM12
                    If LOOPA_i <> 0 Then
                        OldTOKSK_CD = OraTbl.Rows(LOOPA_i - 1)("TOKSK_CD").ToString()
                        OldGenbaCd = OraTbl.Rows(LOOPA_i - 1)("GENBA_CD").ToString()
                        OldGenbaNm12 = OraTbl.Rows(LOOPA_i - 1)("GENBA_NM12").ToString()
                        OldHIN_CD = OraTbl.Rows(LOOPA_i - 1)("HIN_CD").ToString()
                        OldHIN_NM1 = OraTbl.Rows(LOOPA_i - 1)("HIN_NM1").ToString()
                        OldKikaku = OraTbl.Rows(LOOPA_i - 1)("KIKAKU").ToString()
                    End If

                    ' 取引先でブレイク
                    If LOOPA_i = 0 OrElse OldTOKSK_CD.Trim() <> ReadTOKSK_CD.Trim() Then

                        ' Customer break: a header row with customer code, short name, site code
                        ' and site name is added straight away, before any item row.
                        PORA_Dr = m_dtHyoji.NewRow

                        Dim intI As Integer
                        ' Strings get "" and numbers 0, so the display table never holds DBNull
                        ' and the grid shows empty text or zero.
                        For intI = 0 To m_dtHyoji.Columns.Count - 1
                            Select Case m_dtHyoji.Columns(intI).DataType.Name
                                Case "String"
                                    PORA_Dr(intI) = ""
                                Case "Decimal", "Int32"
                                    PORA_Dr(intI) = 0
                            End Select
                        Next
                        PORA_Dr("TOKSK_CD") = .Item("TOKSK_CD")
                        PORA_Dr("TOKSK_RM") = .Item("TOKSK_RM")
                        PORA_Dr("GENBA_CD") = .Item("GENBA_CD")
                        PORA_Dr("GENBA_NM1_2") = .Item("GENBA_NM12").ToString.Trim()
                        ' A blank site name is shown as the fixed "(現場名なし)" label so the header
                        ' row is never empty.
                        If PORA_Dr("GENBA_NM1_2").ToString.Trim() = "" Then
                            PORA_Dr("GENBA_NM1_2") = "(現場名なし)"
                        End If

                        m_dtHyoji.Rows.Add(PORA_Dr)
                    Else
                        ' 現場名  取引先同じで、現場名変わった時に現場名ブレイク

                        If Not OldGenbaNm12.Trim() = ReadGENBA_NM12.Trim() Then
                            ' Site break for the same customer compares only the site name, so two
                            ' site codes with the same name share one header; this row carries
                            ' only the name.
                            PORA_Dr = m_dtHyoji.NewRow

                            Dim intI As Integer
                            For intI = 0 To m_dtHyoji.Columns.Count - 1
                                Select Case m_dtHyoji.Columns(intI).DataType.Name
                                    Case "String"
                                        PORA_Dr(intI) = ""
                                    Case "Decimal", "Int32", "Integer"
                                        PORA_Dr(intI) = 0
                                End Select
                            Next
                            PORA_Dr("GENBA_NM1_2") = .Item("GENBA_NM12").ToString.Trim()
                            If PORA_Dr("GENBA_NM1_2").ToString.Trim() = "" Then
                                PORA_Dr("GENBA_NM1_2") = "(現場名なし)"
                            End If
                            m_dtHyoji.Rows.Add(PORA_Dr)
                        End If
                    End If

                    ' 品名区分ブレイク
                    If LOOPA_i = 0 OrElse OldTOKSK_CD.Trim() <> ReadTOKSK_CD.Trim() OrElse _
                       OldGenbaNm12.Trim() <> ReadGENBA_NM12.Trim() OrElse _
                       OldGenbaCd.Trim() <> ReadGENBA_CD.Trim() OrElse _
                       OldHIN_CD.Trim() <> ReadHIN_CD.Trim() OrElse _
                       OldHIN_NM1.Trim() <> ReadHIN_NM1.Trim() OrElse _
                       OldKikaku.Trim() <> ReadKIKAKU.Trim() Then

                        ' Item row. The "Sum" query groups on these same keys, so two neighbouring
                        ' rows almost always differ and every row normally gets its own item row.
                        ' It is not added here; it goes to AddRow_Meisai or the Else below.
                        PORA_Dr = m_dtHyoji.NewRow

                        Dim intI As Integer
                        For intI = 0 To m_dtHyoji.Columns.Count - 1
                            Select Case m_dtHyoji.Columns(intI).DataType.Name
                                Case "String"
                                    PORA_Dr(intI) = ""
                                Case "Decimal", "Int32", "Integer"
                                    PORA_Dr(intI) = 0
                            End Select
                        Next

                        ' A spec is appended in brackets to the code. For example, code "A100" and
                        ' spec "L=2m" give "A100 【L=2m】"; a blank spec leaves just "A100".
                        If Trim(ReadKIKAKU) = "" Then
                            PORA_Dr("HIN_CD") = Trim(ReadHIN_CD)
                        Else
                            PORA_Dr("HIN_CD") = Trim(ReadHIN_CD) & " 【" & ReadKIKAKU & "】"
                        End If

                        PORA_Dr("HIN_NM1") = .Item("HIN_NM1").ToString.Trim()
                        ' Remaining quantity for the item group. For example, 25 shipped and 18
                        ' returned gives 7. The separate shipped and returned total columns stay
                        ' at 0.
                        PORA_Dr("SUM_HENK_ZAN") = CDec(.Item("SUM_SYUKKA_SUR")) - CDec(.Item("SUM_HENK_SUR"))

                    End If

                    ' Makes the Select below compare text case-sensitively, so codes that differ
                    ' only in letter case are not mixed together.
                    PI_ds.Tables("Meisai").CaseSensitive = True

                    Dim drArraySyukka() As DataRow
                    ' Picks this group's shipments by all six group keys, doubling single quotes
                    ' for the DataTable expression syntax, in date and order-line order.
                    drArraySyukka = PI_ds.Tables("Meisai").Select("TOKSK_CD = '" & Replace(ReadTOKSK_CD, "'", "''") & "' AND GENBA_CD = '" & Replace(ReadGENBA_CD, "'", "''") & "'" & _
                                                                                " AND GENBA_NM12 = '" & Replace(ReadGENBA_NM12, "'", "''") & "'" & _
                                                                                " AND HIN_CD = '" & Replace(ReadHIN_CD, "'", "''") & "'" & _
                                                                                " AND KIKAKU = '" & Replace(ReadKIKAKU, "'", "''") & "'" & _
                                                                                " AND HIN_NM1 = '" & Replace(ReadHIN_NM1, "'", "''") & "'", _
                                                                            "START_YMD, JDATA_NO, JMEI_SEQ ")


                    ' When there are shipments, AddRow_Meisai writes the first one into this item
                    ' row and adds it; otherwise the item row is added here on its own.
                    If drArraySyukka.Length > 0 Then
                        ' AddRow_Meisai shows its own error in a message box, so on this path the
                        ' function returns -255 with PO_ErrMsg left empty.
                        If AddRow_Meisai(PI_ds, drArraySyukka, PORA_Dr) < 0 Then
                            Exit Try
                        End If
                    Else
                        m_dtHyoji.Rows.Add(PORA_Dr)
                    End If

                End With

                '-----
                '処理状況数更新
                '-----
                m_frmSyori.CountUp(1)
                ' Lets the progress form handle the cancel click while the loop is running;
                ' without it CancelClicked could not change during the loop.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    ' Cancelling returns -255 with this message and leaves m_dtHyoji holding only
                    ' the rows written so far.
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            MakeSumData = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 表示データテーブル作成関数
    ''' </summary>
    ''' <param name="PO_dt">表示データテーブル</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    Private Function AddColumn_HyojiDt(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Defines the display columns. The names must match those written by MakeSumData and
        ' AddRow_Meisai, and the Decimal or Integer types decide which columns the blank-row loops
        ' set to 0.
        AddColumn_HyojiDt = -255

        Try
            PO_ErrMsg = ""

            PO_dt.Columns.Add("TOKSK_CD", GetType(String))
            PO_dt.Columns.Add("TOKSK_RM", GetType(String))
            PO_dt.Columns.Add("GENBA_CD", GetType(String))
            PO_dt.Columns.Add("GENBA_NM1_2", GetType(String))
            PO_dt.Columns.Add("HIN_CD", GetType(String))
            PO_dt.Columns.Add("HIN_NM1", GetType(String))
            PO_dt.Columns.Add("SUM_SYUKKA_SUR", GetType(Decimal))
            PO_dt.Columns.Add("SUM_HENK_SUR", GetType(Decimal))
            PO_dt.Columns.Add("SUM_HENK_ZAN", GetType(Decimal))
            PO_dt.Columns.Add("JDATA_NO", GetType(Integer))
            PO_dt.Columns.Add("JMEI_SEQ", GetType(Integer))
            PO_dt.Columns.Add("SYUKKA_DATA_NO", GetType(Integer))
            PO_dt.Columns.Add("START_YMD", GetType(String))
            PO_dt.Columns.Add("SYUKKA_SUR", GetType(Decimal))
            PO_dt.Columns.Add("SYUKKA_HENKZAN", GetType(Decimal))
            PO_dt.Columns.Add("HIN_SYU_RM", GetType(String))
            PO_dt.Columns.Add("SOUKO_RM", GetType(String))
            PO_dt.Columns.Add("TANKA", GetType(Decimal))
            PO_dt.Columns.Add("URI_ZEIOFF", GetType(Decimal))
            PO_dt.Columns.Add("HENK_YOTEI_YMD", GetType(String))
            PO_dt.Columns.Add("JYU_NO", GetType(String))
            PO_dt.Columns.Add("KENSYU_YMD", GetType(String))
            PO_dt.Columns.Add("END_YMD", GetType(String))
            PO_dt.Columns.Add("HENK_SUR", GetType(Decimal))
            PO_dt.Columns.Add("MESSON_SUR", GetType(Decimal))
            PO_dt.Columns.Add("KENSYU_NO", GetType(Integer))

            AddColumn_HyojiDt = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 表示テーブルに明細行を書き込む
    ''' </summary>
    ''' <param name="PI_ds">データセット</param>
    ''' <param name="PI_drMeisai">明細データ</param>
    ''' <param name="PO_HinDr">品名行</param>
    ''' <returns>処理結果</returns>
    Private Function AddRow_Meisai(ByRef PI_ds As DataSet, ByRef PI_drMeisai() As DataRow, ByRef PO_HinDr As DataRow) As Integer
        ' Error text is kept locally and shown in Finally instead of being passed back to the
        ' caller.
        Dim Msg As String = ""
        AddRow_Meisai = -255

        Try

            Dim PORA_Dr As DataRow
            Dim PORA_Henk() As DataRow

            With PI_drMeisai
                Dim intMeisaiLoop As Integer
                For intMeisaiLoop = 0 To .Length - 1

                    With PI_drMeisai(intMeisaiLoop)

                        ' The first shipment shares the item row passed in, so the item and its
                        ' earliest shipment appear on one line; later shipments get new blank
                        ' rows.
                        If intMeisaiLoop = 0 Then
                            PORA_Dr = PO_HinDr
                        Else
                            PORA_Dr = m_dtHyoji.NewRow

                            Dim intI As Integer
                            For intI = 0 To m_dtHyoji.Columns.Count - 1
                                Select Case m_dtHyoji.Columns(intI).DataType.Name
                                    Case "String"
                                        PORA_Dr(intI) = ""
                                    Case "Decimal", "Int32", "Integer"
                                        PORA_Dr(intI) = 0
                                End Select
                            Next

                        End If

                        ' Copies the shipment fields; the customer, site and item columns stay
                        ' blank on rows after the first, so they read as rows under the item.
                        PORA_Dr("JDATA_NO") = .Item("JDATA_NO")
                        PORA_Dr("JMEI_SEQ") = .Item("JMEI_SEQ")
                        PORA_Dr("SYUKKA_DATA_NO") = .Item("SYUKKA_DATA_NO")
                        PORA_Dr("START_YMD") = .Item("START_YMD")
                        PORA_Dr("SYUKKA_SUR") = .Item("SYUKKA_SUR")
                        PORA_Dr("SYUKKA_HENKZAN") = .Item("ZAN_SUR")
                        PORA_Dr("HIN_SYU_RM") = .Item("HIN_SYU_RM")
                        PORA_Dr("SOUKO_RM") = .Item("SOUKO_RM")
                        PORA_Dr("TANKA") = .Item("TANKA")
                        PORA_Dr("URI_ZEIOFF") = .Item("URI_ZEIOFF")
                        PORA_Dr("HENK_YOTEI_YMD") = .Item("HENK_YOTEI_YMD")
                        PORA_Dr("JYU_NO") = .Item("JYU_NO")

                        ' Finds this shipment's returns by number (the number is written as a
                        ' numeric literal) in date order. For example, 2 shipments, the first with
                        ' 3 returns and the second with none, give 4 rows: item+shipment 1+return
                        ' 1, return 2, return 3, shipment 2.
                        PORA_Henk = PI_ds.Tables("Henk").Select("SYUKKA_DATA_NO = " & CStr(.Item("SYUKKA_DATA_NO")) & " ", "KENSYU_YMD, KENSYU_DATA_NO")

                        If PORA_Henk.Length > 0 Then

                            Dim intHenkLoop As Integer

                            For intHenkLoop = 0 To PORA_Henk.Length - 1

                                ' The first return is written into the shipment row itself; each
                                ' later return gets a new row holding only return fields.
                                If intHenkLoop <> 0 Then

                                    PORA_Dr = m_dtHyoji.NewRow

                                    Dim intI As Integer
                                    For intI = 0 To m_dtHyoji.Columns.Count - 1
                                        Select Case m_dtHyoji.Columns(intI).DataType.Name
                                            Case "String"
                                                PORA_Dr(intI) = ""
                                            Case "Decimal", "Int32", "Integer"
                                                PORA_Dr(intI) = 0
                                        End Select
                                    Next

                                End If

                                PORA_Dr("KENSYU_YMD") = PORA_Henk(intHenkLoop)("KENSYU_YMD")
                                PORA_Dr("END_YMD") = PORA_Henk(intHenkLoop)("END_YMD")
                                PORA_Dr("HENK_SUR") = PORA_Henk(intHenkLoop)("HENK_SUR")
                                PORA_Dr("MESSON_SUR") = PORA_Henk(intHenkLoop)("MESSON_SUR")
                                PORA_Dr("KENSYU_NO") = PORA_Henk(intHenkLoop)("KENSYU_NO")

                                ' Every row is added here, including the shipment row filled by
                                ' the first return, so a shipment with returns is not added again
                                ' below.
                                m_dtHyoji.Rows.Add(PORA_Dr)

                            Next

                        Else
                            ' A shipment without returns is added with empty return columns.
                            m_dtHyoji.Rows.Add(PORA_Dr)
                        End If

                    End With

                Next

            End With

            AddRow_Meisai = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name

        Finally
            ' Runs whether or not an exception occurred; a message box appears only when the Catch
            ' set Msg.
            If Msg <> "" Then
                MessageBox.Show(Msg, "貸出一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

    ''' <summary>
    ''' 抽出条件
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' Filter conditions read by all three queries. An empty string means no filter, and date
        ''' values are compared as text against START_YMD and HENK_YMD.
        ''' </summary>
        Public KikanYmdFr As String
        Public KikanYmdTo As String
        Public JyuNo As String
        Public TokskCd As String
        Public GenbaCd As String
        Public HinCd As String
        Public GenbaNm_Like As String
        Public HenkYoteiYmdFr As String
        Public HenkYoteiYmdTo As String
        Public JigyouCd As String
        Public SoukoCd As String
        Public SirskCd As String
        Public chkMiHenk As Boolean

        ''' <summary>
        ''' Call this before the queries run: several fields are used with Trim, which throws on a
        ''' string field that was never set.
        ''' </summary>
        Public Sub Initialize()
            KikanYmdFr = ""
            KikanYmdTo = ""
            JyuNo = ""
            TokskCd = ""
            HinCd = ""
            GenbaNm_Like = ""
            HenkYoteiYmdFr = ""
            HenkYoteiYmdTo = ""
            ' The business-unit filter starts as the login business unit only when that startup
            ' setting is selected; otherwise it starts empty and does not filter.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            SoukoCd = ""
            SirskCd = ""
            ' By default only shipments with the Mi value in HEN_SUMI_FL are listed; clearing the
            ' flag lists all shipments.
            chkMiHenk = True
        End Sub
    End Structure

End Module
