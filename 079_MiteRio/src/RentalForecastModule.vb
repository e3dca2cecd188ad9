Imports System.Globalization

''' <summary>商品予定表のデータ：期間の日付、レンタル明細（受注残・出荷済）と日毎の合計行、予定在庫行。</summary>
Module RentalForecastModule

    Public Structure Joken
        Public KikanFr As String
        Public KikanTo As String
        Public HinCd As String
        Public SoukoCd As String
        Public Jogai_Hassei0 As Boolean
        Public Jogai_All0 As Boolean
        Public dateKikanFr As Date
        Public dateKikanTo As Date

        ''' <summary>
        ''' Clears only the four strings; the two flags and both Date fields keep their earlier
        ''' values.
        ''' </summary>
        Public Sub Initialize()
            KikanFr = "" : KikanTo = "" : HinCd = "" : SoukoCd = ""
        End Sub
        Public Sub SetKikanFr(ByVal PI_ymd As String)
            KikanFr = PI_ymd
            dateKikanFr = Com06.Com06_ToDate(PI_ymd, False)
        End Sub
        Public Sub SetKikanTo(ByVal PI_ymd As String)
            KikanTo = PI_ymd
            dateKikanTo = Com06.Com06_ToDate(PI_ymd, False)
        End Sub
    End Structure

    ''' <summary>
    ''' One entry per day of the period; Ymd is the yyyyMMdd key that KikanIdx matches row dates
    ''' against.
    ''' </summary>
    Public Structure typKikan
        Public Ymd As String
        Public dateYmd As Date
        Public Youbi As String
        ''' <summary>月見出しの結合列数（月の最初の日のみ、他は-1）</summary>
        Public ColSpan As Long
    End Structure

    ''' <summary>
    ''' One grid row, either a detail line or a total line; SUR has one slot per entry of
    ''' m_kikanList at the same index.
    ''' </summary>
    Public Structure OneLine
        Public DATA_SYU As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public TOKSK_CD As String
        Public TOKSK_RM As String
        Public HAIT_YMD As String
        Public HAIT_TIME As String
        Public HENK_YMD As String
        Public HENK_YMD_Okure As String
        Public SEIBI_YMD As String
        Public SOUKO_RM As String
        Public KASI_SUR As Decimal
        Public JYU_SUR As Decimal
        Public SUR As List(Of Decimal)
        Public memo As List(Of String)

        Public Sub Initialize(ByVal PI_Nm As String)
            DATA_SYU = "" : JDATA_NO = 0 : KASI_SUR = 0 : JYU_SUR = 0 : JYU_NO = "" : TOKSK_CD = "" : TOKSK_RM = PI_Nm : HAIT_YMD = "" : HAIT_TIME = ""
            HENK_YMD = "" : HENK_YMD_Okure = "" : SEIBI_YMD = "" : SOUKO_RM = ""
            ' Sized from m_kikanList, so this must run after the day list is built: a 31-day
            ' period gives 31 zeros, and an empty period gives a zero-length list.
            SUR = New List(Of Decimal)(New Decimal(m_kikanList.Count - 1) {})
            memo = New List(Of String)
        End Sub
    End Structure

    Public m_kikanList As New List(Of typKikan)
    Public m_meiRent As New List(Of OneLine)
    ''' <summary>
    ''' Total rows, reset on each GetData call; m_ftKasi.KASI_SUR carries the opening lent balance.
    ''' </summary>
    Public m_ftRent, m_ftKasi, m_ftSale, m_ftHenk, m_ftSeibi, m_ftHoka, AvailableForecastLine As OneLine

    ''' <summary>期間の日付と、商品（倉庫）の受注残・出荷・仕入から明細と合計行を作る。</summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success, or -255 with PO_ErrMsg set on a query failure or exception, in
        ' which case the shared lists may be only partly filled.
        Try
            PO_ErrMsg = ""
            m_kikanList.Clear()
            ' Walks each day from start to end inclusive; a start after the end leaves the list
            ' empty, so every later date lookup misses.
            Dim d As Date = m_Joken.dateKikanFr
            While d <= m_Joken.dateKikanTo
                ' DayOfWeek is 0 for Sunday, which matches the first character of the weekday
                ' string.
                Dim k As New typKikan With {.dateYmd = d, .Ymd = d.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo),
                    .Youbi = "日月火水木金土".Substring(d.DayOfWeek, 1), .ColSpan = -1}
                ' Month header span is set on the first day shown and on each 1st, clipped at the
                ' period end. For a period from the 20th of a 31-day month to the 5th two months
                ' later, the spans are 12, then the whole middle month, then 5.
                If d = m_Joken.dateKikanFr OrElse d.Day = 1 Then
                    Dim monthEnd As Date = New Date(d.Year, d.Month, 1).AddMonths(1).AddDays(-1)
                    k.ColSpan = DateDiff(DateInterval.Day, d, If(monthEnd < m_Joken.dateKikanTo, monthEnd, m_Joken.dateKikanTo)) + 1
                End If
                m_kikanList.Add(k)
                d = d.AddDays(1)
            End While
            m_meiRent.Clear()
            m_ftRent.Initialize("レンタル出荷") : m_ftKasi.Initialize("貸出中") : m_ftSale.Initialize("販売")
            m_ftHenk.Initialize("返却") : m_ftSeibi.Initialize("整備完了") : m_ftHoka.Initialize("仕入") : AvailableForecastLine.Initialize("予定在庫")

            ' Name/value pairs shared by all three queries; an empty SoukoCd turns off the
            ' warehouse filter.
            Dim prm() As Object = {"@KAI", gstrKaiCd, "@HIN", m_Joken.HinCd, "@SOUKO", m_Joken.SoukoCd, "@FR", m_Joken.KikanFr, "@TO", m_Joken.KikanTo,
                "@GYO", CInt(FKDef.genmGyoSyuFl.Normal), "@ALL", CInt(FKDef.genmSyukkaFl.All), "@SUMI", CInt(FKDef.genmHenSumiFl.Sumi)}
            Dim ds As New DataSet
            ' Opening stock sums every movement before the start date except slip codes E12 and
            ' E13; SUM wrapped in IsNull always returns one row, so Rows(0) exists.
            If gcnnMain.ExecuteAdapterPrm("SELECT IsNull(SUM(SUR), 0) AS SUR FROM R31_SOUKO_HIN WHERE KAISYA_CD = @KAI AND HIN_CD = @HIN AND (@SOUKO = '' OR SOUKO_CD = @SOUKO) " &
                    "AND INOUT_YMD < @FR AND DENKU_CD <> 'E12' AND DENKU_CD <> 'E13'", ds, prm) < 0 Then
                PO_ErrMsg = "営業在庫データの読み込みに失敗しました" : Return -255
            End If
            Dim zaiko As Decimal = CDec(ds.Tables(0).Rows(0)("SUR"))

            ' 受注残（未出荷の受注明細）と出荷済（レンタル）を同じ列で読む。KASI_SUR は出荷数から返却済数を引いた貸出中数。
            Const C_COLS As String = "IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, IsNull(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, IsNull(HN.SEIBI_NISSU, 0) AS SEIBI_NISSU "
            ' Both halves of the union alias their detail table as X, so this shared join text
            ' fits each.
            Const C_JOIN As String = " LEFT JOIN M62_HIN_SYU AS HNS ON HNS.KAISYA_CD = @KAI AND HNS.HIN_SYU_CD = X.HIN_SYU_CD LEFT JOIN M52_HIN AS HN ON HN.KAISYA_CD = @KAI AND HN.HIN_CD = X.HIN_CD " &
                "LEFT JOIN M50_SOUKO AS SO ON SO.KAISYA_CD = @KAI AND SO.SOUKO_CD = X.SOUKO_CD "
            ds = New DataSet
            ' KIND 0 reads unshipped order lines of slip 410 or 420 due by the end date whose
            ' return date is blank or not before the start. KIND 1 reads shipments of kind class
            ' 101 and up, dropping those already returned before the start. Rows are sorted by
            ' ship date, then order number.
            If gcnnMain.ExecuteAdapterPrm("SELECT 0 AS KIND, H.JDATA_NO, H.JYU_NO, H.TOKSK_CD, H.HAIT_YMD, H.HAIT_TIME, X.HENK_YMD, X.SUR, 0 AS KASI_SUR, 0 AS HEN_SUMI_FL, '' AS HEN_SUMI_YMD, " & C_COLS &
                    "FROM D06_JYU_HD AS H INNER JOIN D07_JYU_BD AS X ON X.KAISYA_CD = H.KAISYA_CD AND X.JDATA_NO = H.JDATA_NO " &
                    "LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = @KAI AND TK.TOKSK_CD = H.TOKSK_CD" & C_JOIN &
                    "WHERE H.KAISYA_CD = @KAI AND X.HIN_CD = @HIN AND (@SOUKO = '' OR X.SOUKO_CD = @SOUKO) AND X.GYO_SYU_FL = @GYO AND X.SYUKKA_FL <> @ALL " &
                    "AND (X.DENKU_CD = '410' OR X.DENKU_CD = '420') AND H.HAIT_YMD <= @TO AND (X.HENK_YMD = '' OR X.HENK_YMD >= @FR) " &
                    "UNION ALL SELECT 1, X.JDATA_NO, X.JYU_NO, X.TOKSK_CD, X.HAIT_YMD, IsNull(JH.HAIT_TIME, ''), IsNull(JB.HENK_YMD, ''), X.SYUKKA_SUR, " &
                    "X.SYUKKA_SUR - IsNull((SELECT SUM(R.HENK_SUR) FROM D13_HENKYAK AS R WHERE R.KAISYA_CD = @KAI AND R.SYUKKA_DATA_NO = X.SYUKKA_DATA_NO), 0), X.HEN_SUMI_FL, X.HEN_SUMI_YMD, " & C_COLS &
                    "FROM D08_SYUKKA AS X LEFT JOIN D07_JYU_BD AS JB ON JB.KAISYA_CD = @KAI AND JB.JDATA_NO = X.JDATA_NO AND JB.JMEI_SEQ = X.JMEI_SEQ " &
                    "LEFT JOIN D06_JYU_HD AS JH ON JH.KAISYA_CD = @KAI AND JH.JDATA_NO = X.JDATA_NO LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = @KAI AND TK.TOKSK_CD = X.TOKSK_CD" & C_JOIN &
                    "WHERE X.KAISYA_CD = @KAI AND X.HIN_CD = @HIN AND (@SOUKO = '' OR X.SOUKO_CD = @SOUKO) AND HNS.HIN_SYU_BNR >= 101 AND X.HAIT_YMD <= @TO " &
                    "AND NOT (X.HEN_SUMI_FL = @SUMI AND X.HEN_SUMI_YMD < @FR) ORDER BY 5, 3", ds, prm) < 0 Then
                PO_ErrMsg = "受注残・出荷データの読み込みに失敗しました" : Return -255
            End If

            For Each r As DataRow In ds.Tables(0).Rows
                Dim ln As New OneLine
                ln.Initialize(CStr(r("TOKSK_RM")))
                ln.JDATA_NO = CInt(r("JDATA_NO")) : ln.JYU_NO = CStr(r("JYU_NO")).Trim : ln.TOKSK_CD = CStr(r("TOKSK_CD")).Trim
                ln.HAIT_YMD = CStr(r("HAIT_YMD")).Trim : ln.HAIT_TIME = CStr(r("HAIT_TIME")).Trim : ln.HENK_YMD = CStr(r("HENK_YMD")).Trim
                ln.SOUKO_RM = CStr(r("SOUKO_RM")) : ln.JYU_SUR = CDec(r("SUR"))
                Dim sur As Decimal = ln.JYU_SUR
                If CInt(r("KIND")) = 0 Then
                    ' Dates are compared as strings, so yyyyMMdd order equals date order; an order
                    ' due before the period counts as late.
                    ln.DATA_SYU = If(ln.HAIT_YMD < m_Joken.KikanFr, "出荷遅", "受注残")
                    ' A missing kind comes back as 0, so it is treated as a sales item.
                    If CInt(r("HIN_SYU_BNR")) < 101 Then
                        ' 販売品の受注残は明細に出さず、出荷予定日（過ぎていれば初日）の販売に計上する
                        AddSur(m_ftSale, If(ln.DATA_SYU = "出荷遅", m_Joken.KikanFr, ln.HAIT_YMD), sur)
                        Continue For
                    End If
                Else
                    ln.KASI_SUR = CDec(r("KASI_SUR"))
                    ln.DATA_SYU = "出荷済"
                    ' A finished return replaces the planned date with the actual return date.
                    If CInt(r("HEN_SUMI_FL")) = FKDef.genmHenSumiFl.Sumi Then
                        ln.HENK_YMD = CStr(r("HEN_SUMI_YMD")).Trim
                    ElseIf ln.HENK_YMD <> "" AndAlso ln.HENK_YMD < m_Joken.KikanFr Then
                        ' A planned return that is already past and still open is marked late. Its
                        ' date moves to HENK_YMD_Okure and is cleared, so no return or maintenance
                        ' is counted in the period.
                        ln.DATA_SYU = "返却遅" : ln.HENK_YMD_Okure = ln.HENK_YMD : ln.HENK_YMD = ""
                    End If
                    ' For an open shipment with a planned return, only the quantity still out
                    ' comes back. Shipped 10 with 4 returned gives 6 on the return and maintenance
                    ' days, while the ship day still shows 10.
                    If ln.HENK_YMD <> "" AndAlso CInt(r("HEN_SUMI_FL")) <> FKDef.genmHenSumiFl.Sumi Then sur = ln.KASI_SUR
                End If
                ' Maintenance date is the return date plus the product's maintenance days: a
                ' return on the 10th with 3 days gives the 13th. A missing product gives 0 days.
                If ln.HENK_YMD <> "" Then ln.SEIBI_YMD = Com06.Com06_ToDate(ln.HENK_YMD, False).AddDays(CInt(r("SEIBI_NISSU"))).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)

                ' 出荷（遅れは初日）をレンタル出荷に、それ以前の出荷の貸出中数を貸出中の前日残に数える
                If ln.DATA_SYU = "出荷遅" OrElse ln.HAIT_YMD >= m_Joken.KikanFr Then
                    AddSur(m_ftRent, If(ln.DATA_SYU = "出荷遅", m_Joken.KikanFr, ln.HAIT_YMD), ln.JYU_SUR)
                Else
                    ' Order backlog rows never reach this branch, because any dated before the
                    ' start are already 出荷遅.
                    m_ftKasi.KASI_SUR += ln.KASI_SUR
                End If
                ' The detail shows the original ship date; a late shipment falls before the
                ' period, so KikanIdx returns -1 and nothing is written.
                SetSur(ln, ln.HAIT_YMD, ln.JYU_SUR)
                ' An empty string sorts before any start date, so cleared or blank return dates
                ' skip this block; a maintenance day after the period end is ignored by KikanIdx.
                If ln.HENK_YMD >= m_Joken.KikanFr Then
                    ' Written after the ship date, so a same-day return overwrites the shipped
                    ' quantity in that detail cell.
                    SetSur(ln, ln.HENK_YMD, sur) : AddSur(m_ftHenk, ln.HENK_YMD, sur)
                    SetSur(ln, ln.SEIBI_YMD, sur) : AddSur(m_ftSeibi, ln.SEIBI_YMD, sur)
                End If
                m_meiRent.Add(ln)
            Next

            ds = New DataSet
            ' Purchases of slip 110 or 120 dated within the period go to the purchase total on
            ' their own date.
            If gcnnMain.ExecuteAdapterPrm("SELECT H.HAIT_YMD, B.SUR FROM D31_SIR_HD AS H INNER JOIN D32_SIR_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO " &
                    "WHERE H.KAISYA_CD = @KAI AND B.HIN_CD = @HIN AND (@SOUKO = '' OR B.SOUKO_CD = @SOUKO) AND (B.DENKU_CD = '110' OR B.DENKU_CD = '120') " &
                    "AND H.HAIT_YMD >= @FR AND H.HAIT_YMD <= @TO", ds, prm) < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました" : Return -255
            End If
            For Each r As DataRow In ds.Tables(0).Rows
                AddSur(m_ftHoka, CStr(r("HAIT_YMD")).Trim, CDec(r("SUR")))
            Next

            ' 貸出中 ＝ 前日の貸出中 ＋ レンタル出荷 － 返却、予定在庫 ＝ 前日の在庫 － レンタル出荷 － 販売 ＋ 整備完了 ＋ 仕入
            Dim kasi As Decimal = m_ftKasi.KASI_SUR
            ' Running balances per day. Example: with opening stock 5 and lent 4, a day with 2
            ' shipped, 1 sold, 3 purchased and nothing returned gives stock 5 and lent 6.
            For ix As Integer = 0 To m_kikanList.Count - 1
                kasi += m_ftRent.SUR(ix) - m_ftHenk.SUR(ix)
                zaiko += m_ftSeibi.SUR(ix) + m_ftHoka.SUR(ix) - m_ftRent.SUR(ix) - m_ftSale.SUR(ix)
                m_ftKasi.SUR(ix) = kasi
                AvailableForecastLine.SUR(ix) = zaiko
            Next
            Return 0

        Catch ex As Exception
            ' The module and function names follow the exception text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "RentalForecastModule" & vbCrLf & "GetData"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' Linear search of the day keys. It returns -1 for an empty date or one outside the period,
    ''' and both SetSur and AddSur skip -1.
    ''' </summary>
    Private Function KikanIdx(ByVal PI_ymd As String) As Integer
        If PI_ymd = "" Then Return -1
        Return m_kikanList.FindIndex(Function(k) k.Ymd = PI_ymd)
    End Function

    ''' <summary>
    ''' Overwrites the slot; used for detail rows, where one line holds one value per day.
    ''' </summary>
    Private Sub SetSur(ByRef PO_Line As OneLine, ByVal PI_ymd As String, ByVal PI_sur As Decimal)
        Dim ix As Integer = KikanIdx(PI_ymd)
        If ix >= 0 Then PO_Line.SUR(ix) = PI_sur
    End Sub

    ''' <summary>
    ''' Adds to the slot; used for total rows, where many lines land on the same day.
    ''' </summary>
    Private Sub AddSur(ByRef PO_Line As OneLine, ByVal PI_ymd As String, ByVal PI_sur As Decimal)
        Dim ix As Integer = KikanIdx(PI_ymd)
        If ix >= 0 Then PO_Line.SUR(ix) += PI_sur
    End Sub
End Module
