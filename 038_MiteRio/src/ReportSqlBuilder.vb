''' <summary>合計集計表のSQL部品：集計項目と出力項目の列、結合、条件、粗利率と平均単価</summary>
Module ReportSqlBuilder

    ''' <summary>
    ''' TaisyoDen changes the generated SQL only in MakeJokenSQL, where Jyu allows the
    ''' unbilled-balance condition; each _Jyu/_Uri builder pair below calls the same private
    ''' function.
    ''' </summary>
    Public Enum enmDenpyo
        Jyu
        Uri
    End Enum

    Public Enum enmCdFormat
        Cd
        Ym
        Ymd
    End Enum

    ''' <summary>集計項目(Joken.Syukei の番号、0:なし)：名称、コード列、名称列。{0} は段の番号</summary>
    Public ReadOnly SyukeiItem(,) As String = {{"", "''", "''"}, {"得意先", "H.TOKSK_CD", "ISNULL(TK.TOKSK_RM, '')"},
        {"商品", "B.HIN_CD", "ISNULL(HN.HIN_NM, '')"}, {"商品種類", "B.HIN_SYU_CD", "ISNULL(HNS.HIN_SYU_NM, '')"},
        {"伝票区分", "B.DENKU_CD", "DN.DENKU_RM"}, {"担当者", "H.TAN_CD", "ISNULL(TN{0}.TAN_NM, '')"},
        {"事業所", "H.JIGYOU_CD", "ISNULL(JG{0}.JIGYOU_NM, '')"}, {"年月", "LEFT(H.DEN_YMD, 6)", "''"}, {"年月日", "H.DEN_YMD", "''"}}

    Public ReadOnly OutputItemNm() As String = {"数量", "金額", "原価", "粗利", "粗利率", "平均単価", "累計金額"}

    Public Structure Joken
        Public TaisyoDen As enmDenpyo
        Public DenYmdFr As String
        Public DenYmdTo As String
        Public Syukei() As Integer
        Public SyukeiCdFmt() As enmCdFormat
        Public SortItem() As String
        Public SortType() As String
        Public GokeiOn() As Boolean
        Public OutputItem As List(Of String)
        Public ArariRituNm As String
        Public AvgTnkNm As String
        Public Rental As Boolean
        Public SaleOther As Boolean
        Public ZanAri As Boolean
    End Structure

    Public Function MakeSql_SyukeiCol_Jyu(ByVal PI_Idx As Integer, ByVal PI_WithNm As Boolean) As String
        Return SyukeiCol(PI_Idx, PI_WithNm)
    End Function

    Public Function MakeSql_SyukeiCol_Uri(ByVal PI_Idx As Integer, ByVal PI_WithNm As Boolean) As String
        Return SyukeiCol(PI_Idx, PI_WithNm)
    End Function

    Private Function SyukeiCol(ByVal PI_Idx As Integer, ByVal PI_WithNm As Boolean) As String
        ' k is both the row in SyukeiItem and the selected item; 0 yields constant '' columns, so
        ' an unused level still keeps its column positions.
        Dim k As Integer = m_joken.Syukei(PI_Idx)
        ' The output alias is 1-based while {0} stays 0-based. For example, PI_Idx 1 with 事業所
        ' gives "H.JIGYOU_CD AS SYUKEI_CD2, ISNULL(JG1.JIGYOU_NM, '') AS SYUKEI_NM2".
        Return SyukeiItem(k, 1) & " AS SYUKEI_CD" & (PI_Idx + 1) & If(PI_WithNm, ", " & String.Format(SyukeiItem(k, 2), PI_Idx) & " AS SYUKEI_NM" & (PI_Idx + 1), "")
    End Function

    Public Function MakeSql_OutputCol_Jyu(ByVal PI_Item As String, ByVal PI_Idx As Integer) As String
        Return OutputCol(PI_Item, PI_Idx)
    End Function

    Public Function MakeSql_OutputCol_Uri(ByVal PI_Item As String, ByVal PI_Idx As Integer) As String
        Return OutputCol(PI_Item, PI_Idx)
    End Function

    ''' <summary>粗利率と平均は合計せず、TARGET_KIN と GENKA・SUR を出して後から計算する</summary>
    Private Function OutputCol(ByVal PI_Item As String, ByVal PI_Idx As Integer) As String
        Dim strAs As String = " AS OUTPUT_" & PI_Idx
        ' IndexOf matches any item name containing the text. The OUTPUT_ column is a 0
        ' placeholder, and the raw TARGET_KIN and GENKA columns are what GoukeiStruct sums.
        If PI_Item.IndexOf("粗利率") >= 0 Then Return "0" & strAs & ", B.ZEIOFF AS TARGET_KIN, B.GENKA AS GENKA"
        ' TARGET_KIN is added here only when ArariRituNm is empty, so the select list never gets
        ' two TARGET_KIN columns when both the ratio and the average are output.
        If PI_Item.IndexOf("平均") >= 0 Then Return "0" & strAs & ", B.SUR AS SUR" & If(m_joken.ArariRituNm = "", ", B.ZEIOFF AS TARGET_KIN", "")
        Select Case PI_Item
            Case "数量" : Return "B.SUR" & strAs
            Case "原価" : Return "B.GENKA" & strAs
            Case "粗利" : Return "(B.ZEIOFF - B.GENKA)" & strAs
            ' 金額, 累計金額 and any unmatched name all fall here and select ZEIOFF.
            Case Else : Return "B.ZEIOFF" & strAs
        End Select
    End Function

    Public Function MakeSql_JoinTbl_Jyu(ByVal PI_Idx As Integer, ByVal PI_Sql As String) As String
        Return JoinTbl(PI_Idx, PI_Sql)
    End Function

    Public Function MakeSql_JoinTbl_Uri(ByVal PI_Idx As Integer, ByVal PI_Sql As String) As String
        Return JoinTbl(PI_Idx, PI_Sql)
    End Function

    ''' <summary>担当者・事業所の段にそのマスタを段の番号の別名で結合する</summary>
    Private Function JoinTbl(ByVal PI_Idx As Integer, ByVal PI_Sql As String) As String
        ' Items other than 担当者 and 事業所 need no master join, so PI_Sql comes back unchanged.
        Select Case SyukeiItem(m_joken.Syukei(PI_Idx), 0)
            Case "担当者" : Return PI_Sql & String.Format("LEFT JOIN M29_TANTO AS TN{0} ON TN{0}.TAN_CD = H.TAN_CD AND TN{0}.KAISYA_CD = H.KAISYA_CD ", PI_Idx) & vbCrLf
            Case "事業所" : Return PI_Sql & String.Format("LEFT JOIN M20_JIGYOUSYO AS JG{0} ON JG{0}.JIGYOU_CD = H.JIGYOU_CD AND JG{0}.KAISYA_CD = H.KAISYA_CD ", PI_Idx) & vbCrLf
        End Select
        Return PI_Sql
    End Function

    ''' <summary>受注明細ごとの売上済金額</summary>
    Public Function MakeSql_JoinTbl_UriSumi() As String
        ' Sums billed ZEIOFF per order line. This join must be in the query whenever MakeJokenSQL
        ' adds its US.ZEIOFF condition, because that condition refers to the alias US.
        Return "LEFT JOIN (SELECT KAISYA_CD, JDATA_NO, JMEI_SEQ, SUM(ZEIOFF) AS ZEIOFF FROM D12_URI_BD GROUP BY KAISYA_CD, JDATA_NO, JMEI_SEQ) AS US " &
               "ON US.KAISYA_CD = B.KAISYA_CD AND US.JDATA_NO = B.JDATA_NO AND US.JMEI_SEQ = B.JMEI_SEQ " & vbCrLf
    End Function

    ''' <summary>条件(各条件は AND で終わる)。値は ExecuteJoken が引数で渡す</summary>
    Public Function MakeJokenSQL(ByVal PI_Joken As Joken) As String
        Dim strSql As String = ""
        ' With no date or balance filter the result is "", so the caller must handle both an empty
        ' string and the trailing "AND ".
        If PI_Joken.DenYmdFr <> "" Then strSql &= "H.DEN_YMD >= @JK_YMD_FR AND "
        If PI_Joken.DenYmdTo <> "" Then strSql &= "H.DEN_YMD <= @JK_YMD_TO AND "
        If PI_Joken.TaisyoDen = enmDenpyo.Jyu And PI_Joken.ZanAri Then strSql &= "B.ZEIOFF <> ISNULL(US.ZEIOFF, 0) AND "
        Return strSql
    End Function

    ''' <summary>MakeJokenSQL の条件値を引数で渡して読み、PI_Tbl(空なら既定名)の表を PO_ds に加える</summary>
    Public Function ExecuteJoken(ByVal PI_Sql As String, ByRef PO_ds As DataSet, ByVal PI_Tbl As String) As Integer
        Dim ds As New DataSet
        ' Both date parameters are always bound, even when MakeJokenSQL left the matching
        ' condition out.
        Dim intRtn As Integer = gcnnMain.ExecuteAdapterPrm(PI_Sql, ds, "@JK_YMD_FR", m_joken.DenYmdFr, "@JK_YMD_TO", m_joken.DenYmdTo)
        If intRtn >= 0 AndAlso ds.Tables.Count > 0 Then
            Dim dt As DataTable = ds.Tables(0)
            ' A DataTable can belong to only one DataSet, so it is detached from ds before being
            ' added to PO_ds.
            ds.Tables.Remove(dt)
            If PI_Tbl <> "" Then dt.TableName = PI_Tbl
            PO_ds.Tables.Add(dt)
        End If
        Return intRtn
    End Function

    ''' <summary>粗利率(%)。金額0なら0</summary>
    Public Function CalcArariRitu(ByVal PI_Kin As Decimal, ByVal PI_Genka As Decimal) As Decimal
        ' Example: Kin 1000, Genka 750 gives (250 / 1000) × 100 = 25.0. Math.Round on Decimal
        ' rounds midpoints to even.
        Return If(PI_Kin = 0, 0D, Math.Round((PI_Kin - PI_Genka) / PI_Kin * 100, 1))
    End Function

    ''' <summary>平均単価。数量0なら0</summary>
    Public Function CalcAvgTnk(ByVal PI_Sur As Decimal, ByVal PI_Kin As Decimal) As Decimal
        ' Example: Sur 3, Kin 1000 gives 333.33.
        Return If(PI_Sur = 0, 0D, Math.Round(PI_Kin / PI_Sur, 2))
    End Function

    ''' <summary>合計表の小計(1～3)・総合計(0)：集計コードと名称、出力項目ごとの合計</summary>
    Public Structure GoukeiStruct
        Public SyukeiCd1 As String
        Public SyukeiCd2 As String
        Public SyukeiCd3 As String
        Private Nm() As String
        ''' <summary>
        ''' Key is the column name and value the running total. It stays Nothing until Initialize
        ''' runs.
        ''' </summary>
        Private Kin As Dictionary(Of String, Decimal)

        Public Sub Initialize(ByVal PI_Cd1 As String, ByVal PI_Nm1 As String, ByVal PI_Cd2 As String, ByVal PI_Nm2 As String, ByVal PI_Cd3 As String, ByVal PI_Nm3 As String)
            SyukeiCd1 = PI_Cd1 : SyukeiCd2 = PI_Cd2 : SyukeiCd3 = PI_Cd3
            Nm = {PI_Nm1, PI_Nm2, PI_Nm3}
            Kin = New Dictionary(Of String, Decimal)
        End Sub

        ''' <summary>集計列(KEI_FL と SYUKEI_ の後)を足し込む。粗利率と平均は除く</summary>
        Public Sub SetValueFromDataRow(ByVal PI_dr As DataRow)
            ' A default structure initializes itself here, leaving its codes and names empty.
            If Kin Is Nothing Then Initialize("", "", "", "", "", "")
            ' Every column from index 9 on is summed, including TARGET_KIN, GENKA and SUR. A
            ' DBNull value makes CDec throw.
            For c As Integer = 9 To PI_dr.Table.Columns.Count - 1
                Dim strNm As String = PI_dr.Table.Columns(c).ColumnName
                ' Ratios and averages cannot be added up, so SetDataRow recomputes them from the
                ' summed parts.
                If strNm = m_joken.ArariRituNm OrElse strNm = m_joken.AvgTnkNm Then Continue For
                Kin(strNm) = If(Kin.ContainsKey(strNm), Kin(strNm), 0D) + CDec(PI_dr(c))
            Next
        End Sub

        ''' <summary>KEI_FL は小計で段(1～3)、総合計で4。段の次の名称列に「計」</summary>
        Public Sub SetDataRow(ByVal PI_Kbn As Integer, ByVal PO_dr As DataRow)
            Dim cd() As String = {SyukeiCd1, SyukeiCd2, SyukeiCd3}
            PO_dr("KEI_FL") = If(PI_Kbn = 0, 4, PI_Kbn)
            ' Example: PI_Kbn 2 fills CD1–2 and NM1–2, sets NM3 to "計", and blanks the rest.
            ' PI_Kbn 0 blanks every code and puts Nm(0) in NM1.
            For i As Integer = 0 To 3
                PO_dr("SYUKEI_CD" & i + 1) = If(i < PI_Kbn, cd(i), "")
                PO_dr("SYUKEI_NM" & i + 1) = If(i < PI_Kbn, Nm(i), If(i = PI_Kbn, If(PI_Kbn = 0, Nm(0), "計"), ""))
            Next
            For Each kv As KeyValuePair(Of String, Decimal) In Kin
                PO_dr(kv.Key) = kv.Value
            Next
            ' Needs TARGET_KIN, GENKA and SUR already in Kin from SetValueFromDataRow; a missing
            ' key throws KeyNotFoundException.
            If m_joken.ArariRituNm <> "" Then PO_dr(m_joken.ArariRituNm) = CalcArariRitu(Kin("TARGET_KIN"), Kin("GENKA"))
            If m_joken.AvgTnkNm <> "" Then PO_dr(m_joken.AvgTnkNm) = CalcAvgTnk(Kin("SUR"), Kin("TARGET_KIN"))
        End Sub
    End Structure

End Module

''' <summary>出力帳票</summary>
Enum TyohyoSyurui
    Gokei
    Cross
End Enum
